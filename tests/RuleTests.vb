Imports TALMEBEX.BFPCSetup.Interface.BusinessEntities
Imports TALMEBEX.ClinicServices.BFPCSetup.EntityTranslators
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.Services.SystemAdministration.BusinessObjects
Imports TALMEBEX.SystemParameterController.Interface.Services
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities

''' <summary>The rules, branches and error paths that the jobs rest on.</summary>
Public Class RuleTests

    ''' <summary>Gives one stored default area code.</summary>
    Private Class AreaCodeParameter
        Implements ISystemParameterService

        ''' <summary>
        ''' Holds the stored text exactly as the theory row gives it, with no parsing, so every
        ''' range check happens in the code under test.
        ''' </summary>
        Private ReadOnly _value As String

        Public Sub New(ByVal value As String)
            _value = value
        End Sub

        ''' <summary>
        ''' Ignores the requested name, so every parameter lookup made through this stub returns the
        ''' same CharacterValue.
        ''' </summary>
        Public Function GetSystemParameter(ByVal name As String) As cSystemParameter Implements ISystemParameterService.GetSystemParameter
            Return New cSystemParameter With {.CharacterValue = _value}
        End Function
    End Class

    ''' <summary>
    ''' Only "055" survives; "999" is above 998, "-5" is below zero, "40000" is far out of range,
    ''' and the empty text has no number, so each of those must come back as the empty string.
    ''' </summary>
    <Theory>
    <InlineData("055", "055")>
    <InlineData("999", "")>
    <InlineData("-5", "")>
    <InlineData("40000", "")>
    <InlineData("", "")>
    Public Sub DefaultAreaCode_KeepsTheTextOfZeroTo998Only(ByVal stored As String, ByVal expected As String)
        ' The lambda registers the stub under ISystemParameterService in the root's Services, so
        ' the presenter reads the theory's stored value.
        Using shell As MainForm = Open("Ann Baker", Sub(root) root.Services.Add(Of ISystemParameterService)(New AreaCodeParameter(stored)))
            Assert.Equal(expected, Presenter(shell).DefaultAreaCode)
            ' A freshly created counselor must carry the same default text as its primary phone,
            ' so a rejected value also leaves new records blank.
            Assert.Equal(expected, Presenter(shell).CreateBFPeerCounselor().PrimaryPhoneFull)
        End Using
    End Sub

    ''' <summary>
    ''' Each row gives the signed-in staff name and the expected sizes of the view list, the edit
    ''' list and the active edit list; for example, Carla Diaz sees 7 for view but 0 for edit, and
    ''' Gina Hall has 8 for edit of which 7 are active.
    ''' </summary>
    <Theory>
    <InlineData("Ann Baker", 7, 3, 3)>
    <InlineData("Carla Diaz", 7, 0, 0)>
    <InlineData("Eva Frank", 7, 6, 5)>
    <InlineData("Gina Hall", 8, 8, 7)>
    Public Sub GetStaffPerson_LoadsTheListsOfTheUpdateAndViewLevels(ByVal staff As String, ByVal forView As Integer, ByVal forEdit As Integer, ByVal activeForEdit As Integer)
        Using shell As MainForm = Open(staff)
            Dim p As BFPCSetupViewPresenter = Presenter(shell)
            Assert.Equal(forView, p.StaffForView.Count)
            Assert.Equal(forEdit, p.StaffForEdit.Count)
            Assert.Equal(activeForEdit, p.ActiveStaffForEdit.Count)
        End Using
    End Sub

    <Fact>
    Public Sub OnZipCodeChange_LooksUpOnlyAFiveCharacterZip()
        Using shell As MainForm = Open("Ann Baker")
            Dim p As BFPCSetupViewPresenter = Presenter(shell)
            Dim counselor As cBFPeerCounselor = p.CreateBFPeerCounselor()
            counselor.City = "Gresham"
            ' A four-character zip must not trigger a lookup, so the city typed beforehand has to
            ' survive OnZipCodeChange unchanged.
            counselor.ZipCode = "9720"
            p.OnZipCodeChange(counselor)
            Assert.Equal("Gresham", counselor.City)
            ' Six characters are rejected as well, so no city list comes back.
            Assert.Empty(p.GetZipCode("972011").cCityList)
        End Using
    End Sub

    <Fact>
    Public Sub CheckAndSave_FindsAChangeInAHistoryRowOnly()
        Using shell As MainForm = Open("Ann Baker")
            ' Only a history row changes here; the counselor's own fields keep their loaded
            ' values.
            Presenter(shell).Data.cBFPeerCounselorList(0).cBFPeerCounselorDetailList(0).DeactivationDt = Date.Today
            ' The reply starts as True, so the final assertion proves that the Close handler set
            ' it to False.
            Dim reply As New EventArgs(Of Boolean)(True)
            Dim question As String = Answer("Cancel", Sub() shell.RootWorkItem.EventTopics("Close").Fire(shell, reply))
            Assert.Contains("save your changes", question)
            Assert.False(reply.Data)
        End Using
    End Sub

    ''' <summary>
    ''' Builds a translator service with all four translators, sharing one empty user map and a
    ''' fresh Guid each, then turns the proxy service's setup into the business dataset; the
    ''' form-free tests use it as loaded data.
    ''' </summary>
    Private Shared Function Loaded() As cBFPCSetupDatasetEntity
        Dim translator As New EntityTranslatorService()
        Dim users As New Dictionary(Of Guid, String)
        translator.RegisterEntityTranslator(New BFPeerCounselorTranslator(Guid.NewGuid(), users))
        translator.RegisterEntityTranslator(New BFPeerCounselorDetailTranslator(Guid.NewGuid(), users))
        translator.RegisterEntityTranslator(New ParticipantCountTranslator(Guid.NewGuid(), users))
        translator.RegisterEntityTranslator(New BFPCSetupDatasetTranslator(Guid.NewGuid()))
        Return translator.Translate(Of cBFPCSetupDatasetEntity)(New TALMEBEX.SystemAdminCSProxyService.SystemAdminClinicService().GetBFPCSetup())
    End Function

    <Fact>
    Public Sub RemoveUnchanged_KeepsNewChangedAndThoseWithAChangedHistoryRow()
        Dim data As cBFPCSetupDatasetEntity = Loaded()
        Dim list As ClientList(Of cBFPeerCounselor) = data.cBFPeerCounselorList
        Dim changed As cBFPeerCounselor = list(1)
        Dim rowChanged As cBFPeerCounselor = list(2)
        changed.Notes = "New note"
        rowChanged.cBFPeerCounselorDetailList(0).DeactivationDt = Date.Today
        ' The True argument marks a new record, which RemoveUnchanged must keep even though
        ' nothing in it was edited.
        Dim added As New cBFPeerCounselor(True)
        list.Add(added)
        data.RemoveUnchanged()
        ' The expected order shows that list(0), which is untouched, is dropped, while the
        ' survivors keep their relative order with the new one last.
        Assert.Equal({changed, rowChanged, added}, list.ToArray())
    End Sub

    <Fact>
    Public Sub IsChanged_ComparesWithTheLoadedValuesAndTakesEmptyForNothing()
        Dim counselor As cBFPeerCounselor = Loaded().cBFPeerCounselorList(0)
        ' Only the Notes change counts here: once Notes is restored below, the empty
        ' AlternatePhoneNr compares equal to the loaded value.
        counselor.Notes = Nothing
        counselor.AlternatePhoneNr = ""
        Assert.True(counselor.isChanged)
        counselor.Notes = "Leads the Tuesday group."
        Assert.False(counselor.isChanged)
        Dim row As cBFPeerCounselorDetail = counselor.cBFPeerCounselorDetailList(0)
        row.DeactivationDt = Date.Today
        Assert.True(row.isChanged)
        Assert.False(New cBFPeerCounselor(True).isChanged)
    End Sub

    <Fact>
    Public Sub PhoneFull_SplitsTheMaskedTextIntoAreaCodeAndNumber()
        Dim counselor As New cBFPeerCounselor(True)
        ' The mask is split into three area digits, "555", and seven digits, "1234567", with the
        ' punctuation dropped.
        counselor.PrimaryPhoneFull = "(555) 123-4567"
        Assert.Equal("555", counselor.PrimaryAreaCode)
        Assert.Equal("1234567", counselor.PrimaryPhoneNr)
        ' A blank area inside the mask yields an empty area code, while the number is still
        ' parsed.
        counselor.AlternatePhoneFull = "(   ) 765-4321"
        Assert.Equal("", counselor.AlternateAreaCode)
        Assert.Equal("7654321", counselor.AlternatePhoneNr)
        ' Ten bare digits are kept as given for the full text, and the first three become the area
        ' code.
        counselor.AlternatePhoneFull = "0551234567"
        Assert.Equal("0551234567", counselor.AlternatePhoneFull)
        Assert.Equal("055", counselor.AlternateAreaCode)
    End Sub

    <Fact>
    Public Sub Translators_FallBackToTheLoginServiceAndBlankNames()
        ' Signing in gives the parameterless translators a staff ID to fall back on for the insert
        ' and modify IDs.
        TALMEBEX.LoginController.Services.LoginService.SignIn("Eva Frank")
        Dim translator As New EntityTranslatorService()
        translator.RegisterEntityTranslator(New BFPeerCounselorTranslator())
        ' The detail translator gets an empty name map, so its row name stays blank while the
        ' counselor translator still resolves "Gina Hall".
        translator.RegisterEntityTranslator(New BFPeerCounselorDetailTranslator(Guid.Empty, New Dictionary(Of Guid, String)))
        translator.RegisterEntityTranslator(New ParticipantCountTranslator())
        Dim sent As BFPeerCounselor = translator.Translate(Of BFPeerCounselor)(New cBFPeerCounselor(True))
        Assert.Equal(StaffID("Eva Frank"), sent.InsertStfpID)
        Assert.Equal(StaffID("Eva Frank"), sent.ModifyStfpID)
        Dim loaded As New BFPeerCounselor With {.ModifyStfpID = StaffID("Gina Hall")}
        loaded.BFPeerCounselorDetailList = {New BFPeerCounselorDetail With {.ModifyStfpID = StaffID("Gina Hall")}}
        Dim business As cBFPeerCounselor = translator.Translate(Of cBFPeerCounselor)(loaded)
        Assert.Equal("Gina Hall", business.ModifiedUserName)
        Assert.Equal("", business.cBFPeerCounselorDetailList(0).ModifiedUserName)
        ' A modify ID that matches no known staff member must give an empty name rather than fail.
        Assert.Equal("", translator.Translate(Of cBFPeerCounselor)(New BFPeerCounselor With {.ModifyStfpID = Guid.NewGuid()}).ModifiedUserName)
    End Sub

End Class
