' Holds one flattened row that pairs text descriptions with their Nullable integer ids, along with
' member, service-need and contact values. It has only properties and no logic.
Partial Public Class v_HepCClinicalMonitoring
    Public Property SiteNameAddress As String
    Public Property ProviderSite_LinkID As Nullable(Of Integer)
    ''' <summary>
    ''' NonPar is a plain Boolean, so an unset value reads False rather than Nothing.
    ''' </summary>
    Public Property NonPar As Boolean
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
    ''' <summary>
    ''' ServiceNeedId, MemberId and MemHepCInfoId are non-nullable and read 0 until assigned.
    ''' </summary>
    Public Property ServiceNeedId As Integer
    Public Property MemberId As Integer
    Public Property MemHepCInfoId As Integer
    Public Property NonParPresFirstName As String
    Public Property NonParPresLastName As String
    Public Property NonParPresSite As String
    Public Property ContactFirstName As String
    Public Property ContactLastName As String
    Public Property ContactEmail As String
    Public Property ContactPhone As String
    Public Property ContactFax As String
    Public Property ContactPhExt As String
End Class
