Imports EDMDravoNo
Imports Xunit

''' <summary>
''' Exercises the HepC record, viral-load and service-need methods of calmeviaDataAccess and the
''' matching function imports, each test under its own member id from NewId.
''' </summary>
Public Class HepCTests

    <Fact>
    Public Sub GetMemActiveServiceNeedId_GivesTheNewestOpenHepCNeedWithItsRecord()
        Dim memberId = NewId()
        ' Two open HepC needs are added; the second is both opened later and added later, so it is
        ' the newest by either measure.
        Dim older = AddNeed(memberId, Open)
        Dim newest = AddNeed(memberId, Open, opened:=#2/3/2026#)
        ' A closed need and an open need of service 2 are the cases the lookup must skip.
        AddNeed(memberId, Closed)
        AddNeed(memberId, Open, service:=2)
        Dim access As New calmeviaDataAccess
        ' Saving a record against the newest need gives the id that must come back as
        ' ActiveHepCRecId.
        Dim record = access.MemberHepCInfoAddUpdate(NewHepCInfo(memberId, newest))

        Dim need = access.GetMemActiveServiceNeedId(memberId)

        Assert.Equal({newest, record}, {need.ServNeedId, need.ActiveHepCRecId})
        ' The date reported here is the need's OpenedDate, unlike in GetMemAllHepCServiceNeed.
        Assert.Equal(#2/3/2026#, need.ServNeedOpenedDate)
        ' Exactly one disposed connection shows the lookup uses a single context per call.
        Assert.Equal(1, ConnectionsDisposedBy(Sub() access.GetMemActiveServiceNeedId(memberId)))
    End Sub

    <Fact>
    Public Sub GetMemActiveServiceNeedId_GivesDefaultsOrNoRecord()
        Dim closedOnly = NewId()
        AddNeed(closedOnly, Closed)
        Dim withoutRecord = NewId()
        Dim need = AddNeed(withoutRecord, Open)
        Dim access As New calmeviaDataAccess

        Dim none = access.GetMemActiveServiceNeedId(closedOnly)
        ' With no open need the result is not Nothing but a default, with ids of 0 and
        ' Date.MinValue.
        Assert.Equal({0, 0}, {none.ServNeedId, none.ActiveHepCRecId})
        Assert.Equal(Date.MinValue, none.ServNeedOpenedDate)
        Dim found = access.GetMemActiveServiceNeedId(withoutRecord)
        ' An open need without a saved record still comes back, with a record id of 0.
        Assert.Equal({need, 0}, {found.ServNeedId, found.ActiveHepCRecId})
    End Sub

    <Fact>
    Public Sub GetMemAllHepCServiceNeed_GivesEveryHepCNeedNewestFirstWithItsStatus()
        Dim memberId = NewId()
        Dim closedNeed = AddNeed(memberId, Closed, opened:=#1/5/2025#)
        Dim openNeed = AddNeed(memberId, Open)
        ' The open need of service 2 is not HepC and must be left out.
        AddNeed(memberId, Open, service:=2)

        Dim needs = New calmeviaDataAccess().GetMemAllHepCServiceNeed(memberId).ToList()

        ' The open need, added last, comes before the closed one, which was opened earlier.
        Assert.Equal({openNeed, closedNeed}, needs.Select(Function(n) n.ServNeedId))
        ' Status comes back as a name, not as the stored code.
        Assert.Equal({"Open", "Closed"}, needs.Select(Function(n) n.ServNeedStatus))
        ' The date reported is one day after the one passed to AddNeed, which is the CreateDate
        ' AddNeed stores, so this field follows the need's creation date.
        Assert.Equal(#1/6/2025#, needs(1).ServNeedOpenedDate)
    End Sub

    <Fact>
    Public Sub MemberHepCInfoAddUpdate_AddsUpdatesAndRefusesAnUnknownId()
        Dim memberId = NewId()
        Dim need = AddNeed(memberId, Open)
        Dim site = AddProviderSite("Kings Clinic")
        Dim access As New calmeviaDataAccess
        Dim info = NewHepCInfo(memberId, need)
        ' A provider site is added so that the saved site key can be checked too.
        info.ProviderSite_LinkID = site

        ' The id of -1 from NewHepCInfo makes this an add, and the return value is the new
        ' record's id.
        Dim id = access.MemberHepCInfoAddUpdate(info)
        Dim saved = access.GettblMemHepCInfoHepCId(id).Single()
        ' Every id column comes back unchanged, including creator and modifier staff ids that
        ' differ (7 and 8).
        Assert.Equal({memberId, need, site, 1, 15, 8, 5, 12, 7, 8}, {saved.MemberId, saved.ServiceNeedId, saved.ProviderSite_LinkID,
                     saved.GenotypeId, saved.DiagnosticMethodId, saved.PrevTreatmentRespId, saved.CirrhosisCPCId, saved.FibrosisScoreId,
                     saved.StaffCreatorId, saved.StaffModifiedId})
        Assert.Equal({"Ann", "Lee", "Clinic", "Bo", "Ray", "bo@example.org", "5550100", "5550101", "12"}, {saved.NonParPresFirstName,
                     saved.NonParPresLastName, saved.NonParPresSite, saved.ContactFirstName, saved.ContactLastName, saved.ContactEmail,
                     saved.ContactPhone, saved.ContactFax, saved.ContactPhExt})
        Assert.True(saved.NonPar)
        ' CreateDate is stamped with the current time on save, not taken from the caller.
        Assert.Equal(Date.Today, saved.CreateDate.Date)

        ' Clearing the genotype checks that an update can set a column to null, not only change
        ' it.
        saved.GenotypeId = Nothing
        saved.ContactLastName = "Roy"
        saved.NonPar = False
        ' An existing id makes the same call an update, and the call returns that id again.
        Assert.Equal(id, access.MemberHepCInfoAddUpdate(saved))
        Dim updated = access.GettblMemHepCInfoHepCId(id).Single()
        Assert.Equal({Nothing, "Roy", False}, {updated.GenotypeId, updated.ContactLastName, updated.NonPar})
        ' Two disposed connections show that the save and the fetch each open and close their own
        ' context.
        Assert.Equal(2, ConnectionsDisposedBy(Sub() access.GettblMemHepCInfoHepCId(access.MemberHepCInfoAddUpdate(saved))))

        ' An id a million past the saved one matches no record.
        saved.MemHepCInfoId = id + 1000000
        ' An unknown id on update gives -4 instead of an exception.
        Assert.Equal(-4, access.MemberHepCInfoAddUpdate(saved))
    End Sub

    <Fact>
    Public Sub GetMemHepClinical_GivesTheMembersRowsWithNamesInEachOrder()
        Dim memberId = NewId()
        Dim firstNeed = AddNeed(memberId, Closed)
        Dim secondNeed = AddNeed(memberId, Open)
        Dim access As New calmeviaDataAccess
        Dim info = NewHepCInfo(memberId, firstNeed)
        info.ProviderSite_LinkID = AddProviderSite("Bay Clinic")
        ' Only the first need's record gets a provider site, so the joined site text can be
        ' checked on it.
        access.MemberHepCInfoAddUpdate(info)
        access.MemberHepCInfoAddUpdate(NewHepCInfo(memberId, secondNeed))
        ' A record for another member on the same need must not appear.
        access.MemberHepCInfoAddUpdate(NewHepCInfo(NewId(), secondNeed))

        ' A sort string of Nothing gives the default order, which puts the later need first.
        Dim rows = access.GetMemHepClinical(memberId, Nothing)

        Assert.Equal({secondNeed, firstNeed}, rows.Select(Function(r) r.ServiceNeedId))
        Dim row = rows.Last()
        ' The lookup names match the ids NewHepCInfo sets (1, 15, 8, 5 and 12), and the site text
        ' joins name, street and town.
        Assert.Equal({"1a", "Biopsy", "Treatment naive", "Class A", "F2", "Bay Clinic, 1 Main St, Albany"},
                     {row.Genotype, row.DiagnosticMethod, row.PrevTreatmentResp, row.Cirrhosis, row.FibrosisScore, row.SiteNameAddress})
        ' CirrhosisId carries the raw CirrhosisCPCId alongside its name.
        Assert.Equal(5, row.CirrhosisId.Value)
        ' A sort string is applied as given, here service need ascending.
        Assert.Equal({firstNeed, secondNeed}, access.GetMemHepClinical(memberId, "ServiceNeedId Asc").Select(Function(r) r.ServiceNeedId))
        Assert.Equal(1, ConnectionsDisposedBy(Sub() access.GetMemHepClinical(memberId, Nothing)))
    End Sub

    <Fact>
    Public Sub HepCInfoDeletes_RemoveTheRecordAndCountIt()
        Dim memberId = NewId()
        Dim need = AddNeed(memberId, Open)
        Dim access As New calmeviaDataAccess
        Dim info = NewHepCInfo(memberId, need)
        ' The returned id is written back so that the same object can be passed to the delete.
        info.MemHepCInfoId = access.MemberHepCInfoAddUpdate(info)
        ' A second record on the same need must outlive the first delete.
        Dim other = access.MemberHepCInfoAddUpdate(NewHepCInfo(memberId, need))

        ' The delete returns the number of rows removed: 1 the first time, and 0 once the row is
        ' gone.
        Assert.Equal(1, access.MemberHepCInfoDelete(info))
        Assert.Empty(access.GettblMemHepCInfoHepCId(info.MemHepCInfoId))
        Assert.Equal(0, access.MemberHepCInfoDelete(info))
        ' MemHepCInfoDelete needs both the record id and its need id to match; with the wrong need
        ' id it removes nothing.
        Assert.Equal(0, access.MemHepCInfoDelete(other, need + 1))
        Assert.Equal(1, access.MemHepCInfoDelete(other, need))
        Assert.Empty(access.GettblMemHepCInfoHepCId(other))
        Assert.Equal(1, ConnectionsDisposedBy(Sub() access.MemberHepCInfoDelete(info)))
        Assert.Equal(1, ConnectionsDisposedBy(Sub() access.MemHepCInfoDelete(other, need)))
    End Sub

    <Fact>
    Public Sub MemberHepCViralLoadAddUpdate_AddsUpdatesAndThrowsOnAnUnknownId()
        Dim memberId = NewId()
        Dim need = AddNeed(memberId, Open)
        Dim access As New calmeviaDataAccess

        ' The load from NewViralLoad carries id -1, so it is added and its new id is returned.
        Dim id = access.MemberHepCViralLoadAddUpdate(NewViralLoad(memberId, need))
        Dim saved = access.GettblMemHepCViralLoadId(id).Single()
        Assert.Equal({memberId, 250000, 18, need, 7, 7}, {saved.MemberId, saved.HepCViralLoad, saved.LabTestEventId,
                     saved.ServiceNeedId, saved.StaffCreatorId, saved.StaffModifiedId})
        ' The test date and received date come back unchanged, while CreateDate gets the current
        ' date on save.
        Assert.Equal({#3/4/2026#, #3/6/2026#, Date.Today}, {saved.TestDate, saved.TestReceivedDate.Value, saved.CreateDate.Date})

        saved.HepCViralLoad = 15
        ' Clearing TestReceivedDate checks that an update can set a column to null.
        saved.TestReceivedDate = Nothing
        Assert.Equal(id, access.MemberHepCViralLoadAddUpdate(saved))
        Dim updated = access.GettblMemHepCViralLoadId(id).Single()
        Assert.Equal(15, updated.HepCViralLoad)
        Assert.Null(updated.TestReceivedDate)
        ' Two disposed connections again: one for the save and one for the fetch.
        Assert.Equal(2, ConnectionsDisposedBy(Sub() access.GettblMemHepCViralLoadId(access.MemberHepCViralLoadAddUpdate(saved))))

        saved.HepCViralLoadId = id + 1000000
        ' Unlike the HepC info save, an unknown id here throws InvalidOperationException, and the
        ' connection is still disposed exactly once despite the throw.
        Assert.Equal(1, ConnectionsDisposedBy(Sub() Assert.Throws(Of InvalidOperationException)(Function() access.MemberHepCViralLoadAddUpdate(saved))))
    End Sub

    <Fact>
    Public Sub GettblMemHepcViralLoad_GivesTheMembersLoadsInEachOrder()
        Dim memberId = NewId()
        Dim firstNeed = AddNeed(memberId, Closed)
        Dim secondNeed = AddNeed(memberId, Open)
        Dim access As New calmeviaDataAccess
        ' Three loads go on the later need; latest gets a later test date than the other two,
        ' which share one test date.
        Dim baseline = access.MemberHepCViralLoadAddUpdate(NewViralLoad(memberId, secondNeed, 18))
        Dim week4 = access.MemberHepCViralLoadAddUpdate(NewViralLoad(memberId, secondNeed, 19))
        Dim later = NewViralLoad(memberId, secondNeed, 18)
        later.TestDate = #4/4/2026#
        Dim latest = access.MemberHepCViralLoadAddUpdate(later)
        Dim earlier = access.MemberHepCViralLoadAddUpdate(NewViralLoad(memberId, firstNeed))
        ' Another member's load on the same need must be left out.
        access.MemberHepCViralLoadAddUpdate(NewViralLoad(NewId(), secondNeed))

        ' With an empty sort string the later need's loads come first: the one with the later test
        ' date leads, then the two with the same date, the later-added one first; the earlier
        ' need's load comes last.
        Assert.Equal({latest, week4, baseline, earlier}, access.GettblMemHepcViralLoad(memberId, "").Select(Function(v) v.HepCViralLoadId))
        ' A given sort string is used as it stands: service need descending, then load id
        ' ascending.
        Assert.Equal({baseline, week4, latest, earlier}, access.GettblMemHepcViralLoad(memberId, "ServiceNeedId Desc, HepCViralLoadId").
                     Select(Function(v) v.HepCViralLoadId))
        Assert.Equal(1, ConnectionsDisposedBy(Sub() access.GettblMemHepcViralLoad(memberId, "")))
    End Sub

    <Fact>
    Public Sub GetMemberHepCViralLoad_GivesTheNeedsLoadsWithLabEventNewestFirst()
        Dim memberId = NewId()
        Dim need = AddNeed(memberId, Open)
        Dim access As New calmeviaDataAccess
        Dim older = access.MemberHepCViralLoadAddUpdate(NewViralLoad(memberId, need, 19))
        Dim notReceived = NewViralLoad(memberId, need, 21)
        notReceived.TestReceivedDate = Nothing
        Dim newer = access.MemberHepCViralLoadAddUpdate(notReceived)
        ' Moving the first load's CreateDate back a day makes it plainly older than the second, so
        ' the newest-first order checked below does not depend on two rows stamped in the same
        ' instant.
        Run(New calmeviaEntities, "UPDATE tblMemHepCViralLoad SET CreateDate = CreateDate - INTERVAL 1 DAY WHERE HepCViralLoadId = {0}", older)
        ' A load on a second need of the same member must not appear, since this method also
        ' filters by need.
        access.MemberHepCViralLoadAddUpdate(NewViralLoad(memberId, AddNeed(memberId, Open)))

        Dim loads = access.GetMemberHepCViralLoad(memberId, need).ToList()

        Assert.Equal({newer, older}, loads.Select(Function(v) v.HepCViralLoadId))
        ' Each load carries the name of its lab test event, for events 21 and 19 here.
        Assert.Equal({"SVR12", "Week 4"}, loads.Select(Function(v) v.LabEvent))
        ' A missing received date comes back as Date.MinValue rather than Nothing.
        Assert.Equal({Date.MinValue, #3/6/2026#}, loads.Select(Function(v) v.TestReceivedDate))
    End Sub

    <Fact>
    Public Sub MemberHepCViralLoadDelete_RemovesTheLoadAndCountsIt()
        Dim memberId = NewId()
        Dim access As New calmeviaDataAccess
        Dim load = NewViralLoad(memberId, AddNeed(memberId, Open))
        ' The new id is stored on the object so that the delete targets that row.
        load.HepCViralLoadId = access.MemberHepCViralLoadAddUpdate(load)

        Assert.Equal(1, access.MemberHepCViralLoadDelete(load))
        Assert.Empty(access.GettblMemHepCViralLoadId(load.HepCViralLoadId))
        ' Deleting the same row again removes nothing and returns 0.
        Assert.Equal(0, access.MemberHepCViralLoadDelete(load))
        Assert.Equal(1, ConnectionsDisposedBy(Sub() access.MemberHepCViralLoadDelete(load)))
    End Sub

    <Fact>
    Public Sub SaveAndDeleteImports_WorkUnderTheirSNames()
        Dim memberId = NewId()
        Dim need = AddNeed(memberId, Open)
        Using db As New calmeviaEntities
            ' The function import takes the columns by position; Nothing as the first argument
            ' means add, and its single result is the new id. The genotype is 2 here.
            Dim info = db.s_MemHepCInfoAddUpdate(Nothing, memberId, need, Nothing, 2, Nothing, Nothing, Nothing, Nothing, False,
                Nothing, Nothing, Nothing, "Cy", Nothing, Nothing, Nothing, Nothing, Nothing, 3, 3).Single().Value
            ' Passing the id back with genotype 3 updates the row and returns the same id.
            Assert.Equal(info, db.s_MemHepCInfoAddUpdate(info, memberId, need, Nothing, 3, Nothing, Nothing, Nothing, Nothing, False,
                Nothing, Nothing, Nothing, "Cy", Nothing, Nothing, Nothing, Nothing, Nothing, 3, 4).Single())
            Assert.Equal(3, db.tblMemHepCInfoes.Find(info).GenotypeId)
            ' The viral-load import follows the same pattern: an id of Nothing adds a row and
            ' returns its id.
            Dim load = db.s_MemHepCViralLoadAddUpdate(Nothing, memberId, 40, 18, need, #5/5/2026#, Nothing, 3, 3).Single().Value
            Assert.Equal(40, db.tblMemHepCViralLoads.Find(load).HepCViralLoad)

            ' Each delete import returns a single count of the rows removed.
            Assert.Equal(1, db.s_MemHepCInfoDelete(info, need).Single())
            Assert.Equal(1, db.s_MemHepCViralLoadDelete(load).Single())
            Assert.Equal(0, db.tblMemHepCInfoes.Count(Function(h) h.MemHepCInfoId = info) + db.tblMemHepCViralLoads.Count(Function(v) v.HepCViralLoadId = load))
        End Using
    End Sub

    <Fact>
    Public Sub HepCRecords_NavigateToTheirRows()
        Dim memberId = NewId()
        ' A bare enrollee row, with only the columns that must be set, gives the record an
        ' enrollee to navigate to.
        Run(New calmeviaEntities, "INSERT INTO tblEnrollees (MemberID, LastName, AssistGettingToAppointments, HearingImpaired, SiteImpaired) VALUES ({0}, 'Kim', 0, 0, 0)", memberId)
        Dim need = AddNeed(memberId, Open)
        Dim access As New calmeviaDataAccess
        Dim info = access.MemberHepCInfoAddUpdate(NewHepCInfo(memberId, need))
        Dim load = access.MemberHepCViralLoadAddUpdate(NewViralLoad(memberId, need, 20))

        Using db As New calmeviaEntities
            Dim record = db.tblMemHepCInfoes.Find(info)
            Assert.Equal("Kim", record.tblEnrollees.LastName)
            Assert.Equal(need, record.tblServiceNeed.ServiceNeedID)
            ' The five numbered lookup navigations follow the id columns in this order: genotype,
            ' diagnostic method, previous treatment response, cirrhosis and fibrosis.
            Assert.Equal({"1a", "Biopsy", "Treatment naive", "Class A", "F2"}, {record.tlkpDDLGroupItemType.DDLGroupItemTypeName,
                record.tlkpDDLGroupItemType1.DDLGroupItemTypeName, record.tlkpDDLGroupItemType2.DDLGroupItemTypeName,
                record.tlkpDDLGroupItemType3.DDLGroupItemTypeName, record.tlkpDDLGroupItemType4.DDLGroupItemTypeName})
            ' The enrollee's collection leads back to exactly this one record.
            Assert.Equal({info}, record.tblEnrollees.tblMemHepCInfo.Select(Function(h) h.MemHepCInfoId))
            Dim viralLoad = db.tblMemHepCViralLoads.Find(load)
            Assert.Equal("End of treatment", viralLoad.tlkpDDLGroupItemType.DDLGroupItemTypeName)
            ' The need's collection of loads holds only this load.
            Assert.Equal({load}, viralLoad.tblServiceNeed.tblMemHepCViralLoads.Select(Function(v) v.HepCViralLoadId))
        End Using
    End Sub

End Class
