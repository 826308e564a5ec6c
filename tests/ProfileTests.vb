Imports EDMDravoNo
Imports Xunit

''' <summary>
''' Checks the profile queries: the views behind Ipro71Entities, the views and function imports of
''' calmeviaEntities, and the access methods over them, each test under a fresh member id.
''' </summary>
Public Class ProfileTests

    <Fact>
    Public Sub GetImputedProviders_GivesTheMembersProvidersWithVisits()
        Dim memberId = NewId()
        ' Three rows go in by position: the member with a visit count, the member with none, and
        ' the next member; the ids are passed as text parameters.
        Run(New Ipro71Entities, "INSERT INTO v_MemberClinicalProfile_ImpactPro VALUES ({0}, 1.5, '2026-02-01', 'M', 'PCP', 'Dr Li', 'Bay Clinic', 4)," &
            " ({0}, 2, NULL, 'M', 'PCP', 'Dr Wu', 'Bay Clinic', NULL), ({1}, 3, NULL, 'M', 'PCP', 'Dr Li', 'Bay Clinic', 9)", memberId.ToString(), (memberId + 1).ToString())

        ' Single shows that only the member's row with a visit count comes back, and that the row
        ' without one and the other member's row are dropped.
        Dim provider = New calmeviaDataAccess().getImputedProviders(memberId).Single()

        Assert.Equal({"Dr Li", "Bay Clinic", "PCP"}, {provider.NAME, provider.SITE, provider.IMPUTED_TYPE})
        Assert.Equal({memberId, 4}, {provider.MemberId, provider.NumberofVisits.Value})
        ' The risk value and the latest service date come through unchanged.
        Assert.Equal(1.5, provider.RELRSKCT)
        Assert.Equal(#2/1/2026#, provider.MaxServDate.Value)
    End Sub

    <Fact>
    Public Sub ImpactProViews_GiveTheMembersRowsOnly()
        Dim memberId = NewId()
        ' The same rows go in for the member and for the next id, so Single below fails if a query
        ' ignores the member filter.
        For Each id In {memberId, memberId + 1}
            ' One command carries three statements, one for each view.
            Run(New Ipro71Entities, "INSERT INTO v_MemberClinicalProfile_MedCon VALUES ({0}, 'Diabetes', 0.75);" &
                " INSERT INTO v_MemberClinicalProfile_Utilization VALUES ({0}, 'Asthma', '2025-01-01', '2025-06-01');" &
                " INSERT INTO v_MemberClinicalProfile_ARV VALUES ({0}, 'Dolutegravir', '2026-01-15', 30, 30)", id.ToString())
        Next
        Dim access As New calmeviaDataAccess

        Dim condition = access.getMemberMedicalCondition(memberId).Single()
        ' MemberID comes back as text here, so it is compared with memberId.ToString().
        Assert.Equal({memberId.ToString(), "Diabetes"}, {condition.MemberID, condition.RiskMarkerCategory})
        Assert.Equal(0.75, condition.FutureRisk)
        Dim utilization = access.getMemberUtilization(memberId).Single()
        ' Utilization keeps its earliest and latest dates as they were stored.
        Assert.Equal({#1/1/2025#, #6/1/2025#}, {utilization.MIN_DT, utilization.MAX_DT})
        Dim arv = access.getMemberARV(memberId).Single()
        ' Days supply is compared through its text form.
        Assert.Equal({"Dolutegravir", "30"}, {arv.GEN_NAME, arv.DAYS_SUPPLY.ToString()})
    End Sub

    <Fact>
    Public Sub PsychotropicDrugsAndStratIndicators_GiveTheMembersRowsOnly()
        Dim memberId = NewId()
        For Each id In {memberId, memberId + 1}
            ' The service date goes in as text and comes back as the same text, not as a date.
            Run(New calmeviaEntities, "INSERT INTO v_PsychotropicMedsLast6Wks VALUES ({0}, 'Sertraline', 'SSRI', '11/20/2026', 30, 30);" &
                " INSERT INTO v_StratIdentifiers_ClinicalRep VALUES ({0}, 12, 'Recent ER visit', 'High')", id.ToString())
        Next
        Dim access As New calmeviaDataAccess

        Dim drug = access.getMemberPsychotropidDrug(memberId).Single()
        Assert.Equal({memberId.ToString(), "Sertraline", "SSRI", "11/20/2026"}, {drug.MemberID, drug.GenericName, drug.PCC, drug.DateOfService})
        Dim indicator = access.getMemberStratIndicator(memberId).Single()
        ' RULEID is compared through its text form, and the description and level come back as
        ' stored.
        Assert.Equal({"12", "Recent ER visit", "High"}, {indicator.RULEID.ToString(), indicator.SHORTDESC, indicator.Level})
    End Sub

    <Fact>
    Public Sub ChecklistActivity_GivesARowPerCodeWithItsDatesOldestFirst()
        Dim need = AddNeed(NewId(), Open)
        ' INSERT IGNORE keeps lookup rows that another test already added; the follow-up rows give
        ' this need code 2 twice, out of date order, and code 1 once, plus one row for the next
        ' need.
        Run(New calmeviaEntities, "INSERT IGNORE INTO tlkpNeedFollowUpActivity VALUES (1, 'Referral made'), (2, 'Labs drawn');" &
            " INSERT INTO tblNeedFollowUpActivity VALUES ({0}, 2, '2026-03-09'), ({0}, 1, '2026-02-01'), ({0}, 2, '2026-03-02'), ({1}, 1, '2026-01-01')", need, need + 1)

        Dim rows = New calmeviaEntities().s_MemHepCChecklistActivity(need).ToList()

        ' There is one row per activity code, named from the lookup, with the code 1 row first.
        Assert.Equal({"Referral made", "Labs drawn"}, rows.Select(Function(r) r.NeedFollowUpActivityName))
        ' Each row's dates come back oldest first as month/day/year text joined with a comma and a
        ' space, whatever the insert order.
        Assert.Equal({"02/01/2026", "03/02/2026, 03/09/2026"}, rows.Select(Function(r) r.FlwupActCodeDates))
        Assert.Equal({need, need}, rows.Select(Function(r) r.ServiceNeedID))
        ' The code itself is read back as a Short?.
        Assert.Equal(CType(2, Short?), rows(1).FollowUpActivityCode)
    End Sub

    <Fact>
    Public Sub OpenServiceNeeds_LeaveOutClosedNeeds()
        Dim memberId = NewId()
        Run(New calmeviaEntities, "INSERT IGNORE INTO tlkpNeedReferredTo VALUES (3, 'Hepatologist')")
        ' The need is built through the entity set so that it can carry a referral and a status
        ' date, which AddNeed does not set.
        Dim need As New tblServiceNeed With {.CMMemberID = memberId, .NeedStatus = Open, .NeedService = HepC, .NeedReferredTo = 3,
                                             .OpenedDate = #2/2/2026#, .StatusDate = #2/9/2026#}
        Using db As New calmeviaEntities
            db.tblServiceNeeds.Add(need)
            db.SaveChanges()
        End Using
        ' A closed need for the same member must not show up.
        AddNeed(memberId, Closed)

        Dim row = New calmeviaEntities().s_MemberClinicalProfileOpenServiceNeed(memberId).Single()

        ' Service, referral and status come back as names from their lookups.
        Assert.Equal({"Hepatitis C", "Hepatologist", "Open"}, {row.ServiceNeed, row.NeedReferredToName, row.NeedStatusName})
        Assert.Equal({#2/2/2026#, #2/9/2026#}, {row.OpenedDate.Value, row.StatusDate.Value})
        Assert.Equal(memberId, row.MemberID)
    End Sub

    <Fact>
    Public Sub CaseManagement_GivesTheMembersRows()
        Dim memberId = NewId()
        ' One row goes in for the member, and one with an empty start date for the next member.
        Run(New calmeviaEntities, "INSERT INTO tblMemberPSCM VALUES ({0}, 'PSCM', '2026-01-05', 'Jo Park', 'Bay Clinic'), ({1}, 'PSCM', NULL, 'X', 'Y')", memberId, memberId + 1)

        Dim row = New calmeviaEntities().s_MemberClinicalProfilePSCM(memberId).Single()

        Assert.Equal({"PSCM", "Jo Park", "Bay Clinic"}, {row.CMType, row.Name, row.SiteName})
        ' The array mixes a number and a date, so each element is compared as a boxed value.
        Assert.Equal({memberId, #1/5/2026#}, {CObj(row.MemberID.Value), row.StartDate.Value})
    End Sub

    <Fact>
    Public Sub ClinicalProfiles_GiveTheProfileWithTheNewestHepCRecordOrNone()
        Dim memberId = NewId()
        Dim withoutHepC = NewId()
        For Each id In {memberId, withoutHepC}
            ' Both members get a profile row, but only the first gets HepC records.
            Run(New calmeviaEntities, "INSERT INTO v_MemberClinicalProfile (MemberID, CIN_Num, Name, Age, OverallRiskScore) VALUES ({0}, 'CIN', 'Eve Moss', 44, 2.5)", id)
        Next
        Dim need = AddNeed(memberId, Open)
        Dim access As New calmeviaDataAccess
        ' Two records go on one need; the second, saved later with genotype 2, is the one the HepC
        ' profile must show.
        access.MemberHepCInfoAddUpdate(NewHepCInfo(memberId, need))
        Dim newest = NewHepCInfo(memberId, need)
        newest.GenotypeId = 2
        Dim newestId = access.MemberHepCInfoAddUpdate(newest)

        Using db As New calmeviaEntities
            Dim profile = db.v_MemberClinicalProfile.Single(Function(p) p.MemberID = memberId)
            Assert.Equal({"Eve Moss", "44", "2.5"}, {profile.Name, profile.Age.ToString(), profile.OverallRiskScore.ToString()})
            Dim hepC = db.v_MemberClinicalHepCProfile.Single(Function(p) p.MemberId = memberId)
            ' The view names genotype 2 as 1b and joins the contact's first and last names with a
            ' space.
            Assert.Equal({"Eve Moss", "1b", "Bo Ray"}, {hepC.Name, hepC.Genotype, hepC.ContactName})
            Assert.Equal(newestId, hepC.MemHepCInfoId.Value)
            ' A member without HepC records still has one row, with its HepC columns null.
            Dim none = db.v_MemberClinicalHepCProfile.Single(Function(p) p.MemberId = withoutHepC)
            Assert.Equal("Eve Moss", none.Name)
            Assert.Null(none.MemHepCInfoId)
            Assert.Null(none.ContactName)
        End Using
    End Sub

End Class
