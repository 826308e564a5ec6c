''' <summary>
''' Holds one dated row per MemberID and GEN_NAME. DOS is a non-nullable Date, unlike the nullable
''' quantity and supply.
''' </summary>
Public Class v_MemberClinicalProfile_ARV
    Public Property MemberID As String
    Public Property GEN_NAME As String
    Public Property DOS As Date
    Public Property METRIC_QUANTITY As Nullable(Of Double)
    Public Property DAYS_SUPPLY As Nullable(Of Int16)
End Class
