Imports EDMDravoNo

' Prints the active items of one drop-down group and a member's HepC service needs.
' Usage: Example.exe GroupName MemberId
Module Program

    Sub Main(args As String())
        If args.Length <> 2 Then
            Console.WriteLine("Usage: Example.exe GroupName MemberId")
            Return
        End If

        Dim access As New calmeviaDataAccess
        Console.WriteLine("Items of " & args(0) & ":")
        For Each item In access.GetDDLItemsByGroup(args(0), 3)
            Console.WriteLine("  " & item.DDLGroupItemTypeID & " " & item.DDLGroupItemTypeName)
        Next

        Console.WriteLine("HepC service needs of member " & args(1) & ":")
        For Each need In access.GetMemAllHepCServiceNeed(CInt(args(1)))
            Console.WriteLine("  " & need.ServNeedId & " opened " & need.ServNeedOpenedDate.ToShortDateString() & " " & need.ServNeedStatus)
        Next
    End Sub

End Module
