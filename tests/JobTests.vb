Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports TALMEBEX.BFPCSetup.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Services.SystemAdministration.BusinessObjects
Imports TALMEBEX.SystemAdminCSProxyService

''' <summary>One test a job, through the module as the host example joins it.</summary>
Public Class JobTests

    ''' <summary>
    ''' Builds the shell without Open, so no view is shown, and checks the module's services
    ''' directly; Get with True throws ServiceMissingException when the service is absent instead of
    ''' returning Nothing.
    ''' </summary>
    <Fact>
    Public Sub LoadModule_RegistersTheTranslatorsAndNeedsTheLoginAndTranslatorServices()
        Using shell As New MainForm("Ann Baker")
            Dim translator As IEntityTranslatorService = shell.RootWorkItem.Services.Get(Of IEntityTranslatorService)(True)
            Dim server As ISystemAdminClinicService = shell.RootWorkItem.Services.Get(Of ISystemAdminClinicService)(True)
            Dim business As cBFPCSetupDatasetEntity = translator.Translate(Of cBFPCSetupDatasetEntity)(server.GetBFPCSetup())
            ' The translated set holds all five counselors from the server, while the presenter
            ' later holds four (see the visibility test), so this translation does not narrow the
            ' list.
            Assert.Equal(5, business.cBFPeerCounselorList.Count)
            Assert.Equal(1, business.cBFPeerCounselorList(0).cBFPeerCounselorDetailList.Count)
            Assert.Equal("Yes", business.cBFPeerCounselorList(2).ParticipantCountGreaterThanZero)
        End Using
        ' Each bare work item holds only one of the two services the module needs; the lambda
        ' wraps both BuildNew and Load, so the assertion passes whichever of them finds the other
        ' service missing.
        Dim withoutLogin As New WorkItem
        withoutLogin.Services.Add(Of IEntityTranslatorService)(New EntityTranslatorService())
        Assert.Throws(Of ServiceMissingException)(Sub() withoutLogin.BuildNew(Of ModuleInitializer)().Load())
        Dim withoutTranslator As New WorkItem
        withoutTranslator.Services.Add(Of TALMEBEX.LoginController.Interface.Services.ILoginService)(New TALMEBEX.LoginController.Services.LoginService())
        Assert.Throws(Of ServiceMissingException)(Sub() withoutTranslator.BuildNew(Of ModuleInitializer)().Load())
    End Sub

    <Fact>
    Public Sub OpenBFPCSetup_ShowsTheViewInMainWorkspaceNamedByTheEvent()
        ' Open signs in, shows the shell and fires the "BF PC Setup" topic; the view is then found
        ' among the smart parts of MainWorkspace, and the Save command keeps its ampersand
        ' accelerator.
        Using shell As MainForm = Open("Ann Baker")
            Dim v As BFPCSetupView = View(shell)
            Assert.NotNull(v)
            Assert.Equal("BF PC Setup", v.ViewName)
            Assert.True(shell.MessageArea.Visible)
            Assert.Equal("&Save", shell.CommandStrip.Items("Save").Text)
        End Using
    End Sub

    <Fact>
    Public Sub ViewCounselors_KeepsVisibleStaffOnlyReadOnlyWithTheirLatestChange()
        Using shell As MainForm = Open("Ann Baker")
            Dim p As BFPCSetupViewPresenter = Presenter(shell)
            Dim names As Dictionary(Of Guid, String) = New TALMEBEX.LoginController.Services.LoginService().GetUserNames()
            ' Names are compared as an ordered array, so both which staff appear and their order
            ' matter; the fifth counselor of the server set is left out.
            Assert.Equal({"Carla Diaz", "Iris Jones", "Helen Irwin", "Nora Owens"}, p.Data.cBFPeerCounselorList.Select(Function(c) names(c.Stfp_ID)).ToArray())
            ' Three languages are loaded, but only two are active.
            Assert.Equal(3, p.Language.Count)
            Assert.Equal(2, p.LanguageActive.Count)
            Dim v As BFPCSetupView = View(shell)
            ' Before Edit the inputs stay read-only and Make BFPC is off.
            Assert.True(v.cboLanguage.ReadOnly)
            Assert.True(v.txtNotes.ReadOnly)
            Assert.False(v.btnMakeBFPC.Enabled)
            ' Carla's history row was changed after the counselor itself.
            Assert.Equal("03/05/2025", BaseField(Of Label)(v, "lblmodifiedDate").Text)
            ' The counselor row itself was last changed by Ann Baker on 02/03/2025 (see the
            ' translation test), so these labels show that the detail row's later stamp wins.
            Assert.Equal("Eva Frank", BaseField(Of Label)(v, "lblModifiedUser").Text)
        End Using
    End Sub

    <Fact>
    Public Sub AccessRights_AddFromAnyUpdateLevelEditOnlyForActiveStaffInTheEditList()
        Using shell As MainForm = Open("Ann Baker")
            ' The same navigator is read after each MoveTo, which sets the binding source position
            ' to the counselor's index in the presenter's list and pumps messages so the position
            ' handlers run before each check.
            Dim nav As TALMEBEX.Infrastructure.Layout.NavigatorUserControl = View(shell).NavigatorControl
            ' Ann Baker may add anywhere but may edit only Carla Diaz of these three.
            MoveTo(shell, "Iris Jones")
            Assert.True(nav.NavigatorAddIsEnabled)
            Assert.False(nav.NavigatorEditIsEnabled)
            MoveTo(shell, "Helen Irwin")
            Assert.False(nav.NavigatorEditIsEnabled)
            MoveTo(shell, "Carla Diaz")
            Assert.True(nav.NavigatorEditIsEnabled)
        End Using
        ' Eva Frank's edit list differs: Nora Owens opens, while Helen Irwin still does not.
        Using shell As MainForm = Open("Eva Frank")
            Dim nav As TALMEBEX.Infrastructure.Layout.NavigatorUserControl = View(shell).NavigatorControl
            MoveTo(shell, "Helen Irwin")
            Assert.False(nav.NavigatorEditIsEnabled)
            MoveTo(shell, "Nora Owens")
            Assert.True(nav.NavigatorEditIsEnabled)
        End Using
        Using shell As MainForm = Open("Carla Diaz")
            ' Carla Diaz has no add right at all, and GetAccess says so even for a null counselor.
            Assert.False(View(shell).NavigatorControl.NavigatorAddIsEnabled)
            Assert.False(Presenter(shell).GetAccess(Nothing).CanAdd)
        End Using
    End Sub

    <Fact>
    Public Sub AddCounselor_GivesANewCounselorWithTheDefaultAreaCodeOnBothPhones()
        Using shell As MainForm = Open("Ann Baker")
            Dim v As BFPCSetupView = View(shell)
            ' Add appends to the four loaded counselors, giving five, and makes the new one
            ' current.
            v.NavigatorControl.btnAdd.PerformClick()
            Application.DoEvents()
            Assert.Equal(5, v.bsBFPCList.Count)
            Dim added As cBFPeerCounselor = v.CurrentBoundItem
            Assert.True(added.isNew)
            ' Both area codes start from the same default, 503, and the user and ZIP boxes open
            ' for input.
            Assert.Equal("503", added.PrimaryAreaCode)
            Assert.Equal("503", added.AlternateAreaCode)
            Assert.False(v.cboUserName.ReadOnly)
            Assert.False(v.txtZipCode.ReadOnly)
        End Using
        ' Cancelling the new record of an empty list leaves no current record to read.
        Using shell As MainForm = Open("Ann Baker", Sub(root) root.Services.Add(Of ISystemAdminClinicService)(New NoCounselors()))
            ' The empty server is registered in prepare, before Show, so the presenter loads from
            ' it; the Focus calls move focus before and after the cancel so the view's enter and
            ' leave handling runs with no current record, and any exception there fails the test.
            Dim v As BFPCSetupView = View(shell)
            v.NavigatorControl.btnAdd.PerformClick()
            v.txtZipCode.Focus()
            v.bsBFPCList.CancelEdit()
            v.txtNotes.Focus()
            Assert.Equal(0, v.bsBFPCList.Count)
            Assert.False(v.btnMakeBFPC.Enabled)
        End Using
    End Sub

    ''' <summary>A server with no counselors yet.</summary>
    Private Class NoCounselors
        Implements ISystemAdminClinicService

        ''' <summary>
        ''' Both members return a fresh empty set, so a save against this server never brings
        ''' counselors back.
        ''' </summary>
        Public Function GetBFPCSetup() As BFPCSetupDatasetEntity Implements ISystemAdminClinicService.GetBFPCSetup
            Return New BFPCSetupDatasetEntity With {.BFPeerCounselorList = {}}
        End Function

        Public Function SaveBFPCSetup(ByVal dataset As BFPCSetupDatasetEntity) As BFPCSetupDatasetEntity Implements ISystemAdminClinicService.SaveBFPCSetup
            Return GetBFPCSetup()
        End Function
    End Class

    <Fact>
    Public Sub EditCounselor_KeepsTheUserAndOpensAPhoneTypeOnlyForTenDigits()
        Using shell As MainForm = Open("Ann Baker")
            ' Carla Diaz is first in the list and so already current; a BindingSource raises no
            ' position change when the position stays the same, so moving to Iris Jones first
            ' makes the move back a real change.
            MoveTo(shell, "Iris Jones")
            Dim v As BFPCSetupView = EditOf(shell, "Carla Diaz")
            ' In edit mode the user name stays read-only while language and primary phone type
            ' open; the asterisk marks the primary type as required because that phone has all ten
            ' digits.
            Assert.True(v.cboUserName.ReadOnly)
            Assert.False(v.cboLanguage.ReadOnly)
            Assert.False(v.cboPhoneType.ReadOnly)
            Assert.Equal("*Type", v.lblPhoneType.Text)
            ' The alternate phone has only its area code.
            Assert.True(v.cboAlternatePhoneType.ReadOnly)
            Assert.Equal("Type", v.lblAlternatePhoneType.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ZipLookup_OneCityFillsCitySeveralAskTheChooseCityPopupNoneKeepsIt()
        Using shell As MainForm = Open("Ann Baker")
            Dim p As BFPCSetupViewPresenter = Presenter(shell)
            ' The counselor comes straight from CreateBFPeerCounselor and is never added to the
            ' list; OnZipCodeChange writes the city onto the object it is given.
            Dim counselor As cBFPeerCounselor = p.CreateBFPeerCounselor()
            counselor.ZipCode = "97201"
            p.OnZipCodeChange(counselor)
            Assert.Equal("Portland", counselor.City)
            counselor.ZipCode = "97030"
            ' 97030 has several cities, so the call blocks in the Choose City dialog; Answer's
            ' timer selects the second list entry (index 1) and clicks OK, which writes Troutdale.
            Dim popup As String = Answer("OK", Sub() p.OnZipCodeChange(counselor), 1)
            Assert.Contains("Choose City", popup)
            Assert.Equal("Troutdale", counselor.City)
            counselor.ZipCode = "97060"
            ' Cancelling the dialog for 97060 leaves the previous city in place.
            Answer("Cancel", Sub() p.OnZipCodeChange(counselor), 0)
            Assert.Equal("Troutdale", counselor.City)
            ' A ZIP with a letter and one with no known city both leave the city untouched; no
            ' Answer timer runs around these calls, so a dialog here would block the test.
            counselor.ZipCode = "9720A"
            p.OnZipCodeChange(counselor)
            Assert.Equal("Troutdale", counselor.City)
            counselor.ZipCode = "99999"
            p.OnZipCodeChange(counselor)
            Assert.Equal("Troutdale", counselor.City)
        End Using
    End Sub

    <Fact>
    Public Sub MakeBFPC_AddsAnOpenHistoryRowEffectiveTodayLinkedToTheCounselor()
        Using shell As MainForm = Open("Gina Hall")
            ' Gina Hall signs in and edits Kate Lopez, whose history list ends up with exactly one
            ' new row after the click, so it had none before and Make BFPC starts enabled.
            Dim v As BFPCSetupView = EditOf(shell, "Kate Lopez")
            Assert.True(v.btnMakeBFPC.Enabled)
            v.btnMakeBFPC.PerformClick()
            Application.DoEvents()
            ' Single fails unless exactly one history row exists.
            Dim row As cBFPeerCounselorDetail = v.CurrentBoundItem.cBFPeerCounselorDetailList.Single()
            Assert.True(row.isNew)
            Assert.Equal(Date.Today, row.EffectiveDt)
            Assert.False(row.DeactivationDt.HasValue)
            Assert.Equal(v.CurrentBoundItem.ID, row.BFPeerCounselor_ID)
            ' With an open row the buttons swap: Make off, Deactivate on.
            Assert.False(v.btnMakeBFPC.Enabled)
            Assert.True(v.btnDeactivateBFPC.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub DeactivateBFPC_StampsTheOpenRowUnlessTheCounselorHasParticipants()
        Using shell As MainForm = Open("Ann Baker")
            MoveTo(shell, "Iris Jones")
            Dim v As BFPCSetupView = EditOf(shell, "Carla Diaz")
            v.btnDeactivateBFPC.PerformClick()
            Application.DoEvents()
            ' Only the date part is compared, so a stamp carrying the time of day still passes.
            Assert.Equal(Date.Today, v.CurrentBoundItem.cBFPeerCounselorDetailList(0).DeactivationDt.Value.Date)
            Assert.True(v.btnMakeBFPC.Enabled)
        End Using
        Using shell As MainForm = Open("Eva Frank")
            Dim v As BFPCSetupView = EditOf(shell, "Nora Owens")
            ' Nora Owens has participants, so the click shows a message that Answer closes with OK
            ' and returns, and the open row keeps an empty deactivation date.
            Dim message As String = Answer("OK", Sub() v.btnDeactivateBFPC.PerformClick())
            Assert.Contains("still has participants assigned and cannot be deactivated in BF PC Setup.", message)
            Assert.False(v.CurrentBoundItem.cBFPeerCounselorDetailList(0).DeactivationDt.HasValue)
        End Using
    End Sub

    <Fact>
    Public Sub Validate_PublishesRequiredFieldsAndTheDuplicateUserFirstAndLocksNavigation()
        Using shell As MainForm = Open("Ann Baker")
            Dim v As BFPCSetupView = View(shell)
            v.NavigatorControl.btnAdd.PerformClick()
            ' Resetting the detail list's bindings is the step the test uses to make the view
            ' validate and publish; a blank new record fails both required fields and locks
            ' navigation.
            v.bsCBFPeerCounselorDetailList.ResetBindings(False)
            Assert.Equal({"User's Name is required.", "ZIP Code is required."}, Messages(shell))
            Assert.False(v.NavigatorControl.EnableNavigation)
            ' Giving the new record the staff ID of Carla Diaz, already a counselor, puts the
            ' duplicate message first, and entering a primary phone makes its type required.
            v.CurrentBoundItem.Stfp_ID = StaffID("Carla Diaz")
            v.CurrentBoundItem.PrimaryPhoneFull = "(503) 555-1111"
            v.bsCBFPeerCounselorDetailList.ResetBindings(False)
            Assert.Equal({"This user is already a BF peer counselor.", "ZIP Code is required.", "Primary Phone Type is required."}, Messages(shell))
            ' Mary Nolan is not a counselor, so with a ZIP and a phone type every message clears
            ' and navigation unlocks.
            v.CurrentBoundItem.Stfp_ID = StaffID("Mary Nolan")
            v.CurrentBoundItem.ZipCode = "97201"
            v.CurrentBoundItem.PrimaryPhoneTypeCd = "C"
            v.bsCBFPeerCounselorDetailList.ResetBindings(False)
            Assert.Empty(Messages(shell))
            Assert.True(v.NavigatorControl.EnableNavigation)
        End Using
    End Sub

    ''' <summary>Records what the presenter sends to the system administration server.</summary>
    Private Class Recorder
        Implements ISystemAdminClinicService

        ''' <summary>
        ''' A real SystemAdminClinicService, so saves pass through and later reads see them; Sent
        ''' holds the last set passed to SaveBFPCSetup, and tests reset it to Nothing to detect that
        ''' no save happened.
        ''' </summary>
        Public ReadOnly Server As New SystemAdminClinicService()
        Public Sent As BFPCSetupDatasetEntity

        Public Function GetBFPCSetup() As BFPCSetupDatasetEntity Implements ISystemAdminClinicService.GetBFPCSetup
            Return Server.GetBFPCSetup()
        End Function

        Public Function SaveBFPCSetup(ByVal dataset As BFPCSetupDatasetEntity) As BFPCSetupDatasetEntity Implements ISystemAdminClinicService.SaveBFPCSetup
            Sent = dataset
            Return Server.SaveBFPCSetup(dataset)
        End Function
    End Class

    ''' <summary>Counts the "UpdateBFPC" events.</summary>
    Private Class UpdateListener
        Public Count As Integer

        ''' <summary>
        ''' The listener is added to the root work item's Items, so the event broker wires this
        ''' subscription for it.
        ''' </summary>
        <EventSubscription("UpdateBFPC", Thread:=ThreadOption.UserInterface)>
        Public Sub OnUpdate(ByVal sender As Object, ByVal e As System.EventArgs)
            Count += 1
        End Sub
    End Class

    <Fact>
    Public Sub Save_SendsOnlyWhatChangedWithStampsRebindsAndPublishesUpdateBFPC()
        Dim recorder As New Recorder()
        Dim listener As New UpdateListener()
        ' Recorder and listener go in through prepare, before the view opens, so the presenter
        ' saves through the recorder and the subscription exists before any event.
        Using shell As MainForm = Open("Ann Baker", Sub(root)
                                                        root.Services.Add(Of ISystemAdminClinicService)(recorder)
                                                        root.Items.Add(listener)
                                                    End Sub)
            MoveTo(shell, "Iris Jones")
            Dim v As BFPCSetupView = EditOf(shell, "Carla Diaz")
            Dim carla As Guid = v.CurrentBoundItem.ID
            v.CurrentBoundItem.Notes = "Moved to Monday"
            v.bsCBFPeerCounselorDetailList.ResetBindings(False)
            ' The UTC time taken before the click bounds the modify stamp from below, so the stamp
            ' must be in UTC.
            Dim before As Date = Date.UtcNow
            shell.CommandStrip.Items("Save").PerformClick()
            ' Single means only the edited counselor was sent; InsertDt keeps its loaded value
            ' while the modify stamps are renewed for the signed-in user.
            Dim sent As BFPeerCounselor = recorder.Sent.BFPeerCounselorList.Single()
            Assert.Equal(carla, sent.ID)
            Assert.Equal(StaffID("Ann Baker"), sent.ModifyStfpID)
            Assert.InRange(sent.ModifyDt, before, Date.UtcNow)
            Assert.Equal(New Date(2025, 2, 3, 14, 0, 0), sent.InsertDt)
            ' The real server behind the recorder now returns the new notes; after rebinding,
            ' Carla is still current among four counselors, and the event fired exactly once.
            Assert.Equal("Moved to Monday", recorder.Server.GetBFPCSetup().BFPeerCounselorList(0).Notes)
            Assert.Equal(carla, v.CurrentBoundItem.ID)
            Assert.Equal(4, v.bsBFPCList.Count)
            Assert.Equal(1, listener.Count)

            ' A record that failed validation keeps its errors, which stop the save.
            v.NavigatorControl.btnAdd.PerformClick()
            v.bsCBFPeerCounselorDetailList.ResetBindings(False)
            ' Sent is cleared so that Assert.Null proves the failing save never reached the
            ' server.
            recorder.Sent = Nothing
            Dim message As String = Answer("OK", Sub() shell.CommandStrip.Items("Save").PerformClick())
            Assert.Contains("User's Name is required.", message)
            Assert.Null(recorder.Sent)
        End Using
    End Sub

    <Fact>
    Public Sub Close_ClosesWithoutChangesAndAsksToSaveChanges()
        Using shell As MainForm = Open("Ann Baker")
            Dim v As BFPCSetupView = View(shell)
            Dim reply As New EventArgs(Of Boolean)(False)
            ' reply starts False, and the Close handler sets it True when there is nothing to
            ' save; the view is then disposed, the message area hidden and the Save command
            ' removed.
            shell.RootWorkItem.EventTopics("Close").Fire(shell, reply)
            Assert.True(reply.Data)
            Assert.Null(View(shell))
            Assert.True(v.IsDisposed)
            Assert.False(shell.MessageArea.Visible)
            Assert.Null(shell.CommandStrip.Items("Save"))
            ' The disposed presenter no longer answers.
            reply.Data = False
            shell.RootWorkItem.EventTopics("Close").Fire(shell, reply)
            Assert.False(reply.Data)
        End Using
        Using shell As MainForm = Open("Ann Baker")
            EditOf(shell, "Carla Diaz").CurrentBoundItem.Notes = "Changed"
            ' Here reply starts True, so the False after Cancel shows that the handler refused to
            ' close, and the view stays.
            Dim reply As New EventArgs(Of Boolean)(True)
            Dim question As String = Answer("Cancel", Sub() shell.RootWorkItem.EventTopics("CloseYourView").Fire(shell, reply))
            Assert.Contains("Do you want to save your changes before closing?", question)
            Assert.False(reply.Data)
            Assert.NotNull(View(shell))
            ' Answering No closes without saving.
            Answer("No", Sub() shell.RootWorkItem.EventTopics("Close").Fire(shell, reply))
            Assert.True(reply.Data)
            Assert.Null(View(shell))
        End Using
        Dim recorder As New Recorder()
        Using shell As MainForm = Open("Ann Baker", Sub(root) root.Services.Add(Of ISystemAdminClinicService)(recorder))
            EditOf(shell, "Carla Diaz").CurrentBoundItem.Notes = "Changed"
            Dim reply As New EventArgs(Of Boolean)(False)
            ' Answering Yes saves first: the recorder receives exactly one counselor carrying the
            ' changed notes, and then the view closes.
            Answer("Yes", Sub() shell.RootWorkItem.EventTopics("Close").Fire(shell, reply))
            Assert.True(reply.Data)
            Assert.Equal("Changed", recorder.Sent.BFPeerCounselorList.Single().Notes)
        End Using
    End Sub

    <Fact>
    Public Sub Close_TheMainWindowAsksToSaveTheBoxBeingTypedIn()
        Using shell As MainForm = Open("Ann Baker")
            Dim v As BFPCSetupView = EditOf(shell, "Carla Diaz")
            v.txtNotes.Focus()
            ' Only the box's text is changed, not CurrentBoundItem, yet closing the main window
            ' still asks to save; Cancel keeps both the window and the same view.
            v.txtNotes.Text = "Typed"
            Dim question As String = Answer("Cancel", Sub() shell.Close())
            Assert.Contains("Do you want to save your changes before closing?", question)
            Assert.False(shell.IsDisposed)
            Assert.Same(v, View(shell))
        End Using
    End Sub

    <Fact>
    Public Sub TranslateEntities_RoundTripsWithStampsOriginalValuesUserNamesAndRecordedDate()
        Using shell As New MainForm("Ann Baker")
            Dim translator As IEntityTranslatorService = shell.RootWorkItem.Services.Get(Of IEntityTranslatorService)(True)
            Dim loaded As BFPCSetupDatasetEntity = shell.RootWorkItem.Services.Get(Of ISystemAdminClinicService)(True).GetBFPCSetup()
            Dim business As cBFPCSetupDatasetEntity = translator.Translate(Of cBFPCSetupDatasetEntity)(loaded)
            Dim carla As cBFPeerCounselor = business.cBFPeerCounselorList(0)
            ' Carla is first in the loaded set; the modified labels show the counselor's own
            ' stamp, OriginalValues keeps the loaded ZIP, and a fresh translation leaves isChanged
            ' False.
            Assert.Equal("Ann Baker", carla.ModifiedUserName)
            Assert.Equal("02/03/2025", carla.ModifiedDate)
            Assert.Equal("97201", carla.OriginalValues("ZipCode"))
            Assert.Equal("Eva Frank", carla.cBFPeerCounselorDetailList(0).ModifiedUserName)
            Assert.Equal("03/05/2025", carla.cBFPeerCounselorDetailList(0).ModifiedDate)
            Assert.Equal("02/03/2025", carla.ShortDate)
            Assert.False(carla.isChanged)

            Dim back As BFPCSetupDatasetEntity = translator.Translate(Of BFPCSetupDatasetEntity)(business)
            ' Translating back takes the session ID from the login service.
            Assert.Equal(New TALMEBEX.LoginController.Services.LoginService().GetSessionID(), back.SessionID)
            Dim carlaBack As BFPeerCounselor = back.BFPeerCounselorList(0)
            Assert.Equal(loaded.BFPeerCounselorList(0).RecordedDt, carlaBack.RecordedDt)
            ' DateTimeOffset equality compares instants only, so the offset is checked separately
            ' to prove that it survives the round trip.
            Assert.Equal(loaded.BFPeerCounselorList(0).RecordedDt.Offset, carlaBack.RecordedDt.Offset)
            ' Nothing was edited, so the modify stamps come back unchanged, and the participant
            ' count list carries a single entry of 0.
            Assert.Equal(loaded.BFPeerCounselorList(0).ModifyDt, carlaBack.ModifyDt)
            Assert.Equal(loaded.BFPeerCounselorList(0).ModifyStfpID, carlaBack.ModifyStfpID)
            Assert.Equal(0, carlaBack.ParticipantCountList.Single().ParticipantCountMember)

            ' An edited recorded date is sent as edited, and a new row gets both stamps.
            carla.RecordedDt = New Date(2025, 2, 4, 9, 30, 0)
            ' The edited Date has no offset and comes back as a DateTimeOffset built from it,
            ' compared by instant; the changed counselor is stamped with Ann Baker, and the new
            ' row, index 1 after the loaded one, gets her as both inserter and modifier and an
            ' effective date of today.
            Dim row As New cBFPeerCounselorDetail(True)
            carla.cBFPeerCounselorDetailList.Add(row)
            carlaBack = translator.Translate(Of BFPCSetupDatasetEntity)(business).BFPeerCounselorList(0)
            Assert.Equal(New DateTimeOffset(New Date(2025, 2, 4, 9, 30, 0)), carlaBack.RecordedDt)
            Assert.Equal(StaffID("Ann Baker"), carlaBack.ModifyStfpID)
            Dim rowBack As BFPeerCounselorDetail = carlaBack.BFPeerCounselorDetailList(1)
            Assert.Equal(StaffID("Ann Baker"), rowBack.InsertStfpID)
            Assert.Equal(rowBack.InsertStfpID, rowBack.ModifyStfpID)
            Assert.Equal(Date.Today, rowBack.EffectiveDt)
        End Using
    End Sub

End Class
