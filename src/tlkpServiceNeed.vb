''' <summary>
''' Lookup row that describes one kind of service need by Short id, with names, sort order, text for
''' intake, severity, referral and resolution, and an Active flag.
''' </summary>
Public Class tlkpServiceNeed
    Public Property ServiceNeedID As Short
    Public Property ServiceNeed As String
    Public Property ServiceNeedShort As String
    ''' <summary>
    ''' The sort order is a nullable Byte, so it is either Nothing or a value from 0 to 255.
    ''' </summary>
    Public Property ServiceNeedSort As Nullable(Of Byte)
    Public Property CreateDate As Nullable(Of Date)
    Public Property IntakeNeed As String
    Public Property Definition As String
    Public Property Intake As String
    Public Property Severity As String
    Public Property ReferredTo As String
    ''' <summary>
    ''' The ReferredTo text and the ReferredToID id are independent, and either may be empty.
    ''' </summary>
    Public Property ReferredToID As Nullable(Of Short)
    Public Property PSCM As String
    Public Property Refer_to_w_no_PSCM As String
    Public Property Resolution_time As String
    Public Property AssessNeedID As Nullable(Of Short)
    Public Property NeedActive As Boolean

End Class
