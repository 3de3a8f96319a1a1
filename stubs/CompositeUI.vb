' Stand-in for the composite UI application block (Microsoft.Practices.CompositeUI) and its
' object builder (Microsoft.Practices.ObjectBuilder): work items with their services, state,
' workspaces and event broker, and the building of objects with their dependencies. Only what
' the module and the other stand-ins call.
Imports System.Reflection
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports Microsoft.Practices.ObjectBuilder

Namespace Microsoft.Practices.CompositeUI

    ''' <summary>
    ''' A container of services, state, built objects and child work items.
    ''' </summary>
    Public Class WorkItem
        Private _parent As WorkItem
        Private ReadOnly _services As New ServiceCollection(Me)
        Private ReadOnly _workItems As New WorkItemCollection(Me)
        Private ReadOnly _items As New ManagedObjectCollection(Me)
        Private ReadOnly _smartParts As New ManagedObjectCollection(Nothing)
        Private ReadOnly _state As New Dictionary(Of String, Object)
        Private ReadOnly _workspaces As New Dictionary(Of String, Workspace)
        Private ReadOnly _topics As New EventTopicCollection

        Public ReadOnly Property Parent() As WorkItem
            Get
                Return _parent
            End Get
        End Property

        Public ReadOnly Property RootWorkItem() As WorkItem
            Get
                Return If(_parent Is Nothing, Me, _parent.RootWorkItem)
            End Get
        End Property

        Public ReadOnly Property Services() As ServiceCollection
            Get
                Return _services
            End Get
        End Property

        Public ReadOnly Property WorkItems() As WorkItemCollection
            Get
                Return _workItems
            End Get
        End Property

        ''' <summary>The objects built in or added to this work item.</summary>
        Public ReadOnly Property Items() As ManagedObjectCollection
            Get
                Return _items
            End Get
        End Property

        Public ReadOnly Property SmartParts() As ManagedObjectCollection
            Get
                Return _smartParts
            End Get
        End Property

        Public Property State(ByVal key As String) As Object
            Get
                Dim value As Object = Nothing
                _state.TryGetValue(key, value)
                Return value
            End Get
            Set(ByVal value As Object)
                _state(key) = value
            End Set
        End Property

        ''' <summary>The named workspaces; a child work item finds its root's.</summary>
        Public ReadOnly Property Workspaces() As Dictionary(Of String, Workspace)
            Get
                Return RootWorkItem._workspaces
            End Get
        End Property

        ''' <summary>The event topics, global to the whole tree of work items.</summary>
        Public ReadOnly Property EventTopics() As EventTopicCollection
            Get
                Return RootWorkItem._topics
            End Get
        End Property

        ''' <summary>
        ''' Builds an object of the type with its dependencies and adds it to this work item.
        ''' </summary>
        Public Function BuildNew(Of T)() As T
            Return CType(Build(GetType(T)), T)
        End Function

        Private Function Build(ByVal type As Type) As Object
            Dim ctors As ConstructorInfo() = type.GetConstructors()
            Dim ctor As ConstructorInfo = ctors.FirstOrDefault(Function(c) c.IsDefined(GetType(InjectionConstructorAttribute), False))
            If ctor Is Nothing Then ctor = ctors.OrderBy(Function(c) c.GetParameters().Length).First()
            Dim args As Object() = ctor.GetParameters().Select(Function(p) Resolve(p.ParameterType)).ToArray()
            Dim built As Object = ctor.Invoke(args)
            For Each prop As PropertyInfo In type.GetProperties()
                If prop.IsDefined(GetType(ServiceDependencyAttribute), True) Then
                    prop.SetValue(built, Resolve(prop.PropertyType), Nothing)
                ElseIf prop.IsDefined(GetType(CreateNewAttribute), True) Then
                    prop.SetValue(built, Build(prop.PropertyType), Nothing)
                End If
            Next
            _items.Add(built)
            If type.IsDefined(GetType(SmartPartAttribute), True) Then _smartParts.Add(built)
            Return built
        End Function

        Private Function Resolve(ByVal type As Type) As Object
            If type.IsAssignableFrom(Me.GetType()) Then Return Me
            Return _services.Get(type, True)
        End Function

        Friend Sub Attach(ByVal parent As WorkItem)
            _parent = parent
            _parent._items.Add(Me)
            OnBuiltUp()
        End Sub

        ''' <summary>Runs once the work item has its parent.</summary>
        Protected Overridable Sub OnBuiltUp()
        End Sub
    End Class

    Public Class ServiceCollection
        Private ReadOnly _owner As WorkItem
        Private ReadOnly _services As New Dictionary(Of Type, Object)

        Friend Sub New(ByVal owner As WorkItem)
            _owner = owner
        End Sub

        Public Sub Add(Of T)(ByVal service As T)
            _services(GetType(T)) = service
        End Sub

        Public Function [Get](Of T)(ByVal ensureExists As Boolean) As T
            Return CType([Get](GetType(T), ensureExists), T)
        End Function

        Public Function [Get](ByVal type As Type, ByVal ensureExists As Boolean) As Object
            Dim service As Object = Nothing
            If _services.TryGetValue(type, service) Then Return service
            If _owner.Parent IsNot Nothing Then Return _owner.Parent.Services.Get(type, ensureExists)
            If ensureExists Then Throw New ServiceMissingException("The service " & type.FullName & " is not registered.")
            Return Nothing
        End Function
    End Class

    Public Class ServiceMissingException
        Inherits Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class WorkItemCollection
        Private ReadOnly _owner As WorkItem

        Friend Sub New(ByVal owner As WorkItem)
            _owner = owner
        End Sub

        ''' <summary>Builds a child work item of the type under the owner.</summary>
        Public Function AddNew(Of T As {WorkItem, New})() As T
            Dim child As New T()
            child.Attach(_owner)
            Return child
        End Function
    End Class

    ''' <summary>
    ''' The objects of a work item. Adding one connects its event publications and subscriptions;
    ''' removing it disconnects them.
    ''' </summary>
    Public Class ManagedObjectCollection
        Private ReadOnly _owner As WorkItem
        Private ReadOnly _list As New List(Of Object)

        Friend Sub New(ByVal owner As WorkItem)
            _owner = owner
        End Sub

        Public Sub Add(ByVal item As Object)
            _list.Add(item)
            If _owner IsNot Nothing Then _owner.EventTopics.Register(item)
        End Sub

        Public Sub Remove(ByVal item As Object)
            _list.Remove(item)
            If _owner IsNot Nothing Then _owner.EventTopics.Unregister(item)
        End Sub
    End Class

    ''' <summary>
    ''' A named place in the shell that shows smart parts, each filling it.
    ''' </summary>
    Public Class Workspace
        Private ReadOnly _host As System.Windows.Forms.Control

        Public Sub New(ByVal host As System.Windows.Forms.Control)
            _host = host
        End Sub

        Public Sub Show(ByVal smartPart As Object)
            Dim part As System.Windows.Forms.Control = CType(smartPart, System.Windows.Forms.Control)
            If TypeOf part Is System.Windows.Forms.Form Then
                CType(part, System.Windows.Forms.Form).FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            End If
            part.Dock = System.Windows.Forms.DockStyle.Fill
            _host.Controls.Add(part)
            part.Show()
            part.BringToFront()
        End Sub

        Public Sub Close(ByVal smartPart As Object)
            _host.Controls.Remove(CType(smartPart, System.Windows.Forms.Control))
        End Sub

        Public ReadOnly Property SmartParts() As System.Windows.Forms.Control.ControlCollection
            Get
                Return _host.Controls
            End Get
        End Property
    End Class

    Public Class ModuleInit
        ''' <summary>Loads the module; a module overrides it.</summary>
        Public Overridable Sub Load()
        End Sub
    End Class

    <AttributeUsage(AttributeTargets.Parameter Or AttributeTargets.Property)> _
    Public Class ServiceDependencyAttribute
        Inherits Attribute
    End Class

End Namespace

Namespace Microsoft.Practices.ObjectBuilder

    <AttributeUsage(AttributeTargets.Constructor)> _
    Public Class InjectionConstructorAttribute
        Inherits Attribute
    End Class

    <AttributeUsage(AttributeTargets.Property Or AttributeTargets.Parameter)> _
    Public Class CreateNewAttribute
        Inherits Attribute
    End Class

End Namespace

Namespace Microsoft.Practices.CompositeUI.SmartParts

    <AttributeUsage(AttributeTargets.Class)> _
    Public Class SmartPartAttribute
        Inherits Attribute
    End Class

End Namespace

Namespace Microsoft.Practices.CompositeUI.EventBroker

    Public Enum PublicationScope
        [Global]
    End Enum

    Public Enum ThreadOption
        UserInterface
    End Enum

    <AttributeUsage(AttributeTargets.Event)> _
    Public Class EventPublicationAttribute
        Inherits Attribute
        Private ReadOnly _topic As String

        ''' <summary>
        ''' The scope argument is ignored in this stub, so every publication reaches subscribers
        ''' anywhere in the tree of work items through the root's topics. In the Composite UI
        ''' Application Block, a WorkItem or Descendants scope limits which subscribers receive it.
        ''' </summary>
        Public Sub New(ByVal topic As String, ByVal scope As PublicationScope)
            _topic = topic
        End Sub

        Public ReadOnly Property Topic() As String
            Get
                Return _topic
            End Get
        End Property
    End Class

    <AttributeUsage(AttributeTargets.Method)> _
    Public Class EventSubscriptionAttribute
        Inherits Attribute
        Private ReadOnly _topic As String
        Private _thread As ThreadOption

        Public Sub New(ByVal topic As String)
            _topic = topic
        End Sub

        Public ReadOnly Property Topic() As String
            Get
                Return _topic
            End Get
        End Property

        ''' <summary>Everything runs on the UI thread here, so subscribers are called directly.</summary>
        Public Property Thread() As ThreadOption
            Get
                Return _thread
            End Get
            Set(ByVal value As ThreadOption)
                _thread = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' The topics of a tree of work items, by name.
    ''' </summary>
    Public Class EventTopicCollection
        Private ReadOnly _topics As New Dictionary(Of String, EventTopic)
        Private ReadOnly _publications As New Dictionary(Of Object, List(Of KeyValuePair(Of EventInfo, [Delegate])))

        Default Public ReadOnly Property Item(ByVal name As String) As EventTopic
            Get
                If Not _topics.ContainsKey(name) Then _topics(name) = New EventTopic()
                Return _topics(name)
            End Get
        End Property

        Friend Sub Register(ByVal item As Object)
            Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
            For Each method As MethodInfo In item.GetType().GetMethods(flags)
                For Each subscription As EventSubscriptionAttribute In method.GetCustomAttributes(GetType(EventSubscriptionAttribute), True)
                    Me(subscription.Topic).Subscribers.Add(New KeyValuePair(Of Object, MethodInfo)(item, method))
                Next
            Next
            For Each info As EventInfo In item.GetType().GetEvents(flags)
                For Each publication As EventPublicationAttribute In info.GetCustomAttributes(GetType(EventPublicationAttribute), True)
                    Dim handler As [Delegate] = [Delegate].CreateDelegate(info.EventHandlerType, Me(publication.Topic), GetType(EventTopic).GetMethod("Fire"))
                    info.AddEventHandler(item, handler)
                    If Not _publications.ContainsKey(item) Then _publications(item) = New List(Of KeyValuePair(Of EventInfo, [Delegate]))
                    _publications(item).Add(New KeyValuePair(Of EventInfo, [Delegate])(info, handler))
                Next
            Next
        End Sub

        Friend Sub Unregister(ByVal item As Object)
            For Each topic As EventTopic In _topics.Values
                topic.Subscribers.RemoveAll(Function(s) s.Key Is item)
            Next
            If _publications.ContainsKey(item) Then
                For Each publication As KeyValuePair(Of EventInfo, [Delegate]) In _publications(item)
                    publication.Key.RemoveEventHandler(item, publication.Value)
                Next
                _publications.Remove(item)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' One topic: firing it calls every subscriber with the sender and the event's arguments.
    ''' </summary>
    Public Class EventTopic
        Friend ReadOnly Subscribers As New List(Of KeyValuePair(Of Object, MethodInfo))

        Public Sub Fire(ByVal sender As Object, ByVal e As System.EventArgs)
            For Each subscriber As KeyValuePair(Of Object, MethodInfo) In Subscribers.ToArray()
                Try
                    subscriber.Value.Invoke(subscriber.Key, New Object() {sender, e})
                Catch ex As TargetInvocationException
                    ' The first failing subscriber ends the loop here and its own exception is
                    ' rethrown, so the subscribers after it are not called. The Composite UI
                    ' Application Block instead calls every subscriber and then throws one
                    ' EventTopicException that holds all the failures.
                    Throw ex.InnerException
                End Try
            Next
        End Sub
    End Class

End Namespace
