''' <summary>
''' Holds one row per member and drug. DateOfService is a String, unlike DOS in
''' v_MemberClinicalProfile_ARV, so date comparisons need parsing.
''' </summary>
Public Class v_PsychotropicMedsLast6Wks
    Public Property MemberID As String
    Public Property GenericName As String
    Public Property PCC As String
    Public Property DateOfService As String
    Public Property MetricQuantity As Nullable(Of Double)
    Public Property DaysSupply As Nullable(Of Int16)
End Class
