Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure.Interception
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies
Imports EDMDravoNo
Imports Xunit

' Tests share the stand-in database, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Rows that the tests make for themselves, each with ids that no other test uses.
''' </summary>
Module TestRows
    ''' <summary>
    ''' Status codes 1 and 2 and service code 1 are used when building service needs; the tests use
    ''' service code 2 for a need that is not HepC.
    ''' </summary>
    Public Const Open As Short = 1, Closed As Short = 2, HepC As Short = 1
    ''' <summary>
    ''' Starts at the seconds count modulo a million times 1000, so each run begins in a fresh block
    ''' of 1000 ids; a count ending in 123456 gives a first id of 123456001. The highest start,
    ''' 999999000, still fits in an Integer.
    ''' </summary>
    Private lastId As Integer = CInt(DateTime.UtcNow.Ticks \ TimeSpan.TicksPerSecond Mod 1000000) * 1000

    ''' <summary>
    ''' The counter has no locking and depends on the tests running one at a time.
    ''' </summary>
    Function NewId() As Integer
        lastId += 1
        Return lastId
    End Function

    ''' <summary>
    ''' Placeholders such as {0} become parameters of the command. The Using disposes the context
    ''' passed in, so each caller hands over a new one.
    ''' </summary>
    Sub Run(db As DbContext, sql As String, ParamArray values() As Object)
        Using db
            db.Database.ExecuteSqlCommand(sql, values)
        End Using
    End Sub

    ''' <summary>
    ''' CreateDate is set one day after the opened date, which lets the HepC tests tell which of the
    ''' two a query reports. SaveChanges fills in the generated ServiceNeedID that is returned.
    ''' </summary>
    Function AddNeed(memberId As Integer, status As Short, Optional service As Short = HepC, Optional opened As Date = #1/2/2026#) As Integer
        Dim need As New tblServiceNeed With {.CMMemberID = memberId, .NeedStatus = status, .NeedService = service,
                                             .OpenedDate = opened, .CreateDate = opened.AddDays(1)}
        Using db As New calmeviaEntities
            db.tblServiceNeeds.Add(need)
            db.SaveChanges()
        End Using
        Return need.ServiceNeedID
    End Function

    Function AddItem(groupId As Integer, name As String, Optional orderNum As Short = 1, Optional active As Boolean = True) As Integer
        Dim id = NewId()
        ' Values go in by position: id, group, name, an empty column, order number, the current
        ' time and the active flag.
        Run(New calmeviaEntities, "INSERT INTO tlkpDDLGroupItemType VALUES ({0}, {1}, {2}, NULL, {3}, NOW(), {4})", id, groupId, name, orderNum, active)
        Return id
    End Function

    Function AddProviderSite(siteName As String) As Integer
        ' Street and town are fixed, so every joined site text the tests expect ends with the same
        ' street and town.
        Dim site As New tlnkProviderSite With {.PSL_SiteName = siteName, .PSL_StreetAddress = "1 Main St", .PSL_Town = "Albany"}
        Using db As New calmeviaEntities
            db.tlnkProviderSite.Add(site)
            db.SaveChanges()
        End Using
        Return site.ProviderSite_LinkID
    End Function

    ''' <summary>A HepC info record as a caller fills it, with id -1 for a new one.</summary>
    Function NewHepCInfo(memberId As Integer, serviceNeedId As Integer) As tblMemHepCInfo
        ' The ids and texts set here are what the HepC tests expect back, either as values or as
        ' lookup names.
        Return New tblMemHepCInfo With {.MemHepCInfoId = -1, .MemberId = memberId, .ServiceNeedId = serviceNeedId,
            .GenotypeId = 1, .DiagnosticMethodId = 15, .PrevTreatmentRespId = 8, .CirrhosisCPCId = 5, .FibrosisScoreId = 12,
            .NonPar = True, .NonParPresFirstName = "Ann", .NonParPresLastName = "Lee", .NonParPresSite = "Clinic",
            .ContactFirstName = "Bo", .ContactLastName = "Ray", .ContactEmail = "bo@example.org", .ContactPhone = "5550100",
            .ContactFax = "5550101", .ContactPhExt = "12", .StaffCreatorId = 7, .StaffModifiedId = 8}
    End Function

    Function NewViralLoad(memberId As Integer, serviceNeedId As Integer, Optional labTestEventId As Integer = 18) As tblMemHepCViralLoad
        ' The test event defaults to 18; the load, the dates and the staff ids are what the tests
        ' check after saving.
        Return New tblMemHepCViralLoad With {.HepCViralLoadId = -1, .MemberId = memberId, .HepCViralLoad = 250000,
            .LabTestEventId = labTestEventId, .ServiceNeedId = serviceNeedId, .TestDate = #3/4/2026#,
            .TestReceivedDate = #3/6/2026#, .StaffCreatorId = 7, .StaffModifiedId = 7}
    End Function

    ''' <summary>How many database connections the action disposes, as a context does when it is disposed.</summary>
    Function ConnectionsDisposedBy(action As Action) As Integer
        Dim counter As New DisposedCounter
        ' A RealProxy stands behind the interface, so no class has to implement each interceptor
        ' method.
        Dim interceptor = DirectCast(counter.GetTransparentProxy(), IDbConnectionInterceptor)
        ' Registration is global, so every context used during the action is seen.
        DbInterception.Add(interceptor)
        Try
            action()
        Finally
            ' Removing the interceptor in Finally keeps it from counting after an action that
            ' throws, as in the viral-load test that expects an exception.
            DbInterception.Remove(interceptor)
        End Try
        Return counter.Count
    End Function

    ''' <summary>A connection interceptor that counts its Disposed calls and lets every other call pass.</summary>
    Private Class DisposedCounter
        Inherits RealProxy
        Public Count As Integer

        Sub New()
            MyBase.New(GetType(IDbConnectionInterceptor))
        End Sub

        ''' <summary>
        ''' Every interface call, including Equals, arrives here as a message; calls other than
        ''' Equals get Nothing back.
        ''' </summary>
        Public Overrides Function Invoke(message As IMessage) As IMessage
            Dim methodCall = DirectCast(message, IMethodCallMessage)
            Dim result As Object = Nothing
            If methodCall.MethodName = "Disposed" Then Count += 1
            ' Equals answers true only for this same proxy, so that comparisons made when the
            ' interceptor is removed can find it.
            If methodCall.MethodName = "Equals" Then result = methodCall.Args(0) Is GetTransparentProxy()
            Return New ReturnMessage(result, Nothing, 0, methodCall.LogicalCallContext, methodCall)
        End Function
    End Class
End Module
