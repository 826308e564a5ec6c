''' <summary>
''' Holds one member's hepatitis C details for a single service need, keyed by MemHepCInfoId. It
''' ties MemberId and ServiceNeedId to five optional coded values, each kept as a nullable integer
''' id beside a tlkpDDLGroupItemType reference. It also carries audit fields, a NonPar flag with
''' prescriber name and site, and contact details. It has no behaviour of its own; callers only set
''' and read its values.
''' </summary>
Public Class tblMemHepCInfo
    Public Property MemHepCInfoId As Integer
    Public Property MemberId As Integer
    Public Property ServiceNeedId As Integer
    ''' <summary>
    ''' Each of these five ids is Nullable, so Nothing means no value was chosen, not zero.
    ''' </summary>
    Public Property GenotypeId As Nullable(Of Integer)
    Public Property DiagnosticMethodId As Nullable(Of Integer)
    Public Property PrevTreatmentRespId As Nullable(Of Integer)
    Public Property CirrhosisCPCId As Nullable(Of Integer)
    Public Property FibrosisScoreId As Nullable(Of Integer)
    Public Property CreateDate As Date
    Public Property StaffCreatorId As Integer
    Public Property StaffModifiedId As Integer
    Public Property ModifiedDate As Date
    ''' <summary>
    ''' NonPar is a plain Boolean and defaults to False; the three NonParPres strings are separate
    ''' properties and may be Nothing whatever the flag holds.
    ''' </summary>
    Public Property NonPar As Boolean
    Public Property NonParPresFirstName As String
    Public Property NonParPresLastName As String
    Public Property NonParPresSite As String
    Public Property ContactFirstName As String
    Public Property ContactLastName As String
    Public Property ContactEmail As String
    Public Property ContactPhone As String
    Public Property ContactFax As String
    Public Property ProviderSite_LinkID As Nullable(Of Integer)
    Public Property ContactPhExt As String
    Public Overridable Property tblServiceNeed As tblServiceNeed
    ''' <summary>
    ''' Five references to the same lookup type sit beside the five nullable ids; nothing in this
    ''' class says which reference goes with which id.
    ''' </summary>
    Public Overridable Property tlkpDDLGroupItemType As tlkpDDLGroupItemType
    Public Overridable Property tlkpDDLGroupItemType1 As tlkpDDLGroupItemType
    Public Overridable Property tlkpDDLGroupItemType2 As tlkpDDLGroupItemType
    Public Overridable Property tlkpDDLGroupItemType3 As tlkpDDLGroupItemType
    Public Overridable Property tlkpDDLGroupItemType4 As tlkpDDLGroupItemType
    Public Overridable Property tblEnrollees As tblEnrollees

End Class
