' Defines four data-holder classes whose read-write properties each wrap a private backing field,
' with no validation, logic or shared state between them. Values pass through unchanged, so what a
' setter receives is exactly what its getter later returns. Members declared Nullable can hold
' Nothing, while plain Integer members fall back to 0 when never set, so callers must tell a real
' zero from an unset value themselves.
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure


''' <summary>
''' Holds one service need for a member: when it opened, who it was referred to and its status. Both
''' dates are nullable, so either may be Nothing, while MemberID is a plain Integer and reads 0 if
''' never assigned.
''' </summary>
Public Class s_MemberClinicalProfileOpenServiceNeed_Result

    Public Property MemberID() As Integer
        Get
            Return m_MemberID
        End Get
        Set
            m_MemberID = value
        End Set
    End Property
    Private m_MemberID As Integer

    Public Property OpenedDate() As Nullable(Of Date)
        Get
            Return m_OpenedDate
        End Get
        Set
            m_OpenedDate = value
        End Set
    End Property
    Private m_OpenedDate As Nullable(Of Date)

    Public Property ServiceNeed() As String
        Get
            Return m_ServiceNeed
        End Get
        Set
            m_ServiceNeed = value
        End Set
    End Property
    Private m_ServiceNeed As String

    Public Property NeedReferredToName() As String
        Get
            Return m_NeedReferredToName
        End Get
        Set
            m_NeedReferredToName = value
        End Set
    End Property
    Private m_NeedReferredToName As String

    Public Property StatusDate() As Nullable(Of Date)
        Get
            Return m_StatusDate
        End Get
        Set
            m_StatusDate = value
        End Set
    End Property
    Private m_StatusDate As Nullable(Of Date)

    Public Property NeedStatusName() As String
        Get
            Return m_NeedStatusName
        End Get
        Set
            m_NeedStatusName = value
        End Set
    End Property
    Private m_NeedStatusName As String

End Class

''' <summary>
''' Unlike the service-need class, MemberID here is Nullable(Of Integer), so comparing it with an
''' Integer MemberID yields Nothing rather than True or False when it is unset.
''' </summary>
Public Class s_MemberClinicalProfilePSCM_Result

    Public Property MemberID() As Nullable(Of Integer)
        Get
            Return m_MemberID
        End Get
        Set
            m_MemberID = value
        End Set
    End Property
    Private m_MemberID As Nullable(Of Integer)

    Public Property CMType() As String
        Get
            Return m_CMType
        End Get
        Set
            m_CMType = value
        End Set
    End Property
    Private m_CMType As String

    Public Property StartDate() As Nullable(Of Date)
        Get
            Return m_StartDate
        End Get
        Set
            m_StartDate = value
        End Set
    End Property
    Private m_StartDate As Nullable(Of Date)

    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set
            m_Name = value
        End Set
    End Property
    Private m_Name As String

    Public Property SiteName() As String
        Get
            Return m_SiteName
        End Get
        Set
            m_SiteName = value
        End Set
    End Property
    Private m_SiteName As String

End Class

Public Class s_MemHepCChecklistActivity_Result

    Public Property ServiceNeedID() As Integer
        Get
            Return m_ServiceNeedID
        End Get
        Set
            m_ServiceNeedID = value
        End Set
    End Property
    Private m_ServiceNeedID As Integer

    ''' <summary>
    ''' Nullable(Of Short), so the value can be Nothing and any code above 32767 cannot be stored.
    ''' </summary>
    Public Property FollowUpActivityCode() As Nullable(Of Short)
        Get
            Return m_FollowUpActivityCode
        End Get
        Set
            m_FollowUpActivityCode = value
        End Set
    End Property
    Private m_FollowUpActivityCode As Nullable(Of Short)

    Public Property NeedFollowUpActivityName() As String
        Get
            Return m_NeedFollowUpActivityName
        End Get
        Set
            m_NeedFollowUpActivityName = value
        End Set
    End Property
    Private m_NeedFollowUpActivityName As String

    ''' <summary>
    ''' A String rather than a Date, so any dates it holds stay as text, and callers must parse them
    ''' before sorting or comparing.
    ''' </summary>
    Public Property FlwupActCodeDates() As String
        Get
            Return m_FlwupActCodeDates
        End Get
        Set
            m_FlwupActCodeDates = value
        End Set
    End Property
    Private m_FlwupActCodeDates As String

End Class

''' <summary>
''' One row per provider site: the value and the text of the provider drop-down.
''' </summary>
Public Class s_GetDDLProviders_Result

    ''' <summary>
    ''' Plain Integer, so an instance whose link ID was never set reports 0.
    ''' </summary>
    Public Property ProviderSite_LinkID() As Integer
        Get
            Return m_ProviderSite_LinkID
        End Get
        Set
            m_ProviderSite_LinkID = value
        End Set
    End Property
    Private m_ProviderSite_LinkID As Integer

    Public Property SiteNameAddress() As String
        Get
            Return m_SiteNameAddress
        End Get
        Set
            m_SiteNameAddress = value
        End Set
    End Property
    Private m_SiteNameAddress As String

End Class
