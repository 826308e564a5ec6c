''' <summary>
''' Lookup row that gives a Short status id a name, details and an optional creation date.
''' </summary>
Public Class tlkpServNeedStatu
    Public Property NeedStatusID As Short
    Public Property NeedStatusName As String
    Public Property NeedStatusDetails As String
    Public Property CreateDate As Nullable(Of Date)

End Class
