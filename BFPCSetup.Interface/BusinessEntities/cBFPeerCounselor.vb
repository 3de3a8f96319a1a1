Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.Infrastructure.Library

Namespace BusinessEntities

    ''' <summary>
    ''' A breastfeeding peer counselor: a staff person with contact details, a history of BF PC
    ''' periods and participant counts.
    ''' </summary>
    Public Class cBFPeerCounselor
        Inherits cBusinessEntity

        Private _recordedDt As Date

        Public Sub New()
            MyBase.New(False)
        End Sub

        ''' <summary>
        ''' A new counselor gets its own ID, so that its history rows can link to it, and is
        ''' recorded now.
        ''' </summary>
        Public Sub New(ByVal isNew As Boolean)
            MyBase.New(isNew)
            If isNew Then
                ID = Guid.NewGuid()
                RecordedDtAsSaved = DateTimeOffset.Now
                RecordedDt = RecordedDtAsSaved
            End If
        End Sub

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
        Public Property LocalInsertDt As Date
        Public Property ModifyStfpID As Guid
        Public Property ModifyDt As Date
        Public Property ModifiedUserName As String
        Public Property ModifiedDate As String
        Public Property LocalModifiedDt As Date
        Public Property LocalModifiedDate As String
        Public Property RecordedDtAsSaved As DateTimeOffset
        Public Property RecordedDtDate As Date
        Public Property cBFPeerCounselorDetailList As New ClientList(Of cBFPeerCounselorDetail)
        Public Property cBFPeerCounselorDetailDeletedList As New ClientList(Of cBFPeerCounselorDetail)
        Public Property cParticipantCountList As New ClientList(Of cParticipantCount)
        Public Property cParticipantCountDeletedList As New ClientList(Of cParticipantCount)

        ''' <summary>
        ''' Takes a DateTimeOffset (as the service sends it) or a Date, and gives back a Date.
        ''' </summary>
        Public Property RecordedDt() As Object
            Get
                Return _recordedDt
            End Get
            Set(ByVal value As Object)
                If TypeOf value Is DateTimeOffset Then
                    _recordedDt = CType(value, DateTimeOffset).DateTime
                Else
                    _recordedDt = CDate(value)
                End If
            End Set
        End Property

        ''' <summary>The recorded date as the navigator lists it.</summary>
        Public ReadOnly Property ShortDate() As String
            Get
                Return _recordedDt.ToShortDateString()
            End Get
        End Property

        ''' <summary>Area code and number as one text; "(555) 123-4567" is kept as its digits.</summary>
        Public Property PrimaryPhoneFull() As String
            Get
                Return PrimaryAreaCode & PrimaryPhoneNr
            End Get
            Set(ByVal value As String)
                SplitPhone(value, PrimaryAreaCode, PrimaryPhoneNr)
            End Set
        End Property

        Public Property AlternatePhoneFull() As String
            Get
                Return AlternateAreaCode & AlternatePhoneNr
            End Get
            Set(ByVal value As String)
                SplitPhone(value, AlternateAreaCode, AlternatePhoneNr)
            End Set
        End Property

        ''' <summary>"Yes" while a participant count is above zero, else "No".</summary>
        Public ReadOnly Property ParticipantCountGreaterThanZero() As String
            Get
                Return If(cParticipantCountList.Exists(Function(c) c.ParticipantCountMember > 0), "Yes", "No")
            End Get
        End Property

        ''' <summary>
        ''' The digits inside the parentheses are the area code and the rest the number; without
        ''' parentheses the first three digits are the area code.
        ''' </summary>
        Private Shared Sub SplitPhone(ByVal value As String, ByRef areaCode As String, ByRef number As String)
            Dim text As String = If(value, String.Empty)
            Dim close As Integer = text.IndexOf(")"c)
            If close < 0 Then
                areaCode = Left(Digits(text), 3)
                number = Mid(Digits(text), 4)
            Else
                areaCode = Digits(text.Substring(0, close))
                number = Digits(text.Substring(close + 1))
            End If
        End Sub

        Private Shared Function Digits(ByVal text As String) As String
            Return New String(text.Where(AddressOf Char.IsDigit).ToArray())
        End Function

        ''' <summary>
        ''' The counselor's rules: User's Name and ZIP Code are required, and a phone's type once
        ''' its number has all ten digits.
        ''' </summary>
        <SelfValidation()> _
        Public Sub CheckRequiredFields(ByVal results As ValidationResults)
            If Stfp_ID.Equals(Guid.Empty) Then AddRequired(results, "User's Name")
            If String.IsNullOrEmpty(ZipCode) Then AddRequired(results, "ZIP Code")
            If IsFullPhone(PrimaryPhoneFull) AndAlso String.IsNullOrEmpty(PrimaryPhoneTypeCd) Then AddRequired(results, "Primary Phone Type")
            If IsFullPhone(AlternatePhoneFull) AndAlso String.IsNullOrEmpty(AlternatePhoneTypeCd) Then AddRequired(results, "Alternate Phone Type")
        End Sub

        Private Shared Function IsFullPhone(ByVal phone As String) As Boolean
            Return phone.Trim.Length = 10 AndAlso IsNumeric(phone)
        End Function

        ''' <summary>Error 1001 reads "{0} is required."</summary>
        Private Sub AddRequired(ByVal results As ValidationResults, ByVal field As String)
            results.AddResult(New WICValidationResult(New List(Of String) From {field}, "1001", Me, field, Nothing, Nothing))
        End Sub

    End Class
End Namespace
