' A WinForms smart part that shows peer counselor records one at a time through a navigator, with
' a history grid of activation periods for the current record. The injected presenter supplies the
' data, the combo lists, access rights and new objects. BindData binds the combos, the counselor
' list and the detail list, then locks the fields. The _bDataBound and _bReadOnly flags are shared
' state: list and position events do nothing until binding finishes, and the Make and Deactivate
' buttons follow read-only state, edit rights and whether an open period exists.
Imports System.Windows.Forms
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports Microsoft.Practices.ObjectBuilder
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.Infrastructure.Layout
Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities

Imports TALMEBEX.UserController.Interface
Imports TALMEBEX.UserController.Interface.BusinessEntities
Imports TALMEBEX.BFPCSetup.Interface.BusinessEntities
Imports TALMEBEX.BFPCSetup.Interface

<SmartPart()> _
Public Class BFPCSetupView
    Inherits BaseClass_Navigator_Form
    Implements IBFPCSetupView

#Region "Private Class Variables"

    ''' <summary>
    ''' Set only through the Presenter property; OnLoad, BindData and most handlers use it without a
    ''' null check, so it must be assigned before the form loads.
    ''' </summary>
    Private _presenter As BFPCSetupViewPresenter = Nothing
    ''' <summary>
    ''' False while BindData rebinds, so the ListChanged and PositionChanged handlers skip
    ''' validation and security work on half-finished bindings.
    ''' </summary>
    Private _bDataBound As Boolean = False
    ''' <summary>
    ''' Holds the last value passed to MakeReadOnly; SetActivateButtons reads it to disable both
    ''' buttons.
    ''' </summary>
    Private _bReadOnly As Boolean = False
#End Region

#Region "Presenter Setup"

    ''' <summary>
    ''' The CreateNew attribute has ObjectBuilder build a new presenter and inject it here.
    ''' </summary>
    <CreateNew()> Public WriteOnly Property Presenter() As BFPCSetupViewPresenter
        Set(ByVal value As BFPCSetupViewPresenter)
            _presenter = value
            ' The back reference lets the presenter call the IBFPCSetupView members on this form.
            _presenter.View = Me
        End Set
    End Property

#End Region

#Region "Implementations"
    'sets the focus
    Public Sub SetFocus() Implements IBFPCSetupView.SetFocus
        Me.txtFocus.Focus()
    End Sub
    ''implementation for make read only - handles field level ReadOnly of all controls on screen
    Protected Overrides Sub MakeReadOnly(ByVal value As Boolean) Implements IBFPCSetupView.MakeReadOnly
        ' Each editable control gets ReadOnly = value and TabStop = Not value, so locked fields
        ' drop out of the tab order.
        cboUserName.ReadOnly = value
        cboUserName.TabStop = Not value
        ' Required markers on the user name and ZIP labels appear only while the form is editable.
        extBase.SetRequired(lblUserName, Not value)
        extBase.SetRequired(lblZipCode, Not value)

        cboLanguage.ReadOnly = value
        cboLanguage.TabStop = Not value
        cboEducationLevel.ReadOnly = value
        cboEducationLevel.TabStop = Not value
        cboBFEducation.ReadOnly = value
        cboBFEducation.TabStop = Not value
        txtPhoneNumber.ReadOnly = value
        txtPhoneNumber.TabStop = Not value
        cboPhoneType.ReadOnly = value
        cboPhoneType.TabStop = Not value
        txtAlternatePhoneNumber.ReadOnly = value
        txtAlternatePhoneNumber.TabStop = Not value
        cboAlternatePhoneType.ReadOnly = value
        cboAlternatePhoneType.TabStop = Not value
        txtCity.ReadOnly = value
        ' City never takes a tab stop, even when editable; the history grid below never does
        ' either.
        txtCity.TabStop = False
        txtZipCode.ReadOnly = value
        txtZipCode.TabStop = Not value
        txtNotes.ReadOnly = value
        txtNotes.TabStop = Not value
        grdBFPCHistory.TabStop = False
        ' Recorded last so that SetActivateButtons, when called afterwards, sees the new state.
        _bReadOnly = value
    End Sub
    ''Binds the form to the presenter data
    Public Sub BindData(ByVal newid As Guid) Implements IBFPCSetupView.BindData
        ' Cleared before rebinding so that events raised while the sources are reassigned skip the
        ' work that needs a finished binding.
        _bDataBound = False
        BindComboBoxes()

        NavigatorControl.NavigatorDeleteIsUsed = False
        ' The navigator shows each record's ShortDate text and uses RecordedDt as its value.
        NavigatorControl.DisplayMember = "ShortDate"
        NavigatorControl.ValueMember = "RecordedDt"
        bsBFPCList.DataSource = _presenter.Data
        bsBFPCList.DataMember = "cBFPeerCounselorList"
        ' Mono drops the detail source's DataMember while the designer's type source is unbound,
        ' so the history is bound again here to the counselor list that now has items.
        bsCBFPeerCounselorDetailList.DataMember = "cBFPeerCounselorDetailList"
        _bDataBound = True
        ' Every bind ends in the locked state, and edit mode must be entered through the
        ' navigator.
        MakeReadOnly(True)
        ' Runs after MakeReadOnly(True), so _bReadOnly is True and both buttons end up disabled.
        SetActivateButtons()
        ' With no records the edit button is disabled and PopulateModDateAndUser is skipped,
        ' because it casts Current without a null check.
        If bsBFPCList.Count = 0 Then
            NavigatorControl.NavigatorEditIsEnabled = False
        Else
            ' Guid.Empty means the caller has no record to select, and the position is left where
            ' binding put it.
            If Not newid.Equals(Guid.Empty) Then
                bsBFPCList.Position = _presenter.Data.cBFPeerCounselorList.FindIndex(Function(i As cBFPeerCounselor) _
                             i.ID = newid)
            End If
            NavigatorControl.NavigatorEditIsEnabled = True
            PopulateModDateAndUser()
        End If

    End Sub
    ''Implementation: IBFPCSetup
    Private Sub PrepareToClose() Implements IBFPCSetupView.PrepareToClose


        ' List change events are switched off before references are dropped, so no handler runs
        ' against sources that are being torn down.
        If bsCBFPeerCounselorDetailList IsNot Nothing Then
            bsCBFPeerCounselorDetailList.RaiseListChangedEvents = False
            bsCBFPeerCounselorDetailList = Nothing
        End If
        If bsBFPCList IsNot Nothing Then
            bsBFPCList.RaiseListChangedEvents = False
            bsBFPCList = Nothing
        End If
        If extBase IsNot Nothing Then
            extBase.CleanUp()
            extBase.Dispose()
            extBase = Nothing

        End If
    End Sub
   ''Implements IBFPCSetup 
    Public ReadOnly Property CurrentBoundItem() As cBFPeerCounselor Implements IBFPCSetupView.CurrentBoundItem
        Get
            ' Returns Nothing when the list has no current item.
            Return CType(bsBFPCList.Current, cBFPeerCounselor)
        End Get
    End Property
#End Region

#Region "Methods"

    ''handles the initial setup of the form
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        grdBFPCHistory.SetGridStyle()
        colEffectiveDate.SortMode = DataGridViewColumnSortMode.NotSortable
        colDeactivationDate.SortMode = DataGridViewColumnSortMode.NotSortable
        ' TopLevel False lets the form be hosted inside another control instead of as its own
        ' window.
        Me.TopLevel = False
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        ' The presenter is notified before the base load runs, and the grid and label sizes are
        ' fixed after it.
        _presenter.OnViewReady()
        MyBase.OnLoad(e)
        grdBFPCHistory.Size = New Size(431, 70)
        lblBFPCHistory.Size = New Size(431, 16)
    End Sub

    ''Bind all Combo Boxes that are required to populate screen data
    Public Sub BindComboBoxes()
        'put the user list into the user name combobox
        cboUserName.ValueMember = "ID"
        ' Each combo receives two presenter lists, a full list in MyList and an active one in
        ' MyActiveList, and user names bind by ID with FirstLastName as the display text.
        cboUserName.DisplayMember = "FirstLastName"
        cboUserName.MyList = _presenter.StaffForView
        cboUserName.MyActiveList = _presenter.ActiveStaffForEdit

        ' The code-table combos all use AssignedCd as the stored value and LongDc as the displayed
        ' text.
        cboLanguage.ValueMember = "AssignedCd"
        cboLanguage.DisplayMember = "LongDc"
        cboLanguage.MyList = _presenter.Language
        cboLanguage.MyActiveList = _presenter.LanguageActive

        cboEducationLevel.ValueMember = "AssignedCd"
        cboEducationLevel.DisplayMember = "LongDc"
        cboEducationLevel.MyList = _presenter.EdLevel
        cboEducationLevel.MyActiveList = _presenter.EdLevelActive

        cboBFEducation.ValueMember = "AssignedCd"
        cboBFEducation.DisplayMember = "LongDc"
        cboBFEducation.MyList = _presenter.BreastFeedingEd
        cboBFEducation.MyActiveList = _presenter.BreastFeedingEdActive

        cboPhoneType.ValueMember = "AssignedCd"
        cboPhoneType.DisplayMember = "LongDc"
        cboPhoneType.MyList = _presenter.PhoneType
        cboPhoneType.MyActiveList = _presenter.PhoneTypeActive

        cboAlternatePhoneType.ValueMember = "AssignedCd"
        cboAlternatePhoneType.DisplayMember = "LongDc"
        cboAlternatePhoneType.MyList = _presenter.AltPhoneType
        cboAlternatePhoneType.MyActiveList = _presenter.AltPhoneTypeActive

    End Sub
    ''Make the Make BF PC and Deactivate BF PC buttons enabled or disabled based on the Peer Counselor Selected
    Private Sub SetActivateButtons()
        'Disable all controls if the user has been deleted
        If cboUserName.SelectedItem IsNot Nothing Then
            ' A selected staff member with Status "D" forces the whole form read-only, which then
            ' disables both buttons in the branch below.
            Dim sf As cStaffPerson = CType(cboUserName.SelectedItem, cStaffPerson)
            If sf.Status = "D" Then
                MakeReadOnly(True)
            End If
        End If

        If _bReadOnly Then
            btnMakeBFPC.Enabled = False
            btnDeactivateBFPC.Enabled = False
        Else
            ' Both buttons stay disabled when there is no record to act on.
            If bsBFPCList.Count = 0 Then
                btnMakeBFPC.Enabled = False
                btnDeactivateBFPC.Enabled = False
            Else
                ' Make starts enabled by edit rights and Deactivate disabled. Any detail without a
                ' DeactivationDt, meaning an open period, reverses this. For example, details
                ' [closed, open] leave Make disabled and Deactivate set to _canEdit.
                btnMakeBFPC.Enabled = _canEdit
                btnDeactivateBFPC.Enabled = False
                Dim bfpc As cBFPeerCounselor = CType(bsBFPCList.Current, cBFPeerCounselor)
                Dim FList As ClientList(Of cBFPeerCounselorDetail) = bfpc.cBFPeerCounselorDetailList
                If FList.Count > 0 Then
                    For Each cbd As cBFPeerCounselorDetail In FList
                        If cbd.DeactivationDt.HasValue = False Then
                            btnMakeBFPC.Enabled = False
                            btnDeactivateBFPC.Enabled = _canEdit
                        End If
                    Next
                End If
            End If
        End If
        ' Re-runs the phone checks so the phone-type combos and their required markers match the
        ' current record and read-only state.
        txtPhoneNumber_Validated(Me, New EventArgs)
        txtAlternatePhoneNumber_Validated(Me, New EventArgs)
    End Sub
    ''Handles the validate for the ZIP code.  When the zip code is validated it attempts to fill in the other 
    'zip code, city, and state look up fields.
    Private Sub txtZipCode_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZipCode.Validated
        ' The lookup is skipped when the field is locked, when there is no record or when the ZIP
        ' is empty.
        If txtZipCode.ReadOnly OrElse bsBFPCList.Current Is Nothing Then
            Return
        End If
        Dim bfpc As cBFPeerCounselor
        bfpc = CType(bsBFPCList.Current, cBFPeerCounselor)
        If String.IsNullOrEmpty(bfpc.ZipCode) Then
            Return
        End If
        _presenter.OnZipCodeChange(bfpc)
        ' ResetBindings(False) refreshes displayed values only, so the city and other fields that
        ' the presenter filled in on bfpc appear on screen.
        bsBFPCList.ResetBindings(False)
    End Sub
    ''Populates Modifydate and Modifyuser
    Private Sub PopulateModDateAndUser()
        Dim intCount As Integer = 0
        Dim strModifiedUser As String = String.Empty
        Dim strModifiedDate As String = String.Empty
        ' The newest ModifyDt across the counselor and its details wins. Because the test is a
        ' strict >, a tie keeps the earlier one. Example: counselor modified on day 3 and a detail
        ' on day 5 shows the detail's user and date. If nothing beats MinValue, both labels are
        ' blank.
        Dim dtDate As Date = Date.MinValue

        Dim pc As cBFPeerCounselor = CType(bsBFPCList.Current, cBFPeerCounselor)
        If pc.ModifyDt > dtDate Then
            dtDate = pc.ModifyDt
            strModifiedUser = pc.ModifiedUserName
            strModifiedDate = pc.ModifiedDate
        End If

        For Each bfpr As cBFPeerCounselorDetail In pc.cBFPeerCounselorDetailList
            If bfpr.ModifyDt > dtDate Then
                dtDate = bfpr.ModifyDt
                strModifiedUser = bfpr.ModifiedUserName
                strModifiedDate = bfpr.ModifiedDate
            End If
        Next

        lblmodifiedDate.Text = strModifiedDate
        lblModifiedUser.Text = strModifiedUser

    End Sub

    ''handles the security for the control
    Protected Overrides Sub SetSecurity()

        ' Without a presenter or an access object, all three rights fall back to False before the
        ' base class applies them.
        Dim bAccess As TALMEBEX.Infrastructure.Interface.IUnitAccess = Nothing

        If _presenter IsNot Nothing Then
            ' Rights are requested for the current record, which may be Nothing when the list is
            ' empty.
            bAccess = _presenter.GetAccess(CType(bsBFPCList.Current, TALMEBEX.BFPCSetup.Interface.BusinessEntities.cBFPeerCounselor))
        End If
  
        If bAccess IsNot Nothing Then
            _canAdd = bAccess.CanAdd
            _canEdit = bAccess.CanEdit
            _canDelete = bAccess.CanDelete
        Else
            _canAdd = False
            _canEdit = False
            _canDelete = False
        End If

        MyBase.SetSecurity()

    End Sub
    ''sets security
    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        ' Rights are computed before the base shown logic runs.
        SetSecurity()
        MyBase.OnShown(e)
    End Sub
    ''handles make button click
    Private Sub btnMakeBFPC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMakeBFPC.Click
        ' AddNew raises the detail source's AddingNew event, whose handler creates the detail and
        ' links it to the current counselor.
        bsCBFPeerCounselorDetailList.AddNew()
        grdBFPCHistory.ClearSelection()
        btnMakeBFPC.Focus()

    End Sub
    ''handles deactivate button click
    Private Sub btnDeactivateBFPC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeactivateBFPC.Click
        ' Deactivation proceeds only when the assignment label reads "NO", trimmed and
        ' case-insensitive; otherwise the presenter reports that it cannot deactivate.
        If lblCurrentAssignmentNumber.Text.Trim.ToUpper.Equals("NO") Then
            Dim bfpc As cBFPeerCounselor = CType(bsBFPCList.Current, cBFPeerCounselor)
            Dim FList As ClientList(Of cBFPeerCounselorDetail) = bfpc.cBFPeerCounselorDetailList
            For Each cbd As cBFPeerCounselorDetail In FList
                If cbd.DeactivationDt Is Nothing Then
                    ' Only the first open period is closed, with the current time.
                    cbd.DeactivationDt = Date.Now
                    Exit For
                End If
            Next
            ' Refreshing the detail source raises ListChanged, whose handler recomputes the
            ' buttons and modification info.
            bsCBFPeerCounselorDetailList.ResetBindings(False)
        Else
            _presenter.UnableToDeActivate()
        End If
    End Sub
    ''set new object
    Private Sub bsBFPCList_AddingNew(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsBFPCList.AddingNew
        ' The presenter creates the record, and focus moves to the user name, the first field to
        ' fill.
        e.NewObject = _presenter.CreateBFPeerCounselor()
        cboUserName.Focus()
    End Sub
    ''set security if one is populated
    Private Sub bsBFPCList_PositionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles bsBFPCList.PositionChanged
        ' Access is evaluated per current record, so it must be recomputed whenever the position
        ' moves. While BindData rebinds there may be no current record yet (Mono raises the event
        ' before it sets one), and OnShown or the next move sets the rights.
        If _bDataBound Then SetSecurity()
    End Sub
    ''new 
    Private Sub bsCBFPeerCounselorDetailList_AddingNew(ByVal sender As Object, ByVal e As System.ComponentModel.AddingNewEventArgs) Handles bsCBFPeerCounselorDetailList.AddingNew
        e.NewObject = _presenter.CreateBFPeerCounselorDetail()
        ' The new detail gets the current counselor's ID as its foreign key; with no current
        ' counselor it stays unlinked.
        Dim bcd As cBFPeerCounselorDetail = CType(e.NewObject, cBFPeerCounselorDetail)
        If bsBFPCList.Current IsNot Nothing Then
            Dim bcp As cBFPeerCounselor = CType(bsBFPCList.Current, cBFPeerCounselor)
            bcd.BFPeerCounselor_ID = bcp.ID
        End If


    End Sub
    ''Manage changes to the detail list
    Private Sub bsCBFPeerCounselorDetailList_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsCBFPeerCounselorDetailList.ListChanged
        ' After binding, the handler validates the current counselor to enable or block navigation
        ' (only when _enableValidate is set), then refreshes the buttons and modification info.
        grdBFPCHistory.ClearSelection()
        If _bDataBound Then
            If Not bsBFPCList.Current Is Nothing AndAlso _enableValidate Then
                NavigatorControl.EnableNavigation = _presenter.Validate(CType(bsBFPCList.Current, cBFPeerCounselor))
            End If
            SetActivateButtons()
            If bsBFPCList.Current IsNot Nothing Then PopulateModDateAndUser()
        End If
    End Sub
    ''handles move next item click
    Protected Overrides Sub OnMoveNextItemClick()
        ' After each move, focus returns to txtFocus.
        MyBase.OnMoveNextItemClick()
        Me.txtFocus.Focus()
    End Sub

    Protected Overrides Sub OnMovePreviousItemClick()
        MyBase.OnMovePreviousItemClick()
        Me.txtFocus.Focus()
    End Sub

    Protected Overrides Sub OnEditItemClick()
        MyBase.OnEditItemClick()
        If bsBFPCList.Current IsNot Nothing Then
            Dim bcp As cBFPeerCounselor = CType(bsBFPCList.Current, cBFPeerCounselor)
            ' The user name stays editable only on records not yet saved.
            cboUserName.ReadOnly = Not bcp.isNew
        End If
        cboLanguage.Focus()
        ' Button states are recomputed after the base edit handling changes the read-only state.
        SetActivateButtons()
    End Sub
#End Region


    Private Sub txtPhoneNumber_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPhoneNumber.Validated
        Dim bRetVal As Boolean
        If txtPhoneNumber.ReadOnly = False AndAlso bsBFPCList.Current IsNot Nothing Then
            Dim bfpc As cBFPeerCounselor = CType(bsBFPCList.Current, cBFPeerCounselor)
            ' The type combo opens only when the number is exactly 10 characters and numeric. When
            ' the box is read-only or there is no current record, bRetVal stays False, so the type
            ' label is not marked required.
            bRetVal = ((bfpc.PrimaryPhoneFull.Trim.Length = 10) And _
                            (IsNumeric(bfpc.PrimaryPhoneFull)))
            cboPhoneType.ReadOnly = Not bRetVal
            cboPhoneType.TabStop = bRetVal
        End If
        ' Runs even when the branch above was skipped, so a locked form clears the required
        ' marker.
        extBase.SetRequired(lblPhoneType, bRetVal)
    End Sub

    Private Sub txtAlternatePhoneNumber_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAlternatePhoneNumber.Validated
        Dim bRetVal As Boolean
        If txtAlternatePhoneNumber.ReadOnly = False AndAlso bsBFPCList.Current IsNot Nothing Then
            Dim bfpc As cBFPeerCounselor = CType(bsBFPCList.Current, cBFPeerCounselor)
            ' Same rule as the primary phone: the alternate type opens only for a numeric value
            ' exactly 10 characters long after trimming.
            bRetVal = ((bfpc.AlternatePhoneFull.Trim.Length = 10) And _
                            (IsNumeric(bfpc.AlternatePhoneFull)))
            cboAlternatePhoneType.ReadOnly = Not bRetVal
            cboAlternatePhoneType.TabStop = bRetVal
        End If
        ' A locked form or a missing record leaves bRetVal False and clears the marker.
        extBase.SetRequired(lblAlternatePhoneType, bRetVal)
    End Sub

End Class
