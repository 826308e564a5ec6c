' Reads and writes HepC care data for one member through two Entity Framework contexts: lookup
' drop-down items, service needs, HepC info and viral load records, and clinical profile views.
' Reads use LINQ or string-based Dynamic LINQ filters and sorts, and writes go through stored
' procedures mapped on calmeviaEntities. Each method creates its own context, so no state is
' shared between calls. Methods that call ToList dispose the context in Finally, while methods
' returning an IQueryable hand back a deferred query that runs only when the caller enumerates it.
' GetMemActiveServiceNeedId supplies the service need id and HepC record id that the viral load
' and add/update methods take as input.
Imports System.Collections.Generic
Imports System.Linq
Imports System.Linq.Dynamic
Imports System.Data.SqlClient
Imports System.Data
Imports System.Data.Entity
Imports System.DateTime
Imports System.Data.Entity.Core.Objects

Public Class calmeviaDataAccess
    Implements IDisposable
    ''' <summary>
    ''' Never assigned, so it always holds Nothing; the add/update methods pass it as the null id
    ''' when a record's id is -1.
    ''' </summary>
    Dim _null As Nullable(Of Integer)
    ''' <summary>
    ''' Read only by Dispose(Boolean), where it makes a second Dispose call return early.
    ''' </summary>
    Private disposed As Boolean = False


    ''' <summary>
    ''' Materialises the provider drop-down rows with ToList before the Finally block disposes the
    ''' context, so the caller gets plain objects rather than a query bound to a closed context.
    ''' </summary>
    Public Function GetDDLProviders() As Object

        Dim db As New calmeviaEntities
        Try
            Dim x = From dd In db.s_GetDDLProviders()
                             Select dd

            Return x.ToList()
        Catch ex As Exception
            Throw ex
        Finally
            db.Dispose()
        End Try
    End Function


    'Enables dynamic sorting
    Public Function GetDDLItemsByGroup(ByVal GroupTypeName As String, ByVal sortOrder As Integer) As IEnumerable(Of tlkpDDLGroupItemType)
        Dim casOption As New calmeviaEntities
        Dim Reslist As IQueryable(Of tlkpDDLGroupItemType)

        ' Default sort, kept when sortOrder is not 1 to 4; for example, sortOrder 0 or 7 still
        ' sorts by name ascending.
        Dim mySort As String = "DDLGroupItemTypeName ASC"

        Try
            'Get the dynamic sorting
            Select Case sortOrder
                ' The number maps to a Dynamic LINQ sort string; for example, 3 gives
                ' "DDLGroupItemTypeOrderNum ASC", so items come back in their configured order
                ' rather than alphabetically.
                Case 1
                    mySort = "DDLGroupItemTypeName ASC"
                Case 2
                    mySort = "DDLGroupItemTypeName DESC"
                Case 3
                    mySort = "DDLGroupItemTypeOrderNum ASC"
                Case 4
                    mySort = "DDLGroupItemTypeOrderNum DESC"
            End Select


            ' The @0 placeholders bind GroupTypeName and True as parameters instead of splicing
            ' them into the string, and only active items of the named group type are kept.
            Reslist = casOption.tlkpDDLGroupItemTypes _
                        .Where("tlkpDDLGroupType.DDLGroupTypeName= @0", GroupTypeName) _
                        .Where("Active = @0", True) _
                        .OrderBy(mySort)

            ' ToList runs the query now, because the context is disposed in Finally right after
            ' the Return.
            Return Reslist.ToList

        Catch ex As Exception
            Throw ex
        Finally
            casOption.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Returns a new HepCServiceNeed whose fields stay at their defaults (ServNeedId 0,
    ''' ActiveHepCRecId 0) when the member has no HepC service need that is not closed.
    ''' </summary>
    Function GetMemActiveServiceNeedId(ByVal memId As Integer) As HepCServiceNeed
        Dim _HepCServiceNeed As New HepCServiceNeed

        Dim db As New calmeviaEntities
        ' The closed status id and the HEPC service need id are built as unexecuted queries; their
        ' FirstOrDefault calls sit inside the next query and become subqueries of one database
        ' call. The name matches ignore case through ToLower and ToUpper.
        Try
            'Get the ClosedNeedstatusID from tlkpServNeedStatus to remove the constants as far as possible
            Dim closedStatusId = (From d In db.tlkpServNeedStatus
                                  Where d.NeedStatusName.ToLower = "closed").
                                  [Select](Function(p) p.NeedStatusID)

            'Get the ServiceNeedId from tlkpServiceneeds for HepC Service to remove the constants as far as possible
            Dim HepCNeedServiceId = (From j In db.tlkpServiceNeeds
                                     Where j.ServiceNeedShort.ToUpper = "HEPC").
                                     [Select](Function(p) p.ServiceNeedID)

            'Get the active HepC Service Need for the member from tblServiceNeed.
            Dim occurenceOfServiceNeed = (From s In db.tblServiceNeeds
                                          Where s.CMMemberID = memId And (s.NeedService = HepCNeedServiceId.FirstOrDefault) _
                                          And (s.NeedStatus <> closedStatusId.FirstOrDefault)).
                                          OrderByDescending(Function(p) p.ServiceNeedID).
                                          Select(Function(p) New With {p.ServiceNeedID, p.OpenedDate})

            ' Any runs the query once, and each FirstOrDefault below runs it again; because the
            ' rows are sorted by ServiceNeedID descending, both FirstOrDefault calls read the
            ' newest open need.
            If occurenceOfServiceNeed.Any() Then

                _HepCServiceNeed.ServNeedId = occurenceOfServiceNeed.FirstOrDefault.ServiceNeedID
                ' OpenedDate is converted to Date with CType before it is stored.
                _HepCServiceNeed.ServNeedOpenedDate = CType(occurenceOfServiceNeed.FirstOrDefault.OpenedDate, Date)

                ' Looks up the HepC info record tied to both the member and the chosen service
                ' need.
                Dim MemhepCInfo = (From h In db.tblMemHepCInfoes
                                   Where h.MemberId = memId And h.ServiceNeedId = _HepCServiceNeed.ServNeedId
                                   Select h.MemHepCInfoId)
                'MemHepCInfoId is the primary key. Hence Where condition in the select query will give the active HepC Record if it exists or empty collection otherwise
                If MemhepCInfo.Any() Then
                    _HepCServiceNeed.ActiveHepCRecId = MemhepCInfo.FirstOrDefault
                Else
                    ' 0 marks that no HepC info record exists yet for this service need.
                    _HepCServiceNeed.ActiveHepCRecId = 0
                End If

            End If

            Return _HepCServiceNeed
        Catch ex As Exception
            Throw ex
        Finally
            db.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Returns a deferred query and does not dispose the context, so the join, filter and sort run
    ''' only when the caller enumerates the result.
    ''' </summary>
    Function GetMemberHepCViralLoad(ByVal memId As Integer, ByVal svcNeedId As Integer) As IEnumerable(Of HCVViralLoad)
        Dim db As New calmeviaEntities

        'Get last hepC Viral load of the member based on hepC viral load record create date (latest one first)  

        Dim memberHCVViralLoadWithGroupItemType = From s In db.tblMemHepCViralLoads
                                     Join i In db.tlkpDDLGroupItemTypes On s.LabTestEventId Equals i.DDLGroupItemTypeID
                                     Where (s.ServiceNeedId = svcNeedId And s.MemberId = memId)
                                     Select New With {.s = s, .i = i}


        ' The inner join on LabTestEventId drops any viral load row whose lab test event has no
        ' matching lookup item. A null TestReceivedDate becomes Date.MinValue because
        ' HCVViralLoad.TestReceivedDate is not nullable. Rows come newest-created first.
        Dim memHCVViralLoad As IQueryable(Of HCVViralLoad) = (From hcv In memberHCVViralLoadWithGroupItemType
                                                              Order By hcv.s.CreateDate Descending
                                                              Select New HCVViralLoad With
                                                                  {.HepCViralLoadId = hcv.s.HepCViralLoadId,
                                                                   .MemberId = hcv.s.MemberId,
                                                                   .HepCViralLoad = hcv.s.HepCViralLoad,
                                                                   .LabEvent = hcv.i.DDLGroupItemTypeName,
                                                                   .ServiceNeedId = hcv.s.ServiceNeedId,
                                                                   .TestDate = hcv.s.TestDate,
                                                                   .TestReceivedDate = If(hcv.s.TestReceivedDate, Date.MinValue),
                                                                   .CreateDate = hcv.s.CreateDate})

        Return memHCVViralLoad

    End Function
    'Class used to wrap the information about a father (serviceNeed of HepC)
    Public Class HepCServiceNeed
        ''' <summary>
        ''' The id of a tblServiceNeeds row whose service is HEPC.
        ''' </summary>
        Public Property ServNeedId As Integer
        Public Property ServNeedOpenedDate As Date
        ''' <summary>
        ''' Set only by GetMemActiveServiceNeedId; 0 when no HepC info record exists for the need.
        ''' </summary>
        Public Property ActiveHepCRecId As Integer
        ''' <summary>
        ''' Set only by GetMemAllHepCServiceNeed, from the status lookup's NeedStatusName.
        ''' </summary>
        Public Property ServNeedStatus As String
    End Class
    'Class used to wrap the information about the lab claims for the mem's specialty drugs
    Public Class MemberDrugLabClaim
        ''' <summary>
        ''' Plain holder with one property per claim field; no method here fills or reads it.
        ''' </summary>
        Public Property Service_DT As Date
        Public Property Proccode As String
        Public Property Provider As String
        Public Property DrugId As String
        Public Property Cost As Double
        Public Property Pharmacy_Name As String
        Public Property TaxId_Owner As String 'This is also correspond to the Provider Info. We will match this with PEID from tdctProvider joined with tdctSpecialist during reporting

    End Class
    'This class is used to wrap the imputed provider values of a member
    Public Class ImputedProviders
        Public Property MemberId As Integer
        Public Property RELRSKCT As Double
        ''' <summary>
        ''' Nullable because the source view's MaxServDate is copied as is.
        ''' </summary>
        Public Property MaxServDate As Nullable(Of Date)
        Public Property IMPUTED_TYPE As String
        Public Property NAME As String
        Public Property SITE As String
        Public Property NumberofVisits As Nullable(Of Integer)

    End Class
    'We need to wrap the tblHCV Memberdata so that we can get the LabEvent based on the tlkpDDLGroupItemType. Otherwise we will have to join with the lookup table and will not have access to 
    'labEventGroupItemTypeId
    Public Class HCVViralLoad

        ''' <summary>
        ''' Filled by GetMemberHepCViralLoad, which flattens a viral load row and its lab event
        ''' lookup into one object.
        ''' </summary>
        Public Property HepCViralLoadId As Integer
        Public Property MemberId As Integer
        Public Property HepCViralLoad As Integer
        Public Property ServiceNeedId As Integer
        Public Property TestDate As Date
        ''' <summary>
        ''' Date.MinValue here means the source row had no received date.
        ''' </summary>
        Public Property TestReceivedDate As Date
        Public Property CreateDate As Date
        ''' <summary>
        ''' The lookup item's DDLGroupItemTypeName, taken from the join on LabTestEventId.
        ''' </summary>
        Public Property LabEvent As String
    End Class

    ''' <summary>
    ''' Lists every HepC service need of the member, open or closed, as a deferred query; the
    ''' context is not disposed because the caller enumerates the result later.
    ''' </summary>
    Function GetMemAllHepCServiceNeed(ByVal memId As Integer) As IEnumerable(Of HepCServiceNeed)
        Dim db As New calmeviaEntities
        Try

            Dim hepCServiceNeedIdList = (From j In db.tlkpServiceNeeds
                                         Where j.ServiceNeedShort.ToUpper = "HEPC").
                                         [Select](Function(j) j.ServiceNeedID)


            ' The inner join with the status lookup drops needs whose NeedStatus has no lookup
            ' row, and supplies the status name.
            Dim occurenceOfServiceNeed = From s In db.tblServiceNeeds
                                         Join i In db.tlkpServNeedStatus
                                         On s.NeedStatus Equals i.NeedStatusID
                                         Where s.CMMemberID = memId And (s.NeedService = hepCServiceNeedIdList.FirstOrDefault)
                                         Select New With {.s = s, .i = i}

            ' Newest need first by ServiceNeedID. ServNeedOpenedDate is filled from CreateDate
            ' here, whereas GetMemActiveServiceNeedId uses OpenedDate. ActiveHepCRecId stays 0.
            Dim servNeedList = From p In occurenceOfServiceNeed
                               Order By p.s.ServiceNeedID Descending
                               Select New HepCServiceNeed With {.ServNeedId = p.s.ServiceNeedID, .ServNeedOpenedDate = CType(p.s.CreateDate, Date),
                                        .ServNeedStatus = p.i.NeedStatusName}

            Return servNeedList

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Returns, as a deferred query, the items of the five clinical drop-down groups used by the
    ''' HepC info form, with no Active filter and no ordering.
    ''' </summary>
    Function GetAllClinicalDDLItemsByGroup() As IEnumerable(Of tlkpDDLGroupItemType)
        Dim casOption As New calmeviaEntities
        Try
            ' Each Or compares the group type name through the navigation property, so one query
            ' covers all five groups.
            Dim getDDLItems = From s In casOption.tlkpDDLGroupItemTypes
                              Where s.tlkpDDLGroupType.DDLGroupTypeName = "Genotype" Or
                                   s.tlkpDDLGroupType.DDLGroupTypeName = "CirrhosisCPC" Or
                                   s.tlkpDDLGroupType.DDLGroupTypeName = "PrevTreatmentResp" Or
                                   s.tlkpDDLGroupType.DDLGroupTypeName = "FibrosisScore" Or
                                   s.tlkpDDLGroupType.DDLGroupTypeName = "DiagnosticMethod"

            Return getDDLItems

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns a list with zero or one element, since MemHepCInfoId is the primary key; an unknown
    ''' id yields an empty list rather than Nothing.
    ''' </summary>
    Function GettblMemHepCInfoHepCId(ByVal memHepCInfoId As Integer) As IEnumerable(Of tblMemHepCInfo)

        Dim casOption As New calmeviaEntities
        Try
            Dim memHepC = From s In casOption.tblMemHepCInfoes
                         Where s.MemHepCInfoId = memHepCInfoId
                         Select s

            Return memHepC.ToList()
        Catch ex As Exception
            Throw ex
        Finally
            casOption.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Materialised with ToList before the context is disposed.
    ''' </summary>
    Function GetMemHepClinical(ByVal memId As Integer, ByVal sortColumns As String) As IEnumerable(Of v_HepCClinicalMonitoring)
        'As I am sorting it by descendeing ServiceNeedId so that when all the details are fetched in asc order of createdate based of ServiceNeedId I get the latest record
        Dim casOption As New calmeviaEntities
        Try
            Dim HepCClinicalMonitoring As IQueryable(Of v_HepCClinicalMonitoring)
            ' A Nothing sortColumns also takes this branch, because in Visual Basic Nothing = ""
            ' is True for strings.
            If sortColumns = "" Then
                HepCClinicalMonitoring = casOption.v_HepCClinicalMonitoring.
                                                            Where("MemberId= @0", memId).
                                                            OrderBy("ServiceNeedId Desc")
            Else
                ' sortColumns goes to Dynamic LINQ OrderBy unchanged, so it must name view columns
                ' in that syntax, for example "CreateDate Desc, ServiceNeedId"; an unknown column
                ' raises an exception that is rethrown.
                HepCClinicalMonitoring = casOption.v_HepCClinicalMonitoring.
                                     Where("MemberId= @0", memId).
                                     OrderBy(sortColumns)
            End If
            Return HepCClinicalMonitoring.ToList
        Catch ex As Exception
            Throw ex
        Finally
            casOption.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Saves a HepC info record through the MemHepCInfoAddUpdate procedure and returns the id it
    ''' reports, or -4 when the procedure yields no id.
    ''' </summary>
    Function MemberHepCInfoAddUpdate(ByVal tblMemHepc As tblMemHepCInfo) As Integer
        Dim casOption As New calmeviaEntities
        Try
            ' An id of -1 is sent as a null id; any other id is sent as it is. IIf evaluates both
            ' branches and returns Object, which is harmless here because neither branch has side
            ' effects.
            Dim MemHepCInfoId = casOption.MemHepCInfoAddUpdate(IIf(tblMemHepc.MemHepCInfoId = -1, _null, tblMemHepc.MemHepCInfoId),
                                                               tblMemHepc.MemberId,
                                                               tblMemHepc.ServiceNeedId,
                                                               tblMemHepc.ProviderSite_LinkID,
                                                               tblMemHepc.GenotypeId,
                                                               tblMemHepc.DiagnosticMethodId,
                                                               tblMemHepc.PrevTreatmentRespId,
                                                               tblMemHepc.CirrhosisCPCId,
                                                               tblMemHepc.FibrosisScoreId,
                                                               tblMemHepc.NonPar,
                                                               tblMemHepc.NonParPresFirstName,
                                                               tblMemHepc.NonParPresLastName,
                                                               tblMemHepc.NonParPresSite,
                                                               tblMemHepc.ContactFirstName,
                                                               tblMemHepc.ContactLastName,
                                                               tblMemHepc.ContactEmail,
                                                               tblMemHepc.ContactPhone,
                                                               tblMemHepc.ContactFax,
                                                               tblMemHepc.ContactPhExt,
                                                               tblMemHepc.StaffCreatorId,
                                                               tblMemHepc.StaffModifiedId)

            ' FirstOrDefault runs the procedure and reads its first result; it is Nothing when the
            ' procedure returns no row or a null value.
            Dim Result As Integer? = MemHepCInfoId.FirstOrDefault


            ' For example, a result of 57 returns 57, while an empty result returns -4 so callers
            ' get a sentinel instead of an exception.
            If Result Is Nothing Then
                Return -4
            Else
                Return Result
            End If

        Catch ex As Exception
            Throw ex

        Finally
            casOption.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Runs the delete procedure with the record id and its service need id.
    ''' </summary>
    Function MemberHepCInfoDelete(ByVal tblMemHepc As tblMemHepCInfo) As Integer
        Dim casOption As New calmeviaEntities
        Try
            Dim RetValue = casOption.MemHepCInfoDelete(tblMemHepc.MemHepCInfoId, tblMemHepc.ServiceNeedId)
            ' SingleOrDefault throws InvalidOperationException if the procedure returns more than
            ' one row.
            Return RetValue.SingleOrDefault
        Catch ex As Exception
            Throw ex
        Finally
            casOption.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Same procedure as MemberHepCInfoDelete, but takes the two ids directly.
    ''' </summary>
    Function MemHepCInfoDelete(ByVal MemHepCInfoId As Integer, serviceNeedId As Integer) As Integer
        Dim casOption As New calmeviaEntities
        Try
            ' .Value throws InvalidOperationException when the procedure returns no row or a null
            ' result, and that exception is rethrown to the caller.
            Return casOption.MemHepCInfoDelete(MemHepCInfoId, serviceNeedId).FirstOrDefault.Value
        Catch ex As Exception
            Throw ex
        Finally
            casOption.Dispose()
        End Try
    End Function

    Function GettblMemHepCViralLoadId(ByVal HepCViralLoadId As Integer) As IEnumerable(Of tblMemHepCViralLoad)

        Dim casOption As New calmeviaEntities
        Try
            Dim memHepCViralLoad = From s In casOption.tblMemHepCViralLoads
                                  Where s.HepCViralLoadId = HepCViralLoadId
                                  Select s

            ' Zero or one element, matched on HepCViralLoadId; materialised before disposal.
            Return memHepCViralLoad.ToList()
        Catch ex As Exception
            Throw ex
        Finally
            casOption.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns all viral load rows of the member across every service need, materialised with
    ''' ToList.
    ''' </summary>
    Function GettblMemHepcViralLoad(ByVal memId As Integer, ByVal sortColumns As String) As IEnumerable(Of tblMemHepCViralLoad)

        Dim casOption As New calmeviaEntities
        Try
            Dim MemHepcViralLoad As IQueryable(Of tblMemHepCViralLoad)
            'Implemented dynamic sorting
            If sortColumns = "" Then
                ' Default order: newest service need first, then latest test date, then highest
                ' lab event order number through the lookup navigation property.
                MemHepcViralLoad = casOption.tblMemHepCViralLoads.
                                   Where("MemberId= @0", memId).
                                   OrderBy("ServiceNeedId Desc, TestDate Desc, tlkpDDLGroupItemType.DDLGroupItemTypeOrderNum Desc")
            Else
                ' As in GetMemHepClinical, the caller's string is handed to Dynamic LINQ OrderBy
                ' unchanged.
                MemHepcViralLoad = casOption.tblMemHepCViralLoads.
                                 Where("MemberId= @0", memId).
                                 OrderBy(sortColumns)
            End If


            Return MemHepcViralLoad.ToList()

        Catch ex As Exception
            Throw ex
        Finally
            casOption.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Saves a viral load record through the MemHepCViralLoadAddUpdate procedure and returns the id
    ''' it reports.
    ''' </summary>
    Function MemberHepCViralLoadAddUpdate(ByVal tblMemHepCViral As tblMemHepCViralLoad) As Integer

        Dim casOption As New calmeviaEntities
        Try
            ' As in MemberHepCInfoAddUpdate, -1 becomes a null id and any other value is sent
            ' unchanged.
            Dim MemHepCViralLoadID = casOption.MemHepCViralLoadAddUpdate(IIf(tblMemHepCViral.HepCViralLoadId = -1, _null, tblMemHepCViral.HepCViralLoadId),
                                                               tblMemHepCViral.MemberId,
                                                               tblMemHepCViral.HepCViralLoad,
                                                               tblMemHepCViral.LabTestEventId,
                                                               tblMemHepCViral.ServiceNeedId,
                                                               tblMemHepCViral.TestDate,
                                                               tblMemHepCViral.TestReceivedDate,
                                                               tblMemHepCViral.StaffCreatorId,
                                                               tblMemHepCViral.StaffModifiedId)


            ' Unlike MemberHepCInfoAddUpdate, there is no -4 sentinel here: an empty or null
            ' result makes .Value throw.
            Return MemHepCViralLoadID.FirstOrDefault.Value

        Catch ex As Exception
            Throw ex
        Finally
            casOption.Dispose()
        End Try
    End Function

    Function MemberHepCViralLoadDelete(ByVal tblMemHepCViral As tblMemHepCViralLoad) As Integer
        Dim casOption As New calmeviaEntities
        Try

            Dim RetValue = casOption.MemHepCViralLoadDelete(tblMemHepCViral.HepCViralLoadId)
            ' .Value throws InvalidOperationException when the delete procedure returns no row or
            ' a null value.
            Return RetValue.FirstOrDefault.Value

        Catch ex As Exception
            Throw ex
        Finally
            casOption.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Only rows with a non-null NumberofVisits are returned. The query runs against the
    ''' Ipro71Entities context, not calmeviaEntities.
    ''' </summary>
    Function getImputedProviders(ByVal memId As Integer) As IEnumerable(Of ImputedProviders)
        Dim db As New Ipro71Entities

        ' Deferred query on the Ipro71Entities context; it runs when the caller enumerates it, and
        ' each row is projected into an ImputedProviders object.
        Dim ImputedProvider As IQueryable(Of ImputedProviders) = From p In db.v_MemberClinicalProfile_ImpactPro
                                                                   Where p.MemberID = memId And p.NumberofVisits IsNot Nothing
                                                                   Select New ImputedProviders With
                                                                       {.MemberId = p.MemberID,
                                                                        .RELRSKCT = p.RELRSKCT,
                                                                        .MaxServDate = p.MaxServDate,
                                                                        .NAME = p.NAME,
                                                                        .SITE = p.SITE,
                                                                        .IMPUTED_TYPE = p.IMPUTED_TYPE,
                                                                        .NumberofVisits = p.NumberofVisits}

        Return ImputedProvider

    End Function

    ''' <summary>
    ''' Returns an unexecuted query over the medical condition view on Ipro71Entities, filtered to
    ''' one member.
    ''' </summary>
    Function getMemberMedicalCondition(ByVal memId As Integer) As IEnumerable(Of v_MemberClinicalProfile_MedCon)

        Dim db As New Ipro71Entities

        Dim memberMedicalCondition = From s In db.v_MemberClinicalProfile_MedCon
                                     Where s.MemberID = memId
                                     Select s

        Return memberMedicalCondition

    End Function

    ''' <summary>
    ''' Returns an unexecuted query over the utilization view on Ipro71Entities, filtered to one
    ''' member.
    ''' </summary>
    Function getMemberUtilization(ByVal memId As Integer) As IEnumerable(Of v_MemberClinicalProfile_Utilization)

        Dim db As New Ipro71Entities

        Dim memberUtilization = From s In db.v_MemberClinicalProfile_Utilization
                                Where s.MemberID = memId
                                Select s

        Return memberUtilization

    End Function

    ''' <summary>
    ''' Returns an unexecuted query over the ARV view on Ipro71Entities, filtered to one member.
    ''' </summary>
    Function getMemberARV(ByVal memId As Integer) As IEnumerable(Of v_MemberClinicalProfile_ARV)
        Dim db As New Ipro71Entities
        Dim memberARVs = From s In db.v_MemberClinicalProfile_ARV
                        Where s.MemberID = memId
                        Select s

        Return memberARVs

    End Function

    ''' <summary>
    ''' Unlike the three methods above, this one reads from calmeviaEntities; the query is deferred
    ''' until enumeration.
    ''' </summary>
    Function getMemberPsychotropidDrug(ByVal memId As Integer) As IEnumerable(Of v_PsychotropicMedsLast6Wks)

        Dim db As New calmeviaEntities

        Dim memberPsychotropic = From s In db.v_PsychotropicMedsLast6Wks
                                 Where s.MemberID = memId
                                 Select s

        Return memberPsychotropic

    End Function


    ''' <summary>
    ''' Deferred query over the strat identifiers view on calmeviaEntities for one member.
    ''' </summary>
    Function getMemberStratIndicator(ByVal memId As Integer) As IEnumerable(Of v_StratIdentifiers_ClinicalRep)

        Dim db As New calmeviaEntities

        Dim memberStratIndicator = From s In db.v_StratIdentifiers_ClinicalRep
                           Where s.MemberID = memId
                           Select s

        Return memberStratIndicator

    End Function

#Region "IDisposable Support"

    ''' <summary>
    ''' Because each method disposes or hands off its own context, disposing this object only sets
    ''' the flag.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Repeated calls return here, so the flag is set only once.
        If Me.disposed Then Exit Sub
        disposed = True


    End Sub

#End Region

End Class
