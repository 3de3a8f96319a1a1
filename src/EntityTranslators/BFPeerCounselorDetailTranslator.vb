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
        Inherits StaffEntityTranslator(Of TALMEBEX.BFPCSetup.Interface.BusinessEntities.cBFPeerCounselorDetail, Services.SystemAdministration.BusinessObjects.BFPeerCounselorDetail)

        ''' <summary>
        ''' Constructor to setup the staffID for the current user.  This constructor is 
        ''' recommended for multi-user scenarios.
        ''' </summary>
        ''' <param name="stfpId">Staff PID that is to be applied to any new/changed entities.</param>
        Public Sub New(ByVal stfpId As System.Guid, ByVal users As Dictionary(Of System.Guid, System.String))
            MyBase.New(stfpId, users)
        End Sub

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
