Imports TALMEBEX.Infrastructure.Library.EntityTranslators

Namespace EntityTranslators

    ''' <summary>
    ''' The base of the translators that stamp entities with the current user's staff id and
    ''' name the staff who changed them.
    ''' </summary>
    Public MustInherit Class StaffEntityTranslator(Of TBusinessEntity, TServiceEntity)
        Inherits EntityMapperTranslator(Of TBusinessEntity, TServiceEntity)

        ''' <summary>
        ''' An unset (default) Guid means no staff id was supplied, so GetStfpID asks a new
        ''' LoginService on every call instead of using this field.
        ''' </summary>
        Private _stfpId As Guid
        ''' <summary>
        ''' This is Nothing until supplied or first needed. GetUserName then loads it once from a
        ''' new LoginService and keeps it for later lookups.
        ''' </summary>
        Private _users As Dictionary(Of System.Guid, System.String)

        ''' <summary>
        ''' Empty constructor
        ''' </summary>
        Public Sub New()
            'do nothing
        End Sub

        ''' <summary>
        ''' Constructor to setup the staffID for the current user.  This constructor is 
        ''' recommended for multi-user scenarios.
        ''' </summary>
        ''' <param name="stfpId">Staff PID that is to be applied to any new/changed entities.</param>
        Public Sub New(ByVal stfpId As System.Guid, ByVal users As Dictionary(Of System.Guid, System.String))
            _stfpId = stfpId
            _users = users
        End Sub

        ''' <summary>
        ''' The StaffPID that is to be applied to any new/changed entities.
        ''' </summary>
        Public Overridable Property StfpID() As Guid
            Get
                Return _stfpId
            End Get
            Set(ByVal value As Guid)
                _stfpId = value
            End Set
        End Property

        ''' <summary>
        ''' Gets the StaffPID.  This will either use the defined
        ''' supplied StaffPID (assigned during initialization or property 
        ''' setting) or it will attempt to retrieve it from the 
        ''' LoginService (a backup at least for the single user side).
        ''' </summary>
        Protected Function GetStfpID() As System.Guid
            Dim currentStfpId As New System.Guid

            ' Either test matches the default Guid, so this branch runs whenever no staff id was
            ' set through the constructor or StfpID.
            If _stfpId.Equals(New System.Guid) OrElse _stfpId.Equals(System.Guid.Empty) Then
                Dim loginService As LoginController.Interface.Services.ILoginService = New TALMEBEX.LoginController.Services.LoginService()
                currentStfpId = loginService.GetStfpID()
            Else
                currentStfpId = _stfpId
            End If

            Return currentStfpId
        End Function

        Protected Function GetUserName(ByVal id As System.Guid) As String
            'Defines the empty string username.
            Dim userName As System.String = System.String.Empty

            'Tests that the user list has been initialized.
            If _users Is Nothing Then
                'Calls the LoginService to get the user list.
                Dim loginService As LoginController.Interface.Services.ILoginService = New LoginController.Services.LoginService()
                ' If the service returns Nothing, the list stays Nothing and the load is tried
                ' again on the next lookup.
                _users = loginService.GetUserNames()
            End If

            'Tests that the user list exists and contains the id.
            If _users IsNot Nothing AndAlso _users.ContainsKey(id) Then
                'Returns the user name associated with the id.
                userName = _users.Item(id)
            End If

            ' Returns an empty string, not Nothing, when the id is unknown or no list could be
            ' loaded.
            Return userName
        End Function

    End Class
End Namespace
