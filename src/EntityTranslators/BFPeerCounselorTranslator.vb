Imports TALMEBEX.Infrastructure.Library
Imports TALMEBEX.Infrastructure.Library.EntityTranslators
Imports TALMEBEX.Infrastructure.Interface.Services
Imports TALMEBEX.BFPCSetup.Interface.BusinessEntities

Namespace EntityTranslators

    ''' <summary>
    ''' The BFPeerCounselor translator.  
    ''' This performs the transformation between the BusinessEntities.BFPeerCounselor
    ''' and Services.SystemAdministration.BusinessObjects.BFPeerCounselor.
    ''' </summary>
    ''' <remarks>
    ''' When registered, the EntityTranslatorService will, for the appropriate entities, 
    ''' perform the translations.  
    ''' </remarks>
    Public Class BFPeerCounselorTranslator
        Inherits StaffEntityTranslator(Of TALMEBEX.BFPCSetup.Interface.BusinessEntities.cBFPeerCounselor, Services.SystemAdministration.BusinessObjects.BFPeerCounselor)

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
        Protected Overrides Function BusinessToService(ByVal service As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As TALMEBEX.BFPCSetup.Interface.BusinessEntities.cBFPeerCounselor) As TALMEBEX.Services.SystemAdministration.BusinessObjects.BFPeerCounselor
            ' The flags are copied as given, and the stamping below keys off the same flags.
            Dim sValue As New TALMEBEX.Services.SystemAdministration.BusinessObjects.BFPeerCounselor()

            'Sets the client/cache flags.
            sValue.isNew = value.isNew
            sValue.isChanged = value.isChanged

            'Sets the local properties.
            sValue.ID = value.ID
            sValue.Stfp_ID = value.Stfp_ID
            sValue.LanguageCd = value.LanguageCd
            sValue.EducationLevelCd = value.EducationLevelCd
            sValue.BreastFeedingEdCd = value.BreastFeedingEdCd
            sValue.PrimaryAreaCode = value.PrimaryAreaCode
            sValue.PrimaryPhoneNr = value.PrimaryPhoneNr
            sValue.PrimaryPhoneTypeCd = value.PrimaryPhoneTypeCd
            sValue.AlternateAreaCode = value.AlternateAreaCode
            sValue.AlternatePhoneNr = value.AlternatePhoneNr
            sValue.AlternatePhoneTypeCd = value.AlternatePhoneTypeCd
            sValue.City = value.City
            sValue.ZipCode = value.ZipCode
            sValue.Notes = value.Notes

            'Handles the data persistence properties.
            If value.isNew Then
                ' Insert stamps are set only for new records. Existing records keep the values
                ' loaded from the service, so an edit never rewrites who created the record or
                ' when.
                sValue.InsertStfpID = GetStfpID()
            Else
                sValue.InsertStfpID = value.InsertStfpID
            End If
            If value.isNew Then
                ' All stamps are taken in UTC, and ServiceToBusiness converts them to local time
                ' for display.
                sValue.InsertDt = System.DateTime.UtcNow
            Else
                sValue.InsertDt = value.InsertDt
            End If

            ' New records count as changed here, so they get modify stamps naming the same staff
            ' id as the insert stamps. Each stamp reads the clock and the staff id separately, so
            ' InsertDt and ModifyDt of a new record can differ by a few ticks.
            If value.isChanged Or value.isNew Then
                sValue.ModifyStfpID = GetStfpID()
            Else
                sValue.ModifyStfpID = value.ModifyStfpID
            End If
            If value.isChanged Or value.isNew Then
                sValue.ModifyDt = System.DateTime.UtcNow
            Else
                sValue.ModifyDt = value.ModifyDt
            End If

            'This is a fix for a problem with DateKind caused by the WCF NetDataContractSerializer behavior.
            Dim DateTimeOffsetkind As DateTimeOffset = CType(value.RecordedDtAsSaved, DateTimeOffset)
            ' ServiceToBusiness keeps the service value in RecordedDtAsSaved and shows RecordedDt
            ' converted to local time. If the shown value still equals the saved one converted to
            ' local time, the date was not edited, so the saved value is sent back as it came,
            ' with its original offset. Otherwise the edited local value is sent. Example: a saved
            ' 14:00 +00:00 is viewed at UTC-5 as 09:00, and if it is still 09:00, 14:00 +00:00
            ' goes back.
            If DateTimeOffsetkind.ToLocalTime.Equals(CType(value.RecordedDt, DateTime)) Then
                sValue.RecordedDt = CType(value.RecordedDtAsSaved, DateTimeOffset)
            Else
                sValue.RecordedDt = CType(value.RecordedDt, DateTime)
            End If

            'Adds any client owned collections to this service object.
            sValue.BFPeerCounselorDetailList = service.Translate(Of TALMEBEX.Services.SystemAdministration.BusinessObjects.BFPeerCounselorDetail())(value.cBFPeerCounselorDetailList.ToArray)
            ' Child lists go through the translator service, so the detail and participant count
            ' translators must be registered with it. Deleted lists are sent too, and every list
            ' must be non-Nothing because ToArray is called on each.
            sValue.BFPeerCounselorDetailDeletedList = service.Translate(Of TALMEBEX.Services.SystemAdministration.BusinessObjects.BFPeerCounselorDetail())(value.cBFPeerCounselorDetailDeletedList.ToArray)
            sValue.ParticipantCountList = service.Translate(Of TALMEBEX.Services.SystemAdministration.BusinessObjects.ParticipantCount())(value.cParticipantCountList.ToArray)
            sValue.ParticipantCountDeletedList = service.Translate(Of TALMEBEX.Services.SystemAdministration.BusinessObjects.ParticipantCount())(value.cParticipantCountDeletedList.ToArray)
            
            Return sValue
        End Function

        ''' <summary>
        ''' ServiceToBusiness - Translation of an entity in the Business Services space to a Business Object types.
        ''' </summary>
        ''' <param name="service">IEntityTranslatorService: This parameter is required to facilitate
        ''' the translation of any dependent entities contained in this business entity object.</param>
        ''' <param name="value">The business entity object under translation.</param>
        ''' <returns>System.ServiceModel.IExtensibleDataObject: An object derived from System.ServiceModel.IExtensibleDataObject.</returns>
        Protected Overrides Function ServiceToBusiness(ByVal service As TALMEBEX.Infrastructure.Interface.Services.IEntityTranslatorService, ByVal value As TALMEBEX.Services.SystemAdministration.BusinessObjects.BFPeerCounselor) As TALMEBEX.BFPCSetup.Interface.BusinessEntities.cBFPeerCounselor
            Dim bValue As New TALMEBEX.BFPCSetup.Interface.BusinessEntities.cBFPeerCounselor()

            ' OriginalValues is refilled with every loaded field under its property name, so it
            ' holds the values exactly as they came from the service.
            bValue.OriginalValues.Clear()

            'Sets the local properties.
            bValue.ID = value.ID
            bValue.OriginalValues.Add("ID", value.ID)
            bValue.Stfp_ID = value.Stfp_ID
            bValue.OriginalValues.Add("Stfp_ID", value.Stfp_ID)
            bValue.LanguageCd = value.LanguageCd
            bValue.OriginalValues.Add("LanguageCd", value.LanguageCd)
            bValue.EducationLevelCd = value.EducationLevelCd
            bValue.OriginalValues.Add("EducationLevelCd", value.EducationLevelCd)
            bValue.BreastFeedingEdCd = value.BreastFeedingEdCd
            bValue.OriginalValues.Add("BreastFeedingEdCd", value.BreastFeedingEdCd)
            bValue.PrimaryAreaCode = value.PrimaryAreaCode
            bValue.OriginalValues.Add("PrimaryAreaCode", value.PrimaryAreaCode)
            bValue.PrimaryPhoneNr = value.PrimaryPhoneNr
            bValue.OriginalValues.Add("PrimaryPhoneNr", value.PrimaryPhoneNr)
            bValue.PrimaryPhoneTypeCd = value.PrimaryPhoneTypeCd
            bValue.OriginalValues.Add("PrimaryPhoneTypeCd", value.PrimaryPhoneTypeCd)
            bValue.AlternateAreaCode = value.AlternateAreaCode
            bValue.OriginalValues.Add("AlternateAreaCode", value.AlternateAreaCode)
            bValue.AlternatePhoneNr = value.AlternatePhoneNr
            bValue.OriginalValues.Add("AlternatePhoneNr", value.AlternatePhoneNr)
            bValue.AlternatePhoneTypeCd = value.AlternatePhoneTypeCd
            bValue.OriginalValues.Add("AlternatePhoneTypeCd", value.AlternatePhoneTypeCd)
            bValue.City = value.City
            bValue.OriginalValues.Add("City", value.City)
            bValue.ZipCode = value.ZipCode
            bValue.OriginalValues.Add("ZipCode", value.ZipCode)
            bValue.Notes = value.Notes
            bValue.OriginalValues.Add("Notes", value.Notes)

            'Handles the data persistence properties.
            bValue.InsertStfpID = value.InsertStfpID
            bValue.OriginalValues.Add("InsertStfpID", value.InsertStfpID)
            bValue.InsertDt = value.InsertDt
            bValue.OriginalValues.Add("InsertDt", value.InsertDt)
            bValue.LocalInsertDt = value.InsertDt.ToLocalTime()
            bValue.ModifyStfpID = value.ModifyStfpID
            bValue.OriginalValues.Add("ModifyStfpID", value.ModifyStfpID)
            ' This is blank when the modifying staff id is not in the user list.
            bValue.ModifiedUserName = GetUserName(value.ModifyStfpID)
            bValue.ModifyDt = value.ModifyDt
            bValue.OriginalValues.Add("ModifyDt", value.ModifyDt)
            ' ModifiedDate formats the UTC stamp while LocalModifiedDate formats the local one, so
            ' near midnight they can name different days. Example: 02:00 UTC on the 5th shows the
            ' 5th here, but the 4th at UTC-5.
            bValue.ModifiedDate = value.ModifyDt.ToString("MM/dd/yyyy")
            bValue.LocalModifiedDt = value.ModifyDt.ToLocalTime()
            bValue.LocalModifiedDate = value.ModifyDt.ToLocalTime().ToString("MM/dd/yyyy")
            bValue.RecordedDt = value.RecordedDt.ToLocalTime
            bValue.RecordedDtAsSaved = value.RecordedDt
            ' This is the date part of the service value itself, not of the local RecordedDt
            ' above, so it can be a day off from the shown time.
            bValue.RecordedDtDate = value.RecordedDt.Date
            ' Unlike the other fields, the original recorded date is kept as the local value,
            ' matching what RecordedDt holds.
            bValue.OriginalValues.Add("RecordedDt", bValue.RecordedDt)

            'Adds any dependent enitity collections to this entity.
            Dim BFPeerCounselorDetailList As TALMEBEX.BFPCSetup.Interface.BusinessEntities.cBFPeerCounselorDetail() = service.Translate(Of TALMEBEX.BFPCSetup.Interface.BusinessEntities.cBFPeerCounselorDetail())(value.BFPeerCounselorDetailList)
            bValue.cBFPeerCounselorDetailList = New Infrastructure.Interface.BusinessEntities.ClientList(Of TALMEBEX.BFPCSetup.Interface.BusinessEntities.cBFPeerCounselorDetail)(BFPeerCounselorDetailList)
            Dim BFPeerCounselorDetailDeletedList As TALMEBEX.BFPCSetup.Interface.BusinessEntities.cBFPeerCounselorDetail() = service.Translate(Of TALMEBEX.BFPCSetup.Interface.BusinessEntities.cBFPeerCounselorDetail())(value.BFPeerCounselorDetailDeletedList)
            bValue.cBFPeerCounselorDetailDeletedList = New Infrastructure.Interface.BusinessEntities.ClientList(Of TALMEBEX.BFPCSetup.Interface.BusinessEntities.cBFPeerCounselorDetail)(BFPeerCounselorDetailDeletedList)
            Dim ParticipantCountList As TALMEBEX.BFPCSetup.Interface.BusinessEntities.cParticipantCount() = service.Translate(Of TALMEBEX.BFPCSetup.Interface.BusinessEntities.cParticipantCount())(value.ParticipantCountList)
            bValue.cParticipantCountList = New Infrastructure.Interface.BusinessEntities.ClientList(Of TALMEBEX.BFPCSetup.Interface.BusinessEntities.cParticipantCount)(ParticipantCountList)
            Dim ParticipantCountDeletedList As TALMEBEX.BFPCSetup.Interface.BusinessEntities.cParticipantCount() = service.Translate(Of TALMEBEX.BFPCSetup.Interface.BusinessEntities.cParticipantCount())(value.ParticipantCountDeletedList)
            bValue.cParticipantCountDeletedList = New Infrastructure.Interface.BusinessEntities.ClientList(Of TALMEBEX.BFPCSetup.Interface.BusinessEntities.cParticipantCount)(ParticipantCountDeletedList)
            
            Return bValue
        End Function

    End Class
End Namespace
