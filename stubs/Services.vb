' Stand-ins for the services that the program's other modules register (login, users, security,
' codes, error messages, ZIP codes, system parameters), with their entities. They answer from the
' data file Data.xml. Only what the module calls.
Imports System.Globalization
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.UserController.Interface.BusinessEntities

''' <summary>
''' The rows of the data file Data.xml, read once; the stand-in services answer from them.
''' </summary>
Friend Module StubData
    Private _data As DataSet

    Public Function Rows(ByVal table As String) As IEnumerable(Of DataRow)
        If _data Is Nothing Then
            _data = New DataSet
            Using stream As IO.Stream = GetType(StubData).Assembly.GetManifestResourceStream("Data.xml")
                _data.ReadXml(stream)
            End Using
        End If
        Return _data.Tables(table).Rows.Cast(Of DataRow)()
    End Function

    ''' <summary>The text of a column, empty where the row has none.</summary>
    Public Function Text(ByVal row As DataRow, ByVal column As String) As String
        If Not row.Table.Columns.Contains(column) OrElse row.IsNull(column) Then Return String.Empty
        Return CStr(row(column))
    End Function

    ''' <summary>The text in valueColumn of the first row whose keyColumn holds key; empty where none does.</summary>
    Public Function Lookup(ByVal table As String, ByVal keyColumn As String, ByVal key As String, ByVal valueColumn As String) As String
        Dim row As DataRow = Rows(table).FirstOrDefault(Function(r) Text(r, keyColumn) = key)
        Return If(row Is Nothing, String.Empty, Text(row, valueColumn))
    End Function

    Public Function UtcDate(ByVal row As DataRow, ByVal column As String) As Date
        Return Date.Parse(Text(row, column), CultureInfo.InvariantCulture, DateTimeStyles.AdjustToUniversal Or DateTimeStyles.AssumeUniversal)
    End Function

    ''' <summary>The row of the signed-in staff person.</summary>
    Public Function SignedIn() As DataRow
        Dim id As String = New TALMEBEX.LoginController.Services.LoginService().GetStfpID().ToString()
        Return Rows("Staff").First(Function(r) Text(r, "ID") = id)
    End Function
End Module

Namespace TALMEBEX.LoginController.Interface.Services
    Public Interface ILoginService
        Function GetStfpID() As Guid
        Function GetSessionID() As Guid
        Function GetUserNames() As Dictionary(Of Guid, String)
    End Interface
End Namespace

Namespace TALMEBEX.LoginController.Services
    ''' <summary>
    ''' Answers for the staff person signed in with SignIn; every instance answers for the same
    ''' one. Sign-in is not rebuilt: there is no password and no check.
    ''' </summary>
    Public Class LoginService
        Implements TALMEBEX.LoginController.Interface.Services.ILoginService

        Private Shared _stfpID As Guid
        Private Shared _sessionID As Guid

        ''' <summary>Signs in the staff person of that name or id, or the data file's first.</summary>
        Public Shared Sub SignIn(ByVal nameOrId As String)
            Dim row As DataRow = Rows("Staff").FirstOrDefault(Function(r) String.IsNullOrEmpty(nameOrId) OrElse _
                String.Equals(Text(r, "FirstLastName"), nameOrId, StringComparison.OrdinalIgnoreCase) OrElse _
                String.Equals(Text(r, "ID"), nameOrId, StringComparison.OrdinalIgnoreCase))
            If row Is Nothing Then Throw New ArgumentException("No staff person " & nameOrId & " in the data file.")
            _stfpID = New Guid(Text(row, "ID"))
            _sessionID = Guid.NewGuid()
        End Sub

        Public Function GetStfpID() As Guid Implements TALMEBEX.LoginController.Interface.Services.ILoginService.GetStfpID
            Return _stfpID
        End Function

        Public Function GetSessionID() As Guid Implements TALMEBEX.LoginController.Interface.Services.ILoginService.GetSessionID
            Return _sessionID
        End Function

        Public Function GetUserNames() As Dictionary(Of Guid, String) Implements TALMEBEX.LoginController.Interface.Services.ILoginService.GetUserNames
            Return Rows("Staff").ToDictionary(Function(r) New Guid(Text(r, "ID")), Function(r) Text(r, "FirstLastName"))
        End Function
    End Class
End Namespace

Namespace TALMEBEX.UserController.Interface.BusinessEntities
    Public Class cStaffPerson
        Public Property ID As Guid
        Public Property FirstLastName As String
        ''' <summary>"A" active, "D" deleted, anything else inactive.</summary>
        Public Property Status As String
    End Class
End Namespace

Namespace TALMEBEX.UserController.Interface.Services
    Public Interface IUserService
        Function GetUsersFromMyClinic(ByVal includeInactive As Boolean, ByVal activeOnly As Boolean) As ClientList(Of BusinessEntities.cStaffPerson)
        Function GetUsersFromMyAgency(ByVal includeInactive As Boolean, ByVal includeDeleted As Boolean, ByVal activeOnly As Boolean) As ClientList(Of BusinessEntities.cStaffPerson)
        Function GetUsersFromMyAgencies(ByVal includeInactive As Boolean, ByVal includeDeleted As Boolean, ByVal activeOnly As Boolean) As ClientList(Of BusinessEntities.cStaffPerson)
        Function GetUsersFromMyAgencies(ByVal includeInactive As Boolean, ByVal includeDeleted As Boolean, ByVal includeMyOwnAgency As Boolean, ByVal activeOnly As Boolean) As ClientList(Of BusinessEntities.cStaffPerson)
        Function GetAllUsers(ByVal includeInactive As Boolean, ByVal activeOnly As Boolean) As ClientList(Of BusinessEntities.cStaffPerson)
    End Interface
End Namespace

Namespace TALMEBEX.UserController.Services
    ''' <summary>
    ''' The staff of the signed-in person's clinic, agency, agencies or all, by status.
    ''' </summary>
    Public Class UserService
        Implements TALMEBEX.UserController.Interface.Services.IUserService

        Private Shared Function Staff(ByVal inScope As Func(Of DataRow, Boolean), ByVal includeInactive As Boolean, ByVal includeDeleted As Boolean, ByVal activeOnly As Boolean) As ClientList(Of cStaffPerson)
            Dim list As New ClientList(Of cStaffPerson)
            For Each row As DataRow In Rows("Staff")
                Dim status As String = Text(row, "Status")
                If (status = "A" OrElse (Not activeOnly AndAlso If(status = "D", includeDeleted, includeInactive))) AndAlso inScope(row) Then
                    list.Add(New cStaffPerson With {.ID = New Guid(Text(row, "ID")), .FirstLastName = Text(row, "FirstLastName"), .Status = status})
                End If
            Next
            Return list
        End Function

        Public Function GetUsersFromMyClinic(ByVal includeInactive As Boolean, ByVal activeOnly As Boolean) As ClientList(Of cStaffPerson) Implements TALMEBEX.UserController.Interface.Services.IUserService.GetUsersFromMyClinic
            Dim clinic As String = Text(SignedIn(), "Clinic")
            Return Staff(Function(r) Text(r, "Clinic") = clinic, includeInactive, False, activeOnly)
        End Function

        Public Function GetUsersFromMyAgency(ByVal includeInactive As Boolean, ByVal includeDeleted As Boolean, ByVal activeOnly As Boolean) As ClientList(Of cStaffPerson) Implements TALMEBEX.UserController.Interface.Services.IUserService.GetUsersFromMyAgency
            Dim agency As String = Text(SignedIn(), "Agency")
            Return Staff(Function(r) Text(r, "Agency") = agency, includeInactive, includeDeleted, activeOnly)
        End Function

        Public Function GetUsersFromMyAgencies(ByVal includeInactive As Boolean, ByVal includeDeleted As Boolean, ByVal activeOnly As Boolean) As ClientList(Of cStaffPerson) Implements TALMEBEX.UserController.Interface.Services.IUserService.GetUsersFromMyAgencies
            Return GetUsersFromMyAgencies(includeInactive, includeDeleted, True, activeOnly)
        End Function

        Public Function GetUsersFromMyAgencies(ByVal includeInactive As Boolean, ByVal includeDeleted As Boolean, ByVal includeMyOwnAgency As Boolean, ByVal activeOnly As Boolean) As ClientList(Of cStaffPerson) Implements TALMEBEX.UserController.Interface.Services.IUserService.GetUsersFromMyAgencies
            Dim agency As String = Text(SignedIn(), "Agency")
            Dim agencies As String() = Text(SignedIn(), "Agencies").Split(" "c)
            Return Staff(Function(r) agencies.Contains(Text(r, "Agency")) AndAlso (includeMyOwnAgency OrElse Text(r, "Agency") <> agency), includeInactive, includeDeleted, activeOnly)
        End Function

        Public Function GetAllUsers(ByVal includeInactive As Boolean, ByVal activeOnly As Boolean) As ClientList(Of cStaffPerson) Implements TALMEBEX.UserController.Interface.Services.IUserService.GetAllUsers
            Return Staff(Function(r) True, includeInactive, False, activeOnly)
        End Function
    End Class
End Namespace

Namespace TALMEBEX.SecurityController.Interface.Services
    Public Interface ISecurityService
        Function GetUpdatePermissionLevel(ByVal functionName As String) As Level
        Function GetViewPermissionLevel(ByVal functionName As String) As Level
    End Interface
End Namespace

Namespace TALMEBEX.SecurityController.Services
    ''' <summary>The signed-in person's permission levels for a function; None where none is set.</summary>
    Public Class SecurityService
        Implements TALMEBEX.SecurityController.Interface.Services.ISecurityService

        Private Shared Function Permission(ByVal functionName As String, ByVal column As String) As Level
            Dim id As String = Text(SignedIn(), "ID")
            Dim row As DataRow = Rows("Permission").FirstOrDefault(Function(r) Text(r, "Stfp_ID") = id AndAlso Text(r, "Function") = functionName)
            If row Is Nothing Then Return Level.None
            Return CType([Enum].Parse(GetType(Level), Text(row, column)), Level)
        End Function

        Public Function GetUpdatePermissionLevel(ByVal functionName As String) As Level Implements TALMEBEX.SecurityController.Interface.Services.ISecurityService.GetUpdatePermissionLevel
            Return Permission(functionName, "UpdateLevel")
        End Function

        Public Function GetViewPermissionLevel(ByVal functionName As String) As Level Implements TALMEBEX.SecurityController.Interface.Services.ISecurityService.GetViewPermissionLevel
            Return Permission(functionName, "ViewLevel")
        End Function
    End Class
End Namespace

Namespace TALMEBEX.CodeController.Interface.BusinessEntities
    Public Class cCode
        Public Property AssignedCd As String
        Public Property LongDc As String
        Public Property Status As String
    End Class

    ''' <summary>The codes of one code table.</summary>
    Public Class cCodeTable
        Public Property cCodeList As New ClientList(Of cCode)
    End Class
End Namespace

Namespace TALMEBEX.CodeController.Interface.Services
    Public Interface ICodeService
        Function GetCodeList(ByVal codeTable As Integer, ByVal includeInactive As Boolean) As BusinessEntities.cCodeTable
    End Interface
End Namespace

Namespace TALMEBEX.CodeController.Services
    Public Class CodeService
        Implements TALMEBEX.CodeController.Interface.Services.ICodeService

        Public Function GetCodeList(ByVal codeTable As Integer, ByVal includeInactive As Boolean) As TALMEBEX.CodeController.Interface.BusinessEntities.cCodeTable Implements TALMEBEX.CodeController.Interface.Services.ICodeService.GetCodeList
            Dim table As New TALMEBEX.CodeController.Interface.BusinessEntities.cCodeTable
            For Each row As DataRow In Rows("Code").Where(Function(r) Text(r, "CodeTable") = codeTable.ToString() AndAlso (includeInactive OrElse Text(r, "Status") = "A"))
                table.cCodeList.Add(New TALMEBEX.CodeController.Interface.BusinessEntities.cCode With {.AssignedCd = Text(row, "AssignedCd"), .LongDc = Text(row, "LongDc"), .Status = Text(row, "Status")})
            Next
            Return table
        End Function
    End Class
End Namespace

Namespace TALMEBEX.ErrorMessageController.Interface.BusinessEntities
    Public Class cErrorMessage
        Public Property PublicErrorDc As String
    End Class
End Namespace

Namespace TALMEBEX.ErrorMessageController.Interface.Services
    Public Interface IErrorMessageService
        Function GetErrorMessage(ByVal errorID As Integer) As BusinessEntities.cErrorMessage
    End Interface
End Namespace

Namespace TALMEBEX.ErrorMessageController.Services
    ''' <summary>A new message object each call; an unknown id gives an empty text.</summary>
    Public Class ErrorMessageService
        Implements TALMEBEX.ErrorMessageController.Interface.Services.IErrorMessageService

        Public Function GetErrorMessage(ByVal errorID As Integer) As TALMEBEX.ErrorMessageController.Interface.BusinessEntities.cErrorMessage Implements TALMEBEX.ErrorMessageController.Interface.Services.IErrorMessageService.GetErrorMessage
            Return New TALMEBEX.ErrorMessageController.Interface.BusinessEntities.cErrorMessage With {.PublicErrorDc = Lookup("ErrorMessage", "ID", errorID.ToString(), "Text")}
        End Function
    End Class
End Namespace

Namespace TALMEBEX.ZipCodeLookUpController.Interface.BusinessEntities
    Public Class cCity
        Public Property CityName As String
    End Class

    Public Class cZipCodeLookUp
        Public Property cCityList As New ClientList(Of cCity)
    End Class
End Namespace

Namespace TALMEBEX.ZipCodeLookUpController.Interface.Services
    Public Interface IZipCodeService
        Function GetZipCodeLookUp(ByVal zipCode As Integer) As BusinessEntities.cZipCodeLookUp
    End Interface
End Namespace

Namespace TALMEBEX.ZipCodeLookUpController.Services
    ''' <summary>The cities of a ZIP code; none for an unknown one.</summary>
    Public Class ZipCodeService
        Implements TALMEBEX.ZipCodeLookUpController.Interface.Services.IZipCodeService

        Public Function GetZipCodeLookUp(ByVal zipCode As Integer) As TALMEBEX.ZipCodeLookUpController.Interface.BusinessEntities.cZipCodeLookUp Implements TALMEBEX.ZipCodeLookUpController.Interface.Services.IZipCodeService.GetZipCodeLookUp
            Dim lookUp As New TALMEBEX.ZipCodeLookUpController.Interface.BusinessEntities.cZipCodeLookUp
            For Each row As DataRow In Rows("Zip").Where(Function(r) Integer.Parse(Text(r, "ZipCode")) = zipCode)
                lookUp.cCityList.Add(New TALMEBEX.ZipCodeLookUpController.Interface.BusinessEntities.cCity With {.CityName = Text(row, "CityName")})
            Next
            Return lookUp
        End Function
    End Class
End Namespace

Namespace TALMEBEX.SystemParameterController.Interface.BusinessEntities
    Public Class cSystemParameter
        Public Property CharacterValue As String
    End Class
End Namespace

Namespace TALMEBEX.SystemParameterController.Interface.Services
    Public Interface ISystemParameterService
        Function GetSystemParameter(ByVal name As String) As BusinessEntities.cSystemParameter
    End Interface
End Namespace

Namespace TALMEBEX.SystemParameterController.Services
    ''' <summary>The stored text of a system parameter; empty for an unknown name.</summary>
    Public Class SystemParameterService
        Implements TALMEBEX.SystemParameterController.Interface.Services.ISystemParameterService

        Public Function GetSystemParameter(ByVal name As String) As TALMEBEX.SystemParameterController.Interface.BusinessEntities.cSystemParameter Implements TALMEBEX.SystemParameterController.Interface.Services.ISystemParameterService.GetSystemParameter
            Return New TALMEBEX.SystemParameterController.Interface.BusinessEntities.cSystemParameter With {.CharacterValue = Lookup("SystemParameter", "Name", name, "CharacterValue")}
        End Function
    End Class
End Namespace
