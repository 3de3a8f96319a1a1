' Drives a screen that lists and edits peer counselor records, each tied to a staff person by
' Stfp_ID. OnViewReady loads several code tables and staff lists scoped by the user's update and
' view permission levels for "BF PC Setup". It then fetches and translates the setup dataset and
' keeps only counselors whose staff person is viewable. Validate fills _strErrorMsg and publishes
' the messages; Save goes ahead only while that text is empty, then replaces the dataset with the
' service's result and filters it again. Closing runs CheckAndSave, which asks whether to save
' pending changes, before the view and presenter are disposed.
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.ZipCodeLookUpController.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Imports System.Text
Imports System.Windows.Forms
Imports TALMEBEX.BFPCSetup.Interface.BusinessEntities
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.UserController.Interface.Services
Imports TALMEBEX.UserController.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface.Services
Imports TALMEBEX.ErrorMessageController.Interface.Services
Imports TALMEBEX.ErrorMessageController.Interface.BusinessEntities
Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.LoginController.Interface.Services
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.SystemParameterController.Interface.Services
Imports Microsoft.VisualBasic


Public Class BFPCSetupViewPresenter
    Inherits Presenter(Of IBFPCSetupView)

#Region " Private Members "
    ''' <summary>
    ''' The next three services come in through the constructor; the code, system parameter and
    ''' login services are set through the ServiceDependency properties below.
    ''' </summary>
    Private _systemAdminCSService As SystemAdminCSProxyService.ISystemAdminClinicService
    Private _errorService As IErrorMessageService
    Private _translator As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService
    Private _codeService As ICodeService
    Private _zipCodeService As ZipCodeLookUpController.Interface.Services.IZipCodeService
    ''' <summary>
    ''' Holds the formatted text of the last Validate run; Save refuses to save and shows this text
    ''' while it is not empty.
    ''' </summary>
    Private _strErrorMsg As New StringBuilder
    Private _sysParamsService As SystemParameterController.Interface.Services.ISystemParameterService
    Private _loginservice As ILoginService
    Private _bfPCEntity As cBFPCSetupDatasetEntity
    ''' <summary>
    ''' _staffForView decides which counselors stay in the dataset; _staffForEdit decides per-row
    ''' edit and delete rights in GetAccess.
    ''' </summary>
    Private _staffForView, _activeStaffForView As ClientList(Of cStaffPerson)
    Private _staffForEdit, _activeStaffForEdit As ClientList(Of cStaffPerson)
    Private _language As ClientList(Of cCode)
    Private _edLevel As ClientList(Of cCode)
    Private _breastFeedingEd As ClientList(Of cCode)
    Private _phoneType As ClientList(Of cCode)
    Private _altPhoneType As ClientList(Of cCode)
    ''' <summary>
    ''' Cached update permission level, filled by whichever of GetAccess or GetStaffPerson runs
    ''' first and reused after that.
    ''' </summary>
    Private _updateLevel As Level?
#End Region

#Region " Constructor"
    Public Sub New(
            <ServiceDependency()> ByVal systemAdminCSService As SystemAdminCSProxyService.ISystemAdminClinicService,
            <ServiceDependency()> ByVal translator As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService,
            <ServiceDependency()> ByVal zipCodeService As ZipCodeLookUpController.Interface.Services.IZipCodeService)

        MyBase.new()

        _translator = translator
        _systemAdminCSService = systemAdminCSService
        _zipCodeService = zipCodeService

    End Sub
#End Region

#Region " Service Dependency "
    <ServiceDependency()> _
    Public WriteOnly Property CodeService() As ICodeService
        Set(ByVal Value As ICodeService)
            _codeService = Value
        End Set
    End Property
    <ServiceDependency()> _
    Public WriteOnly Property SysParamsService() As SystemParameterController.Interface.Services.ISystemParameterService
        Set(ByVal Value As SystemParameterController.Interface.Services.ISystemParameterService)
            _sysParamsService = Value
        End Set
    End Property
    <ServiceDependency()> _
    Public WriteOnly Property LoginService() As ILoginService
        Set(ByVal Value As ILoginService)
            _loginservice = Value
        End Set
    End Property
#End Region

#Region " View Bind "
    Public ReadOnly Property StaffForView() As ClientList(Of cStaffPerson)
        Get
            Return _staffForView
        End Get
    End Property

    Public ReadOnly Property ActiveStaffForView() As ClientList(Of cStaffPerson)
        Get
            Return _activeStaffForView
        End Get
    End Property

    Public ReadOnly Property StaffForEdit() As ClientList(Of cStaffPerson)
        Get
            Return _staffForEdit
        End Get
    End Property

    Public ReadOnly Property ActiveStaffForEdit() As ClientList(Of cStaffPerson)
        Get
            Return _activeStaffForEdit
        End Get
    End Property

    ''' <summary>
    ''' Any update level other than None grants add. Edit and delete start false and become true
    ''' only for a counselor whose Stfp_ID matches a staff person in _staffForEdit whose trimmed
    ''' Status is "A". Example: level Clinic and a matching staff person with Status "I" gives
    ''' CanAdd True, CanEdit False, CanDelete False. With a Nothing bfpc only the add right is set.
    ''' </summary>
    Overridable Function GetAccess(ByVal bfpc As cBFPeerCounselor) As IUnitAccess

        Dim unitAccess As IUnitAccess = New UnitAccess

        If Not _updateLevel.HasValue Then
            Dim securityService As SecurityController.Interface.Services.ISecurityService = _
                WorkItem.Services.Get(Of SecurityController.Interface.Services.ISecurityService)(True)
            _updateLevel = securityService.GetUpdatePermissionLevel("BF PC Setup")
        End If

        ' At level None, GetStaffPerson leaves _staffForEdit as an empty list, so the lookup below
        ' finds no one and edit and delete stay off.
        If _updateLevel.HasValue AndAlso _updateLevel.Value <> Level.None Then
            unitAccess.CanAdd = True
            unitAccess.CanEdit = False
            unitAccess.CanDelete = False
        Else
            unitAccess.CanAdd = False
            unitAccess.CanEdit = False
            unitAccess.CanDelete = False
        End If

        If bfpc IsNot Nothing Then
            Dim staffForEditFiltered As System.Collections.Hashtable
            Dim user As cStaffPerson
            With bfpc
                staffForEditFiltered = New System.Collections.Hashtable
                staffForEditFiltered.Add("ID", .Stfp_ID)
                user = _staffForEdit.FindFirstInTheList(staffForEditFiltered)
            End With
            If user IsNot Nothing Then
                unitAccess.CanEdit = user.Status.Trim.Equals("A")
                unitAccess.CanDelete = unitAccess.CanEdit
            End If
        End If

        Return unitAccess

    End Function

    Public Overrides Sub OnViewReady()
        MyBase.OnViewReady()

        'Add the "save" control to the statusbar
        AddSaveTask("Save", "&Save")

        ' The phone type and alternate phone type lists come from the same code table number
        ' through two separate calls.
        _language = _codeService.GetCodeList(9, True).cCodeList
        _edLevel = _codeService.GetCodeList(53, True).cCodeList
        _breastFeedingEd = _codeService.GetCodeList(38, True).cCodeList
        _phoneType = _codeService.GetCodeList(105, True).cCodeList
        _altPhoneType = _codeService.GetCodeList(105, True).cCodeList

        ' Staff lists must be loaded before RemoveCounselorsOfHiddenStaff below, which drops every
        ' counselor whose Stfp_ID is not in _staffForView.
        GetStaffPerson()

        ' The service returns its own dataset type; the translator maps it into the client entity
        ' that the view binds to, and Save maps it back.
        Dim aErdPCEntity As Services.SystemAdministration.BusinessObjects.BFPCSetupDatasetEntity = _systemAdminCSService.GetBFPCSetup()
        _bfPCEntity = _translator.Translate(Of cBFPCSetupDatasetEntity)(aErdPCEntity)

        RemoveCounselorsOfHiddenStaff()


        ShowSystemMessage()
        ' Guid.Empty is passed here, where Save passes the ID of the item that was current.
        View.BindData(Guid.Empty)

    End Sub

    ''' <summary>
    ''' Drops every counselor whose Stfp_ID is not in _staffForView, on load and after each save.
    ''' </summary>
    Private Sub RemoveCounselorsOfHiddenStaff()
        ' i advances only when a counselor is kept, because RemoveAt shifts the next item into
        ' slot i. Example: [A hidden, B hidden, C shown] removes A, then checks B at index 0 and
        ' removes it, then keeps C. The staff list is scanned in full for each counselor.
        Dim i As Integer = 0
        While i < _bfPCEntity.cBFPeerCounselorList.Count
            Dim bfPC As cBFPeerCounselor = _bfPCEntity.cBFPeerCounselorList(i)
            Dim isFound As Boolean = False
            For Each c As cStaffPerson In _staffForView
                If bfPC.Stfp_ID.Equals(c.ID) Then
                    isFound = True
                    Exit For
                End If
            Next
            If isFound Then
                i += 1
            Else
                _bfPCEntity.cBFPeerCounselorList.RemoveAt(i)
            End If
        End While
    End Sub

    ''' <summary>
    ''' The update level picks the edit lists and the view level picks _staffForView. A view level
    ''' of None reuses the edit list. A level outside the four cases leaves that list as it was,
    ''' which is Nothing on the first load.
    ''' </summary>
    Private Sub GetStaffPerson()
        Dim userService As IUserService = WorkItem.Services.Get(Of IUserService)(True)
        Dim securityService As SecurityController.Interface.Services.ISecurityService = WorkItem.Services.Get(Of SecurityController.Interface.Services.ISecurityService)(True)

        If Not _updateLevel.HasValue Then
            _updateLevel = securityService.GetUpdatePermissionLevel("BF PC Setup")
        End If

        Select Case _updateLevel.Value
            Case Level.None
                _staffForEdit = New ClientList(Of cStaffPerson)
                _activeStaffForEdit = New ClientList(Of cStaffPerson)
            Case Level.Clinic
                _staffForEdit = userService.GetUsersFromMyClinic(True, False)
                _activeStaffForEdit = userService.GetUsersFromMyClinic(True, True)
            Case Level.Agency
                _staffForEdit = userService.GetUsersFromMyAgency(True, False, False)
                _activeStaffForEdit = userService.GetUsersFromMyAgency(True, False, True)
            Case Level.State
                _staffForEdit = userService.GetUsersFromMyAgencies(True, False, True, False)
                _activeStaffForEdit = userService.GetUsersFromMyAgencies(True, False, True, True)
        End Select

        Select Case securityService.GetViewPermissionLevel("BF PC Setup")
            Case Level.None
                _staffForView = _staffForEdit
            Case Level.Clinic
                _staffForView = userService.GetUsersFromMyAgency(True, True, False)
            Case Level.Agency
                _staffForView = userService.GetUsersFromMyAgencies(True, True, False)
            Case Level.State
                _staffForView = userService.GetAllUsers(True, False)
        End Select

    End Sub

    Public Function CreateBFPeerCounselor() As cBFPeerCounselor
        Dim bfPC As New cBFPeerCounselor(True)
        ' DefaultAreaCode reads the system parameter again on each access, so both area codes
        ' trigger a lookup.
        bfPC.PrimaryAreaCode = Me.DefaultAreaCode
        bfPC.AlternateAreaCode = Me.DefaultAreaCode
        Return bfPC
    End Function

    Public Function CreateBFPeerCounselorDetail() As cBFPeerCounselorDetail
        Return New cBFPeerCounselorDetail(True)
    End Function

    ''' <summary>
    ''' Resets _strErrorMsg and runs the counselor's validation rules. For a new counselor it also
    ''' counts the rows in Data that share its Stfp_ID. The limit is above one, so a single match
    ''' passes; a new row plus an existing row for the same staff person counts 2 and adds error
    ''' 4007.
    ''' </summary>
    Public Function Validate(ByVal BFPeerCounselor As cBFPeerCounselor) As Boolean

        Dim ErrorService As IErrorMessageService = WorkItem.Services.Get(Of IErrorMessageService)(True)
        Dim ErrorMessages As New ClientList(Of cErrorMessage)

        If _strErrorMsg Is Nothing Then
            _strErrorMsg = New StringBuilder
        Else
            _strErrorMsg.Length = 0
        End If

        Dim results As ValidationResults = Validation.Validate(BFPeerCounselor)

        If BFPeerCounselor.isNew Then
            Dim nbrFoundName As Integer = 0
            For Each listedCounselor As cBFPeerCounselor In Data.cBFPeerCounselorList
                With listedCounselor
                    If .Stfp_ID.Equals(BFPeerCounselor.Stfp_ID) Then
                        nbrFoundName += 1
                    End If
                End With
            Next

            If nbrFoundName > 1 Then
                Dim targets As New List(Of String)
                targets.Add("User's Name")
                results.AddResult(New WICValidationResult(targets, "4007", Me, "User's Name", Nothing, Nothing))

            End If

        End If

        Dim error_message As cErrorMessage
        ' Each result's Message is parsed as an error number, and the stored text is formatted
        ' with the result's Parameters. A non-numeric Message throws in Convert.ToInt32, and every
        ' result must cast to WICValidationResult. The duplicate-name error is moved to the front
        ' of the list.
        For Each result As WICValidationResult In results
            error_message = ErrorService.GetErrorMessage(Convert.ToInt32(result.Message))
            error_message.PublicErrorDc = String.Format(error_message.PublicErrorDc, result.Parameters)
            _strErrorMsg.Append(error_message.PublicErrorDc & ControlChars.CrLf)
            If (result.Key = "User's Name" And result.Message = "4007") Then
                ErrorMessages.Insert(0, error_message)
            Else
                ErrorMessages.Add(error_message)
            End If
        Next

        ' The list is published even when empty, so the ShowMessages subscriber also hears about a
        ' clean validation.
        RaiseEvent SendMessages(Me, New EventArgs(Of ClientList(Of cErrorMessage))(ErrorMessages))


        Return ErrorMessages.Count = 0

    End Function

    <EventPublication("PopupChooseCity", PublicationScope.Global)> _
    Public Event ChooseCity As EventHandler(Of System.EventArgs)

    Public Function GetZipCode(ByVal zipCode As String) As cZipCodeLookUp
        Dim aZipCodeLookUp As New cZipCodeLookUp
        ' Only a 5-digit zip is looked up; any other returns an empty lookup. The string is
        ' converted to Int32, so "02134" is sent as 2134.
        Dim zip As Integer
        ' NumberStyles.None accepts digits only, so "+1234" or " 1234" fails here and an empty
        ' lookup is returned.
        If zipCode.Length = 5 AndAlso Int32.TryParse(zipCode, Globalization.NumberStyles.None, Nothing, zip) Then
            aZipCodeLookUp = _zipCodeService.GetZipCodeLookUp(zip)
        End If
        Return aZipCodeLookUp
    End Function

    ''' <summary>
    ''' A zip code that is empty or not five characters long changes nothing. With exactly one city
    ''' that city is set directly, and with none the City is left as it was.
    ''' </summary>
    Public Sub OnZipCodeChange(ByVal address As cBFPeerCounselor)

        If String.IsNullOrEmpty(address.ZipCode) Then
        ElseIf address.ZipCode.Length <> 5 Then
        Else

            Dim aZipCodeLookUp As cZipCodeLookUp = GetZipCode(address.ZipCode)
            Dim city As cCity

            Dim size As Integer = aZipCodeLookUp.cCityList.Count
            If size = 1 Then
                address.City = aZipCodeLookUp.cCityList(0).CityName
            ElseIf size > 0 Then
                ' set the input parameters here
                WorkItem.RootWorkItem.State("PopupInput") = aZipCodeLookUp.cCityList
                RaiseEvent ChooseCity(Me, New EventArgs)
                city = CType(WorkItem.RootWorkItem.State("PopupOutput"), cCity)
                If Not String.IsNullOrEmpty(city.CityName) Then
                    address.City = city.CityName
                End If
            End If

        End If

    End Sub

#End Region

#Region " Save "
    Protected Overrides Function Save() As Boolean

        ' The view gets focus before its state is read.
        View.SetFocus()

        Dim bSaved As Boolean = True
        ' Save depends on a previous Validate call to fill _strErrorMsg; if it is not empty, the
        ' text is shown and False is returned with nothing sent.
        If _strErrorMsg.Length <= 0 Then

            Dim aErdPCEntity As Services.SystemAdministration.BusinessObjects.BFPCSetupDatasetEntity
            ' The current item is captured before _bfPCEntity is replaced, so its ID can be used
            ' to rebind after the save.
            Dim aPeerCounselor As cBFPeerCounselor = View.CurrentBoundItem

            ' The working entity is trimmed in place before translation; right after, it is
            ' replaced by the service's result, so the view never binds to the trimmed copy.
            _bfPCEntity.RemoveUnchanged()


            aErdPCEntity = _systemAdminCSService.SaveBFPCSetup(_translator.Translate(Of Services.SystemAdministration.BusinessObjects.BFPCSetupDatasetEntity)(_bfPCEntity))
            _bfPCEntity = _translator.Translate(Of cBFPCSetupDatasetEntity)(aErdPCEntity)
            ' The returned dataset can again hold counselors of staff outside _staffForView, so it
            ' is filtered the same way as on load.
            RemoveCounselorsOfHiddenStaff()

            RaiseEvent UpdateBFPC(Me, New EventArgs)

            If aPeerCounselor Is Nothing Then
                View.BindData(Guid.Empty)
            Else
                View.BindData(aPeerCounselor.ID)
            End If
        Else
            MessageBox.Show(_strErrorMsg.ToString(), "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            bSaved = False
        End If

        Return bSaved

    End Function

    ''' <summary>
    ''' Nothing further happens after a save; Save itself already rebinds the view.
    ''' </summary>
    Protected Overrides Sub EndSave(ByVal saveDone As Boolean)

    End Sub

    Protected Overrides Sub PrepareToClose()
        MyBase.PrepareToClose()
        View.PrepareToClose()
    End Sub

    Public Sub UnableToDeActivate()
        Dim ErrorService As IErrorMessageService = WorkItem.Services.Get(Of IErrorMessageService)(True)
        ' Error text 4006 is formatted with the screen name as its placeholder argument.
        Dim ErrorMessage As cErrorMessage = ErrorService.GetErrorMessage(4006)
        ErrorMessage.PublicErrorDc = String.Format(ErrorMessage.PublicErrorDc, "BF PC Setup")
        MessageBox.Show(ErrorMessage.PublicErrorDc, "Unable to DeActivate",
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

#End Region

#Region " Close "
    ''' <summary>
    ''' e.Data tells the publisher of Close or CloseYourView whether closing went ahead; the view is
    ''' torn down only when it is True.
    ''' </summary>
    Private Sub CloseMyView(ByVal e As EventArgs(Of Boolean))
        e.Data = CheckAndSave()
        If e.Data Then
            OnCloseView()
        End If
    End Sub

    <EventSubscription("CloseYourView", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnCloseMyView(ByVal sender As Object, ByVal e As EventArgs(Of Boolean))
        CloseMyView(e)
    End Sub

    ''' <summary>
    ''' Looks for any new or changed counselor, or any new or changed detail row, and stops at the
    ''' first one found. Example: an unchanged counselor with one new detail still triggers the
    ''' prompt. Yes returns Save's result, which is False while validation errors are pending; No
    ''' returns True and drops the edits; Cancel returns False.
    ''' </summary>
    Protected Function CheckAndSave() As Boolean
        'Before closing a view, this routine must be called
        'to CheckAndSave

        View.SetFocus()

        Dim bOK As Boolean = True
        Dim bChanged As Boolean = False

        For Each bfPC As cBFPeerCounselor In _bfPCEntity.cBFPeerCounselorList
            If bfPC.isNew OrElse bfPC.isChanged Then
                bChanged = True
                ' Leaving here skips the detail scan for this counselor, which is not needed once
                ' a change is known.
                Exit For
                'Let's find out quickly if there is a PC changed or added
            End If
            For Each bfPCDetail As cBFPeerCounselorDetail In bfPC.cBFPeerCounselorDetailList
                If bfPCDetail.isNew OrElse bfPCDetail.isChanged Then
                    bChanged = True
                End If
            Next
            If bChanged Then
                Exit For
            End If
        Next

        If bChanged Then
            Dim ErrorService As IErrorMessageService = WorkItem.Services.Get(Of IErrorMessageService)(True)
            Dim ErrorMessage As cErrorMessage = ErrorService.GetErrorMessage(9041)
            Dim DialogResult As DialogResult = MessageBox.Show(ErrorMessage.PublicErrorDc, "Save Confirmation",
                            MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            If DialogResult = DialogResult.Yes Then
                bOK = Save()
            ElseIf DialogResult = DialogResult.No Then
                bOK = True
            ElseIf DialogResult = DialogResult.Cancel Then
                bOK = False
            End If
        Else
            bOK = True

        End If

        Return bOK

    End Function

    ''' <summary>
    ''' Closes through the base class, removes the save task and system message, disposes the view
    ''' if it is disposable, and then disposes this presenter, which must not be used afterwards.
    ''' </summary>
    Public Sub OnCloseView()
        MyBase.CloseView()

        RemoveSaveTask()
        RemoveSystemMessage()

        If TypeOf View Is IDisposable Then
            CType(View, IDisposable).Dispose()
        End If

        Me.Dispose()

    End Sub
#End Region

#Region " Send Messages to CSFrame "
    ''' <summary>
    ''' Global publication, so any subscriber to ShowMessages gets each list that Validate builds.
    ''' </summary>
    <EventPublication("ShowMessages", PublicationScope.Global)> _
    Public Event SendMessages As EventHandler(Of EventArgs(Of ClientList(Of cErrorMessage)))
#End Region

#Region "BF PC Setup (EventBroker) "
    ''' <summary>
    ''' Raised after each successful save, once the new dataset is loaded and filtered.
    ''' </summary>
    <EventPublication("UpdateBFPC", PublicationScope.Global)> _
    Public Event UpdateBFPC As EventHandler

    <EventSubscriptionAttribute("Close", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnClose(ByVal sender As Object, ByVal e As EventArgs(Of Boolean))
        CloseMyView(e)
    End Sub
#End Region

#Region " Code Table "

    ''' <summary>
    ''' Returns the entity that is replaced on load and on each save, so callers should read it
    ''' again rather than hold on to it.
    ''' </summary>
    Public ReadOnly Property Data() As cBFPCSetupDatasetEntity
        Get
            Return _bfPCEntity
        End Get
    End Property


    Public ReadOnly Property Language() As ClientList(Of cCode)
        Get
            Return _language
        End Get
    End Property

    ''' <summary>
    ''' Each get builds a new list of the codes whose Status is "A"; the other Active properties
    ''' below follow the same pattern for their own lists.
    ''' </summary>
    Public ReadOnly Property LanguageActive() As ClientList(Of cCode)
        Get
            Dim filteredClientList As ClientList(Of cCode) = New ClientList(Of cCode)()
            Language.FindIntheList(New System.Collections.Hashtable() _
            From {{"Status", "A"}}, _
            filteredClientList)
            Return filteredClientList
        End Get
    End Property

    Public ReadOnly Property EdLevel() As ClientList(Of cCode)
        Get
            Return _edLevel
        End Get
    End Property

    Public ReadOnly Property EdLevelActive() As ClientList(Of cCode)
        Get
            Dim filteredClientList As ClientList(Of cCode) = New ClientList(Of cCode)()
            EdLevel.FindIntheList(New System.Collections.Hashtable() _
            From {{"Status", "A"}}, _
            filteredClientList)
            Return filteredClientList
        End Get
    End Property

    Public ReadOnly Property BreastFeedingEd() As ClientList(Of cCode)
        Get
            Return _breastFeedingEd
        End Get
    End Property

    Public ReadOnly Property BreastFeedingEdActive() As ClientList(Of cCode)
        Get
            Dim filteredClientList As ClientList(Of cCode) = New ClientList(Of cCode)()
            BreastFeedingEd.FindIntheList(New System.Collections.Hashtable() _
            From {{"Status", "A"}}, _
            filteredClientList)
            Return filteredClientList
        End Get
    End Property

    Public ReadOnly Property PhoneType() As ClientList(Of cCode)
        Get
            Return _phoneType
        End Get
    End Property

    Public ReadOnly Property PhoneTypeActive() As ClientList(Of cCode)
        Get
            Dim filteredClientList As ClientList(Of cCode) = New ClientList(Of cCode)()
            PhoneType.FindIntheList(New System.Collections.Hashtable() _
            From {{"Status", "A"}}, _
            filteredClientList)
            Return filteredClientList
        End Get
    End Property

    Public ReadOnly Property AltPhoneType() As ClientList(Of cCode)
        Get
            Return _altPhoneType
        End Get
    End Property

    Public ReadOnly Property AltPhoneTypeActive() As ClientList(Of cCode)
        Get
            Dim filteredClientList As ClientList(Of cCode) = New ClientList(Of cCode)()
            AltPhoneType.FindIntheList(New System.Collections.Hashtable() _
            From {{"Status", "A"}}, _
            filteredClientList)
            Return filteredClientList
        End Get
    End Property


    ''' <summary>
    ''' Reads the parameter on every access and returns its text unchanged only when it parses as
    ''' Int16 between 0 and 998. Example: "614" returns "614", "007" returns "007", while "999" or
    ''' "abc" returns an empty string. Because the default integer style allows surrounding spaces,
    ''' " 61" is returned with its space.
    ''' </summary>
    Public ReadOnly Property DefaultAreaCode() As String
        Get
            Dim areaCode As String = String.Empty
            Dim cSystemParameter As SystemParameterController.Interface.BusinessEntities.cSystemParameter = Me._sysParamsService.GetSystemParameter("System.DefaultAreaCode")
            Dim result As Int16
            If Not String.IsNullOrEmpty(cSystemParameter.CharacterValue) AndAlso Int16.TryParse(cSystemParameter.CharacterValue, result) Then
                If (result > -1) And (result < 999) Then
                    areaCode = cSystemParameter.CharacterValue
                End If

            End If
            Return areaCode
        End Get
    End Property

#End Region


End Class
