' Gives typed database access through an Entity Framework context built from a designer model:
' DbSet properties expose entity sets, and wrapper functions run stored procedures through
' function imports. Every wrapper follows the same path. Each argument becomes an ObjectParameter,
' with a typed null used when the argument has no value, and the parameters go to
' ObjectContext.ExecuteFunction under a fixed import name. The model must come from the mapping
' metadata in the configured connection string, because convention-based model building is refused
' outright. Several procedures appear twice, once with an s_ prefix and once without; each pair
' takes identical arguments but calls separate function imports.
Option Strict On
Option Explicit On


Imports System
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports System.Data.Entity.Core.Objects

''' <summary>
''' One instance carries the connection and change tracker used by both the DbSet properties and the
''' procedure wrappers. As with any DbContext, an instance must not be shared across threads. It
''' should be disposed when its unit of work ends, which releases the connection it holds.
''' </summary>
Public Class calmeviaEntities
    Inherits DbContext

    Public Sub New()
        ' The "name=" form requires a connection string entry called calmeviaEntities in the
        ' application configuration. If that entry is absent, construction fails rather than
        ' falling back to a database chosen by convention.
        MyBase.New("name=calmeviaEntities")
    End Sub

    ''' <summary>
    ''' Entity Framework calls this hook only when it has to build the model from the entity classes
    ''' by convention. That happens when the connection string it was given carries no model
    ''' metadata. With an entity connection string that points at the mapping files, the model is
    ''' loaded from those files and this method is never reached.
    ''' </summary>
    Protected Overrides Sub OnModelCreating(modelBuilder As DbModelBuilder)
        ' Throwing here turns a wrong connection string into an immediate, explicit failure on
        ' first use of the context, rather than letting Entity Framework infer tables and columns
        ' from the class shapes.
        Throw New UnintentionalCodeFirstException()
    End Sub

    ''' <summary>
    ''' Runs the s_MemHepCInfoDelete import with two optional integer keys and returns each result
    ''' row as a nullable integer. ExecuteFunction resolves the import name and the parameter names
    ''' against the model at run time. A misspelling in either therefore compiles cleanly and fails
    ''' only when the method is called.
    ''' </summary>
    Public Overridable Function s_MemHepCInfoDelete(memHepCInfoId As Nullable(Of Integer), serviceNeedId As Nullable(Of Integer)) As ObjectResult(Of Nullable(Of Integer))
        Dim memHepCInfoIdParameter As ObjectParameter
        If memHepCInfoId.HasValue Then
            ' Passing the Nullable itself is enough once HasValue is true, because the parameter
            ' then holds the underlying integer. For example, memHepCInfoId = 7 yields a
            ' MemHepCInfoId parameter holding 7.
            memHepCInfoIdParameter = New ObjectParameter("MemHepCInfoId", memHepCInfoId)
        Else
            ' The type-only constructor leaves the value null, so the procedure receives a
            ' database NULL. The type is still required so the provider can declare the parameter
            ' correctly. For example, memHepCInfoId = Nothing yields an Integer parameter named
            ' MemHepCInfoId with no value.
            memHepCInfoIdParameter = New ObjectParameter("MemHepCInfoId", GetType(Integer))
        End If

        Dim serviceNeedIdParameter As ObjectParameter
        If serviceNeedId.HasValue Then
            serviceNeedIdParameter = New ObjectParameter("ServiceNeedId", serviceNeedId)
        Else
            ' ServiceNeedId follows the same rule on its own. Passing 7 and Nothing therefore
            ' sends MemHepCInfoId = 7 and ServiceNeedId = NULL, and the procedure decides what a
            ' NULL key means.
            serviceNeedIdParameter = New ObjectParameter("ServiceNeedId", GetType(Integer))
        End If

        ' ExecuteFunction runs the procedure at this call, not when the result is later read. The
        ' returned ObjectResult can be enumerated only once; a caller that needs the rows twice
        ' must first copy them, for example with ToList.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Nullable(Of Integer))("s_MemHepCInfoDelete", memHepCInfoIdParameter, serviceNeedIdParameter)
    End Function

    ''' <summary>
    ''' Same pattern as the delete above, with a single key: a missing hepCViralLoadId reaches the
    ''' procedure as an integer NULL rather than being rejected here.
    ''' </summary>
    Public Overridable Function s_MemHepCViralLoadDelete(hepCViralLoadId As Nullable(Of Integer)) As ObjectResult(Of Nullable(Of Integer))
        Dim hepCViralLoadIdParameter As ObjectParameter
        If hepCViralLoadId.HasValue Then
            hepCViralLoadIdParameter = New ObjectParameter("HepCViralLoadId", hepCViralLoadId)
        Else
            hepCViralLoadIdParameter = New ObjectParameter("HepCViralLoadId", GetType(Integer))
        End If

        ' The import name string must match the function import declared in the model exactly.
        ' Renaming this method does not change which procedure runs; only this string does.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Nullable(Of Integer))("s_MemHepCViralLoadDelete", hepCViralLoadIdParameter)
    End Function

    ''' <summary>
    ''' Takes the same arguments as s_MemHepCInfoDelete and builds identical parameters. It calls a
    ''' different import, MemHepCInfoDelete, so the two methods can reach different procedures and
    ''' changing one leaves the other untouched.
    ''' </summary>
    Public Overridable Function MemHepCInfoDelete(memHepCInfoId As Nullable(Of Integer), serviceNeedId As Nullable(Of Integer)) As ObjectResult(Of Nullable(Of Integer))
        Dim memHepCInfoIdParameter As ObjectParameter
        If memHepCInfoId.HasValue Then
            memHepCInfoIdParameter = New ObjectParameter("MemHepCInfoId", memHepCInfoId)
        Else
            memHepCInfoIdParameter = New ObjectParameter("MemHepCInfoId", GetType(Integer))
        End If

        Dim serviceNeedIdParameter As ObjectParameter
        If serviceNeedId.HasValue Then
            serviceNeedIdParameter = New ObjectParameter("ServiceNeedId", serviceNeedId)
        Else
            serviceNeedIdParameter = New ObjectParameter("ServiceNeedId", GetType(Integer))
        End If

        ' The only difference from s_MemHepCInfoDelete is this import name; parameter names and
        ' null handling are the same.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Nullable(Of Integer))("MemHepCInfoDelete", memHepCInfoIdParameter, serviceNeedIdParameter)
    End Function

    ''' <summary>
    ''' Counterpart of s_MemHepCViralLoadDelete with the same single optional key, routed to the
    ''' MemHepCViralLoadDelete import instead.
    ''' </summary>
    Public Overridable Function MemHepCViralLoadDelete(hepCViralLoadId As Nullable(Of Integer)) As ObjectResult(Of Nullable(Of Integer))
        Dim hepCViralLoadIdParameter As ObjectParameter
        If hepCViralLoadId.HasValue Then
            hepCViralLoadIdParameter = New ObjectParameter("HepCViralLoadId", hepCViralLoadId)
        Else
            hepCViralLoadIdParameter = New ObjectParameter("HepCViralLoadId", GetType(Integer))
        End If

        ' As in every wrapper here, the result is a one-use ObjectResult of nullable integers. A
        ' row whose value is database NULL comes back as an Integer with no value rather than as
        ' zero.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Nullable(Of Integer))("MemHepCViralLoadDelete", hepCViralLoadIdParameter)
    End Function

    ''' <summary>
    ''' DbContext finds these public DbSet properties when an instance is constructed and assigns
    ''' each one a set bound to the matching entity set in the model. Because they are Overridable,
    ''' a derived class or test double can replace them. Each set shares this context's change
    ''' tracker, so SaveChanges covers changes made through any of them.
    ''' </summary>
    Public Overridable Property tblServiceNeeds() As DbSet(Of tblServiceNeed)
    Public Overridable Property tlkpDDLGroupItemTypes() As DbSet(Of tlkpDDLGroupItemType)
    Public Overridable Property tlkpDDLGroupTypes() As DbSet(Of tlkpDDLGroupType)
    Public Overridable Property v_HepCClinicalMonitoring() As DbSet(Of v_HepCClinicalMonitoring)
    Public Overridable Property tlkpServiceNeeds() As DbSet(Of tlkpServiceNeed)
    ''' <summary>
    ''' The element type is named tlkpServNeedStatu, without the final s. Code that names the entity
    ''' type must use that spelling, while the property keeps the plural form.
    ''' </summary>
    Public Overridable Property tlkpServNeedStatus() As DbSet(Of tlkpServNeedStatu)
    Public Overridable Property tblMemHepCInfoes() As DbSet(Of tblMemHepCInfo)
    Public Overridable Property tblMemHepCViralLoads() As DbSet(Of tblMemHepCViralLoad)
    Public Overridable Property v_PsychotropicMedsLast6Wks() As DbSet(Of v_PsychotropicMedsLast6Wks)
    Public Overridable Property v_StratIdentifiers_ClinicalRep() As DbSet(Of v_StratIdentifiers_ClinicalRep)
    Public Overridable Property v_MemberClinicalHepCProfile() As DbSet(Of v_MemberClinicalHepCProfile)
    Public Overridable Property tlnkProviderSite() As DbSet(Of tlnkProviderSite)
    ''' <summary>
    ''' Here the property and its element type share the same name, tblEnrollees, unlike most sets
    ''' above, whose property is a plural of the type name.
    ''' </summary>
    Public Overridable Property tblEnrollees() As DbSet(Of tblEnrollees)
    Public Overridable Property v_MemberClinicalProfile() As DbSet(Of v_MemberClinicalProfile)

    ''' <summary>
    ''' Runs the s_GetDDLProviders import with no parameters and maps each row onto
    ''' s_GetDDLProviders_Result. That complex type's properties must match the procedure's result
    ''' columns, or materialization fails when the rows are read.
    ''' </summary>
    Public Overridable Function s_GetDDLProviders() As ObjectResult(Of s_GetDDLProviders_Result)
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of s_GetDDLProviders_Result)("s_GetDDLProviders")
    End Function

    ''' <summary>
    ''' Sends twenty-one optional values to the s_MemHepCInfoAddUpdate import and returns its rows
    ''' as nullable integers. Every argument is converted independently. A caller may leave any of
    ''' them as Nothing, and the procedure receives NULL for each one left out; this method checks
    ''' no combination of values.
    ''' </summary>
    Public Overridable Function s_MemHepCInfoAddUpdate(memHepCInfoId As Nullable(Of Integer), memberId As Nullable(Of Integer), serviceNeedId As Nullable(Of Integer), providerSite_LinkId As Nullable(Of Integer), genotypeId As Nullable(Of Integer), diagnosticMethodId As Nullable(Of Integer), prevTreatmentRespId As Nullable(Of Integer), cirrhosisCPCId As Nullable(Of Integer), fibrosisScoreId As Nullable(Of Integer), nonPar As Nullable(Of Boolean), nonParPresFirstName As String, nonParPresLastName As String, nonParPresSite As String, contactFirstName As String, contactLastName As String, contactEmail As String, contactPhone As String, contactFax As String, contactPhExt As String, staffCreatorId As Nullable(Of Integer), staffModifiedId As Nullable(Of Integer)) As ObjectResult(Of Nullable(Of Integer))
        Dim memHepCInfoIdParameter As ObjectParameter
        ' A missing memHepCInfoId is sent as NULL like any other argument. This method treats it
        ' no differently from a supplied key, so any distinction between the two cases lies in the
        ' procedure.
        If memHepCInfoId.HasValue Then
            memHepCInfoIdParameter = New ObjectParameter("MemHepCInfoId", memHepCInfoId)
        Else
            memHepCInfoIdParameter = New ObjectParameter("MemHepCInfoId", GetType(Integer))
        End If

        Dim memberIdParameter As ObjectParameter
        If memberId.HasValue Then
            memberIdParameter = New ObjectParameter("MemberId", memberId)
        Else
            memberIdParameter = New ObjectParameter("MemberId", GetType(Integer))
        End If

        Dim serviceNeedIdParameter As ObjectParameter
        If serviceNeedId.HasValue Then
            serviceNeedIdParameter = New ObjectParameter("ServiceNeedId", serviceNeedId)
        Else
            serviceNeedIdParameter = New ObjectParameter("ServiceNeedId", GetType(Integer))
        End If

        Dim providerSite_LinkIdParameter As ObjectParameter
        If providerSite_LinkId.HasValue Then
            providerSite_LinkIdParameter = New ObjectParameter("ProviderSite_LinkId", providerSite_LinkId)
        Else
            providerSite_LinkIdParameter = New ObjectParameter("ProviderSite_LinkId", GetType(Integer))
        End If

        Dim genotypeIdParameter As ObjectParameter
        If genotypeId.HasValue Then
            genotypeIdParameter = New ObjectParameter("GenotypeId", genotypeId)
        Else
            genotypeIdParameter = New ObjectParameter("GenotypeId", GetType(Integer))
        End If

        Dim diagnosticMethodIdParameter As ObjectParameter
        If diagnosticMethodId.HasValue Then
            diagnosticMethodIdParameter = New ObjectParameter("DiagnosticMethodId", diagnosticMethodId)
        Else
            diagnosticMethodIdParameter = New ObjectParameter("DiagnosticMethodId", GetType(Integer))
        End If

        Dim prevTreatmentRespIdParameter As ObjectParameter
        If prevTreatmentRespId.HasValue Then
            prevTreatmentRespIdParameter = New ObjectParameter("PrevTreatmentRespId", prevTreatmentRespId)
        Else
            prevTreatmentRespIdParameter = New ObjectParameter("PrevTreatmentRespId", GetType(Integer))
        End If

        Dim cirrhosisCPCIdParameter As ObjectParameter
        If cirrhosisCPCId.HasValue Then
            cirrhosisCPCIdParameter = New ObjectParameter("CirrhosisCPCId", cirrhosisCPCId)
        Else
            cirrhosisCPCIdParameter = New ObjectParameter("CirrhosisCPCId", GetType(Integer))
        End If

        ' The lookup identifiers from genotypeId down to fibrosisScoreId are passed as plain
        ' integers. Nothing here checks them against the lookup tables exposed by the DbSet
        ' properties above, so an unknown identifier is caught only if the database rejects it.
        Dim fibrosisScoreIdParameter As ObjectParameter
        If fibrosisScoreId.HasValue Then
            fibrosisScoreIdParameter = New ObjectParameter("FibrosisScoreId", fibrosisScoreId)
        Else
            fibrosisScoreIdParameter = New ObjectParameter("FibrosisScoreId", GetType(Integer))
        End If

        Dim nonParParameter As ObjectParameter
        ' Nothing and False are distinct here. False is sent as a value, while Nothing becomes a
        ' typed null Boolean, so the procedure can tell an unanswered flag from a negative one.
        If nonPar.HasValue Then
            nonParParameter = New ObjectParameter("NonPar", nonPar)
        Else
            nonParParameter = New ObjectParameter("NonPar", GetType(Boolean))
        End If

        Dim nonParPresFirstNameParameter As ObjectParameter
        ' Strings are tested with IsNot Nothing rather than for emptiness. An empty string is
        ' therefore sent as a value and only Nothing becomes NULL. Callers that want blank form
        ' fields stored as NULL must convert them before calling.
        If nonParPresFirstName IsNot Nothing Then
            nonParPresFirstNameParameter = New ObjectParameter("NonParPresFirstName", nonParPresFirstName)
        Else
            ' GetType(String) gives the null parameter a string type, so the provider can declare
            ' it even though no length or value is known.
            nonParPresFirstNameParameter = New ObjectParameter("NonParPresFirstName", GetType(String))
        End If

        Dim nonParPresLastNameParameter As ObjectParameter
        If nonParPresLastName IsNot Nothing Then
            nonParPresLastNameParameter = New ObjectParameter("NonParPresLastName", nonParPresLastName)
        Else
            nonParPresLastNameParameter = New ObjectParameter("NonParPresLastName", GetType(String))
        End If

        Dim nonParPresSiteParameter As ObjectParameter
        If nonParPresSite IsNot Nothing Then
            nonParPresSiteParameter = New ObjectParameter("NonParPresSite", nonParPresSite)
        Else
            nonParPresSiteParameter = New ObjectParameter("NonParPresSite", GetType(String))
        End If

        Dim contactFirstNameParameter As ObjectParameter
        If contactFirstName IsNot Nothing Then
            contactFirstNameParameter = New ObjectParameter("ContactFirstName", contactFirstName)
        Else
            contactFirstNameParameter = New ObjectParameter("ContactFirstName", GetType(String))
        End If

        Dim contactLastNameParameter As ObjectParameter
        If contactLastName IsNot Nothing Then
            contactLastNameParameter = New ObjectParameter("ContactLastName", contactLastName)
        Else
            contactLastNameParameter = New ObjectParameter("ContactLastName", GetType(String))
        End If

        Dim contactEmailParameter As ObjectParameter
        If contactEmail IsNot Nothing Then
            contactEmailParameter = New ObjectParameter("ContactEmail", contactEmail)
        Else
            contactEmailParameter = New ObjectParameter("ContactEmail", GetType(String))
        End If

        Dim contactPhoneParameter As ObjectParameter
        If contactPhone IsNot Nothing Then
            contactPhoneParameter = New ObjectParameter("ContactPhone", contactPhone)
        Else
            contactPhoneParameter = New ObjectParameter("ContactPhone", GetType(String))
        End If

        Dim contactFaxParameter As ObjectParameter
        If contactFax IsNot Nothing Then
            contactFaxParameter = New ObjectParameter("ContactFax", contactFax)
        Else
            contactFaxParameter = New ObjectParameter("ContactFax", GetType(String))
        End If

        Dim contactPhExtParameter As ObjectParameter
        If contactPhExt IsNot Nothing Then
            contactPhExtParameter = New ObjectParameter("ContactPhExt", contactPhExt)
        Else
            contactPhExtParameter = New ObjectParameter("ContactPhExt", GetType(String))
        End If

        Dim staffCreatorIdParameter As ObjectParameter
        ' Both staff identifiers are passed through as given; this method neither fills in a
        ' current user nor checks that the creator and modifier differ.
        If staffCreatorId.HasValue Then
            staffCreatorIdParameter = New ObjectParameter("StaffCreatorId", staffCreatorId)
        Else
            staffCreatorIdParameter = New ObjectParameter("StaffCreatorId", GetType(Integer))
        End If

        Dim staffModifiedIdParameter As ObjectParameter
        If staffModifiedId.HasValue Then
            staffModifiedIdParameter = New ObjectParameter("StaffModifiedId", staffModifiedId)
        Else
            staffModifiedIdParameter = New ObjectParameter("StaffModifiedId", GetType(Integer))
        End If

        ' Every built parameter is handed over, each matched by its name to the import's
        ' parameter. Adding or renaming a procedure parameter means changing this method, the
        ' MemHepCInfoAddUpdate variant and the model's import definition together.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Nullable(Of Integer))("s_MemHepCInfoAddUpdate", memHepCInfoIdParameter, memberIdParameter, serviceNeedIdParameter, providerSite_LinkIdParameter, genotypeIdParameter, diagnosticMethodIdParameter, prevTreatmentRespIdParameter, cirrhosisCPCIdParameter, fibrosisScoreIdParameter, nonParParameter, nonParPresFirstNameParameter, nonParPresLastNameParameter, nonParPresSiteParameter, contactFirstNameParameter, contactLastNameParameter, contactEmailParameter, contactPhoneParameter, contactFaxParameter, contactPhExtParameter, staffCreatorIdParameter, staffModifiedIdParameter)
    End Function

    ''' <summary>
    ''' Sends nine optional values to the s_MemHepCViralLoadAddUpdate import: integer keys and
    ''' readings, two dates and two staff identifiers. It returns the rows as nullable integers.
    ''' Each argument left as Nothing reaches the procedure as NULL of its own type.
    ''' </summary>
    Public Overridable Function s_MemHepCViralLoadAddUpdate(hepCViralLoadId As Nullable(Of Integer), memberId As Nullable(Of Integer), hepCViralLoad As Nullable(Of Integer), labTestEventId As Nullable(Of Integer), serviceNeedId As Nullable(Of Integer), testDate As Nullable(Of Date), testReceivedDate As Nullable(Of Date), staffCreatorId As Nullable(Of Integer), staffModifiedId As Nullable(Of Integer)) As ObjectResult(Of Nullable(Of Integer))
        Dim hepCViralLoadIdParameter As ObjectParameter
        If hepCViralLoadId.HasValue Then
            hepCViralLoadIdParameter = New ObjectParameter("HepCViralLoadId", hepCViralLoadId)
        Else
            hepCViralLoadIdParameter = New ObjectParameter("HepCViralLoadId", GetType(Integer))
        End If

        Dim memberIdParameter As ObjectParameter
        If memberId.HasValue Then
            memberIdParameter = New ObjectParameter("MemberId", memberId)
        Else
            memberIdParameter = New ObjectParameter("MemberId", GetType(Integer))
        End If

        Dim hepCViralLoadParameter As ObjectParameter
        ' The reading itself is an Integer. A caller holding a fractional or larger value must
        ' convert it before calling, since an out-of-range conversion would fail in the caller
        ' rather than here.
        If hepCViralLoad.HasValue Then
            hepCViralLoadParameter = New ObjectParameter("HepCViralLoad", hepCViralLoad)
        Else
            hepCViralLoadParameter = New ObjectParameter("HepCViralLoad", GetType(Integer))
        End If

        Dim labTestEventIdParameter As ObjectParameter
        If labTestEventId.HasValue Then
            labTestEventIdParameter = New ObjectParameter("LabTestEventId", labTestEventId)
        Else
            labTestEventIdParameter = New ObjectParameter("LabTestEventId", GetType(Integer))
        End If

        Dim serviceNeedIdParameter As ObjectParameter
        If serviceNeedId.HasValue Then
            serviceNeedIdParameter = New ObjectParameter("ServiceNeedId", serviceNeedId)
        Else
            serviceNeedIdParameter = New ObjectParameter("ServiceNeedId", GetType(Integer))
        End If

        Dim testDateParameter As ObjectParameter
        If testDate.HasValue Then
            ' The date keeps its full Date value, including any time part. A caller that means a
            ' calendar day only should pass a value whose time is midnight.
            testDateParameter = New ObjectParameter("TestDate", testDate)
        Else
            ' A missing test date becomes a typed null Date parameter, so the procedure sees NULL
            ' rather than the Date default.
            testDateParameter = New ObjectParameter("TestDate", GetType(Date))
        End If

        Dim testReceivedDateParameter As ObjectParameter
        If testReceivedDate.HasValue Then
            ' testReceivedDate is handled on its own; this method does not require it to be on or
            ' after testDate, so any ordering rule must be enforced by callers or the procedure.
            testReceivedDateParameter = New ObjectParameter("TestReceivedDate", testReceivedDate)
        Else
            testReceivedDateParameter = New ObjectParameter("TestReceivedDate", GetType(Date))
        End If

        Dim staffCreatorIdParameter As ObjectParameter
        If staffCreatorId.HasValue Then
            staffCreatorIdParameter = New ObjectParameter("StaffCreatorId", staffCreatorId)
        Else
            staffCreatorIdParameter = New ObjectParameter("StaffCreatorId", GetType(Integer))
        End If

        Dim staffModifiedIdParameter As ObjectParameter
        If staffModifiedId.HasValue Then
            staffModifiedIdParameter = New ObjectParameter("StaffModifiedId", staffModifiedId)
        Else
            staffModifiedIdParameter = New ObjectParameter("StaffModifiedId", GetType(Integer))
        End If

        ' The parameter list must line up by name with the s_MemHepCViralLoadAddUpdate import. A
        ' name typed differently here and in the model fails only at run time, when
        ' ExecuteFunction is called.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Nullable(Of Integer))("s_MemHepCViralLoadAddUpdate", hepCViralLoadIdParameter, memberIdParameter, hepCViralLoadParameter, labTestEventIdParameter, serviceNeedIdParameter, testDateParameter, testReceivedDateParameter, staffCreatorIdParameter, staffModifiedIdParameter)
    End Function

    ''' <summary>
    ''' Takes the same twenty-one arguments as s_MemHepCInfoAddUpdate with the same null rules,
    ''' including empty strings being sent as values, but calls the separate MemHepCInfoAddUpdate
    ''' import.
    ''' </summary>
    Public Overridable Function MemHepCInfoAddUpdate(memHepCInfoId As Nullable(Of Integer), memberId As Nullable(Of Integer), serviceNeedId As Nullable(Of Integer), providerSite_LinkId As Nullable(Of Integer), genotypeId As Nullable(Of Integer), diagnosticMethodId As Nullable(Of Integer), prevTreatmentRespId As Nullable(Of Integer), cirrhosisCPCId As Nullable(Of Integer), fibrosisScoreId As Nullable(Of Integer), nonPar As Nullable(Of Boolean), nonParPresFirstName As String, nonParPresLastName As String, nonParPresSite As String, contactFirstName As String, contactLastName As String, contactEmail As String, contactPhone As String, contactFax As String, contactPhExt As String, staffCreatorId As Nullable(Of Integer), staffModifiedId As Nullable(Of Integer)) As ObjectResult(Of Nullable(Of Integer))
        Dim memHepCInfoIdParameter As ObjectParameter
        If memHepCInfoId.HasValue Then
            memHepCInfoIdParameter = New ObjectParameter("MemHepCInfoId", memHepCInfoId)
        Else
            memHepCInfoIdParameter = New ObjectParameter("MemHepCInfoId", GetType(Integer))
        End If

        Dim memberIdParameter As ObjectParameter
        If memberId.HasValue Then
            memberIdParameter = New ObjectParameter("MemberId", memberId)
        Else
            memberIdParameter = New ObjectParameter("MemberId", GetType(Integer))
        End If

        Dim serviceNeedIdParameter As ObjectParameter
        If serviceNeedId.HasValue Then
            serviceNeedIdParameter = New ObjectParameter("ServiceNeedId", serviceNeedId)
        Else
            serviceNeedIdParameter = New ObjectParameter("ServiceNeedId", GetType(Integer))
        End If

        Dim providerSite_LinkIdParameter As ObjectParameter
        If providerSite_LinkId.HasValue Then
            providerSite_LinkIdParameter = New ObjectParameter("ProviderSite_LinkId", providerSite_LinkId)
        Else
            providerSite_LinkIdParameter = New ObjectParameter("ProviderSite_LinkId", GetType(Integer))
        End If

        Dim genotypeIdParameter As ObjectParameter
        If genotypeId.HasValue Then
            genotypeIdParameter = New ObjectParameter("GenotypeId", genotypeId)
        Else
            genotypeIdParameter = New ObjectParameter("GenotypeId", GetType(Integer))
        End If

        Dim diagnosticMethodIdParameter As ObjectParameter
        If diagnosticMethodId.HasValue Then
            diagnosticMethodIdParameter = New ObjectParameter("DiagnosticMethodId", diagnosticMethodId)
        Else
            diagnosticMethodIdParameter = New ObjectParameter("DiagnosticMethodId", GetType(Integer))
        End If

        Dim prevTreatmentRespIdParameter As ObjectParameter
        If prevTreatmentRespId.HasValue Then
            prevTreatmentRespIdParameter = New ObjectParameter("PrevTreatmentRespId", prevTreatmentRespId)
        Else
            prevTreatmentRespIdParameter = New ObjectParameter("PrevTreatmentRespId", GetType(Integer))
        End If

        Dim cirrhosisCPCIdParameter As ObjectParameter
        If cirrhosisCPCId.HasValue Then
            cirrhosisCPCIdParameter = New ObjectParameter("CirrhosisCPCId", cirrhosisCPCId)
        Else
            cirrhosisCPCIdParameter = New ObjectParameter("CirrhosisCPCId", GetType(Integer))
        End If

        Dim fibrosisScoreIdParameter As ObjectParameter
        If fibrosisScoreId.HasValue Then
            fibrosisScoreIdParameter = New ObjectParameter("FibrosisScoreId", fibrosisScoreId)
        Else
            fibrosisScoreIdParameter = New ObjectParameter("FibrosisScoreId", GetType(Integer))
        End If

        Dim nonParParameter As ObjectParameter
        ' As in the prefixed variant, False and Nothing reach the procedure differently: as a
        ' value and as a typed null.
        If nonPar.HasValue Then
            nonParParameter = New ObjectParameter("NonPar", nonPar)
        Else
            nonParParameter = New ObjectParameter("NonPar", GetType(Boolean))
        End If

        Dim nonParPresFirstNameParameter As ObjectParameter
        If nonParPresFirstName IsNot Nothing Then
            nonParPresFirstNameParameter = New ObjectParameter("NonParPresFirstName", nonParPresFirstName)
        Else
            nonParPresFirstNameParameter = New ObjectParameter("NonParPresFirstName", GetType(String))
        End If

        Dim nonParPresLastNameParameter As ObjectParameter
        If nonParPresLastName IsNot Nothing Then
            nonParPresLastNameParameter = New ObjectParameter("NonParPresLastName", nonParPresLastName)
        Else
            nonParPresLastNameParameter = New ObjectParameter("NonParPresLastName", GetType(String))
        End If

        Dim nonParPresSiteParameter As ObjectParameter
        If nonParPresSite IsNot Nothing Then
            nonParPresSiteParameter = New ObjectParameter("NonParPresSite", nonParPresSite)
        Else
            nonParPresSiteParameter = New ObjectParameter("NonParPresSite", GetType(String))
        End If

        Dim contactFirstNameParameter As ObjectParameter
        If contactFirstName IsNot Nothing Then
            contactFirstNameParameter = New ObjectParameter("ContactFirstName", contactFirstName)
        Else
            contactFirstNameParameter = New ObjectParameter("ContactFirstName", GetType(String))
        End If

        Dim contactLastNameParameter As ObjectParameter
        If contactLastName IsNot Nothing Then
            contactLastNameParameter = New ObjectParameter("ContactLastName", contactLastName)
        Else
            contactLastNameParameter = New ObjectParameter("ContactLastName", GetType(String))
        End If

        Dim contactEmailParameter As ObjectParameter
        If contactEmail IsNot Nothing Then
            contactEmailParameter = New ObjectParameter("ContactEmail", contactEmail)
        Else
            contactEmailParameter = New ObjectParameter("ContactEmail", GetType(String))
        End If

        Dim contactPhoneParameter As ObjectParameter
        If contactPhone IsNot Nothing Then
            contactPhoneParameter = New ObjectParameter("ContactPhone", contactPhone)
        Else
            contactPhoneParameter = New ObjectParameter("ContactPhone", GetType(String))
        End If

        Dim contactFaxParameter As ObjectParameter
        If contactFax IsNot Nothing Then
            contactFaxParameter = New ObjectParameter("ContactFax", contactFax)
        Else
            contactFaxParameter = New ObjectParameter("ContactFax", GetType(String))
        End If

        Dim contactPhExtParameter As ObjectParameter
        If contactPhExt IsNot Nothing Then
            contactPhExtParameter = New ObjectParameter("ContactPhExt", contactPhExt)
        Else
            contactPhExtParameter = New ObjectParameter("ContactPhExt", GetType(String))
        End If

        Dim staffCreatorIdParameter As ObjectParameter
        If staffCreatorId.HasValue Then
            staffCreatorIdParameter = New ObjectParameter("StaffCreatorId", staffCreatorId)
        Else
            staffCreatorIdParameter = New ObjectParameter("StaffCreatorId", GetType(Integer))
        End If

        Dim staffModifiedIdParameter As ObjectParameter
        If staffModifiedId.HasValue Then
            staffModifiedIdParameter = New ObjectParameter("StaffModifiedId", staffModifiedId)
        Else
            staffModifiedIdParameter = New ObjectParameter("StaffModifiedId", GetType(Integer))
        End If

        ' Only this import name differs from s_MemHepCInfoAddUpdate. A change to one method's
        ' parameters is not carried over to the other.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Nullable(Of Integer))("MemHepCInfoAddUpdate", memHepCInfoIdParameter, memberIdParameter, serviceNeedIdParameter, providerSite_LinkIdParameter, genotypeIdParameter, diagnosticMethodIdParameter, prevTreatmentRespIdParameter, cirrhosisCPCIdParameter, fibrosisScoreIdParameter, nonParParameter, nonParPresFirstNameParameter, nonParPresLastNameParameter, nonParPresSiteParameter, contactFirstNameParameter, contactLastNameParameter, contactEmailParameter, contactPhoneParameter, contactFaxParameter, contactPhExtParameter, staffCreatorIdParameter, staffModifiedIdParameter)
    End Function

    ''' <summary>
    ''' Counterpart of s_MemHepCViralLoadAddUpdate with identical arguments and conversions, routed
    ''' to the MemHepCViralLoadAddUpdate import.
    ''' </summary>
    Public Overridable Function MemHepCViralLoadAddUpdate(hepCViralLoadId As Nullable(Of Integer), memberId As Nullable(Of Integer), hepCViralLoad As Nullable(Of Integer), labTestEventId As Nullable(Of Integer), serviceNeedId As Nullable(Of Integer), testDate As Nullable(Of Date), testReceivedDate As Nullable(Of Date), staffCreatorId As Nullable(Of Integer), staffModifiedId As Nullable(Of Integer)) As ObjectResult(Of Nullable(Of Integer))
        Dim hepCViralLoadIdParameter As ObjectParameter
        If hepCViralLoadId.HasValue Then
            hepCViralLoadIdParameter = New ObjectParameter("HepCViralLoadId", hepCViralLoadId)
        Else
            hepCViralLoadIdParameter = New ObjectParameter("HepCViralLoadId", GetType(Integer))
        End If

        Dim memberIdParameter As ObjectParameter
        If memberId.HasValue Then
            memberIdParameter = New ObjectParameter("MemberId", memberId)
        Else
            memberIdParameter = New ObjectParameter("MemberId", GetType(Integer))
        End If

        Dim hepCViralLoadParameter As ObjectParameter
        If hepCViralLoad.HasValue Then
            hepCViralLoadParameter = New ObjectParameter("HepCViralLoad", hepCViralLoad)
        Else
            hepCViralLoadParameter = New ObjectParameter("HepCViralLoad", GetType(Integer))
        End If

        Dim labTestEventIdParameter As ObjectParameter
        If labTestEventId.HasValue Then
            labTestEventIdParameter = New ObjectParameter("LabTestEventId", labTestEventId)
        Else
            labTestEventIdParameter = New ObjectParameter("LabTestEventId", GetType(Integer))
        End If

        Dim serviceNeedIdParameter As ObjectParameter
        If serviceNeedId.HasValue Then
            serviceNeedIdParameter = New ObjectParameter("ServiceNeedId", serviceNeedId)
        Else
            serviceNeedIdParameter = New ObjectParameter("ServiceNeedId", GetType(Integer))
        End If

        Dim testDateParameter As ObjectParameter
        If testDate.HasValue Then
            testDateParameter = New ObjectParameter("TestDate", testDate)
        Else
            testDateParameter = New ObjectParameter("TestDate", GetType(Date))
        End If

        Dim testReceivedDateParameter As ObjectParameter
        If testReceivedDate.HasValue Then
            testReceivedDateParameter = New ObjectParameter("TestReceivedDate", testReceivedDate)
        Else
            testReceivedDateParameter = New ObjectParameter("TestReceivedDate", GetType(Date))
        End If

        Dim staffCreatorIdParameter As ObjectParameter
        If staffCreatorId.HasValue Then
            staffCreatorIdParameter = New ObjectParameter("StaffCreatorId", staffCreatorId)
        Else
            staffCreatorIdParameter = New ObjectParameter("StaffCreatorId", GetType(Integer))
        End If

        Dim staffModifiedIdParameter As ObjectParameter
        If staffModifiedId.HasValue Then
            staffModifiedIdParameter = New ObjectParameter("StaffModifiedId", staffModifiedId)
        Else
            staffModifiedIdParameter = New ObjectParameter("StaffModifiedId", GetType(Integer))
        End If

        ' The result is read the same way as in the prefixed variant: one pass over nullable
        ' integers, with a database NULL surfacing as an Integer without a value.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of Nullable(Of Integer))("MemHepCViralLoadAddUpdate", hepCViralLoadIdParameter, memberIdParameter, hepCViralLoadParameter, labTestEventIdParameter, serviceNeedIdParameter, testDateParameter, testReceivedDateParameter, staffCreatorIdParameter, staffModifiedIdParameter)
    End Function

    ''' <summary>
    ''' Runs the s_MemHepCChecklistActivity import for one optional service need and maps each row
    ''' onto s_MemHepCChecklistActivity_Result. A missing serviceNeedId is sent as NULL, and what
    ''' the procedure returns for NULL is decided there.
    ''' </summary>
    Public Overridable Function s_MemHepCChecklistActivity(serviceNeedId As Nullable(Of Integer)) As ObjectResult(Of s_MemHepCChecklistActivity_Result)
        Dim serviceNeedIdParameter As ObjectParameter
        If serviceNeedId.HasValue Then
            serviceNeedIdParameter = New ObjectParameter("ServiceNeedId", serviceNeedId)
        Else
            serviceNeedIdParameter = New ObjectParameter("ServiceNeedId", GetType(Integer))
        End If

        ' The rows are materialized as complex-type instances, not entities, so they are not
        ' tracked by the context. Changing them and calling SaveChanges writes nothing back.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of s_MemHepCChecklistActivity_Result)("s_MemHepCChecklistActivity", serviceNeedIdParameter)
    End Function

    ''' <summary>
    ''' Runs the s_MemberClinicalProfileOpenServiceNeed import for one optional member identifier
    ''' and returns rows of s_MemberClinicalProfileOpenServiceNeed_Result. As elsewhere, Nothing
    ''' becomes an integer NULL and is not rejected before the call.
    ''' </summary>
    Public Overridable Function s_MemberClinicalProfileOpenServiceNeed(memberId As Nullable(Of Integer)) As ObjectResult(Of s_MemberClinicalProfileOpenServiceNeed_Result)
        Dim memberIdParameter As ObjectParameter
        If memberId.HasValue Then
            memberIdParameter = New ObjectParameter("MemberId", memberId)
        Else
            memberIdParameter = New ObjectParameter("MemberId", GetType(Integer))
        End If

        ' The returned ObjectResult streams rows from the open command, so it should be fully read
        ' or disposed before the context is disposed.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of s_MemberClinicalProfileOpenServiceNeed_Result)("s_MemberClinicalProfileOpenServiceNeed", memberIdParameter)
    End Function

    ''' <summary>
    ''' Same shape as the open-service-need query: one optional member identifier, converted to an
    ''' integer NULL when absent. It runs the s_MemberClinicalProfilePSCM import and maps rows onto
    ''' s_MemberClinicalProfilePSCM_Result.
    ''' </summary>
    Public Overridable Function s_MemberClinicalProfilePSCM(memberId As Nullable(Of Integer)) As ObjectResult(Of s_MemberClinicalProfilePSCM_Result)
        Dim memberIdParameter As ObjectParameter
        If memberId.HasValue Then
            memberIdParameter = New ObjectParameter("MemberId", memberId)
        Else
            memberIdParameter = New ObjectParameter("MemberId", GetType(Integer))
        End If

        ' Like every wrapper in this class, the call goes through the ObjectContext underneath the
        ' DbContext. That context shares this instance's connection and lifetime.
        Return DirectCast(Me, IObjectContextAdapter).ObjectContext.ExecuteFunction(Of s_MemberClinicalProfilePSCM_Result)("s_MemberClinicalProfilePSCM", memberIdParameter)
    End Function

End Class
