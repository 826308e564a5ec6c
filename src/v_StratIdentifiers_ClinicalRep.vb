''' <summary>
''' Holds one row per member and rule. RULEID is a non-nullable Integer that reads 0 when unset.
''' </summary>
Public Class v_StratIdentifiers_ClinicalRep
    Public Property MemberID As String
    Public Property RULEID As Integer
    Public Property SHORTDESC As String
    Public Property Level As String
End Class
