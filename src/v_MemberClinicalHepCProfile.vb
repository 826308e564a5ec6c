''' <summary>
''' Holds one member record as plain auto-properties with no logic, so every value is stored exactly
''' as assigned and nothing is checked or derived. Most text fields sit beside a Nullable(Of
''' Integer) of the same name plus Id, such as Genotype and GenotypeId. The columns from CIN_Num to
''' NCPV_PCPVisitDate repeat v_MemberClinicalProfile name for name and type for type.
''' </summary>
Public Class v_MemberClinicalHepCProfile
    Public Property ContactName As String
    Public Property SiteNameAddress As String
    ''' <summary>
    ''' ProviderSite_LinkID, NonPar and the Id properties below are nullable, so an unset value
    ''' reads as Nothing rather than zero or False.
    ''' </summary>
    Public Property ProviderSite_LinkID As Nullable(Of Integer)
    Public Property NonPar As Nullable(Of Boolean)
    Public Property NonParSiteNameAddress As String
    Public Property Genotype As String
    Public Property GenotypeId As Nullable(Of Integer)
    Public Property DiagnosticMethod As String
    Public Property DiagnosticMethodId As Nullable(Of Integer)
    Public Property PrevTreatmentResp As String
    Public Property PrevTreatmentRespId As Nullable(Of Integer)
    Public Property Cirrhosis As String
    Public Property CirrhosisId As Nullable(Of Integer)
    Public Property FibrosisScore As String
    Public Property FibrosisScoreId As Nullable(Of Integer)
    Public Property ServiceNeedId As Nullable(Of Integer)
    ''' <summary>
    ''' MemberId is the only non-nullable property here, so it reads 0 until assigned. It is an
    ''' Integer, unlike the String MemberID of row classes such as v_MemberClinicalProfile_ARV.
    ''' </summary>
    Public Property MemberId As Integer
    Public Property MemHepCInfoId As Nullable(Of Integer)
    Public Property NonParPresFirstName As String
    Public Property NonParPresLastName As String
    Public Property NonParPresSite As String
    Public Property ContactFirstName As String
    Public Property ContactLastName As String
    Public Property ContactEmail As String
    Public Property ContactPhone As String
    Public Property ContactFax As String
    Public Property CIN_Num As String
    Public Property Name As String
    ''' <summary>
    ''' Age as Nullable(Of Byte) can hold only 0 to 255, and assigning a larger number overflows.
    ''' </summary>
    Public Property Age As Nullable(Of Byte)
    Public Property Gender As String
    Public Property EnrollmentDate As Nullable(Of Date)
    Public Property HIVAIDSStatus As String
    Public Property LOB As String
    Public Property OverallRiskScore As Nullable(Of Double)
    Public Property BH_RiskScore As Nullable(Of Double)
    Public Property StratLevel As String
    Public Property HarpEligible As String
    Public Property H_File As String
    Public Property Site As String
    Public Property Pro_Name As String
    Public Property PCPAssignDate As Nullable(Of Date)
    Public Property CD4Count As Nullable(Of Integer)
    Public Property CD4CountDate As Nullable(Of Date)
    Public Property ViralLoad As Nullable(Of Integer)
    Public Property ViralLoadDate As Nullable(Of Date)
    Public Property CaseManagementStatus As String
    Public Property AssessReassessTypeName As String
    Public Property AssessmentDate As Nullable(Of Date)
    Public Property AssessReassessCompletedByName As String
    Public Property MaxDateofService As Nullable(Of Date)
    Public Property NCPV_PCPVisitDate As Nullable(Of Date)
    ''' <summary>
    ''' ContactPhExt sits apart from ContactPhone and the other contact fields, after the shared
    ''' profile columns.
    ''' </summary>
    Public Property ContactPhExt As String
End Class
