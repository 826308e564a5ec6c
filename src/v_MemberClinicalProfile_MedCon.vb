''' <summary>
''' Holds one row per member and RiskMarkerCategory. FutureRisk is non-nullable, so an unset row
''' reads 0.
''' </summary>
Public Class v_MemberClinicalProfile_MedCon
    Public Property MemberID As String
    Public Property RiskMarkerCategory As String
    Public Property FutureRisk As Double
End Class
