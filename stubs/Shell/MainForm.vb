' Stand-in for the program's host shell, as a short example: it registers the services that the
' module asks for, signs a staff person in (no password: sign-in is not rebuilt), loads the
' module through its ModuleInitializer and fires "BF PC Setup" from its button.
' Start: mono Shell.exe ["staff name or id"]
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports TALMEBEX.ClinicServices.BFPCSetup

Public Class MainForm
    Inherits Form
    Implements IShellHost

    Private ReadOnly _rootWorkItem As New WorkItem
    Private ReadOnly _strip As New ToolStrip
    Private ReadOnly _messages As New ListBox
    Private ReadOnly _workspace As New Panel

    Public Shared Sub Main(ByVal args As String())
        Application.Run(New MainForm(If(args.Length > 0, args(0), Nothing)))
    End Sub

    Public Sub New(ByVal signedInStaff As String)
        With _rootWorkItem.Services
            .Add(Of TALMEBEX.LoginController.Interface.Services.ILoginService)(New TALMEBEX.LoginController.Services.LoginService())
            .Add(Of TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService)(New TALMEBEX.Infrastructure.Interface.Services.EntityTranslatorService())
            .Add(Of TALMEBEX.CodeController.Interface.Services.ICodeService)(New TALMEBEX.CodeController.Services.CodeService())
            .Add(Of TALMEBEX.UserController.Interface.Services.IUserService)(New TALMEBEX.UserController.Services.UserService())
            .Add(Of TALMEBEX.SecurityController.Interface.Services.ISecurityService)(New TALMEBEX.SecurityController.Services.SecurityService())
            .Add(Of TALMEBEX.ErrorMessageController.Interface.Services.IErrorMessageService)(New TALMEBEX.ErrorMessageController.Services.ErrorMessageService())
            .Add(Of TALMEBEX.ZipCodeLookUpController.Interface.Services.IZipCodeService)(New TALMEBEX.ZipCodeLookUpController.Services.ZipCodeService())
            .Add(Of TALMEBEX.SystemParameterController.Interface.Services.ISystemParameterService)(New TALMEBEX.SystemParameterController.Services.SystemParameterService())
            .Add(Of TALMEBEX.SystemAdminCSProxyService.ISystemAdminClinicService)(New TALMEBEX.SystemAdminCSProxyService.SystemAdminClinicService())
            .Add(Of IShellHost)(Me)
        End With
        TALMEBEX.LoginController.Services.LoginService.SignIn(signedInStaff)

        Text = "BF PC Setup host - " & New TALMEBEX.LoginController.Services.LoginService().GetUserNames()(New TALMEBEX.LoginController.Services.LoginService().GetStfpID())
        ClientSize = New Size(820, 640)
        Dim open As New ToolStripButton("BF PC Setup")
        AddHandler open.Click, Sub(sender As Object, e As System.EventArgs) _rootWorkItem.EventTopics("BF PC Setup").Fire(Me, New EventArgs(Of String)("BF PC Setup"))
        _strip.Items.Add(open)
        _messages.Dock = DockStyle.Bottom
        _messages.Height = 80
        _messages.ForeColor = Color.Red
        _messages.Visible = False
        _workspace.Dock = DockStyle.Fill
        Controls.AddRange(New System.Windows.Forms.Control() {_workspace, _messages, _strip})
        _rootWorkItem.Workspaces("MainWorkspace") = New Workspace(_workspace)
        _rootWorkItem.Items.Add(Me)

        _rootWorkItem.BuildNew(Of ModuleInitializer)().Load()
    End Sub

    Public ReadOnly Property RootWorkItem() As WorkItem
        Get
            Return _rootWorkItem
        End Get
    End Property

    Public ReadOnly Property CommandStrip() As ToolStrip Implements IShellHost.CommandStrip
        Get
            Return _strip
        End Get
    End Property

    Public ReadOnly Property MessageArea() As System.Windows.Forms.Control Implements IShellHost.MessageArea
        Get
            Return _messages
        End Get
    End Property

    <EventSubscription("ShowMessages", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowMessages(ByVal sender As Object, ByVal e As EventArgs(Of ClientList(Of cErrorMessage)))
        _messages.Items.Clear()
        For Each message As cErrorMessage In e.Data
            _messages.Items.Add(message.PublicErrorDc)
        Next
    End Sub

    ''' <summary>Asks the views through "Close"; any False answer keeps the window open.</summary>
    Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
        Dim answer As New EventArgs(Of Boolean)(True)
        _rootWorkItem.EventTopics("Close").Fire(Me, answer)
        e.Cancel = Not answer.Data
        MyBase.OnFormClosing(e)
    End Sub

    ''' <summary>
    ''' Only Mono's close calls this, before FormClosing, and it validates every control, where
    ''' .NET validates the active one alone: each bound box would write its value and read the
    ''' others back, losing the box being typed in. Validation on close is left to the active
    ''' control and the views, whose CheckAndSave commits it.
    ''' </summary>
    Public Overrides Function ValidateChildren() As Boolean
        Return True
    End Function
End Class
