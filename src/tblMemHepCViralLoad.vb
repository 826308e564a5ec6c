''' <summary>
''' Holds one viral load result: an integer load for a member and service need, with test and
''' receipt dates, audit fields, and references to its tblServiceNeed and a lookup item.
''' </summary>
Public Class tblMemHepCViralLoad
    Public Property HepCViralLoadId As Integer
    Public Property MemberId As Integer
    Public Property HepCViralLoad As Integer
    Public Property LabTestEventId As Integer
    Public Property ServiceNeedId As Integer
    Public Property TestDate As Date
    ''' <summary>
    ''' Only the received date may be Nothing; TestDate is a plain Date and holds Date.MinValue
    ''' until set.
    ''' </summary>
    Public Property TestReceivedDate As Nullable(Of Date)
    Public Property CreateDate As Date
    Public Property StaffCreatorId As Integer
    Public Property StaffModifiedId As Integer
    Public Property ModifiedDate As Date
    Public Overridable Property tlkpDDLGroupItemType As tlkpDDLGroupItemType
    Public Overridable Property tblServiceNeed As tblServiceNeed

End Class
