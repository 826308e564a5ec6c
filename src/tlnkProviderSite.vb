' Holds one provider-to-site record as plain auto-implemented properties with no logic of its own,
' so values go in and come out only through each property's getter and setter. Most value-type
' columns are Nullable, so an unset field reads as Nothing rather than 0, False or a default date.
' No state is shared between properties and no call order is required.
Partial Public Class tlnkProviderSite
    ''' <summary>
    ''' ProviderSite_LinkID is the only non-nullable value-type property here, so it reads 0 until
    ''' assigned; v_HepCClinicalMonitoring has a Nullable(Of Integer) property with the same name.
    ''' </summary>
    Public Property ProviderSite_LinkID As Integer
    ''' <summary>
    ''' Reading .Value on an empty Nullable throws InvalidOperationException, so callers should
    ''' check HasValue first or use GetValueOrDefault here and on every other nullable field.
    ''' </summary>
    Public Property PSL_ProviderID As Nullable(Of Integer)
    Public Property PSL_SiteID As Nullable(Of Integer)
    ''' <summary>
    ''' Byte-typed fields such as this one only hold 0 to 255, and converting a larger Integer into
    ''' one throws OverflowException.
    ''' </summary>
    Public Property PSL_TypeID As Nullable(Of Byte)
    Public Property PSL_Contract As Nullable(Of Integer)
    Public Property Psl_ContactName As String
    Public Property PSL_PegasysNetworkID As String
    Public Property PSL_AcceptsPediatrics As Nullable(Of Boolean)
    Public Property PSL_Rm_SuiteNum As String
    Public Property PSL_FaxNumber As String
    Public Property PSL_OfficeHours As String
    ''' <summary>
    ''' This date is set independently of PSL_OfficeHours; nothing here updates it when the hours
    ''' text changes, and the same holds for PSL_PhoneChangeDate.
    ''' </summary>
    Public Property PSL_OfficeHoursChangeDate As Nullable(Of Date)
    Public Property PSL_CoveringOnly As Nullable(Of Boolean)
    Public Property PSL_WheelchairAccessible As Nullable(Of Boolean)
    Public Property PSL_ProvSiteDetails As String
    Public Property PSL_CreateDate As Nullable(Of Date)
    Public Property PSL_PrimaryDesignation As Nullable(Of Integer)
    Public Property PSL_PrimarySpecialty As String
    Public Property PSL_SecondarySpecialty As String
    Public Property PSL_ThirdSpecialty As String
    Public Property PSL_SiteName As String
    Public Property PSL_StreetAddress As String
    Public Property PSL_SiteContact As String
    Public Property PSL_AreaCode As String
    Public Property PSL_PhoneNumber As String
    Public Property PSL_PhoneExt As String
    Public Property PSL_PhoneChangeDate As Nullable(Of Date)
    Public Property PSL_Email As String
    Public Property PSL_Phone_Alt As String
    Public Property PSL_Phone_AltExt As String
    Public Property PSL_Phone_Cell As String
    Public Property PSL_FaxNum_Alt As String
    Public Property PSL_Town As String
    Public Property PSL_State As String
    Public Property PSL_Borough_County_Code As String
    Public Property PSL_Zip_Code As String
    Public Property PSL_Zip_4 As String
    ''' <summary>
    ''' PSL_Office_Hours is a separate property from PSL_OfficeHours, so writing one leaves the
    ''' other unchanged.
    ''' </summary>
    Public Property PSL_Office_Hours As String
    Public Property PSL_Commercial As Nullable(Of Boolean)
    Public Property PSL_Medicaid As Nullable(Of Boolean)
    Public Property PSL_Medicare As Nullable(Of Boolean)
    Public Property PSL_CHP As Nullable(Of Boolean)
    Public Property PSL_FHP As Nullable(Of Boolean)
    Public Property PSL_CommercialPanelStatus As Nullable(Of Byte)
    Public Property PSL_MedicaidPanelStatus As Nullable(Of Byte)
    Public Property PSL_MedicaidPanelExistOnly As Nullable(Of Boolean)
    Public Property PSL_MedicarePanelStatus As Nullable(Of Byte)
    Public Property PSL_CHPPanelStatus As Nullable(Of Byte)
    Public Property PSL_CommercialPanelSize As Nullable(Of Integer)
    Public Property PSL_MedicaidPanelSize As Nullable(Of Integer)
    Public Property PSL_MedicarePanelSize As Nullable(Of Integer)
    Public Property PSL_CHPPanelSize As Nullable(Of Integer)
    ''' <summary>
    ''' PSL_PanelAgeMin and PSL_PanelAgeMax are independent Bytes; nothing here enforces that Min is
    ''' less than or equal to Max.
    ''' </summary>
    Public Property PSL_PanelAgeMin As Nullable(Of Byte)
    Public Property PSL_PanelAgeMax As Nullable(Of Byte)
    Public Property PSL_ProviderFacOp As String
    Public Property PSL_ProviderPFI As String
    ''' <summary>
    ''' PSL_TotalHours is stored as text, so any arithmetic on it needs parsing, which can fail on
    ''' non-numeric input.
    ''' </summary>
    Public Property PSL_TotalHours As String
    Public Property PSL_Evening As Nullable(Of Integer)
    Public Property PSL_AfterHrsAnswerServ As Nullable(Of Boolean)
    Public Property PSL_BillingAgencyCode As String
    Public Property PSL_BillingSiteCode As String
    Public Property PSL_CalmeViaCoordID As Nullable(Of Integer)
    Public Property PSL_PrimaryCaseManagerID As Nullable(Of Integer)
    Public Property PSL_Directory As Nullable(Of Boolean)
    Public Property PSL_HPN As Nullable(Of Boolean)
    Public Property PSL_ClaimsFile As Nullable(Of Boolean)
    Public Property PSL_PCSiteContact As Nullable(Of Boolean)
    Public Property PSL_PCSiteContactTypeID As Nullable(Of Byte)
    Public Property PSL_PCSiteContactTypeID_2nd As Nullable(Of Byte)
    Public Property PSL_PCSiteContactTypeID_3rd As Nullable(Of Byte)
    Public Property PSl_FIDA As Nullable(Of Boolean)
    Public Property PSL_VBAProvider As Nullable(Of Boolean)
    Public Property PSL_ActiveDate As Nullable(Of Date)
    ''' <summary>
    ''' MLTCAcceptanceStatus is a Short, unlike the Byte status fields above, and has no PSL_
    ''' prefix.
    ''' </summary>
    Public Property MLTCAcceptanceStatus As Nullable(Of Short)
    ''' <summary>
    ''' UserModifiedBy and ModifyDate are not filled in automatically, so any code that changes a
    ''' record must set them itself.
    ''' </summary>
    Public Property UserModifiedBy As String
    Public Property ModifyDate As Nullable(Of Date)

End Class
