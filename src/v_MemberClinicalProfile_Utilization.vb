''' <summary>
''' Holds one row per member and condition. MIN_DT and MAX_DT are non-nullable and default to
''' Date.MinValue.
''' </summary>
Public Class v_MemberClinicalProfile_Utilization
    Public Property MemberID As String
    Public Property MedicalCondition As String
    Public Property MIN_DT As Date
    Public Property MAX_DT As Date
End Class
