''' <summary>
''' Holds one row keyed by a String MemberID, unlike the Integer in v_MemberClinicalProfile. Every
''' numeric and date field is nullable.
''' </summary>
Public Class v_MemberClinicalProfile_ImpactPro
    Public Property MemberID As String
    Public Property RELRSKCT As Nullable(Of Double)
    Public Property MaxServDate As Nullable(Of Date)
    Public Property MEMBER As String
    Public Property IMPUTED_TYPE As String
    Public Property NAME As String
    Public Property SITE As String
    Public Property NumberofVisits As Nullable(Of Integer)
End Class
