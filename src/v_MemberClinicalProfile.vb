''' <summary>
''' Holds one member's clinical profile as auto-properties with no logic. The same columns, with the
''' same types, also appear in v_MemberClinicalHepCProfile, so a type changed here leaves the two
''' out of step unless it is changed there too.
''' </summary>
Public Class v_MemberClinicalProfile
    ''' <summary>
    ''' MemberID is a non-nullable Integer that reads 0 when unset, while every other non-string
    ''' property is nullable and reads Nothing.
    ''' </summary>
    Public Property MemberID As Integer
    Public Property CIN_Num As String
    Public Property Name As String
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
End Class
