-- Stand-in for the SQL Server databases of the library: MariaDB schema of `calmevia` (model calmeviaEntities) and
-- `ipro71` (model Ipro71Entities), loaded afresh by stubs/start-db.sh. Tables and columns follow the model classes;
-- the sources of the member-profile views lie outside the model, so here they are tables of their classes' columns.
DROP DATABASE IF EXISTS calmevia;
CREATE DATABASE calmevia;
USE calmevia;

CREATE TABLE tblServiceNeed (
  ServiceNeedID INT NOT NULL AUTO_INCREMENT,
  CMMemberID INT NOT NULL,
  NeedSource SMALLINT,
  NeedStatus SMALLINT,
  NeedReferredTo SMALLINT,
  NeedOutcome SMALLINT,
  NeedService SMALLINT,
  NeedAssignedToRole SMALLINT,
  NeedAssignedTo INT,
  NeedType SMALLINT,
  OpenedDate DATETIME,
  StatusDate DATETIME,
  CreateDate DATETIME,
  UserCreatedBy VARCHAR(100),
  UserLastModifiedBy VARCHAR(100),
  ModifiedDate DATETIME,
  ConversionLinkID INT,
  NeedTriggerDate DATETIME,
  PRIMARY KEY (ServiceNeedID)
);

CREATE TABLE tlkpDDLGroupItemType (
  DDLGroupItemTypeID INT NOT NULL,
  DDLGroupTypeID INT NOT NULL,
  DDLGroupItemTypeName VARCHAR(100),
  DDLGroupItemTypeDetails VARCHAR(100),
  DDLGroupItemTypeOrderNum SMALLINT,
  CreateDate DATETIME NOT NULL,
  Active BIT(1) NOT NULL,
  PRIMARY KEY (DDLGroupItemTypeID)
);

CREATE TABLE tlkpDDLGroupType (
  DDLGroupTypeID INT NOT NULL,
  DDLGroupTypeName VARCHAR(100),
  DDLGroupTypeDescription VARCHAR(100),
  CreateDate DATETIME NOT NULL,
  Active BIT(1) NOT NULL,
  PRIMARY KEY (DDLGroupTypeID)
);

CREATE TABLE tlkpServiceNeed (
  ServiceNeedID SMALLINT NOT NULL,
  ServiceNeed VARCHAR(100),
  ServiceNeedShort VARCHAR(100),
  ServiceNeedSort TINYINT UNSIGNED,
  CreateDate DATETIME,
  IntakeNeed VARCHAR(100),
  Definition VARCHAR(100),
  Intake VARCHAR(100),
  Severity VARCHAR(100),
  ReferredTo VARCHAR(100),
  ReferredToID SMALLINT,
  PSCM VARCHAR(100),
  Refer_to_w_no_PSCM VARCHAR(100),
  Resolution_time VARCHAR(100),
  AssessNeedID SMALLINT,
  NeedActive BIT(1) NOT NULL,
  PRIMARY KEY (ServiceNeedID)
);

CREATE TABLE tlkpServNeedStatus (
  NeedStatusID SMALLINT NOT NULL,
  NeedStatusName VARCHAR(100),
  NeedStatusDetails VARCHAR(100),
  CreateDate DATETIME,
  PRIMARY KEY (NeedStatusID)
);

CREATE TABLE tblMemHepCInfo (
  MemHepCInfoId INT NOT NULL AUTO_INCREMENT,
  MemberId INT NOT NULL,
  ServiceNeedId INT NOT NULL,
  GenotypeId INT,
  DiagnosticMethodId INT,
  PrevTreatmentRespId INT,
  CirrhosisCPCId INT,
  FibrosisScoreId INT,
  CreateDate DATETIME NOT NULL,
  StaffCreatorId INT NOT NULL,
  StaffModifiedId INT NOT NULL,
  ModifiedDate DATETIME NOT NULL,
  NonPar BIT(1) NOT NULL,
  NonParPresFirstName VARCHAR(100),
  NonParPresLastName VARCHAR(100),
  NonParPresSite VARCHAR(100),
  ContactFirstName VARCHAR(100),
  ContactLastName VARCHAR(100),
  ContactEmail VARCHAR(100),
  ContactPhone VARCHAR(100),
  ContactFax VARCHAR(100),
  ProviderSite_LinkID INT,
  ContactPhExt VARCHAR(100),
  PRIMARY KEY (MemHepCInfoId)
);

CREATE TABLE tblMemHepCViralLoad (
  HepCViralLoadId INT NOT NULL AUTO_INCREMENT,
  MemberId INT NOT NULL,
  HepCViralLoad INT NOT NULL,
  LabTestEventId INT NOT NULL,
  ServiceNeedId INT NOT NULL,
  TestDate DATETIME NOT NULL,
  TestReceivedDate DATETIME,
  CreateDate DATETIME NOT NULL,
  StaffCreatorId INT NOT NULL,
  StaffModifiedId INT NOT NULL,
  ModifiedDate DATETIME NOT NULL,
  PRIMARY KEY (HepCViralLoadId)
);

CREATE TABLE v_PsychotropicMedsLast6Wks (
  MemberID VARCHAR(100) NOT NULL,
  GenericName VARCHAR(100) NOT NULL,
  PCC VARCHAR(100),
  DateOfService VARCHAR(100) NOT NULL,
  MetricQuantity DOUBLE,
  DaysSupply SMALLINT,
  PRIMARY KEY (MemberID, GenericName, DateOfService)
);

CREATE TABLE v_StratIdentifiers_ClinicalRep (
  MemberID VARCHAR(100) NOT NULL,
  RULEID INT NOT NULL,
  SHORTDESC VARCHAR(100),
  Level VARCHAR(100),
  PRIMARY KEY (MemberID, RULEID)
);

CREATE TABLE tlnkProviderSite (
  ProviderSite_LinkID INT NOT NULL AUTO_INCREMENT,
  PSL_ProviderID INT,
  PSL_SiteID INT,
  PSL_TypeID TINYINT UNSIGNED,
  PSL_Contract INT,
  Psl_ContactName VARCHAR(100),
  PSL_PegasysNetworkID VARCHAR(100),
  PSL_AcceptsPediatrics BIT(1),
  PSL_Rm_SuiteNum VARCHAR(100),
  PSL_FaxNumber VARCHAR(100),
  PSL_OfficeHours VARCHAR(100),
  PSL_OfficeHoursChangeDate DATETIME,
  PSL_CoveringOnly BIT(1),
  PSL_WheelchairAccessible BIT(1),
  PSL_ProvSiteDetails VARCHAR(100),
  PSL_CreateDate DATETIME,
  PSL_PrimaryDesignation INT,
  PSL_PrimarySpecialty VARCHAR(100),
  PSL_SecondarySpecialty VARCHAR(100),
  PSL_ThirdSpecialty VARCHAR(100),
  PSL_SiteName VARCHAR(100),
  PSL_StreetAddress VARCHAR(100),
  PSL_SiteContact VARCHAR(100),
  PSL_AreaCode VARCHAR(100),
  PSL_PhoneNumber VARCHAR(100),
  PSL_PhoneExt VARCHAR(100),
  PSL_PhoneChangeDate DATETIME,
  PSL_Email VARCHAR(100),
  PSL_Phone_Alt VARCHAR(100),
  PSL_Phone_AltExt VARCHAR(100),
  PSL_Phone_Cell VARCHAR(100),
  PSL_FaxNum_Alt VARCHAR(100),
  PSL_Town VARCHAR(100),
  PSL_State VARCHAR(100),
  PSL_Borough_County_Code VARCHAR(100),
  PSL_Zip_Code VARCHAR(100),
  PSL_Zip_4 VARCHAR(100),
  PSL_Office_Hours VARCHAR(100),
  PSL_Commercial BIT(1),
  PSL_Medicaid BIT(1),
  PSL_Medicare BIT(1),
  PSL_CHP BIT(1),
  PSL_FHP BIT(1),
  PSL_CommercialPanelStatus TINYINT UNSIGNED,
  PSL_MedicaidPanelStatus TINYINT UNSIGNED,
  PSL_MedicaidPanelExistOnly BIT(1),
  PSL_MedicarePanelStatus TINYINT UNSIGNED,
  PSL_CHPPanelStatus TINYINT UNSIGNED,
  PSL_CommercialPanelSize INT,
  PSL_MedicaidPanelSize INT,
  PSL_MedicarePanelSize INT,
  PSL_CHPPanelSize INT,
  PSL_PanelAgeMin TINYINT UNSIGNED,
  PSL_PanelAgeMax TINYINT UNSIGNED,
  PSL_ProviderFacOp VARCHAR(100),
  PSL_ProviderPFI VARCHAR(100),
  PSL_TotalHours VARCHAR(100),
  PSL_Evening INT,
  PSL_AfterHrsAnswerServ BIT(1),
  PSL_BillingAgencyCode VARCHAR(100),
  PSL_BillingSiteCode VARCHAR(100),
  PSL_CalmeViaCoordID INT,
  PSL_PrimaryCaseManagerID INT,
  PSL_Directory BIT(1),
  PSL_HPN BIT(1),
  PSL_ClaimsFile BIT(1),
  PSL_PCSiteContact BIT(1),
  PSL_PCSiteContactTypeID TINYINT UNSIGNED,
  PSL_PCSiteContactTypeID_2nd TINYINT UNSIGNED,
  PSL_PCSiteContactTypeID_3rd TINYINT UNSIGNED,
  PSl_FIDA BIT(1),
  PSL_VBAProvider BIT(1),
  PSL_ActiveDate DATETIME,
  MLTCAcceptanceStatus SMALLINT,
  UserModifiedBy VARCHAR(100),
  ModifyDate DATETIME,
  PRIMARY KEY (ProviderSite_LinkID)
);

CREATE TABLE tblEnrollees (
  MemberID INT NOT NULL,
  CIN_Num VARCHAR(100),
  LastName VARCHAR(100),
  FirstName VARCHAR(100),
  PrefrdLastName VARCHAR(100),
  PrefrdFirstName VARCHAR(100),
  DateofBirth DATETIME,
  Sex VARCHAR(100),
  Transgender INT,
  Race INT,
  RaceOther VARCHAR(100),
  Ethnicity INT,
  EthnicityOther VARCHAR(100),
  PrimaryLanguage INT,
  SpecAccomodation INT,
  EnrollmentType INT,
  Mk_MsRep VARCHAR(100),
  MarketRepID INT,
  RefSrcType INT,
  RefSrcOther VARCHAR(100),
  PeerPresent BIT(1),
  ProviderID_OLD INT,
  IsNonContractedPCP BIT(1),
  PCPAssignDate_OLD DATETIME,
  PCP_was_autoassigned BIT(1),
  PCP1stVisitDate_Sched DATETIME,
  PCP1stVisitDate DATETIME,
  PCPCurVisitDate DATETIME,
  PCPNextVisitDate DATETIME,
  UnconnectedToCare BIT(1),
  NoHIVPCPCurrent BIT(1),
  NoHIVPCPEver BIT(1),
  NoQrtlyMonitorVisit BIT(1),
  NewProvider_DroppedPrevious BIT(1),
  CCC_ID INT,
  CCCAssignDate DATETIME,
  CaseManFirstVisitDate DATETIME,
  CaseManCurVisitDate DATETIME,
  ClaimsPCPVisitDate_Last DATETIME,
  ClaimsCaseManType VARCHAR(100),
  ClaimsCaseManSite VARCHAR(100),
  ClaimsPCPVistProviderPegID VARCHAR(100),
  ClaimsPCPVistProviderName VARCHAR(100),
  ClaimsCaseManVisitDate_Last DATETIME,
  ClaimsVistCaseManagerPegID VARCHAR(100),
  ClaimsVistCaseManagerName VARCHAR(100),
  DroppedOutOfCareDate DATETIME,
  ComCaseMangerID INT,
  DateEnrollmentFormSigned DATETIME,
  HIV_AIDSStatus VARCHAR(100),
  NonInfectChildAttestDate DATETIME,
  HIVStatusFU BIT(1),
  TierCode INT,
  IsPregnant BIT(1),
  PregDueDate DATETIME,
  PregNotifiedPlanDate DATETIME,
  PregTrimesterAtNotify TINYINT UNSIGNED,
  IsEstablishedPatient BIT(1),
  NewBornIsHIVPos BIT(1),
  DateEnrollmentRecieved DATETIME,
  HIV_AIDSdocwithenrollment VARCHAR(100),
  HIV_AIDSdocSatisfactory VARCHAR(100),
  DateDocRequestMDIntervention DATETIME,
  DateDocReceived DATETIME,
  DateDocSubmitToMD DATETIME,
  DateDocApprovedByMD DATETIME,
  AIDSF_U VARCHAR(100),
  DateRateChangeSent DATETIME,
  AnticipDateOfPost DATETIME,
  DateSentToBePosted DATETIME,
  Transfer VARCHAR(100),
  DateTransferSentMaximus DATETIME,
  AppErrorResend VARCHAR(100),
  DateAppResent DATETIME,
  EnrollmentDate_OLD DATETIME,
  IsRetroEnrollment_OLD BIT(1),
  Date30thDayPost DATETIME,
  IneligVCMCaid VARCHAR(100),
  ProjDisrenrollAfterPullDown_OLD BIT(1),
  DateBeganAIDSF_U DATETIME,
  DateAIDSDocF_UReceived DATETIME,
  DateAIDSDocF_UApprovedByMD DATETIME,
  HealthRiskAssessRefused_OLD BIT(1),
  NewMemOrientsRefused_OLD BIT(1),
  DOHCaseReportDate DATETIME,
  CaseConfDate DATETIME,
  HeadOfHouseType INT,
  HeadOfHouseID INT,
  Mother_s_Last_Name__BIP_ VARCHAR(100),
  Mother_s_First_Name__BIP_ VARCHAR(100),
  Mother_s_CIN____BIP_ VARCHAR(100),
  DateofInfant_Newborn30thDaypostEnrollment DATETIME,
  Mk_Dept_Date_of_Contact DATETIME,
  Date_Memo_sent_to_Mk_Ms_Rep DATETIME,
  Date_Enrollment___Transfer_packets_recivied_from_Maximus DATETIME,
  Date_Enrollment___Transfer_packet_sent_to_Mk_Ms_Representative DATETIME,
  SSN VARCHAR(100),
  SendMailTo INT,
  InvalidAddresses BIT(1),
  madd1 VARCHAR(100),
  madd2 VARCHAR(100),
  mcity VARCHAR(100),
  mstate VARCHAR(100),
  mzip VARCHAR(100),
  oadd1 VARCHAR(100),
  oadd2 VARCHAR(100),
  ocity VARCHAR(100),
  ostate VARCHAR(100),
  ozip VARCHAR(100),
  o_relationship VARCHAR(100),
  s_add1 VARCHAR(100),
  s_add2 VARCHAR(100),
  s_city VARCHAR(100),
  s_state VARCHAR(100),
  s_zip VARCHAR(100),
  Email VARCHAR(100),
  HomePhone VARCHAR(100),
  ElecMsgHome BIT(1),
  OthPersonHome BIT(1),
  HomePhoneCmmnts VARCHAR(100),
  Cellphone VARCHAR(100),
  ElecMsgCell BIT(1),
  OthPersonCell BIT(1),
  CellPhoneCmmnts VARCHAR(100),
  OtherPhone VARCHAR(100),
  ElecMsgOther BIT(1),
  OthPersonOther BIT(1),
  OtherPhoneCmmnts VARCHAR(100),
  EmergencyContact VARCHAR(100),
  EmergContRelation VARCHAR(100),
  EmergContPhone VARCHAR(100),
  EmergContComments VARCHAR(100),
  Hours_of_Contact VARCHAR(100),
  ConInfoChangeDate DATETIME,
  HomeVisit BIT(1),
  LeaveInMailbox BIT(1),
  LeaveMsgUnderDoor BIT(1),
  LeaveMsgInd BIT(1),
  HIVTestUsed INT,
  HIVTestUsedOther VARCHAR(100),
  HIVTestDate DATETIME,
  HIVStatChangeNotifDate DATETIME,
  HIVRetroBillingCompDate DATETIME,
  Ufile DATETIME,
  RFileCode VARCHAR(100),
  RFileDate DATETIME,
  DateIneligible DATETIME,
  LostMedicaidDate DATETIME,
  AIDSTest VARCHAR(100),
  AIDSTestDate DATETIME,
  AIDSTestUsedOther VARCHAR(100),
  DateRateChng DATETIME,
  RateChgConfirmed DATETIME,
  RateChgReconciled DATETIME,
  ActiveCareReviewDate DATETIME,
  IsActiveCareCoord BIT(1),
  DateCreated DATETIME,
  DateModfied DATETIME,
  NAF_Grant_Study BIT(1),
  YearFirstTestedPositive SMALLINT,
  MonthFirstTestedPositive TINYINT UNSIGNED,
  CD4Count INT,
  CD4CountDate DATETIME,
  ViralLoad INT,
  ViralLoadDate DATETIME,
  UserCreatedBy VARCHAR(100),
  UserLastModifiedBy VARCHAR(100),
  PCPUnknownAtEnroll BIT(1),
  DroppedOutofCare BIT(1),
  NAFGrant_EffDate DATETIME,
  PCPUnknownUncheckNotes VARCHAR(100),
  NewlyDxAtEnroll BIT(1),
  HIVDocSatisfactoryCd INT,
  ArchivePCP BIT(1),
  ArchivePCP_Details_OLD VARCHAR(100),
  MemberDataRecChange BIT(1),
  ArchiveEffectiveEnrollDate BIT(1),
  ArchiveStateEnrollDate BIT(1),
  ArchiveRFile BIT(1),
  ArchiveDisenrollDate BIT(1),
  ArchiveHIVData BIT(1),
  ArchiveDisenrolReasInvest BIT(1),
  ArchiveFirstName BIT(1),
  ArchiveLastName BIT(1),
  ArchiveViralLoad BIT(1),
  ArchiveCD4 BIT(1),
  isOutReachActive BIT(1),
  PupeaImportID INT,
  PupeaImportAction VARCHAR(100),
  PUPNAImportID INT,
  PUPNAImportAction VARCHAR(100),
  EfileImportID VARCHAR(100),
  EfileImportDate DATETIME,
  HomelessInd VARCHAR(100),
  EFileImportAction VARCHAR(100),
  BLINDNESS_FLAG VARCHAR(100),
  DEAFNESS_FLAG VARCHAR(100),
  WHEELCHAIR_FLAG VARCHAR(100),
  HIV_FLAG VARCHAR(100),
  MiddleInit VARCHAR(100),
  HICN_Num VARCHAR(100),
  TitleID INT,
  AssistGettingToAppointments BIT(1) NOT NULL,
  HearingImpaired BIT(1) NOT NULL,
  SiteImpaired BIT(1) NOT NULL,
  DateOfDeath DATETIME,
  PRIMARY KEY (MemberID)
);

CREATE TABLE v_MemberClinicalProfile (
  MemberID INT NOT NULL,
  CIN_Num VARCHAR(100),
  Name VARCHAR(100),
  Age TINYINT UNSIGNED,
  Gender VARCHAR(100),
  EnrollmentDate DATETIME,
  HIVAIDSStatus VARCHAR(100),
  LOB VARCHAR(100),
  OverallRiskScore DOUBLE,
  BH_RiskScore DOUBLE,
  StratLevel VARCHAR(100),
  HarpEligible VARCHAR(100),
  H_File VARCHAR(100),
  Site VARCHAR(100),
  Pro_Name VARCHAR(100),
  PCPAssignDate DATETIME,
  CD4Count INT,
  CD4CountDate DATETIME,
  ViralLoad INT,
  ViralLoadDate DATETIME,
  CaseManagementStatus VARCHAR(100),
  AssessReassessTypeName VARCHAR(100),
  AssessmentDate DATETIME,
  AssessReassessCompletedByName VARCHAR(100),
  MaxDateofService DATETIME,
  NCPV_PCPVisitDate DATETIME,
  PRIMARY KEY (MemberID)
);

-- Stand-in sources of the procedures below.
CREATE TABLE tlkpNeedFollowUpActivity (
  FollowUpActivityCode SMALLINT NOT NULL PRIMARY KEY,
  NeedFollowUpActivityName VARCHAR(100)
);

CREATE TABLE tblNeedFollowUpActivity (
  ServiceNeedID INT NOT NULL,
  FollowUpActivityCode SMALLINT NOT NULL,
  FollowUpActivityDate DATETIME NOT NULL
);

CREATE TABLE tlkpNeedReferredTo (
  NeedReferredToID SMALLINT NOT NULL PRIMARY KEY,
  NeedReferredToName VARCHAR(100)
);

CREATE TABLE tblMemberPSCM (
  MemberID INT,
  CMType VARCHAR(100),
  StartDate DATETIME,
  Name VARCHAR(100),
  SiteName VARCHAR(100)
);

CREATE VIEW v_ProviderSiteNameAddress AS
SELECT p.ProviderSite_LinkID, CONCAT_WS(', ', p.PSL_SiteName, p.PSL_StreetAddress, p.PSL_Town) AS SiteNameAddress
FROM tlnkProviderSite p;

CREATE VIEW v_HepCClinicalMonitoring AS
SELECT s.SiteNameAddress, h.ProviderSite_LinkID, h.NonPar,
  g.DDLGroupItemTypeName AS Genotype, h.GenotypeId,
  d.DDLGroupItemTypeName AS DiagnosticMethod, h.DiagnosticMethodId,
  r.DDLGroupItemTypeName AS PrevTreatmentResp, h.PrevTreatmentRespId,
  c.DDLGroupItemTypeName AS Cirrhosis, h.CirrhosisCPCId AS CirrhosisId,
  f.DDLGroupItemTypeName AS FibrosisScore, h.FibrosisScoreId,
  h.ServiceNeedId, h.MemberId, h.MemHepCInfoId, h.NonParPresFirstName, h.NonParPresLastName, h.NonParPresSite,
  h.ContactFirstName, h.ContactLastName, h.ContactEmail, h.ContactPhone, h.ContactFax, h.ContactPhExt
FROM tblMemHepCInfo h
LEFT JOIN v_ProviderSiteNameAddress s ON s.ProviderSite_LinkID = h.ProviderSite_LinkID
LEFT JOIN tlkpDDLGroupItemType g ON g.DDLGroupItemTypeID = h.GenotypeId
LEFT JOIN tlkpDDLGroupItemType d ON d.DDLGroupItemTypeID = h.DiagnosticMethodId
LEFT JOIN tlkpDDLGroupItemType r ON r.DDLGroupItemTypeID = h.PrevTreatmentRespId
LEFT JOIN tlkpDDLGroupItemType c ON c.DDLGroupItemTypeID = h.CirrhosisCPCId
LEFT JOIN tlkpDDLGroupItemType f ON f.DDLGroupItemTypeID = h.FibrosisScoreId;

-- Each member's profile with the HepC fields of the member's newest HepC info record, if any.
CREATE VIEW v_MemberClinicalHepCProfile AS
SELECT NULLIF(CONCAT_WS(' ', m.ContactFirstName, m.ContactLastName), '') AS ContactName, m.SiteNameAddress,
  m.ProviderSite_LinkID, m.NonPar, m.NonParPresSite AS NonParSiteNameAddress, m.Genotype, m.GenotypeId,
  m.DiagnosticMethod, m.DiagnosticMethodId, m.PrevTreatmentResp, m.PrevTreatmentRespId, m.Cirrhosis, m.CirrhosisId,
  m.FibrosisScore, m.FibrosisScoreId, m.ServiceNeedId, p.MemberID AS MemberId, m.MemHepCInfoId,
  m.NonParPresFirstName, m.NonParPresLastName, m.NonParPresSite, m.ContactFirstName, m.ContactLastName,
  m.ContactEmail, m.ContactPhone, m.ContactFax, p.CIN_Num, p.Name, p.Age, p.Gender, p.EnrollmentDate,
  p.HIVAIDSStatus, p.LOB, p.OverallRiskScore, p.BH_RiskScore, p.StratLevel, p.HarpEligible, p.H_File, p.Site,
  p.Pro_Name, p.PCPAssignDate, p.CD4Count, p.CD4CountDate, p.ViralLoad, p.ViralLoadDate, p.CaseManagementStatus,
  p.AssessReassessTypeName, p.AssessmentDate, p.AssessReassessCompletedByName, p.MaxDateofService,
  p.NCPV_PCPVisitDate, m.ContactPhExt
FROM v_MemberClinicalProfile p
LEFT JOIN v_HepCClinicalMonitoring m
  ON m.MemHepCInfoId = (SELECT MAX(x.MemHepCInfoId) FROM tblMemHepCInfo x WHERE x.MemberId = p.MemberID);

-- A parameter hides the column of the same name inside a procedure, so columns are qualified.
DELIMITER //
CREATE PROCEDURE s_GetDDLProviders()
BEGIN
  SELECT s.ProviderSite_LinkID, s.SiteNameAddress FROM v_ProviderSiteNameAddress s ORDER BY s.SiteNameAddress;
END //

CREATE PROCEDURE s_MemHepCInfoAddUpdate(MemHepCInfoId INT, MemberId INT, ServiceNeedId INT, ProviderSite_LinkId INT,
  GenotypeId INT, DiagnosticMethodId INT, PrevTreatmentRespId INT, CirrhosisCPCId INT, FibrosisScoreId INT, NonPar BIT,
  NonParPresFirstName VARCHAR(100), NonParPresLastName VARCHAR(100), NonParPresSite VARCHAR(100),
  ContactFirstName VARCHAR(100), ContactLastName VARCHAR(100), ContactEmail VARCHAR(100), ContactPhone VARCHAR(100),
  ContactFax VARCHAR(100), ContactPhExt VARCHAR(100), StaffCreatorId INT, StaffModifiedId INT)
BEGIN
  IF MemHepCInfoId IS NULL THEN
    INSERT INTO tblMemHepCInfo (MemberId, ServiceNeedId, ProviderSite_LinkID, GenotypeId, DiagnosticMethodId,
      PrevTreatmentRespId, CirrhosisCPCId, FibrosisScoreId, NonPar, NonParPresFirstName, NonParPresLastName,
      NonParPresSite, ContactFirstName, ContactLastName, ContactEmail, ContactPhone, ContactFax, ContactPhExt,
      StaffCreatorId, StaffModifiedId, CreateDate, ModifiedDate)
    VALUES (MemberId, ServiceNeedId, ProviderSite_LinkId, GenotypeId, DiagnosticMethodId, PrevTreatmentRespId,
      CirrhosisCPCId, FibrosisScoreId, NonPar, NonParPresFirstName, NonParPresLastName, NonParPresSite,
      ContactFirstName, ContactLastName, ContactEmail, ContactPhone, ContactFax, ContactPhExt, StaffCreatorId,
      StaffModifiedId, NOW(), NOW());
    SELECT LAST_INSERT_ID() AS MemHepCInfoId;
  ELSE
    UPDATE tblMemHepCInfo h SET h.MemberId = MemberId, h.ServiceNeedId = ServiceNeedId,
      h.ProviderSite_LinkID = ProviderSite_LinkId, h.GenotypeId = GenotypeId, h.DiagnosticMethodId = DiagnosticMethodId,
      h.PrevTreatmentRespId = PrevTreatmentRespId, h.CirrhosisCPCId = CirrhosisCPCId, h.FibrosisScoreId = FibrosisScoreId,
      h.NonPar = NonPar, h.NonParPresFirstName = NonParPresFirstName, h.NonParPresLastName = NonParPresLastName,
      h.NonParPresSite = NonParPresSite, h.ContactFirstName = ContactFirstName, h.ContactLastName = ContactLastName,
      h.ContactEmail = ContactEmail, h.ContactPhone = ContactPhone, h.ContactFax = ContactFax,
      h.ContactPhExt = ContactPhExt, h.StaffModifiedId = StaffModifiedId, h.ModifiedDate = NOW()
    WHERE h.MemHepCInfoId = MemHepCInfoId;
    SELECT (SELECT h.MemHepCInfoId FROM tblMemHepCInfo h WHERE h.MemHepCInfoId = MemHepCInfoId) AS MemHepCInfoId;
  END IF;
END //

CREATE PROCEDURE s_MemHepCInfoDelete(MemHepCInfoId INT, ServiceNeedId INT)
BEGIN
  DELETE h FROM tblMemHepCInfo h WHERE h.MemHepCInfoId = MemHepCInfoId AND h.ServiceNeedId = ServiceNeedId;
  SELECT ROW_COUNT() AS Deleted;
END //

CREATE PROCEDURE s_MemHepCViralLoadAddUpdate(HepCViralLoadId INT, MemberId INT, HepCViralLoad INT, LabTestEventId INT,
  ServiceNeedId INT, TestDate DATETIME, TestReceivedDate DATETIME, StaffCreatorId INT, StaffModifiedId INT)
BEGIN
  IF HepCViralLoadId IS NULL THEN
    INSERT INTO tblMemHepCViralLoad (MemberId, HepCViralLoad, LabTestEventId, ServiceNeedId, TestDate,
      TestReceivedDate, StaffCreatorId, StaffModifiedId, CreateDate, ModifiedDate)
    VALUES (MemberId, HepCViralLoad, LabTestEventId, ServiceNeedId, TestDate, TestReceivedDate, StaffCreatorId,
      StaffModifiedId, NOW(), NOW());
    SELECT LAST_INSERT_ID() AS HepCViralLoadId;
  ELSE
    UPDATE tblMemHepCViralLoad v SET v.MemberId = MemberId, v.HepCViralLoad = HepCViralLoad,
      v.LabTestEventId = LabTestEventId, v.ServiceNeedId = ServiceNeedId, v.TestDate = TestDate,
      v.TestReceivedDate = TestReceivedDate, v.StaffModifiedId = StaffModifiedId, v.ModifiedDate = NOW()
    WHERE v.HepCViralLoadId = HepCViralLoadId;
    SELECT (SELECT v.HepCViralLoadId FROM tblMemHepCViralLoad v WHERE v.HepCViralLoadId = HepCViralLoadId) AS HepCViralLoadId;
  END IF;
END //

CREATE PROCEDURE s_MemHepCViralLoadDelete(HepCViralLoadId INT)
BEGIN
  DELETE v FROM tblMemHepCViralLoad v WHERE v.HepCViralLoadId = HepCViralLoadId;
  SELECT ROW_COUNT() AS Deleted;
END //

CREATE PROCEDURE s_MemHepCChecklistActivity(ServiceNeedId INT)
BEGIN
  SELECT a.ServiceNeedID, a.FollowUpActivityCode, l.NeedFollowUpActivityName,
    GROUP_CONCAT(DATE_FORMAT(a.FollowUpActivityDate, '%m/%d/%Y') ORDER BY a.FollowUpActivityDate SEPARATOR ', ') AS FlwupActCodeDates
  FROM tblNeedFollowUpActivity a
  LEFT JOIN tlkpNeedFollowUpActivity l ON l.FollowUpActivityCode = a.FollowUpActivityCode
  WHERE a.ServiceNeedID = ServiceNeedId
  GROUP BY a.ServiceNeedID, a.FollowUpActivityCode, l.NeedFollowUpActivityName
  ORDER BY a.FollowUpActivityCode;
END //

CREATE PROCEDURE s_MemberClinicalProfileOpenServiceNeed(MemberId INT)
BEGIN
  SELECT s.CMMemberID AS MemberID, s.OpenedDate, n.ServiceNeed, r.NeedReferredToName, s.StatusDate, t.NeedStatusName
  FROM tblServiceNeed s
  LEFT JOIN tlkpServiceNeed n ON n.ServiceNeedID = s.NeedService
  LEFT JOIN tlkpNeedReferredTo r ON r.NeedReferredToID = s.NeedReferredTo
  LEFT JOIN tlkpServNeedStatus t ON t.NeedStatusID = s.NeedStatus
  WHERE s.CMMemberID = MemberId AND COALESCE(t.NeedStatusName, '') <> 'Closed'
  ORDER BY s.ServiceNeedID DESC;
END //

CREATE PROCEDURE s_MemberClinicalProfilePSCM(MemberId INT)
BEGIN
  SELECT p.MemberID, p.CMType, p.StartDate, p.Name, p.SiteName FROM tblMemberPSCM p WHERE p.MemberID = MemberId;
END //
DELIMITER ;

-- Seed rows: the lookups that the code finds by name.
INSERT INTO tlkpServNeedStatus (NeedStatusID, NeedStatusName) VALUES (1, 'Open'), (2, 'Closed');
INSERT INTO tlkpServiceNeed (ServiceNeedID, ServiceNeed, ServiceNeedShort, NeedActive) VALUES (1, 'Hepatitis C', 'HEPC', 1);
INSERT INTO tlkpDDLGroupType (DDLGroupTypeID, DDLGroupTypeName, CreateDate, Active) VALUES
  (1, 'Genotype', NOW(), 1), (2, 'CirrhosisCPC', NOW(), 1), (3, 'PrevTreatmentResp', NOW(), 1),
  (4, 'FibrosisScore', NOW(), 1), (5, 'DiagnosticMethod', NOW(), 1), (6, 'LabTestEvent', NOW(), 1);
INSERT INTO tlkpDDLGroupItemType (DDLGroupItemTypeID, DDLGroupTypeID, DDLGroupItemTypeName, DDLGroupItemTypeOrderNum, CreateDate, Active) VALUES
  (1, 1, '1a', 1, NOW(), 1), (2, 1, '1b', 2, NOW(), 1), (3, 1, '2', 3, NOW(), 1), (4, 1, '3', 4, NOW(), 1),
  (5, 2, 'Class A', 1, NOW(), 1), (6, 2, 'Class B', 2, NOW(), 1), (7, 2, 'Class C', 3, NOW(), 1),
  (8, 3, 'Treatment naive', 1, NOW(), 1), (9, 3, 'Relapser', 2, NOW(), 1), (10, 3, 'Non-responder', 3, NOW(), 1),
  (11, 4, 'F0-F1', 1, NOW(), 1), (12, 4, 'F2', 2, NOW(), 1), (13, 4, 'F3', 3, NOW(), 1), (14, 4, 'F4', 4, NOW(), 1),
  (15, 5, 'Biopsy', 1, NOW(), 1), (16, 5, 'FibroScan', 2, NOW(), 1), (17, 5, 'Serum markers', 3, NOW(), 1),
  (18, 6, 'Baseline', 1, NOW(), 1), (19, 6, 'Week 4', 2, NOW(), 1), (20, 6, 'End of treatment', 3, NOW(), 1),
  (21, 6, 'SVR12', 4, NOW(), 1);

DROP DATABASE IF EXISTS ipro71;
CREATE DATABASE ipro71;
USE ipro71;

CREATE TABLE v_MemberClinicalProfile_ImpactPro (
  MemberID VARCHAR(100) NOT NULL,
  RELRSKCT DOUBLE,
  MaxServDate DATETIME,
  MEMBER VARCHAR(100),
  IMPUTED_TYPE VARCHAR(100) NOT NULL,
  NAME VARCHAR(100) NOT NULL,
  SITE VARCHAR(100) NOT NULL,
  NumberofVisits INT,
  PRIMARY KEY (MemberID, IMPUTED_TYPE, NAME, SITE)
);

CREATE TABLE v_MemberClinicalProfile_MedCon (
  MemberID VARCHAR(100) NOT NULL,
  RiskMarkerCategory VARCHAR(100) NOT NULL,
  FutureRisk DOUBLE NOT NULL,
  PRIMARY KEY (MemberID, RiskMarkerCategory)
);

CREATE TABLE v_MemberClinicalProfile_Utilization (
  MemberID VARCHAR(100) NOT NULL,
  MedicalCondition VARCHAR(100) NOT NULL,
  MIN_DT DATETIME NOT NULL,
  MAX_DT DATETIME NOT NULL,
  PRIMARY KEY (MemberID, MedicalCondition, MIN_DT)
);

CREATE TABLE v_MemberClinicalProfile_ARV (
  MemberID VARCHAR(100) NOT NULL,
  GEN_NAME VARCHAR(100) NOT NULL,
  DOS DATETIME NOT NULL,
  METRIC_QUANTITY DOUBLE,
  DAYS_SUPPLY SMALLINT,
  PRIMARY KEY (MemberID, GEN_NAME, DOS)
);
