Imports EDMDravoNo
Imports Xunit

''' <summary>
''' Checks the drop-down queries of calmeviaDataAccess against rows each test inserts under fresh
''' ids from NewId, so rows left by other tests cannot change the results.
''' </summary>
Public Class DropDownTests

    ''' <summary>
    ''' Inserts a group row by position: the new id, the name, an empty column, the current time and
    ''' a flag of 1, so the values must follow the table's column order.
    ''' </summary>
    Private Shared Function AddGroup(name As String) As Integer
        Dim id = NewId()
        Run(New calmeviaEntities, "INSERT INTO tlkpDDLGroupType VALUES ({0}, {1}, NULL, NOW(), 1)", id, name)
        Return id
    End Function

    <Fact>
    Public Sub GetDDLProviders_GivesEverySiteWithItsNameAndAddress()
        Dim first = AddProviderSite("Harlem Clinic")
        Dim second = AddProviderSite("Bronx Clinic")

        ' The result is cast to a List, so the call must hand back a filled list rather than a
        ' lazy query.
        Dim providers = CType(New calmeviaDataAccess().GetDDLProviders(), List(Of s_GetDDLProviders_Result))

        ' The display text joins site name, street address and town with a comma and a space, as
        ' AddProviderSite stores them.
        Assert.Equal("Harlem Clinic, 1 Main St, Albany", providers.Single(Function(p) p.ProviderSite_LinkID = first).SiteNameAddress)
        Assert.Equal("Bronx Clinic, 1 Main St, Albany", providers.Single(Function(p) p.ProviderSite_LinkID = second).SiteNameAddress)
        ' One disposed connection per call shows the method opens and closes its own context.
        Assert.Equal(1, ConnectionsDisposedBy(Sub() Call New calmeviaDataAccess().GetDDLProviders()))
    End Sub

    <Fact>
    Public Sub GetDDLItemsByGroup_GivesActiveItemsOfTheGroupInEachSortOrder()
        Dim name = "Group" & NewId()
        Dim group = AddGroup(name)
        ' Names and order numbers are chosen so that name order (Alpha, Beta, Gamma) and
        ' order-number order (Beta, Alpha, Gamma) differ, which lets each sort mode be told apart.
        Dim b = AddItem(group, "Beta", 1)
        Dim a = AddItem(group, "Alpha", 2)
        Dim c = AddItem(group, "Gamma", 3)
        ' The inactive item must not appear under any sort mode.
        AddItem(group, "Delta", 4, active:=False)
        ' An item with the same name in another group checks that the filter is on the group name,
        ' not on the item name.
        AddItem(AddGroup("Other" & NewId()), "Alpha", 1)
        Dim access As New calmeviaDataAccess

        ' Sort mode 1 is name ascending, 2 is name descending, 3 is order number ascending (b=1,
        ' a=2, c=3) and 4 is order number descending.
        Assert.Equal({a, b, c}, access.GetDDLItemsByGroup(name, 1).Select(Function(i) i.DDLGroupItemTypeID))
        Assert.Equal({c, b, a}, access.GetDDLItemsByGroup(name, 2).Select(Function(i) i.DDLGroupItemTypeID))
        Assert.Equal({b, a, c}, access.GetDDLItemsByGroup(name, 3).Select(Function(i) i.DDLGroupItemTypeID))
        Assert.Equal({c, a, b}, access.GetDDLItemsByGroup(name, 4).Select(Function(i) i.DDLGroupItemTypeID))
        Assert.Equal(1, ConnectionsDisposedBy(Sub() access.GetDDLItemsByGroup(name, 1)))
    End Sub

    <Fact>
    Public Sub GetDDLItemsByGroup_TakesAQuoteInTheGroupNameAsAValue()
        ' The apostrophe must be matched as part of the group name.
        Dim name = "O'Brien" & NewId()
        Dim item = AddItem(AddGroup(name), "Only")
        Dim access As New calmeviaDataAccess

        Assert.Equal({item}, access.GetDDLItemsByGroup(name, 1).Select(Function(i) i.DDLGroupItemTypeID))
        ' Names shaped like query expressions match no group, which shows the name is compared
        ' only as a plain value.
        Assert.Empty(access.GetDDLItemsByGroup("x"" || ""1"" == ""1", 1))
        Assert.Empty(access.GetDDLItemsByGroup("x' OR '1'='1", 1))
    End Sub

    <Fact>
    Public Sub GetAllClinicalDDLItemsByGroup_GivesItemsOfTheFiveClinicalGroupsOnly()
        ' Group 1 is one of the clinical groups; its inactive item is still expected back, so this
        ' method does not filter on the active flag.
        Dim inactive = AddItem(1, "Genotype 6", 9, active:=False)
        ' Group 6 lies outside the clinical groups and must be left out.
        Dim labEvent = AddItem(6, "Week 12")

        Dim items = New calmeviaDataAccess().GetAllClinicalDDLItemsByGroup().ToList()

        Assert.Contains(items, Function(i) i.DDLGroupItemTypeID = inactive)
        Assert.DoesNotContain(items, Function(i) i.DDLGroupItemTypeID = labEvent)
        Assert.Equal({1, 2, 3, 4, 5}, items.Select(Function(i) i.DDLGroupTypeID).Distinct().OrderBy(Function(g) g))
    End Sub

    <Fact>
    Public Sub EnrolleesAndProviderSites_ComeBackAsStored()
        Dim memberId = NewId()
        Using db As New calmeviaEntities
            ' Columns of several types (text, date, Byte?, Short?, Boolean, number) are written
            ' through the entity set so that the mapping of each can be checked when it is read
            ' back.
            db.tblEnrollees.Add(New tblEnrollees With {.MemberID = memberId, .CIN_Num = "AB12345C", .LastName = "Diaz",
                .DateofBirth = #5/6/1970#, .PregTrimesterAtNotify = 2, .YearFirstTestedPositive = 1999, .PeerPresent = True,
                .Mother_s_CIN____BIP_ = "ZZ99999Z", .mzip = "01234", .HearingImpaired = True, .CD4Count = 350})
            db.SaveChanges()
        End Using
        Dim site = AddProviderSite("Queens Clinic")

        Using db As New calmeviaEntities
            ' A second context makes the values come from the database, not from the object the
            ' first context tracked.
            Dim member = db.tblEnrollees.Single(Function(m) m.MemberID = memberId)
            Assert.Equal({"AB12345C", "Diaz", "ZZ99999Z", "01234"}, {member.CIN_Num, member.LastName, member.Mother_s_CIN____BIP_, member.mzip})
            Assert.Equal(#5/6/1970#, member.DateofBirth.Value)
            Assert.Equal(CType(2, Byte?), member.PregTrimesterAtNotify)
            Assert.Equal(CType(1999, Short?), member.YearFirstTestedPositive)
            ' SiteImpaired was never set, so it must read back False.
            Assert.True(member.PeerPresent And member.HearingImpaired And Not member.SiteImpaired)
            Assert.Equal(350, member.CD4Count.Value)
            Assert.Null(member.FirstName)
            Dim stored = db.tlnkProviderSite.Single(Function(s) s.ProviderSite_LinkID = site)
            Assert.Equal({"Queens Clinic", "1 Main St", "Albany"}, {stored.PSL_SiteName, stored.PSL_StreetAddress, stored.PSL_Town})
        End Using
    End Sub

    <Fact>
    Public Sub ItemAndGroupType_NavigateBothWays()
        Using db As New calmeviaEntities
            Assert.Equal("CirrhosisCPC", db.tlkpDDLGroupItemTypes.Find(6).tlkpDDLGroupType.DDLGroupTypeName)
            ' The id filter below 100 keeps out items that other tests add, because NewId hands
            ' out ids that start at a multiple of 1000.
            Assert.Equal({"Class A", "Class B", "Class C"}, db.tlkpDDLGroupTypes.Find(2).tlkpDDLGroupItemTypes.
                         Where(Function(i) i.DDLGroupItemTypeID < 100).Select(Function(i) i.DDLGroupItemTypeName).OrderBy(Function(n) n))
        End Using
    End Sub

End Class
