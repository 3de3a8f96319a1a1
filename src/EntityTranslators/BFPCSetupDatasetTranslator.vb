Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.BFPCSetup.Interface.BusinessEntities

Namespace EntityTranslators

    ''' <summary>
    ''' The BFPCSetupDataset translator.  
    ''' This performs the transformation between the BusinessEntities.cBFPCSetupDatasetEntity
    ''' and Services.SystemAdministration.BusinessObjects.BFPCSetupDatasetEntity.
    ''' </summary>
    ''' <remarks>
    ''' When registered, the EntityTranslatorService will, for the appropriate entities, 
    ''' perform the translations.  
    ''' </remarks>
    Public Class BFPCSetupDatasetTranslator
        Inherits EntityMapperTranslator(Of TALMEBEX.BFPCSetup.Interface.BusinessEntities.cBFPCSetupDatasetEntity, Services.SystemAdministration.BusinessObjects.BFPCSetupDatasetEntity)

        ''' <summary>
        ''' The session that sends the datasets.
        ''' </summary>
        Private _sessionID As Guid

        ''' <summary>
        ''' Constructor to setup the session of the current user.
        ''' </summary>
        ''' <param name="sessionID">Session id that is sent with every dataset.</param>
        Public Sub New(ByVal sessionID As System.Guid)
            _sessionID = sessionID
        End Sub

        ''' <summary>
        ''' BusinessToService - Translation of an entity in the Business Entities space to a Service Object type.
        ''' </summary>
        ''' <param name="service">IEntityTranslatorService: This parameter is required to facilitate
        ''' the translation of any dependent entities contained in this business entity object.</param>
        ''' <param name="value">The business entity object under translation.</param>
        ''' <returns>System.ServiceModel.IExtensibleDataObject: An object derived from System.ServiceModel.IExtensibleDataObject.</returns>
        Protected Overrides Function BusinessToService(ByVal service As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As TALMEBEX.BFPCSetup.Interface.BusinessEntities.cBFPCSetupDatasetEntity) As TALMEBEX.Services.SystemAdministration.BusinessObjects.BFPCSetupDatasetEntity
            Dim sValue As New TALMEBEX.Services.SystemAdministration.BusinessObjects.BFPCSetupDatasetEntity()

            sValue.SessionID = _sessionID

            'Adds any client owned collections to this service object.
            sValue.BFPeerCounselorList = service.Translate(Of TALMEBEX.Services.SystemAdministration.BusinessObjects.BFPeerCounselor())(value.cBFPeerCounselorList.ToArray)

            Return sValue
        End Function

        ''' <summary>
        ''' ServiceToBusiness - Translation of an entity in the Business Services space to a Business Object types.
        ''' </summary>
        ''' <param name="service">IEntityTranslatorService: This parameter is required to facilitate
        ''' the translation of any dependent entities contained in this business entity object.</param>
        ''' <param name="value">The business entity object under translation.</param>
        ''' <returns>System.ServiceModel.IExtensibleDataObject: An object derived from System.ServiceModel.IExtensibleDataObject.</returns>
        Protected Overrides Function ServiceToBusiness(ByVal service As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As TALMEBEX.Services.SystemAdministration.BusinessObjects.BFPCSetupDatasetEntity) As TALMEBEX.BFPCSetup.Interface.BusinessEntities.cBFPCSetupDatasetEntity
            Dim bValue As New TALMEBEX.BFPCSetup.Interface.BusinessEntities.cBFPCSetupDatasetEntity()

            'Adds any dependent enitity collections to this entity.
            Dim BFPeerCounselorList As TALMEBEX.BFPCSetup.Interface.BusinessEntities.cBFPeerCounselor() = service.Translate(Of TALMEBEX.BFPCSetup.Interface.BusinessEntities.cBFPeerCounselor())(value.BFPeerCounselorList)
            bValue.cBFPeerCounselorList = New Infrastructure.Interface.BusinessEntities.ClientList(Of TALMEBEX.BFPCSetup.Interface.BusinessEntities.cBFPeerCounselor)(BFPeerCounselorList)

            Return bValue
        End Function

    End Class
End Namespace
