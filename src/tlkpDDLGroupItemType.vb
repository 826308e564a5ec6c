''' <summary>
''' Lookup item that belongs to a tlkpDDLGroupType and has a name, details, an optional order number
''' and an Active flag. It keeps six back-reference collections. Five hold tblMemHepCInfo records,
''' matching the five lookup references that class has, and one holds tblMemHepCViralLoad records.
''' </summary>
Public Class tlkpDDLGroupItemType
    Public Sub New()
        ' Each collection starts as an empty HashSet, so an item can be linked to records right
        ' away; sets use reference equality because the record classes override neither Equals nor
        ' GetHashCode.
        Me.tblMemHepCInfoes = New HashSet(Of EDMDravoNo.tblMemHepCInfo)
        Me.tblMemHepCInfoes1 = New HashSet(Of EDMDravoNo.tblMemHepCInfo)
        Me.tblMemHepCInfoes2 = New HashSet(Of EDMDravoNo.tblMemHepCInfo)
        Me.tblMemHepCInfoes3 = New HashSet(Of EDMDravoNo.tblMemHepCInfo)
        Me.tblMemHepCInfoes4 = New HashSet(Of EDMDravoNo.tblMemHepCInfo)
        Me.tblMemHepCViralLoads = New HashSet(Of EDMDravoNo.tblMemHepCViralLoad)
    End Sub

    Public Property DDLGroupItemTypeID As Integer
    ''' <summary>
    ''' The parent key and the tlkpDDLGroupType object are separate properties, and nothing here
    ''' keeps them in step.
    ''' </summary>
    Public Property DDLGroupTypeID As Integer
    Public Property DDLGroupItemTypeName As String
    Public Property DDLGroupItemTypeDetails As String
    ''' <summary>
    ''' The order number is optional, so code that sorts by it must handle Nothing.
    ''' </summary>
    Public Property DDLGroupItemTypeOrderNum As Nullable(Of Short)
    Public Property CreateDate As Date
    Public Property Active As Boolean
    Public Overridable Property tlkpDDLGroupType As tlkpDDLGroupType
    Public Overridable Property tblMemHepCInfoes As ICollection(Of EDMDravoNo.tblMemHepCInfo)
    Public Overridable Property tblMemHepCInfoes1 As ICollection(Of EDMDravoNo.tblMemHepCInfo)
    Public Overridable Property tblMemHepCInfoes2 As ICollection(Of EDMDravoNo.tblMemHepCInfo)
    Public Overridable Property tblMemHepCInfoes3 As ICollection(Of EDMDravoNo.tblMemHepCInfo)
    Public Overridable Property tblMemHepCInfoes4 As ICollection(Of EDMDravoNo.tblMemHepCInfo)
    Public Overridable Property tblMemHepCViralLoads As ICollection(Of EDMDravoNo.tblMemHepCViralLoad)

End Class
