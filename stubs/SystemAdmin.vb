' Stand-in for the system administration server: its WCF service as the module's proxy names it
' (TALMEBEX.SystemAdminCSProxyService) and its data contracts
' (TALMEBEX.Services.SystemAdministration.BusinessObjects). The service keeps the counselors of
' the data file Data.xml for the run and writes nothing back.
Imports System.Globalization
Imports TALMEBEX.Services.SystemAdministration.BusinessObjects

Namespace TALMEBEX.Services.SystemAdministration.BusinessObjects

    Public Class BFPCSetupDatasetEntity
        Public Property SessionID As Guid
        Public Property BFPeerCounselorList As BFPeerCounselor() = New BFPeerCounselor() {}
    End Class

    Public Class BFPeerCounselor
        Public Property isNew As Boolean
        Public Property isChanged As Boolean
        Public Property ID As Guid
        Public Property Stfp_ID As Guid
        Public Property LanguageCd As String
        Public Property EducationLevelCd As String
        Public Property BreastFeedingEdCd As String
        Public Property PrimaryAreaCode As String
        Public Property PrimaryPhoneNr As String
        Public Property PrimaryPhoneTypeCd As String
        Public Property AlternateAreaCode As String
        Public Property AlternatePhoneNr As String
        Public Property AlternatePhoneTypeCd As String
        Public Property City As String
        Public Property ZipCode As String
        Public Property Notes As String
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
        Public Property RecordedDt As DateTimeOffset
        Public Property BFPeerCounselorDetailList As BFPeerCounselorDetail() = New BFPeerCounselorDetail() {}
        Public Property BFPeerCounselorDetailDeletedList As BFPeerCounselorDetail() = New BFPeerCounselorDetail() {}
        Public Property ParticipantCountList As ParticipantCount() = New ParticipantCount() {}
        Public Property ParticipantCountDeletedList As ParticipantCount() = New ParticipantCount() {}
    End Class

    Public Class BFPeerCounselorDetail
        Public Property isNew As Boolean
        Public Property isChanged As Boolean
        Public Property ID As Guid
        Public Property BFPeerCounselor_ID As Guid
        Public Property EffectiveDt As Date
        Public Property DeactivationDt As Date?
        Public Property InsertStfpID As Guid
        Public Property InsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
    End Class

    Public Class ParticipantCount
        Public Property isNew As Boolean
        Public Property isChanged As Boolean
        Public Property BFPC_ID As Guid
        Public Property ParticipantCountMember As Integer
    End Class

End Namespace

Namespace TALMEBEX.SystemAdminCSProxyService

    Public Interface ISystemAdminClinicService
        Function GetBFPCSetup() As BFPCSetupDatasetEntity
        Function SaveBFPCSetup(ByVal dataset As BFPCSetupDatasetEntity) As BFPCSetupDatasetEntity
    End Interface

    ''' <summary>
    ''' Answers with every stored counselor; Save stores what it is sent and answers as Get does.
    ''' </summary>
    Public Class SystemAdminClinicService
        Implements ISystemAdminClinicService

        Private ReadOnly _counselors As New List(Of BFPeerCounselor)

        Public Sub New()
            For Each row As DataRow In Rows("Counselor")
                Dim id As Guid = New Guid(Text(row, "ID"))
                Dim counselor As New BFPeerCounselor With {.ID = id, .Stfp_ID = New Guid(Text(row, "Stfp_ID")), _
                    .LanguageCd = Text(row, "LanguageCd"), .EducationLevelCd = Text(row, "EducationLevelCd"), .BreastFeedingEdCd = Text(row, "BreastFeedingEdCd"), _
                    .PrimaryAreaCode = Text(row, "PrimaryAreaCode"), .PrimaryPhoneNr = Text(row, "PrimaryPhoneNr"), .PrimaryPhoneTypeCd = Text(row, "PrimaryPhoneTypeCd"), _
                    .AlternateAreaCode = Text(row, "AlternateAreaCode"), .AlternatePhoneNr = Text(row, "AlternatePhoneNr"), .AlternatePhoneTypeCd = Text(row, "AlternatePhoneTypeCd"), _
                    .City = Text(row, "City"), .ZipCode = Text(row, "ZipCode"), .Notes = Text(row, "Notes"), _
                    .InsertStfpID = New Guid(Text(row, "InsertStfpID")), .InsertDt = UtcDate(row, "InsertDt"), _
                    .ModifyStfpID = New Guid(Text(row, "ModifyStfpID")), .ModifyDt = UtcDate(row, "ModifyDt"), _
                    .RecordedDt = DateTimeOffset.Parse(Text(row, "RecordedDt"), CultureInfo.InvariantCulture)}
                counselor.BFPeerCounselorDetailList = Rows("CounselorDetail").Where(Function(r) New Guid(Text(r, "BFPeerCounselor_ID")) = id).Select(Function(r) _
                    New BFPeerCounselorDetail With {.ID = New Guid(Text(r, "ID")), .BFPeerCounselor_ID = id, _
                        .EffectiveDt = Date.Parse(Text(r, "EffectiveDt"), CultureInfo.InvariantCulture), _
                        .DeactivationDt = If(Text(r, "DeactivationDt") = String.Empty, CType(Nothing, Date?), Date.Parse(Text(r, "DeactivationDt"), CultureInfo.InvariantCulture)), _
                        .InsertStfpID = New Guid(Text(r, "InsertStfpID")), .InsertDt = UtcDate(r, "InsertDt"), _
                        .ModifyStfpID = New Guid(Text(r, "ModifyStfpID")), .ModifyDt = UtcDate(r, "ModifyDt")}).ToArray()
                counselor.ParticipantCountList = Rows("ParticipantCount").Where(Function(r) New Guid(Text(r, "BFPC_ID")) = id).Select(Function(r) _
                    New ParticipantCount With {.BFPC_ID = id, .ParticipantCountMember = Integer.Parse(Text(r, "ParticipantCountMember"))}).ToArray()
                _counselors.Add(counselor)
            Next
        End Sub

        Public Function GetBFPCSetup() As BFPCSetupDatasetEntity Implements ISystemAdminClinicService.GetBFPCSetup
            ' The array is new, but its counselors are the stored objects themselves, so edits a
            ' caller makes to them change the stored data at once; a call to the WCF service would
            ' instead return deserialized copies.
            Return New BFPCSetupDatasetEntity With {.BFPeerCounselorList = _counselors.ToArray()}
        End Function

        ''' <summary>
        ''' New counselors are added and sent ones replace the stored ones, less their deleted
        ''' history rows and counts; ids and stamps are kept as sent.
        ''' </summary>
        Public Function SaveBFPCSetup(ByVal dataset As BFPCSetupDatasetEntity) As BFPCSetupDatasetEntity Implements ISystemAdminClinicService.SaveBFPCSetup
            ' This works on the sent objects themselves: the caller's own counselors get their
            ' lists filtered and their flags cleared, and those same objects are then stored. A
            ' WCF call would serialize them and leave the caller's objects untouched.
            For Each sent As BFPeerCounselor In dataset.BFPeerCounselorList
                Dim deletedDetails As BFPeerCounselorDetail() = sent.BFPeerCounselorDetailDeletedList
                Dim deletedCounts As ParticipantCount() = sent.ParticipantCountDeletedList
                sent.BFPeerCounselorDetailList = sent.BFPeerCounselorDetailList.Where(Function(d) Not deletedDetails.Any(Function(x) x.ID = d.ID)).ToArray()
                sent.ParticipantCountList = sent.ParticipantCountList.Where(Function(c) Not deletedCounts.Any(Function(x) x.BFPC_ID = c.BFPC_ID AndAlso x.ParticipantCountMember = c.ParticipantCountMember)).ToArray()
                sent.BFPeerCounselorDetailDeletedList = New BFPeerCounselorDetail() {}
                sent.ParticipantCountDeletedList = New ParticipantCount() {}
                sent.isNew = False
                sent.isChanged = False
                For Each detail As BFPeerCounselorDetail In sent.BFPeerCounselorDetailList
                    detail.isNew = False
                    detail.isChanged = False
                Next
                Dim index As Integer = _counselors.FindIndex(Function(c) c.ID = sent.ID)
                If index < 0 Then
                    _counselors.Add(sent)
                Else
                    _counselors(index) = sent
                End If
            Next
            Return GetBFPCSetup()
        End Function
    End Class

End Namespace
