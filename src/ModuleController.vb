Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.Infrastructure.Interface

''' <summary>
''' Sets up the BFPCSetup module. It registers its entity translators, and on the "BF PC Setup"
''' event it shows BFPCSetupView in MainWorkspace on the UI thread.
''' </summary>
Public Class ModuleController
    Inherits WorkItemController

    ''' <summary>
    ''' Runs the BFPCSetup module.
    ''' </summary>
    Public Overrides Sub Run()
        ' Translators are registered first, so they exist before any view of this module
        ' translates entities.
        Me.RegisterEntityTranslators()

        Me.AddServices()

        Me.ExtendMenu()

        Me.ExtendToolStrip()

        Me.AddViews()
    End Sub

    ''' <summary>
    ''' Adds services for this module.
    ''' </summary>
    Private Sub AddServices()
        'Empty
    End Sub

    ''' <summary>
    ''' Extends the menu for this module.
    ''' </summary>
    Private Sub ExtendMenu()
        'Empty
    End Sub

    ''' <summary>
    ''' Extends the toolstrip for this module.
    ''' </summary>
    Private Sub ExtendToolStrip()
        'Empty
    End Sub

    ''' <summary>
    ''' Adds views for this module.
    ''' </summary>
    Private Sub AddViews()
        'Empty
    End Sub

    ''' <summary>
    ''' Shows a given view in the MainWorkspace.
    ''' </summary>
    ''' <param name="sender">Source of the event.</param>
    ''' <param name="e">A TALMEBEX.Infrastructure.Interface.EventArgs(Of String) 
    ''' containing the name of the view to show in Data property.</param>
    <EventSubscription("BF PC Setup", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowBFPCSetup(ByVal sender As Object, ByVal e As TALMEBEX.Infrastructure.Interface.EventArgs(Of String))
        'Shows the named view in the MainWorkspace.
        Dim view As BFPCSetupView = Me.ShowViewInWorkspace(Of BFPCSetupView)("MainWorkspace")

        'Sets the name of the view
        view.ViewName = e.Data

        'Removes the view from the work item's smart parts.
        Me.WorkItem.SmartParts.Remove(view)
    End Sub

    ''' <summary>
    ''' Shows the Choose City popup over the cities in PopupInput. OK leaves the chosen cCity in
    ''' PopupOutput; Cancel leaves a cCity without a name, so the current city is kept.
    ''' </summary>
    <EventSubscription("PopupChooseCity", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnChooseCity(ByVal sender As Object, ByVal e As System.EventArgs)
        Using popup As New CityPopUp()
            popup.CCityBindingSource.DataSource = Me.WorkItem.RootWorkItem.State("PopupInput")
            If popup.ShowDialog() = DialogResult.OK Then
                Me.WorkItem.RootWorkItem.State("PopupOutput") = popup.CCityBindingSource.Current
            Else
                Me.WorkItem.RootWorkItem.State("PopupOutput") = New ZipCodeLookUpController.Interface.BusinessEntities.cCity()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Get with True raises if the login or translator service is not registered, so both must be
    ''' added before this module runs.
    ''' </summary>
    Private Sub RegisterEntityTranslators()
        'Gets the login service, which is registered with the system by Composite UI.
        Dim loginService As LoginController.Interface.Services.ILoginService = Me.WorkItem.Services.Get(Of TALMEBEX.LoginController.Interface.Services.ILoginService)(True)

        'Retrieves required information from the LoginService.  
        Dim stfpID As System.Guid, sessionID As System.Guid
        ' The staff id and user names are read once here and handed to each translator, so a later
        ' login change is not seen by these instances.
        stfpID = loginService.GetStfpID()
        sessionID = loginService.GetSessionID()
        Dim users As Dictionary(Of System.Guid, System.String) = loginService.GetUserNames()

        'Gets the service needed to perform entity translations.
        'This Service will register entity translators.
        Dim etService As Infrastructure.Interface.Services.IEntityTranslatorService = Me.WorkItem.Services.Get(Of TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService)(True)

        'Adds the various entity translators.
        etService.RegisterEntityTranslator(New TALMEBEX.ClinicServices.BFPCSetup.EntityTranslators.BFPeerCounselorTranslator(stfpID, users))
        etService.RegisterEntityTranslator(New TALMEBEX.ClinicServices.BFPCSetup.EntityTranslators.BFPeerCounselorDetailTranslator(stfpID, users))
        etService.RegisterEntityTranslator(New TALMEBEX.ClinicServices.BFPCSetup.EntityTranslators.ParticipantCountTranslator(stfpID, users))
        ' The dataset translator takes the session id rather than a staff id and user list.
        etService.RegisterEntityTranslator(New TALMEBEX.ClinicServices.BFPCSetup.EntityTranslators.BFPCSetupDatasetTranslator(sessionID))
    End Sub

End Class
