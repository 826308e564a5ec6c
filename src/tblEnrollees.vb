''' <summary>
''' Holds one enrollee's record as a flat set of auto-implemented properties plus one child
''' collection, with no methods, no validation and no logic linking one field to another. Most value
''' fields are Nullable, so an unset value stays Nothing rather than becoming zero, False or the
''' minimum Date. Every String starts as Nothing. MemberID and the three plain Booleans near the end
''' are the exceptions and start at 0 and False. Callers read and write the properties directly, so
''' any rule between fields, such as keeping a date consistent with the flag beside it, must be kept
''' by the code that assigns them.
''' </summary>
Public Class tblEnrollees
    ''' <summary>
    ''' Plain Integer, not Nullable. A new instance reads 0 here until it is assigned, so this class
    ''' alone cannot tell 0 apart from an unset key.
    ''' </summary>
    Public Property MemberID As Integer
    Public Property CIN_Num As String
    Public Property LastName As String
    Public Property FirstName As String
    Public Property PrefrdLastName As String
    Public Property PrefrdFirstName As String
    ''' <summary>
    ''' Nullable(Of Date) keeps an unknown value as Nothing. Check HasValue before reading Value,
    ''' because Value throws InvalidOperationException when the property is empty.
    ''' </summary>
    Public Property DateofBirth As Nullable(Of Date)
    Public Property Sex As String
    Public Property Transgender As Nullable(Of Integer)
    ''' <summary>
    ''' These coded fields hold raw numbers, and any Integer is accepted. Mapping the codes and
    ''' checking their range fall to whoever reads or writes them.
    ''' </summary>
    Public Property Race As Nullable(Of Integer)
    ''' <summary>
    ''' Stored on its own beside Race. Changing Race neither clears nor checks this text.
    ''' </summary>
    Public Property RaceOther As String
    Public Property Ethnicity As Nullable(Of Integer)
    Public Property EthnicityOther As String
    Public Property PrimaryLanguage As Nullable(Of Integer)
    Public Property SpecAccomodation As Nullable(Of Integer)
    Public Property EnrollmentType As Nullable(Of Integer)
    Public Property Mk_MsRep As String
    Public Property MarketRepID As Nullable(Of Integer)
    Public Property RefSrcType As Nullable(Of Integer)
    Public Property RefSrcOther As String
    ''' <summary>
    ''' A Nullable Boolean has three states: True, False and Nothing. Testing it directly in an If
    ''' treats Nothing the same as False, so code that must tell an unanswered value from False has
    ''' to check HasValue first.
    ''' </summary>
    Public Property PeerPresent As Nullable(Of Boolean)
    ''' <summary>
    ''' Members ending in _OLD are ordinary read/write properties like the rest. Nothing in the
    ''' class makes them read-only or skips them.
    ''' </summary>
    Public Property ProviderID_OLD As Nullable(Of Integer)
    Public Property IsNonContractedPCP As Nullable(Of Boolean)
    Public Property PCPAssignDate_OLD As Nullable(Of Date)
    Public Property PCP_was_autoassigned As Nullable(Of Boolean)
    ''' <summary>
    ''' No order is enforced among these visit dates. For example, a next visit dated earlier than
    ''' the current visit is stored as given.
    ''' </summary>
    Public Property PCP1stVisitDate_Sched As Nullable(Of Date)
    Public Property PCP1stVisitDate As Nullable(Of Date)
    Public Property PCPCurVisitDate As Nullable(Of Date)
    Public Property PCPNextVisitDate As Nullable(Of Date)
    Public Property UnconnectedToCare As Nullable(Of Boolean)
    Public Property NoHIVPCPCurrent As Nullable(Of Boolean)
    Public Property NoHIVPCPEver As Nullable(Of Boolean)
    Public Property NoQrtlyMonitorVisit As Nullable(Of Boolean)
    Public Property NewProvider_DroppedPrevious As Nullable(Of Boolean)
    Public Property CCC_ID As Nullable(Of Integer)
    Public Property CCCAssignDate As Nullable(Of Date)
    Public Property CaseManFirstVisitDate As Nullable(Of Date)
    Public Property CaseManCurVisitDate As Nullable(Of Date)
    Public Property ClaimsPCPVisitDate_Last As Nullable(Of Date)
    Public Property ClaimsCaseManType As String
    Public Property ClaimsCaseManSite As String
    Public Property ClaimsPCPVistProviderPegID As String
    Public Property ClaimsPCPVistProviderName As String
    Public Property ClaimsCaseManVisitDate_Last As Nullable(Of Date)
    Public Property ClaimsVistCaseManagerPegID As String
    Public Property ClaimsVistCaseManagerName As String
    Public Property DroppedOutOfCareDate As Nullable(Of Date)
    Public Property ComCaseMangerID As Nullable(Of Integer)
    Public Property DateEnrollmentFormSigned As Nullable(Of Date)
    Public Property HIV_AIDSStatus As String
    Public Property NonInfectChildAttestDate As Nullable(Of Date)
    Public Property HIVStatusFU As Nullable(Of Boolean)
    Public Property TierCode As Nullable(Of Integer)
    Public Property IsPregnant As Nullable(Of Boolean)
    ''' <summary>
    ''' Set independently of IsPregnant. A due date is accepted while IsPregnant is False or
    ''' Nothing.
    ''' </summary>
    Public Property PregDueDate As Nullable(Of Date)
    Public Property PregNotifiedPlanDate As Nullable(Of Date)
    ''' <summary>
    ''' Byte holds 0 to 255. With VB's default overflow checking, converting 300 into it raises
    ''' OverflowException, while a value such as 9 fits and is kept without any range check.
    ''' </summary>
    Public Property PregTrimesterAtNotify As Nullable(Of Byte)
    Public Property IsEstablishedPatient As Nullable(Of Boolean)
    Public Property NewBornIsHIVPos As Nullable(Of Boolean)
    Public Property DateEnrollmentRecieved As Nullable(Of Date)
    Public Property HIV_AIDSdocwithenrollment As String
    Public Property HIV_AIDSdocSatisfactory As String
    Public Property DateDocRequestMDIntervention As Nullable(Of Date)
    Public Property DateDocReceived As Nullable(Of Date)
    Public Property DateDocSubmitToMD As Nullable(Of Date)
    Public Property DateDocApprovedByMD As Nullable(Of Date)
    Public Property AIDSF_U As String
    Public Property DateRateChangeSent As Nullable(Of Date)
    Public Property AnticipDateOfPost As Nullable(Of Date)
    Public Property DateSentToBePosted As Nullable(Of Date)
    Public Property Transfer As String
    Public Property DateTransferSentMaximus As Nullable(Of Date)
    Public Property AppErrorResend As String
    Public Property DateAppResent As Nullable(Of Date)
    Public Property EnrollmentDate_OLD As Nullable(Of Date)
    Public Property IsRetroEnrollment_OLD As Nullable(Of Boolean)
    Public Property Date30thDayPost As Nullable(Of Date)
    Public Property IneligVCMCaid As String
    Public Property ProjDisrenrollAfterPullDown_OLD As Nullable(Of Boolean)
    Public Property DateBeganAIDSF_U As Nullable(Of Date)
    Public Property DateAIDSDocF_UReceived As Nullable(Of Date)
    Public Property DateAIDSDocF_UApprovedByMD As Nullable(Of Date)
    Public Property HealthRiskAssessRefused_OLD As Nullable(Of Boolean)
    Public Property NewMemOrientsRefused_OLD As Nullable(Of Boolean)
    Public Property DOHCaseReportDate As Nullable(Of Date)
    Public Property CaseConfDate As Nullable(Of Date)
    Public Property HeadOfHouseType As Nullable(Of Integer)
    Public Property HeadOfHouseID As Nullable(Of Integer)
    Public Property Mother_s_Last_Name__BIP_ As String
    Public Property Mother_s_First_Name__BIP_ As String
    Public Property Mother_s_CIN____BIP_ As String
    Public Property DateofInfant_Newborn30thDaypostEnrollment As Nullable(Of Date)
    Public Property Mk_Dept_Date_of_Contact As Nullable(Of Date)
    Public Property Date_Memo_sent_to_Mk_Ms_Rep As Nullable(Of Date)
    Public Property Date_Enrollment___Transfer_packets_recivied_from_Maximus As Nullable(Of Date)
    Public Property Date_Enrollment___Transfer_packet_sent_to_Mk_Ms_Representative As Nullable(Of Date)
    ''' <summary>
    ''' Kept as a String, so leading zeros and separators survive exactly as entered. No format
    ''' check is made.
    ''' </summary>
    Public Property SSN As String
    Public Property SendMailTo As Nullable(Of Integer)
    Public Property InvalidAddresses As Nullable(Of Boolean)
    ''' <summary>
    ''' Each address group (the m, o and s prefixes) is five separate strings with no shared type.
    ''' Copying or clearing one address means handling each of its five fields, and o_relationship
    ''' sits outside those five.
    ''' </summary>
    Public Property madd1 As String
    Public Property madd2 As String
    Public Property mcity As String
    Public Property mstate As String
    Public Property mzip As String
    Public Property oadd1 As String
    Public Property oadd2 As String
    Public Property ocity As String
    Public Property ostate As String
    Public Property ozip As String
    Public Property o_relationship As String
    Public Property s_add1 As String
    Public Property s_add2 As String
    Public Property s_city As String
    Public Property s_state As String
    Public Property s_zip As String
    Public Property Email As String
    ''' <summary>
    ''' Phone numbers are free strings with no format check. Each number has its own separate pair
    ''' of Nullable message flags and its own comment string.
    ''' </summary>
    Public Property HomePhone As String
    Public Property ElecMsgHome As Nullable(Of Boolean)
    Public Property OthPersonHome As Nullable(Of Boolean)
    Public Property HomePhoneCmmnts As String
    Public Property Cellphone As String
    Public Property ElecMsgCell As Nullable(Of Boolean)
    Public Property OthPersonCell As Nullable(Of Boolean)
    Public Property CellPhoneCmmnts As String
    Public Property OtherPhone As String
    Public Property ElecMsgOther As Nullable(Of Boolean)
    Public Property OthPersonOther As Nullable(Of Boolean)
    Public Property OtherPhoneCmmnts As String
    Public Property EmergencyContact As String
    Public Property EmergContRelation As String
    Public Property EmergContPhone As String
    Public Property EmergContComments As String
    Public Property Hours_of_Contact As String
    Public Property ConInfoChangeDate As Nullable(Of Date)
    Public Property HomeVisit As Nullable(Of Boolean)
    Public Property LeaveInMailbox As Nullable(Of Boolean)
    Public Property LeaveMsgUnderDoor As Nullable(Of Boolean)
    Public Property LeaveMsgInd As Nullable(Of Boolean)
    Public Property HIVTestUsed As Nullable(Of Integer)
    Public Property HIVTestUsedOther As String
    Public Property HIVTestDate As Nullable(Of Date)
    Public Property HIVStatChangeNotifDate As Nullable(Of Date)
    Public Property HIVRetroBillingCompDate As Nullable(Of Date)
    Public Property Ufile As Nullable(Of Date)
    ''' <summary>
    ''' RFileCode and RFileDate are separate fields, so setting one neither sets nor clears the
    ''' other.
    ''' </summary>
    Public Property RFileCode As String
    Public Property RFileDate As Nullable(Of Date)
    Public Property DateIneligible As Nullable(Of Date)
    Public Property LostMedicaidDate As Nullable(Of Date)
    Public Property AIDSTest As String
    Public Property AIDSTestDate As Nullable(Of Date)
    Public Property AIDSTestUsedOther As String
    Public Property DateRateChng As Nullable(Of Date)
    Public Property RateChgConfirmed As Nullable(Of Date)
    Public Property RateChgReconciled As Nullable(Of Date)
    Public Property ActiveCareReviewDate As Nullable(Of Date)
    Public Property IsActiveCareCoord As Nullable(Of Boolean)
    ''' <summary>
    ''' The class never sets these audit dates or UserCreatedBy and UserLastModifiedBy. The caller
    ''' must stamp them on create and on every update, or they keep whatever value they last held.
    ''' </summary>
    Public Property DateCreated As Nullable(Of Date)
    Public Property DateModfied As Nullable(Of Date)
    Public Property NAF_Grant_Study As Nullable(Of Boolean)
    ''' <summary>
    ''' The year is a Short and the month a Byte, stored separately. Nothing checks that the month
    ''' is 1 to 12 or that the pair forms a real date, and either one may be set without the other.
    ''' </summary>
    Public Property YearFirstTestedPositive As Nullable(Of Short)
    Public Property MonthFirstTestedPositive As Nullable(Of Byte)
    ''' <summary>
    ''' Each measurement and its date are independent properties. Updating CD4Count without
    ''' CD4CountDate, or the reverse, leaves the pair out of step.
    ''' </summary>
    Public Property CD4Count As Nullable(Of Integer)
    Public Property CD4CountDate As Nullable(Of Date)
    Public Property ViralLoad As Nullable(Of Integer)
    Public Property ViralLoadDate As Nullable(Of Date)
    Public Property UserCreatedBy As String
    Public Property UserLastModifiedBy As String
    Public Property PCPUnknownAtEnroll As Nullable(Of Boolean)
    Public Property DroppedOutofCare As Nullable(Of Boolean)
    Public Property NAFGrant_EffDate As Nullable(Of Date)
    Public Property PCPUnknownUncheckNotes As String
    Public Property NewlyDxAtEnroll As Nullable(Of Boolean)
    Public Property HIVDocSatisfactoryCd As Nullable(Of Integer)
    ''' <summary>
    ''' The Archive flags are Nullable Booleans, each set on its own. Setting one has no effect on
    ''' the data fields it sits beside.
    ''' </summary>
    Public Property ArchivePCP As Nullable(Of Boolean)
    Public Property ArchivePCP_Details_OLD As String
    Public Property MemberDataRecChange As Nullable(Of Boolean)
    Public Property ArchiveEffectiveEnrollDate As Nullable(Of Boolean)
    Public Property ArchiveStateEnrollDate As Nullable(Of Boolean)
    Public Property ArchiveRFile As Nullable(Of Boolean)
    Public Property ArchiveDisenrollDate As Nullable(Of Boolean)
    Public Property ArchiveHIVData As Nullable(Of Boolean)
    Public Property ArchiveDisenrolReasInvest As Nullable(Of Boolean)
    Public Property ArchiveFirstName As Nullable(Of Boolean)
    Public Property ArchiveLastName As Nullable(Of Boolean)
    Public Property ArchiveViralLoad As Nullable(Of Boolean)
    Public Property ArchiveCD4 As Nullable(Of Boolean)
    Public Property isOutReachActive As Nullable(Of Boolean)
    Public Property PupeaImportID As Nullable(Of Integer)
    Public Property PupeaImportAction As String
    Public Property PUPNAImportID As Nullable(Of Integer)
    Public Property PUPNAImportAction As String
    ''' <summary>
    ''' EfileImportID is a String, while the two import IDs above are Nullable Integers. Code that
    ''' compares or joins these IDs must convert between the two types.
    ''' </summary>
    Public Property EfileImportID As String
    Public Property EfileImportDate As Nullable(Of Date)
    Public Property HomelessInd As String
    Public Property EFileImportAction As String
    Public Property BLINDNESS_FLAG As String
    Public Property DEAFNESS_FLAG As String
    Public Property WHEELCHAIR_FLAG As String
    Public Property HIV_FLAG As String
    Public Property MiddleInit As String
    Public Property HICN_Num As String
    Public Property TitleID As Nullable(Of Integer)
    ''' <summary>
    ''' These three are non-nullable Booleans. They start False and cannot hold an unknown state, so
    ''' a missing source value and an explicit False look the same here.
    ''' </summary>
    Public Property AssistGettingToAppointments As Boolean
    Public Property HearingImpaired As Boolean
    Public Property SiteImpaired As Boolean
    ''' <summary>
    ''' Nullable like the other dates. Nothing in the class ties it to isOutReachActive or the other
    ''' status flags.
    ''' </summary>
    Public Property DateOfDeath As Nullable(Of Date)

    ''' <summary>
    ''' Each new instance starts with its own empty HashSet, so the collection is never Nothing
    ''' unless something assigns Nothing to it. Items that are equal by the element type's Equals
    ''' and GetHashCode are stored only once. Overridable lets a derived class replace the getter
    ''' and setter, and the property can still be reassigned to any ICollection implementation.
    ''' </summary>
    Public Overridable Property tblMemHepCInfo As ICollection(Of tblMemHepCInfo) = New HashSet(Of tblMemHepCInfo)

End Class
