''' <summary>
''' Parent record for a service need. It holds Short coded fields, an assignee, dates and audit user
''' strings. It owns the collections of tblMemHepCInfo and tblMemHepCViralLoad records, which point
''' back to it through their tblServiceNeed property.
''' </summary>
Public Class tblServiceNeed
    ''' <summary>
    ''' Both child collections start as empty HashSets, so children can be added without a null
    ''' check; assigning a new collection through the setter replaces that set.
    ''' </summary>
    Public Sub New()
        Me.tblMemHepCInfoes = New HashSet(Of tblMemHepCInfo)
        Me.tblMemHepCViralLoads = New HashSet(Of tblMemHepCViralLoad)
    End Sub

    Public Property ServiceNeedID As Integer
    Public Property CMMemberID As Integer
    ''' <summary>
    ''' Most coded fields are Nullable(Of Short), the same width as the Short ids on
    ''' tlkpServNeedStatu and tlkpServiceNeed, while NeedAssignedTo is a nullable Integer.
    ''' </summary>
    Public Property NeedSource As Nullable(Of Short)
    Public Property NeedStatus As Nullable(Of Short)
    Public Property NeedReferredTo As Nullable(Of Short)
    Public Property NeedOutcome As Nullable(Of Short)
    Public Property NeedService As Nullable(Of Short)
    Public Property NeedAssignedToRole As Nullable(Of Short)
    Public Property NeedAssignedTo As Nullable(Of Integer)
    Public Property NeedType As Nullable(Of Short)
    Public Property OpenedDate As Nullable(Of Date)
    Public Property StatusDate As Nullable(Of Date)
    Public Property CreateDate As Nullable(Of Date)
    ''' <summary>
    ''' Creator and modifier are stored as strings here, unlike the integer staff ids on the
    ''' hepatitis C records.
    ''' </summary>
    Public Property UserCreatedBy As String
    Public Property UserLastModifiedBy As String
    Public Property ModifiedDate As Nullable(Of Date)
    Public Property ConversionLinkID As Nullable(Of Integer)
    Public Property NeedTriggerDate As Nullable(Of Date)
    Public Overridable Property tblMemHepCInfoes As ICollection(Of tblMemHepCInfo)
    Public Overridable Property tblMemHepCViralLoads As ICollection(Of tblMemHepCViralLoad)

End Class
