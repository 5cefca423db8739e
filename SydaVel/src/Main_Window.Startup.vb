Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB
Partial Friend Class Main_Window
	Inherits System.Windows.Forms.Form
	Dim m_IsInitializing As Boolean = True
	Dim VersionNumber As String = "" 'the actual version of the software from the license
	'----------------------------------------------------------------------------
	'FUNCTION: Main()
	'
	'PURPOSE: This is the entry method for the application.
	'
	' ASSUMES: Nothing
	'
	'  EFFECT: Starts the application.
	'
	'----------------------------------------------------------------------------
    <STAThread()> Public Shared Sub Main()
        ' Run uses the form's default instance, and the application ends when that form closes.
        System.Windows.Forms.Application.Run(My.Forms.Main_Window)
	End Sub
	Private SkipClickEvent As Boolean = False
    Private Licenser As New GetLicenseKey.IxvoLor_Licensing
	Private Access_PhoneNumber As String = "" 'what phone number will be connected when trying to test the phone system.
	Private WebURL As String = "http://" 'value keeps track of URL set in toolbox
    ''' <summary>
    ''' This is a cursor type, not a lock type; a recordset opened with it can only be read forward,
    ''' once.
    ''' </summary>
    Private READ_ONLY As ADODB.CursorTypeEnum = ADODB.CursorTypeEnum.adOpenForwardOnly
    Private activeConn As New ADODB.Connection
    Private includeDummyData_inNewDB As Boolean = False
	''' <summary>
	''' VB array bounds are inclusive upper bounds, so (8, 24) gives 9 rows by 25 columns, indices 0
	''' to 8 and 0 to 24.
	''' </summary>
	Private ScheduleGridCells(8, 24) As String
	''' <summary>
	''' Holds 9 entries, indices 0 to 8, matching the first dimension of ScheduleGridCells.
	''' </summary>
	Private DaysOfWeek(8) As String
	''' <summary>
	''' Holds 25 entries, indices 0 to 24, matching the second dimension of ScheduleGridCells.
	''' </summary>
	Private HoursOfDay(24) As String
	Private FieldTypes As New Collection 'holds the field names and types of the selected recordset
    Private LS_Tables As New Microsoft.VisualBasic.Collection
	'A zone object that will hold all the active zones of a tenant
	Dim cTenantZones As New Collection
	Private WelcomeIntroText As String = "" ' text to be read by IVR application
	Private ManagementEmail As String = UNINIT_FLAG
	Private ManagementPhone As String = UNINIT_FLAG
	Private WebsiteURL As String = UNINIT_FLAG
	Private LocalURL As String = UNINIT_FLAG
	Private bUsingPhoneInterface As Boolean = False
	Private bUsingWebInterface As Boolean = False
	Private ShownUserPassword As String = "" 'the password ShowUser read for the selected user
    Private DESModule As New GetLicenseKey.IxvoLor_Licensing

#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		If m_vb6FormDefInstance Is Nothing Then
			' While the default instance is being built on request, this object becomes that
			' default instance, so a second one is not created.
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				' EntryPoint is Nothing when no entry assembly is running (for example in the
				' designer), so reading DeclaringType can throw; the empty Catch only means this
				' instance is not made the default.
				Try 
					'For the start-up form, the first instance created is the default instance.
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		'This call is required by the Windows Form Designer.
		DefInstance.IsInitializing = True
		InitializeComponent()
		' IsInitializing is True only while InitializeComponent runs; if InitializeComponent
		' throws, the flag is left True.
		DefInstance.IsInitializing = False
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Disposing is False on the finalizer path, where managed components must not be touched.
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' The base Form always gets its Dispose call, whichever path is taken.
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Public WithEvents cmdAddHoliday As System.Windows.Forms.Button
	Public WithEvents txtHolidayDescription As System.Windows.Forms.TextBox
	Public WithEvents mvCalendar As AxMSComCtl2.AxMonthView
	Public WithEvents lblCalendar As System.Windows.Forms.Label
	Public WithEvents lblHolidayDescription As System.Windows.Forms.Label
	Public WithEvents frameAddHoliday As System.Windows.Forms.GroupBox
	Public WithEvents cmdDeleteHoliday As System.Windows.Forms.Button
	Public WithEvents listHolidays As System.Windows.Forms.ListBox
	Public WithEvents lblDeleteHelp As System.Windows.Forms.Label
	Public WithEvents lblCurrentHolidays As System.Windows.Forms.Label
	Public WithEvents frameDeleteHoliday As System.Windows.Forms.GroupBox
	Public WithEvents cmdSaveSchedule As System.Windows.Forms.Button
	Public WithEvents cmdReadScheduleFromDB As System.Windows.Forms.Button
	Public WithEvents cmdSetNonBillableHours As System.Windows.Forms.Button
	Public WithEvents cmdSetHoursBillable As System.Windows.Forms.Button
	Public WithEvents comboSchedules As System.Windows.Forms.ComboBox
	Public WithEvents gridSchedule As AxMSFlexGridLib.AxMSFlexGrid
	Public WithEvents lblSchedule As System.Windows.Forms.Label
	Public WithEvents gridUsers As AxMSFlexGridLib.AxMSFlexGrid
	Public WithEvents cmdClearUserInputs As System.Windows.Forms.Button
	Public WithEvents cmdUpdateUser As System.Windows.Forms.Button
	Public WithEvents listTenantZones As System.Windows.Forms.CheckedListBox
	Public WithEvents txtLastName As System.Windows.Forms.TextBox
	Public WithEvents comboUserTenant As System.Windows.Forms.ComboBox
	Public WithEvents txtFirstName As System.Windows.Forms.TextBox
	Public WithEvents cmdAddUser As System.Windows.Forms.Button
	Public WithEvents mskinpAccessCode As AxMSMask.AxMaskEdBox
	Public WithEvents lblZones As System.Windows.Forms.Label
	Public WithEvents lblAccessCodeHelp As System.Windows.Forms.Label
	Public WithEvents lblAccessCode As System.Windows.Forms.Label
	Public WithEvents lblUserCompany As System.Windows.Forms.Label
	Public WithEvents lblUserLastName As System.Windows.Forms.Label
	Public WithEvents lblUserFirstName As System.Windows.Forms.Label
	Public WithEvents frameAddUser As System.Windows.Forms.GroupBox
	Public WithEvents gridTenants As AxMSFlexGridLib.AxMSFlexGrid
	Public WithEvents cmdClearTenantInputs As System.Windows.Forms.Button
	Public WithEvents frameZones As System.Windows.Forms.Panel
	Public WithEvents cmdDeleteTenant As System.Windows.Forms.Button
	Public WithEvents cmdUpdateTenant As System.Windows.Forms.Button
	Public WithEvents cmdAddTenant As System.Windows.Forms.Button
	Public WithEvents comboTenantContact As System.Windows.Forms.ComboBox
	Public WithEvents txtZipCode As System.Windows.Forms.TextBox
	Public WithEvents comboState As System.Windows.Forms.ComboBox
	Public WithEvents txtCity As System.Windows.Forms.TextBox
	Public WithEvents txtTenantName As System.Windows.Forms.TextBox
	Public WithEvents lblCountry As System.Windows.Forms.Label
	Public WithEvents frameEditTenant As System.Windows.Forms.GroupBox
	Public WithEvents gridRates As AxMSFlexGridLib.AxMSFlexGrid
	Public WithEvents gridZones As AxMSFlexGridLib.AxMSFlexGrid
	Public WithEvents tabsMain As System.Windows.Forms.TabControl
	Public WithEvents txtStreet3 As System.Windows.Forms.TextBox
	Public WithEvents txtStreet2 As System.Windows.Forms.TextBox
	Public WithEvents txtStreet1 As System.Windows.Forms.TextBox
	Public WithEvents mskinpZoneMultiplier2 As AxMSMask.AxMaskEdBox
#End Region 
End Class
