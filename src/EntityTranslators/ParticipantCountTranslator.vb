Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.BFPCSetup.Interface.BusinessEntities

Namespace EntityTranslators

    ''' <summary>
    ''' The ParticipantCount translator.  
    ''' This performs the transformation between the BusinessEntities.cParticipantCount
    ''' and Services.SystemAdministration.BusinessObjects.ParticipantCount.
    ''' </summary>
    ''' <remarks>
    ''' When registered, the EntityTranslatorService will, for the appropriate entities, 
    ''' perform the translations.  
    ''' </remarks>
    Public Class ParticipantCountTranslator
        Inherits StaffEntityTranslator(Of TALMEBEX.BFPCSetup.Interface.BusinessEntities.cParticipantCount, Services.SystemAdministration.BusinessObjects.ParticipantCount)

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
            MyBase.New(stfpId, users)
        End Sub

        ''' <summary>
        ''' BusinessToService - Translation of an entity in the Business Entities space to a Service Object type.
        ''' </summary>
        ''' <param name="service">IEntityTranslatorService: This parameter is required to facilitate
        ''' the translation of any dependent entities contained in this business entity object.</param>
        ''' <param name="value">The business entity object under translation.</param>
        ''' <returns>System.ServiceModel.IExtensibleDataObject: An object derived from System.ServiceModel.IExtensibleDataObject.</returns>
        Protected Overrides Function BusinessToService(ByVal service As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As TALMEBEX.BFPCSetup.Interface.BusinessEntities.cParticipantCount) As TALMEBEX.Services.SystemAdministration.BusinessObjects.ParticipantCount
            ' Only the counselor key and the count are sent. No insert or modify stamps are set on
            ' counts, and the service argument goes unused because counts have no child lists.
            Dim sValue As New TALMEBEX.Services.SystemAdministration.BusinessObjects.ParticipantCount()

            'Sets the client/cache flags.
            sValue.isNew = value.isNew
            ' The flags pass through as given, so the count's new or changed state reaches the
            ' service object as the client set it.
            sValue.isChanged = value.isChanged

            'Sets the local properties.
            sValue.BFPC_ID = value.BFPC_ID
            sValue.ParticipantCountMember = value.ParticipantCountMember

            Return sValue
        End Function

        ''' <summary>
        ''' ServiceToBusiness - Translation of an entity in the Business Services space to a Business Object types.
        ''' </summary>
        ''' <param name="service">IEntityTranslatorService: This parameter is required to facilitate
        ''' the translation of any dependent entities contained in this business entity object.</param>
        ''' <param name="value">The business entity object under translation.</param>
        ''' <returns>System.ServiceModel.IExtensibleDataObject: An object derived from System.ServiceModel.IExtensibleDataObject.</returns>
        Protected Overrides Function ServiceToBusiness(ByVal service As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As TALMEBEX.Services.SystemAdministration.BusinessObjects.ParticipantCount) As TALMEBEX.BFPCSetup.Interface.BusinessEntities.cParticipantCount
            Dim bValue As New TALMEBEX.BFPCSetup.Interface.BusinessEntities.cParticipantCount()

            ' OriginalValues is cleared first, then filled with each loaded field under its
            ' property name, so it holds exactly the values read from the service.
            bValue.OriginalValues.Clear()

            'Sets the local properties.
            bValue.BFPC_ID = value.BFPC_ID
            bValue.OriginalValues.Add("BFPC_ID", value.BFPC_ID)
            bValue.ParticipantCountMember = value.ParticipantCountMember
            bValue.OriginalValues.Add("ParticipantCountMember", value.ParticipantCountMember)

            Return bValue
        End Function

    End Class
End Namespace
