' Stand-in for the program's shared infrastructure interface (TALMEBEX.Infrastructure.Interface):
' presenters, work item controllers, the entity translator service, client lists and the small
' types that the modules share. Only what the module calls.
Imports System.Reflection
Imports Microsoft.Practices.CompositeUI

Namespace TALMEBEX.Infrastructure.Interface

    ''' <summary>
    ''' What the shell offers its views: the strip that takes their commands and the message area.
    ''' </summary>
    Public Interface IShellHost
        ReadOnly Property CommandStrip() As ToolStrip
        ReadOnly Property MessageArea() As System.Windows.Forms.Control
    End Interface

    Public Class Presenter(Of TView)
        Implements IDisposable

        Private _view As TView
        Private _workItem As WorkItem
        Private _saveTask As ToolStripItem

        Public Property View() As TView
            Get
                Return _view
            End Get
            Set(ByVal value As TView)
                _view = value
            End Set
        End Property

        <ServiceDependency()> _
        Public Property WorkItem() As WorkItem
            Get
                Return _workItem
            End Get
            Set(ByVal value As WorkItem)
                _workItem = value
            End Set
        End Property

        Public Overridable Sub OnViewReady()
        End Sub

        Protected Overridable Function Save() As Boolean
            Return True
        End Function

        Protected Overridable Sub EndSave(ByVal saveDone As Boolean)
        End Sub

        Protected Overridable Sub PrepareToClose()
        End Sub

        ''' <summary>Closes the view in the workspace that shows it.</summary>
        Public Sub CloseView()
            PrepareToClose()
            Dim part As System.Windows.Forms.Control = TryCast(CObj(_view), System.Windows.Forms.Control)
            For Each space As Workspace In _workItem.Workspaces.Values
                If space.SmartParts.Contains(part) Then space.Close(part)
            Next
        End Sub

        Private ReadOnly Property Host() As IShellHost
            Get
                Return _workItem.Services.Get(Of IShellHost)(False)
            End Get
        End Property

        ''' <summary>Puts a Save command into the shell's strip; it runs Save, then EndSave.</summary>
        Protected Sub AddSaveTask(ByVal name As String, ByVal text As String)
            If Host Is Nothing Then Return
            _saveTask = New ToolStripButton(text)
            _saveTask.Name = name
            AddHandler _saveTask.Click, Sub(sender As Object, e As System.EventArgs) EndSave(Save())
            Host.CommandStrip.Items.Add(_saveTask)
        End Sub

        Protected Sub RemoveSaveTask()
            If _saveTask Is Nothing Then Return
            Host.CommandStrip.Items.Remove(_saveTask)
            _saveTask.Dispose()
            _saveTask = Nothing
        End Sub

        Protected Sub ShowSystemMessage()
            If Host IsNot Nothing Then Host.MessageArea.Visible = True
        End Sub

        Protected Sub RemoveSystemMessage()
            If Host IsNot Nothing Then Host.MessageArea.Visible = False
        End Sub

        ''' <summary>Takes the presenter out of its work item, which drops its subscriptions.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            _workItem.Items.Remove(Me)
        End Sub
    End Class

    Public Class WorkItemController
        Private _workItem As WorkItem

        <ServiceDependency()> _
        Public Property WorkItem() As WorkItem
            Get
                Return _workItem
            End Get
            Set(ByVal value As WorkItem)
                _workItem = value
            End Set
        End Property

        Public Overridable Sub Run()
        End Sub

        ''' <summary>Builds the view in the work item and shows it in the named workspace.</summary>
        Protected Function ShowViewInWorkspace(Of TView)(ByVal workspaceName As String) As TView
            Dim view As TView = _workItem.BuildNew(Of TView)()
            _workItem.Workspaces(workspaceName).Show(view)
            Return view
        End Function
    End Class

    ''' <summary>A work item whose controller is built in it as soon as it has its parent.</summary>
    Public Class ControlledWorkItem(Of TController)
        Inherits WorkItem

        Private _controller As TController

        Public ReadOnly Property Controller() As TController
            Get
                Return _controller
            End Get
        End Property

        Protected Overrides Sub OnBuiltUp()
            _controller = BuildNew(Of TController)()
        End Sub
    End Class

    Public Class EventArgs(Of T)
        Inherits System.EventArgs

        Private _data As T

        Public Sub New(ByVal data As T)
            _data = data
        End Sub

        Public Property Data() As T
            Get
                Return _data
            End Get
            Set(ByVal value As T)
                _data = value
            End Set
        End Property
    End Class

    Public Interface IUnitAccess
        Property CanAdd() As Boolean
        Property CanEdit() As Boolean
        Property CanDelete() As Boolean
    End Interface

    Public Class UnitAccess
        Implements IUnitAccess

        Public Property CanAdd() As Boolean Implements IUnitAccess.CanAdd
        Public Property CanEdit() As Boolean Implements IUnitAccess.CanEdit
        Public Property CanDelete() As Boolean Implements IUnitAccess.CanDelete
    End Class

    Public Enum Level
        None
        Clinic
        Agency
        State
    End Enum

End Namespace

Namespace TALMEBEX.Infrastructure.Interface.Services

    Public Interface IEntityTranslator
        Function CanTranslate(ByVal targetType As Type, ByVal sourceType As Type) As Boolean
        Function Translate(ByVal service As IEntityTranslatorService, ByVal targetType As Type, ByVal source As Object) As Object
    End Interface

    Public Interface IEntityTranslatorService
        Sub RegisterEntityTranslator(ByVal translator As IEntityTranslator)
        Function Translate(Of T)(ByVal source As Object) As T
    End Interface

    ''' <summary>
    ''' Translates with the registered translators; arrays are translated element by element.
    ''' </summary>
    Public Class EntityTranslatorService
        Implements IEntityTranslatorService

        Private ReadOnly _translators As New List(Of IEntityTranslator)

        Public Sub RegisterEntityTranslator(ByVal translator As IEntityTranslator) Implements IEntityTranslatorService.RegisterEntityTranslator
            _translators.Add(translator)
        End Sub

        Public Function Translate(Of T)(ByVal source As Object) As T Implements IEntityTranslatorService.Translate
            Return CType(Translate(GetType(T), source), T)
        End Function

        Private Function Translate(ByVal targetType As Type, ByVal source As Object) As Object
            If targetType.IsArray Then
                Dim items As Array = If(CType(source, Array), Array.CreateInstance(targetType.GetElementType(), 0))
                Dim result As Array = Array.CreateInstance(targetType.GetElementType(), items.Length)
                For i As Integer = 0 To items.Length - 1
                    result.SetValue(Translate(targetType.GetElementType(), items.GetValue(i)), i)
                Next
                Return result
            End If
            If source Is Nothing Then Return Nothing
            Dim translator As IEntityTranslator = _translators.FirstOrDefault(Function(x) x.CanTranslate(targetType, source.GetType()))
            If translator Is Nothing Then Throw New InvalidOperationException("No translator from " & source.GetType().FullName & " to " & targetType.FullName & ".")
            Return translator.Translate(Me, targetType, source)
        End Function
    End Class

End Namespace

Namespace TALMEBEX.Infrastructure.Interface.BusinessEntities

    ''' <summary>A list of client entities that can be searched by property values.</summary>
    Public Class ClientList(Of T)
        Inherits List(Of T)

        Public Sub New()
        End Sub

        Public Sub New(ByVal items As IEnumerable(Of T))
            MyBase.New(items)
        End Sub

        ''' <summary>The first item whose named properties equal the filter's values.</summary>
        Public Function FindFirstInTheList(ByVal filter As Hashtable) As T
            Return Me.FirstOrDefault(Function(item) Matches(item, filter))
        End Function

        ''' <summary>Adds every item whose named properties equal the filter's values to result.</summary>
        Public Sub FindIntheList(ByVal filter As Hashtable, ByVal result As ClientList(Of T))
            result.AddRange(Me.Where(Function(item) Matches(item, filter)))
        End Sub

        Private Shared Function Matches(ByVal item As T, ByVal filter As Hashtable) As Boolean
            For Each entry As DictionaryEntry In filter
                Dim prop As PropertyInfo = item.GetType().GetProperty(CStr(entry.Key))
                If Not Object.Equals(prop.GetValue(item, Nothing), entry.Value) Then Return False
            Next
            Return True
        End Function
    End Class

End Namespace
