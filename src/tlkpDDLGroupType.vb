''' <summary>
''' Lookup group that owns its tlkpDDLGroupItemType entries; the constructor starts that collection
''' empty so items can be added at once.
''' </summary>
Public Class tlkpDDLGroupType
    Public Sub New()
        Me.tlkpDDLGroupItemTypes = New HashSet(Of tlkpDDLGroupItemType)
    End Sub

    Public Property DDLGroupTypeID As Integer
    Public Property DDLGroupTypeName As String
    Public Property DDLGroupTypeDescription As String
    Public Property CreateDate As Date
    Public Property Active As Boolean
    Public Overridable Property tlkpDDLGroupItemTypes As ICollection(Of tlkpDDLGroupItemType)

End Class
