Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.BFPCSetup.Interface.BusinessEntities

Namespace EntityTranslators

    ''' <summary>
    ''' The BFPeerCounselorDetail translator.  
    ''' This performs the transformation between the BusinessEntities.cBFPeerCounselorDetail
    ''' and Services.SystemAdministration.BusinessObjects.BFPeerCounselorDetail.
    ''' </summary>
    ''' <remarks>
    ''' When registered, the EntityTranslatorService will, for the appropriate entities, 
    ''' perform the translations.  
    ''' </remarks>
    Public Class BFPeerCounselorDetailTranslator
        Inherits EntityMapperTranslator(Of TALMEBEX.BFPCSetup.Interface.BusinessEntities.cBFPeerCounselorDetail, Services.SystemAdministration.BusinessObjects.BFPeerCounselorDetail)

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
        Private Function GetStfpID() As System.Guid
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

        Private Function GetUserName(ByVal id As System.Guid) As String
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

        ''' <summary>
        ''' BusinessToService - Translation of an entity in the Business Entities space to a Service Object type.
        ''' </summary>
        ''' <param name="service">IEntityTranslatorService: This parameter is required to facilitate
        ''' the translation of any dependent entities contained in this business entity object.</param>
        ''' <param name="value">The business entity object under translation.</param>
        ''' <returns>System.ServiceModel.IExtensibleDataObject: An object derived from System.ServiceModel.IExtensibleDataObject.</returns>
        Protected Overrides Function BusinessToService(ByVal service As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As TALMEBEX.BFPCSetup.Interface.BusinessEntities.cBFPeerCounselorDetail) As TALMEBEX.Services.SystemAdministration.BusinessObjects.BFPeerCounselorDetail
            Dim sValue As New TALMEBEX.Services.SystemAdministration.BusinessObjects.BFPeerCounselorDetail()

            'Sets the client/cache flags.
            sValue.isNew = value.isNew
            sValue.isChanged = value.isChanged

            'Sets the local properties.
            sValue.ID = value.ID
            sValue.BFPeerCounselor_ID = value.BFPeerCounselor_ID
            sValue.EffectiveDt = value.EffectiveDt
            sValue.DeactivationDt = value.DeactivationDt

            'Handles the data persistence properties.
            ' Insert stamps only for new rows, modify stamps for new or changed ones, in UTC.
            If value.isNew Then
                sValue.InsertStfpID = GetStfpID()
                sValue.InsertDt = System.DateTime.UtcNow
            Else
                sValue.InsertStfpID = value.InsertStfpID
                sValue.InsertDt = value.InsertDt
            End If
            If value.isChanged Or value.isNew Then
                sValue.ModifyStfpID = GetStfpID()
                sValue.ModifyDt = System.DateTime.UtcNow
            Else
                sValue.ModifyStfpID = value.ModifyStfpID
                sValue.ModifyDt = value.ModifyDt
            End If

            Return sValue
        End Function

        ''' <summary>
        ''' ServiceToBusiness - Translation of an entity in the Business Services space to a Business Object types.
        ''' </summary>
        ''' <param name="service">IEntityTranslatorService: This parameter is required to facilitate
        ''' the translation of any dependent entities contained in this business entity object.</param>
        ''' <param name="value">The business entity object under translation.</param>
        ''' <returns>System.ServiceModel.IExtensibleDataObject: An object derived from System.ServiceModel.IExtensibleDataObject.</returns>
        Protected Overrides Function ServiceToBusiness(ByVal service As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As TALMEBEX.Services.SystemAdministration.BusinessObjects.BFPeerCounselorDetail) As TALMEBEX.BFPCSetup.Interface.BusinessEntities.cBFPeerCounselorDetail
            Dim bValue As New TALMEBEX.BFPCSetup.Interface.BusinessEntities.cBFPeerCounselorDetail()

            ' OriginalValues holds the values exactly as they came from the service.
            bValue.OriginalValues.Clear()

            'Sets the local properties.
            bValue.ID = value.ID
            bValue.OriginalValues.Add("ID", value.ID)
            bValue.BFPeerCounselor_ID = value.BFPeerCounselor_ID
            bValue.OriginalValues.Add("BFPeerCounselor_ID", value.BFPeerCounselor_ID)
            bValue.EffectiveDt = value.EffectiveDt
            bValue.OriginalValues.Add("EffectiveDt", value.EffectiveDt)
            bValue.DeactivationDt = value.DeactivationDt
            bValue.OriginalValues.Add("DeactivationDt", value.DeactivationDt)

            'Handles the data persistence properties.
            bValue.InsertStfpID = value.InsertStfpID
            bValue.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
            bValue.InsertDt = value.InsertDt
            bValue.OriginalValues.Add("InsertDt", value.InsertDt)
            bValue.ModifyStfpID = value.ModifyStfpID
            bValue.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
            ' This is blank when the modifying staff id is not in the user list.
            bValue.ModifiedUserName = GetUserName(value.ModifyStfpID)
            bValue.ModifyDt = value.ModifyDt
            bValue.OriginalValues.Add("ModifyDt", value.ModifyDt)
            bValue.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")

            Return bValue
        End Function

    End Class
End Namespace
