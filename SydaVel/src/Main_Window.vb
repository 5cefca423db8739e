' A Windows Forms form class whose shown part declares only shared state and fixed values, with no
' methods. The fields hold two ADODB connections, file and print objects, grid-selection bounds,
' and dynamic arrays of key strings named after the tenant, user, zone, rate and schedule lists.
' The constants name database table and field text, tab and grid-column indexes, field-type codes,
' fixed 20-character keys, and length and range limits for user input.
Partial Friend Class Main_Window
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Private components As System.ComponentModel.IContainer
	''' <summary>
	''' Shared fields, so each holds one value for the whole class rather than one per open form.
	''' </summary>
	Private Shared m_vb6FormDefInstance As Main_Window
	Private Shared m_InitializingDefInstance As Boolean
#End Region

	Private Const DB_DEFAULT_PATH As String = "C:\IxvoLor\DB\IxvoLor.mdb"
	Private Const CAL_OBJECT As String = "CAL"
	Private Const TIM_OBJECT As String = "TIM"
	''' <summary>
	''' CAL_INDEX and TIM_INDEX pair by name with the CAL_OBJECT and TIM_OBJECT strings declared
	''' above.
	''' </summary>
	Private Const CAL_INDEX As Short = 0
	Private Const TIM_INDEX As Short = 1
	Private Const DB_DAILY As String = "Daily"
	Private Const DB_WEEKENDS As String = "Weekends"
	Private Const DB_WEEKDAYS As String = "Weekdays"
	Private Const DB_MONDAY As String = "Monday"
	Private Const DB_TUESDAY As String = "Tuesday"
	Private Const DB_WEDNESDAY As String = "Wednesday"
	Private Const DB_THURSDAY As String = "Thursday"
	Private Const DB_FRIDAY As String = "Friday"
	Private Const DB_SATURDAY As String = "Saturday"
	Private Const DB_SUNDAY As String = "Sunday"
	''' <summary>
	''' Named Boolean arguments, so a call reads FILL_GRID instead of a bare True.
	''' </summary>
	Private Const FILL_GRID As Boolean = True
	Private Const DO_NOT_FILL_GRID As Boolean = False
	Private Const TIME_REMAINING As String = "TimeRemaining"
	Private Const RESULT_LOW_WORD As String = "ResultLowWord"
	Private Const RESULT_HIGH_WORD As String = "ResultHighWord"
	Private Const INTERM_LOW_WORD As String = "IntermLOWord"
	Private Const INTERM_HIGH_WORD As String = "IntermHIWord"
	''' <summary>
	''' Declared without bounds, so these arrays are Nothing until a ReDim gives them a size.
	''' </summary>
	Private FindUsersByZone() As Users_Info
	Private FindUsersByName() As Users_Info
	Private Const VERBOSE_OUTPUT As Boolean = False
	Private ado_LS_Conn As ADODB.Connection
	Private ado_ASI_Conn As ADODB.Connection
	Private ReactToEvents As Boolean
	''' <summary>
	''' These values match the Scripting.FileSystemObject IOMode numbering: ForReading 1, ForWriting
	''' 2, ForAppending 8.
	''' </summary>
	Private Const FOR_READING As Short = 1
	Private Const FOR_WRITING As Short = 2
	Private Const FOR_APPENDING As Short = 8
	''' <summary>
	''' -1 is the usual index that list and combo controls report when nothing is selected.
	''' </summary>
	Private Const NONE_SELECTED As Integer = -1
	Private Const NO_ATTRIBUTE As String = "none"
	''' <summary>
	''' Nine tab indexes, 0 through 8, ending with EXIT_TAB.
	''' </summary>
	Private Const TENANT_TAB As Short = 0
	Private Const USER_TAB As Short = 1
	Private Const ZONE_TAB As Short = 2
	Private Const SCHEDULE_TAB As Short = 3
	Private Const RATE_TAB As Short = 4
	Private Const HOLIDAY_TAB As Short = 5
	Private Const ADVANCED_TAB As Short = 6
	Private Const DBMAINT_TAB As Short = 7
	Private Const EXIT_TAB As Short = 8
	''' <summary>
	''' These codes follow the DAO field-type numbering; 13 and 14 are left out, so the list jumps
	''' from dbMemo 12 to dbGUID 15.
	''' </summary>
	Private Const MYCONST_dbBoolean As Short = 1
	Private Const MYCONST_dbByte As Short = 2
	Private Const MYCONST_dbInteger As Short = 3
	Private Const MYCONST_dbLong As Short = 4
	Private Const MYCONST_dbCurrency As Short = 5
	Private Const MYCONST_dbSingle As Short = 6
	Private Const MYCONST_dbDouble As Short = 7
	Private Const MYCONST_dbDate As Short = 8
	Private Const MYCONST_dbBinary As Short = 9
	Private Const MYCONST_dbText As Short = 10
	Private Const MYCONST_dbLongBinary As Short = 11
	Private Const MYCONST_dbMemo As Short = 12
	Private Const MYCONST_dbGUID As Short = 15
	Private Const MYCONST_dbBigInt As Short = 16
	Private Const MYCONST_dbVarBinary As Short = 17
	Private Const MYCONST_dbChar As Short = 18
	Private Const MYCONST_dbNumeric As Short = 19
	Private Const MYCONST_dbDecimal As Short = 20
	Private Const MYCONST_dbFloat As Short = 21
	Private Const MYCONST_dbTime As Short = 22
	Private Const MYCONST_dbTimeStamp As Short = 23
	''' <summary>
	''' Each key is exactly 20 characters, equal to FPK_FIELD_SIZE further down.
	''' </summary>
	Private Const DEFAULT_SCHEDULE_PK As String = "02E2CD757C654AF4AD1E"
	Private Const DEFAULT_ADMIN_PK As String = "1477A1302CE8491E971F"
	Private Const NONAUTH_USER_PK As String = "140460A1995449189167"
	Private Const DOLLARSPERHOUR_RATE_PK As String = "18A8A3F0B6554E83B1C3"
	Private Const HVAC_CONTROLTYPE_PK As String = "17B2EFAF6F854211BDD5"
	Private Const LIGHTING_CONTROLTYPE_PK As String = "1782E837E18941AB8FBB"
	Private Const HVAC_AND_LIGHTING_CONTROLTYPE_PK As String = "17D6B31DA7814EBEBDAD"
	Private Const DEFAULT_TENANT_PK As String = "15AF76663AE34459A46F"
	Private Const PK_UNITEDSTATES As String = "058285073BD84D05BFFA"
	Private Const PK_CALIFORNIA As String = "053A4765EDDB4B9480CB"
	Private Const DEFAULT_RATE_PK As String = "11E77790B16E431ABF1A"
	Private Const COUNTRY_CANADA As Short = 0
	Private Const COUNTRY_USA As Short = 1
	Private Const FORCE_DELETE As Boolean = True
	Private Const ActiveDeletedVal As Short = 0
	Private Const CONN_OK As Short = 1
	Private Const NO_DEFAULT_VALUE As String = ""
	''' <summary>
	''' The Boolean reads as "is optional": REQUIRED_FIELD is False and OPTIONAL_FIELD is True.
	''' </summary>
	Private Const REQUIRED_FIELD As Boolean = False
	Private Const OPTIONAL_FIELD As Boolean = True
	''' <summary>
	''' The Boolean reads as "is a relation column": a relation column is True and a data column is
	''' False.
	''' </summary>
	Private Const RELATION_COL As Boolean = True
	Private Const DATA_COL As Boolean = False
	Private Const NO_SIZE_INFO As Short = 0
	Private Const DEFAULT_LENGTH As Short = 100
	Private Const DEFAULT_COUNTRY As String = "USA"
	Private Const TITLE_ROW As Short = 0
	Private Const DEFAULT_SCHEDULE_INDEX As Short = 1
	Private Const OCCUPIED As String = "Occupied"
	Private Const UNOCC As String = "Unoccupied"
	Private Const MIDNIGHT_AM As Short = 0
	Private Const WKDY_MONDAY As String = "Monday"
	Private Const WKDY_TUESDAY As String = "Tuesday"
	Private Const WKDY_WEDNESDAY As String = "Wednesday"
	Private Const WKDY_THURSDAY As String = "Thursday"
	Private Const WKDY_FRIDAY As String = "Friday"
	Private Const WKDY_SATURDAY As String = "Saturday"
	Private Const WKDY_SUNDAY As String = "Sunday"
	Private Const WKDY_HOLIDAY As String = "Holidays"
	''' <summary>
	''' 7 days times 24 hours gives 168.
	''' </summary>
	Private Const HOURS_PER_WEEK As Short = 168
	Private Const ADD_FPK_FIELD As Boolean = True
	Private Const DONT_ADD_FPK_FIELD As Boolean = False
	Private Const FPK_FIELD_SIZE As Short = 20
	''' <summary>
	''' An access code must be between 4 and 20 characters long.
	''' </summary>
	Private Const MIN_ACCESSCODE_LEN As Short = 4
	Private Const MAX_ACCESSCODE_LEN As Short = 20
	''' <summary>
	''' Each length limit fits its matching maximum value: 999999 has 6 digits, 55555 has 5 and 512
	''' has 3.
	''' </summary>
	Private Const MAX_ZONENUMBER_LEN As Short = 6
	Private Const MAX_DEVICEADDRESS_LEN As Short = 5
	Private Const MAX_TIMERINSTANCE_LEN As Short = 3
	''' <summary>
	''' 55555 is above the Short maximum of 32767, so this constant is Integer while
	''' MIN_DEVICEADDRESS stays Short.
	''' </summary>
	Private Const MAX_DEVICEADDRESS As Integer = 55555
	Private Const MIN_DEVICEADDRESS As Short = 1
	Private Const MAX_TIMERINSTANCE As Short = 512
	Private Const MAX_ZONENUMBER As Integer = 999999
	''' <summary>
	''' A Double of 1, so a zone without its own multiplier leaves a value unchanged when multiplied
	''' by it.
	''' </summary>
	Private Const DEFAULT_ZONE_MULTIPLIER As Double = 1
	Private TenantPKs() As String
	Private UserGridPKs() As String
	Private TenantZonePKs() As String
	''' <summary>
	''' Long in VB.NET is 64-bit, so any value up to MAX_ZONENUMBER (999999) fits.
	''' </summary>
	Private TenantZoneNumbers() As Long
	Private TenantGridPKs() As String
	Private TenantContactPKs() As String
	Private StatePKs() As String
	Private ZoneMultipliers() As Double
	Private ZoneGridPKs() As String
	Private RateGridPKs() As String
	Private RateComboPKs() As String
	Private RateComboUnits() As String
	Private RateUnitPKs() As String
	Private RateTypePKs() As String
	Private SchedulePKs() As String
	Private TenantSchedulePKs() As String
	Private TenantScheduleNames() As String
	Private gbShowingExistingUser As Boolean
	Private gbShowingExistingZone As Boolean
	''' <summary>
	''' Column indexes for the users grid, 0 through 6; the tenant, zone and rate sets below
	''' likewise count up from 0.
	''' </summary>
	Private Const USERS_NAME_COL As Short = 0
	Private Const USERS_TENANT_COL As Short = 1
	Private Const USERS_LOGIN_COL As Short = 2
	Private Const USERS_ACCESSCODE_COL As Short = 3
	Private Const USERS_ZONES_COL As Short = 4
	Private Const USERS_PHONE_NUMBER_COL As Short = 5
	Private Const USERS_ADMIN_COL As Short = 6
	Private Const TENANTS_NAME_COL As Short = 0
	Private Const TENANTS_ADDRESSLINE1_COL As Short = 1
	Private Const TENANTS_ADDRESSLINE2_COL As Short = 2
	Private Const TENANTS_ADDRESSLINE3_COL As Short = 3
	Private Const TENANTS_ZONES_COL As Short = 4
	Private Const TENANTS_SCHEDULE_COL As Short = 5
	Private Const TENANTS_CONTACT_COL As Short = 6
	Private Const ZONES_NUMBER_COL As Short = 0
	Private Const ZONES_NAME_COL As Short = 1
	Private Const ZONES_OPCTAGNAME_COL As Short = 2
	Private Const ZONES_DEVICEADDRESS_COL As Short = 3
	Private Const ZONES_INSTANCENUMBER_COL As Short = 4
	Private Const ZONES_OBJECTTYPE_COL As Short = 5
	Private Const ZONES_ATTRIBUTE_COL As Short = 6
	Private Const ZONES_BILLRATE_COL As Short = 7
	Private Const ZONES_BILLUNITS_COL As Short = 8
	Private Const ZONES_TENANT_COL As Short = 9
	''' <summary>
	''' ZONES_IPADDRESS_COL (12) has no member in ZoneGridColumns, which stops at
	''' ZONES_BACNETDEVICE_COL (11).
	''' </summary>
	Private Const ZONES_ISBACNET_COL As Short = 10
	Private Const ZONES_BACNETDEVICE_COL As Short = 11
	Private Const ZONES_IPADDRESS_COL As Short = 12
	Private Const RATES_NAME_COL As Short = 0
	Private Const RATES_RATE_COL As Short = 1
	Private Const RATES_UNITS_COL As Short = 2
	Private Const RATES_TYPE_COL As Short = 3
	''' <summary>
	''' This enum has only one member, the rate-name column 0; the other rate columns are used only
	''' as constants.
	''' </summary>
	Private Enum RateGridColumns
		RateNameColumn = RATES_NAME_COL
	End Enum
	Private Enum ZoneGridColumns
		ZoneColumn = ZONES_NUMBER_COL
		ZoneNameColumn = ZONES_NAME_COL
		OPCColumn = ZONES_OPCTAGNAME_COL
		DeviceColumn = ZONES_DEVICEADDRESS_COL
		InstanceNumberColumn = ZONES_INSTANCENUMBER_COL
		TypeColumn = ZONES_OBJECTTYPE_COL
		AttributeColumn = ZONES_ATTRIBUTE_COL
		RateColumn = ZONES_BILLRATE_COL
		UnitsColumn = ZONES_BILLUNITS_COL
		TenantColumn = ZONES_TENANT_COL
		BACnetFlagColumn = ZONES_ISBACNET_COL
		BACnetDeviceColumn = ZONES_BACNETDEVICE_COL
	End Enum
	''' <summary>
	''' These defaults are held as text, not numbers: 10 hours 0 minutes for the maximum and 0 hours
	''' 30 minutes for the minimum.
	''' </summary>
	Private Const DEFAULT_SESSION_TIMEOUT As String = "5"
	Private Const DEFAULT_MAX_HOURS As String = "10"
	Private Const DEFAULT_MAX_MINUTES As String = "0"
	Private Const DEFAULT_MIN_HOURS As String = "0"
	Private Const DEFAULT_MIN_MINUTES As String = "30"
	Private gdDateClicked As Date
	''' <summary>
	''' fso and LogFile are COM Scripting objects, while txtStream is a .NET StreamWriter, so file
	''' handling here mixes the two libraries.
	''' </summary>
	Private fso As Scripting.FileSystemObject
	Private txtStream As System.IO.StreamWriter
	Private LogFile As Scripting.File
	Private ASI_DB_File As String
	''' <summary>
	''' By name, CalendarMode takes ADD_HOLIDAY (1) or DEL_HOLIDAY (2).
	''' </summary>
	Private CalendarMode As Short
	Private Const ADD_HOLIDAY As Short = 1
	Private Const DEL_HOLIDAY As Short = 2
	''' <summary>
	''' The selection corners are stored as Short, so rows and columns above 32767 cannot be held.
	''' </summary>
	Private Grid_Selection_StartCol As Short
	Private Grid_Selection_StartRow As Short
	Private Grid_Selection_StopRow As Short
	Private Grid_Selection_StopCol As Short
	''' <summary>
	''' Both markers are two characters wide, "$$" and two spaces, so a column keeps the same width
	''' whichever one is shown.
	''' </summary>
	Private Const BILLABLE_SYMBOL As String = "$$"
	Private Const NON_BILLABLE_SYMBOL As String = "  "
	Private Const SKIP_COLLECTION_FILL As Boolean = False
	Private Const FILL_COLLECTION As Boolean = True
	''' <summary>
	''' Unlike the upper-case names around it, RATE_MASK is a variable, not a Const, so its value
	''' can change at run time.
	''' </summary>
	Private RATE_MASK As String
	Private fileToPrint As System.IO.StreamReader
	Private PrintTemplate As System.IO.FileInfo
	Private printFont As System.Drawing.Font
	Private ManagementAddressPK As String
	''' <summary>
	''' A single space character, kept apart from NO_DEFAULT_VALUE as its own marker.
	''' </summary>
	Private Const UNINIT_FLAG As String = " "
End Class
