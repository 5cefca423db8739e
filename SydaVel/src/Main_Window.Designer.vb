Partial Friend Class Main_Window
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("123")
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("1133")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main_Window))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.comboAttribute = New System.Windows.Forms.ComboBox()
        Me.chkboxAdministrator = New System.Windows.Forms.CheckBox()
        Me.lblCountry = New System.Windows.Forms.Label()
        Me.comboTenantSchedule = New System.Windows.Forms.ComboBox()
        Me.comboTenantContact = New System.Windows.Forms.ComboBox()
        Me.txtZipCode = New System.Windows.Forms.TextBox()
        Me.comboState = New System.Windows.Forms.ComboBox()
        Me.txtCity = New System.Windows.Forms.TextBox()
        Me.txtStreet3 = New System.Windows.Forms.TextBox()
        Me.txtStreet2 = New System.Windows.Forms.TextBox()
        Me.txtStreet1 = New System.Windows.Forms.TextBox()
        Me.txtTenantName = New System.Windows.Forms.TextBox()
        Me.lvZones = New System.Windows.Forms.ListView()
        Me.Zone = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.comboObjectType = New System.Windows.Forms.ComboBox()
        Me.txtOPCTagName = New System.Windows.Forms.TextBox()
        Me.comboRate = New System.Windows.Forms.ComboBox()
        Me.txtZoneName = New System.Windows.Forms.TextBox()
        Me.txtRateCents = New System.Windows.Forms.TextBox()
        Me.txtRateDollars = New System.Windows.Forms.TextBox()
        Me.txtRateName = New System.Windows.Forms.TextBox()
        Me.comboRateUnits = New System.Windows.Forms.ComboBox()
        Me.comboRateType = New System.Windows.Forms.ComboBox()
        Me.chkIncludeRates = New System.Windows.Forms.CheckBox()
        Me.chkIncludeIntro = New System.Windows.Forms.CheckBox()
        Me.txtIPAddress = New System.Windows.Forms.TextBox()
        Me.chkSuperUser = New System.Windows.Forms.CheckBox()
        Me.isBACnet = New System.Windows.Forms.CheckBox()
        Me.BACDevType = New System.Windows.Forms.ComboBox()
        Me.mskinpOPCDeviceAddress = New AxMSMask.AxMaskEdBox()
        Me.mskInstanceNumber = New AxMSMask.AxMaskEdBox()
        Me.mskinpZoneNumber = New AxMSMask.AxMaskEdBox()
        Me.tabsMain = New System.Windows.Forms.TabControl()
        Me.tabTenants = New System.Windows.Forms.TabPage()
        Me.gridTenants = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.frameEditTenant = New System.Windows.Forms.GroupBox()
        Me.cmdClearTenantInputs = New System.Windows.Forms.Button()
        Me.cmdDeleteTenant = New System.Windows.Forms.Button()
        Me.cmdUpdateTenant = New System.Windows.Forms.Button()
        Me.cmdAddTenant = New System.Windows.Forms.Button()
        Me.frameZones = New System.Windows.Forms.Panel()
        Me.mskinpZoneMultiplier2 = New AxMSMask.AxMaskEdBox()
        Me.mskinpZoneMultiplier3 = New AxMSMask.AxMaskEdBox()
        Me.mskinpZoneMultiplier1 = New AxMSMask.AxMaskEdBox()
        Me.tabUsers = New System.Windows.Forms.TabPage()
        Me.frameUserBottomFrame = New System.Windows.Forms.GroupBox()
        Me.txtSearchUser = New System.Windows.Forms.TextBox()
        Me.cmdNextUser = New System.Windows.Forms.Button()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnPrintAll = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmdNextUserByZone = New System.Windows.Forms.Button()
        Me.cmdFindUserByZone = New System.Windows.Forms.Button()
        Me.mskinpFindByZone = New AxMSMask.AxMaskEdBox()
        Me.cmdFindUser = New System.Windows.Forms.Button()
        Me.frameAddUser = New System.Windows.Forms.GroupBox()
        Me.txtPhoneNumber = New System.Windows.Forms.MaskedTextBox()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.cmdDeleteUser = New System.Windows.Forms.Button()
        Me.cmdPrintUserCard = New System.Windows.Forms.Button()
        Me.txtLogin = New System.Windows.Forms.TextBox()
        Me.lblLogin = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmdClearUserInputs = New System.Windows.Forms.Button()
        Me.cmdUpdateUser = New System.Windows.Forms.Button()
        Me.listTenantZones = New System.Windows.Forms.CheckedListBox()
        Me.txtLastName = New System.Windows.Forms.TextBox()
        Me.comboUserTenant = New System.Windows.Forms.ComboBox()
        Me.txtFirstName = New System.Windows.Forms.TextBox()
        Me.cmdAddUser = New System.Windows.Forms.Button()
        Me.mskinpAccessCode = New AxMSMask.AxMaskEdBox()
        Me.lblZones = New System.Windows.Forms.Label()
        Me.lblAccessCodeHelp = New System.Windows.Forms.Label()
        Me.lblAccessCode = New System.Windows.Forms.Label()
        Me.lblUserCompany = New System.Windows.Forms.Label()
        Me.lblUserLastName = New System.Windows.Forms.Label()
        Me.lblUserFirstName = New System.Windows.Forms.Label()
        Me.gridUsers = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.tabZones = New System.Windows.Forms.TabPage()
        Me.frameZoneButtons = New System.Windows.Forms.GroupBox()
        Me.btnVerifyTag = New System.Windows.Forms.Button()
        Me.cmdDeleteZone = New System.Windows.Forms.Button()
        Me.cmdClearZoneInputs = New System.Windows.Forms.Button()
        Me.cmdUpdateZone = New System.Windows.Forms.Button()
        Me.cmdAddZone = New System.Windows.Forms.Button()
        Me.lblBillingRate = New System.Windows.Forms.Label()
        Me.lblZoneTenantName = New System.Windows.Forms.Label()
        Me.gridZones = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.tabSchedules = New System.Windows.Forms.TabPage()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.frameAddSchedule = New System.Windows.Forms.GroupBox()
        Me.cmdSaveScheduleName = New System.Windows.Forms.Button()
        Me.cmdEditScheduleName = New System.Windows.Forms.Button()
        Me.txtEditScheduleName = New System.Windows.Forms.TextBox()
        Me.lblNewSchedule = New System.Windows.Forms.Label()
        Me.txtNewScheduleName = New System.Windows.Forms.TextBox()
        Me.cmdAddNewSchedule = New System.Windows.Forms.Button()
        Me.cmdSaveSchedule = New System.Windows.Forms.Button()
        Me.cmdReadScheduleFromDB = New System.Windows.Forms.Button()
        Me.cmdSetNonBillableHours = New System.Windows.Forms.Button()
        Me.cmdSetHoursBillable = New System.Windows.Forms.Button()
        Me.comboSchedules = New System.Windows.Forms.ComboBox()
        Me.lblSchedule = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.gridSchedule = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.tabRates = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblDot = New System.Windows.Forms.Label()
        Me.cmdClearRateInputs = New System.Windows.Forms.Button()
        Me.cmdUpdateRate = New System.Windows.Forms.Button()
        Me.cmdAddRate = New System.Windows.Forms.Button()
        Me.cmdDeleteRate = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.gridRates = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.tabHolidays = New System.Windows.Forms.TabPage()
        Me.frameAddHoliday = New System.Windows.Forms.GroupBox()
        Me.cmdAddHoliday = New System.Windows.Forms.Button()
        Me.txtHolidayDescription = New System.Windows.Forms.TextBox()
        Me.mvCalendar = New AxMSComCtl2.AxMonthView()
        Me.lblCalendar = New System.Windows.Forms.Label()
        Me.lblHolidayDescription = New System.Windows.Forms.Label()
        Me.frameDeleteHoliday = New System.Windows.Forms.GroupBox()
        Me.cmdDeleteHoliday = New System.Windows.Forms.Button()
        Me.listHolidays = New System.Windows.Forms.ListBox()
        Me.lblDeleteHelp = New System.Windows.Forms.Label()
        Me.lblCurrentHolidays = New System.Windows.Forms.Label()
        Me.tabConfig = New System.Windows.Forms.TabPage()
        Me.overlay_hide_fields = New System.Windows.Forms.GroupBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtLocalURL = New System.Windows.Forms.TextBox()
        Me.edManagementPhone = New System.Windows.Forms.MaskedTextBox()
        Me.mskServiceProviderPhone = New System.Windows.Forms.MaskedTextBox()
        Me.chkUseNewInvoicing = New System.Windows.Forms.CheckBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtManagementPhoneExt = New System.Windows.Forms.TextBox()
        Me.txtManagementEmail = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtUserIntroLetter = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.btnWriteTenantUserData = New System.Windows.Forms.Button()
        Me.cboMinMinutes = New System.Windows.Forms.ComboBox()
        Me.cboMinHours = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cboMaxMins = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cboMaxHours = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btnInstallFolder = New System.Windows.Forms.Button()
        Me.cboSessionTimeout = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtInstallFolder = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.comboMasterTenant = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtURL = New System.Windows.Forms.TextBox()
        Me.txtManagementAddress3 = New System.Windows.Forms.TextBox()
        Me.cboManagementState = New System.Windows.Forms.ComboBox()
        Me.txtManagementCountry = New System.Windows.Forms.TextBox()
        Me.txtManagementZipCode = New System.Windows.Forms.TextBox()
        Me.txtManagementCity = New System.Windows.Forms.TextBox()
        Me.txtManagementAddress2 = New System.Windows.Forms.TextBox()
        Me.txtManagementAddress1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnUpdateConfiguration = New System.Windows.Forms.Button()
        Me.txtDBVersion = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtServiceProviderName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPropMgrName = New System.Windows.Forms.TextBox()
        Me.lblPropMgrName = New System.Windows.Forms.Label()
        Me.mskinpMaxHoursSelectable = New AxMSMask.AxMaskEdBox()
        Me.tab_Exit = New System.Windows.Forms.TabPage()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.tabsDB = New System.Windows.Forms.TabControl()
        Me._tabsDB_TabPage0 = New System.Windows.Forms.TabPage()
        Me.chkUseDefaultDB = New System.Windows.Forms.CheckBox()
        Me.txtOpenDB = New System.Windows.Forms.TextBox()
        Me.btnBrowseDB = New System.Windows.Forms.Button()
        Me.cmdOpenDB = New System.Windows.Forms.Button()
        Me.openFile_LateshiftDB = New System.Windows.Forms.OpenFileDialog()
        Me.saveFile_IxvoLorDB = New System.Windows.Forms.SaveFileDialog()
        Me.openFileDatabase = New System.Windows.Forms.OpenFileDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.browserInstallFolder = New System.Windows.Forms.FolderBrowserDialog()
        CType(Me.mskinpOPCDeviceAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskInstanceNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskinpZoneNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabsMain.SuspendLayout()
        Me.tabTenants.SuspendLayout()
        CType(Me.gridTenants, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameEditTenant.SuspendLayout()
        Me.frameZones.SuspendLayout()
        CType(Me.mskinpZoneMultiplier2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskinpZoneMultiplier3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskinpZoneMultiplier1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabUsers.SuspendLayout()
        Me.frameUserBottomFrame.SuspendLayout()
        CType(Me.mskinpFindByZone, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameAddUser.SuspendLayout()
        CType(Me.mskinpAccessCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabZones.SuspendLayout()
        Me.frameZoneButtons.SuspendLayout()
        CType(Me.gridZones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSchedules.SuspendLayout()
        Me.frameAddSchedule.SuspendLayout()
        CType(Me.gridSchedule, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabRates.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.gridRates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabHolidays.SuspendLayout()
        Me.frameAddHoliday.SuspendLayout()
        CType(Me.mvCalendar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frameDeleteHoliday.SuspendLayout()
        Me.tabConfig.SuspendLayout()
        Me.overlay_hide_fields.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.mskinpMaxHoursSelectable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Exit.SuspendLayout()
        Me.tabsDB.SuspendLayout()
        Me._tabsDB_TabPage0.SuspendLayout()
        Me.SuspendLayout()
        '
        'comboAttribute
        '
        Me.comboAttribute.BackColor = System.Drawing.SystemColors.Window
        Me.comboAttribute.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboAttribute.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboAttribute.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboAttribute.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboAttribute.Items.AddRange(New Object() {Me.TIME_REMAINING})
        Me.comboAttribute.Location = New System.Drawing.Point(492, 15)
        Me.comboAttribute.Name = "comboAttribute"
        Me.comboAttribute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboAttribute.Size = New System.Drawing.Size(106, 25)
        Me.comboAttribute.TabIndex = 98
        Me.ToolTip1.SetToolTip(Me.comboAttribute, "Attribute")
        '
        'chkboxAdministrator
        '
        Me.chkboxAdministrator.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkboxAdministrator.Location = New System.Drawing.Point(100, 410)
        Me.chkboxAdministrator.Name = "chkboxAdministrator"
        Me.chkboxAdministrator.Size = New System.Drawing.Size(121, 23)
        Me.chkboxAdministrator.TabIndex = 33
        Me.chkboxAdministrator.Text = "Administrator"
        Me.ToolTip1.SetToolTip(Me.chkboxAdministrator, "Allow user to create, edit, delete other users, and generate invoices, for this a" &
                "ccount")
        '
        'lblCountry
        '
        Me.lblCountry.BackColor = System.Drawing.SystemColors.Control
        Me.lblCountry.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCountry.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCountry.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCountry.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCountry.Location = New System.Drawing.Point(514, 17)
        Me.lblCountry.Name = "lblCountry"
        Me.lblCountry.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCountry.Size = New System.Drawing.Size(66, 26)
        Me.lblCountry.TabIndex = 50
        Me.ToolTip1.SetToolTip(Me.lblCountry, "State")
        '
        'comboTenantSchedule
        '
        Me.comboTenantSchedule.BackColor = System.Drawing.SystemColors.Window
        Me.comboTenantSchedule.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboTenantSchedule.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboTenantSchedule.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboTenantSchedule.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboTenantSchedule.Location = New System.Drawing.Point(1013, 18)
        Me.comboTenantSchedule.Name = "comboTenantSchedule"
        Me.comboTenantSchedule.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboTenantSchedule.Size = New System.Drawing.Size(186, 25)
        Me.comboTenantSchedule.TabIndex = 56
        Me.ToolTip1.SetToolTip(Me.comboTenantSchedule, "Afterhours Schedule")
        '
        'comboTenantContact
        '
        Me.comboTenantContact.BackColor = System.Drawing.SystemColors.Window
        Me.comboTenantContact.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboTenantContact.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboTenantContact.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboTenantContact.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboTenantContact.Location = New System.Drawing.Point(1199, 18)
        Me.comboTenantContact.Name = "comboTenantContact"
        Me.comboTenantContact.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboTenantContact.Size = New System.Drawing.Size(135, 25)
        Me.comboTenantContact.TabIndex = 51
        Me.ToolTip1.SetToolTip(Me.comboTenantContact, "Billing Contact")
        '
        'txtZipCode
        '
        Me.txtZipCode.AcceptsReturn = True
        Me.txtZipCode.BackColor = System.Drawing.SystemColors.Window
        Me.txtZipCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtZipCode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtZipCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtZipCode.Location = New System.Drawing.Point(402, 74)
        Me.txtZipCode.MaxLength = 0
        Me.txtZipCode.Name = "txtZipCode"
        Me.txtZipCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtZipCode.Size = New System.Drawing.Size(124, 25)
        Me.txtZipCode.TabIndex = 49
        Me.ToolTip1.SetToolTip(Me.txtZipCode, "Zip/Postal Code")
        '
        'comboState
        '
        Me.comboState.BackColor = System.Drawing.SystemColors.Window
        Me.comboState.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboState.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboState.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboState.Location = New System.Drawing.Point(402, 46)
        Me.comboState.Name = "comboState"
        Me.comboState.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboState.Size = New System.Drawing.Size(124, 25)
        Me.comboState.TabIndex = 48
        Me.ToolTip1.SetToolTip(Me.comboState, "State")
        '
        'txtCity
        '
        Me.txtCity.AcceptsReturn = True
        Me.txtCity.BackColor = System.Drawing.SystemColors.Window
        Me.txtCity.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCity.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCity.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCity.Location = New System.Drawing.Point(402, 18)
        Me.txtCity.MaxLength = 0
        Me.txtCity.Name = "txtCity"
        Me.txtCity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCity.Size = New System.Drawing.Size(156, 25)
        Me.txtCity.TabIndex = 47
        Me.ToolTip1.SetToolTip(Me.txtCity, "City")
        '
        'txtStreet3
        '
        Me.txtStreet3.AcceptsReturn = True
        Me.txtStreet3.BackColor = System.Drawing.SystemColors.Window
        Me.txtStreet3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStreet3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStreet3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStreet3.Location = New System.Drawing.Point(215, 75)
        Me.txtStreet3.MaxLength = 0
        Me.txtStreet3.Name = "txtStreet3"
        Me.txtStreet3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStreet3.Size = New System.Drawing.Size(186, 25)
        Me.txtStreet3.TabIndex = 46
        Me.ToolTip1.SetToolTip(Me.txtStreet3, "Address 3")
        Me.txtStreet3.Visible = False
        '
        'txtStreet2
        '
        Me.txtStreet2.AcceptsReturn = True
        Me.txtStreet2.BackColor = System.Drawing.SystemColors.Window
        Me.txtStreet2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStreet2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStreet2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStreet2.Location = New System.Drawing.Point(215, 48)
        Me.txtStreet2.MaxLength = 0
        Me.txtStreet2.Name = "txtStreet2"
        Me.txtStreet2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStreet2.Size = New System.Drawing.Size(186, 25)
        Me.txtStreet2.TabIndex = 45
        Me.ToolTip1.SetToolTip(Me.txtStreet2, "Address 2")
        '
        'txtStreet1
        '
        Me.txtStreet1.AcceptsReturn = True
        Me.txtStreet1.BackColor = System.Drawing.SystemColors.Window
        Me.txtStreet1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStreet1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStreet1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStreet1.Location = New System.Drawing.Point(215, 20)
        Me.txtStreet1.MaxLength = 0
        Me.txtStreet1.Name = "txtStreet1"
        Me.txtStreet1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStreet1.Size = New System.Drawing.Size(186, 25)
        Me.txtStreet1.TabIndex = 44
        Me.ToolTip1.SetToolTip(Me.txtStreet1, "Address 1")
        '
        'txtTenantName
        '
        Me.txtTenantName.AcceptsReturn = True
        Me.txtTenantName.BackColor = System.Drawing.SystemColors.Window
        Me.txtTenantName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTenantName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTenantName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTenantName.Location = New System.Drawing.Point(6, 20)
        Me.txtTenantName.MaxLength = 0
        Me.txtTenantName.Name = "txtTenantName"
        Me.txtTenantName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTenantName.Size = New System.Drawing.Size(245, 25)
        Me.txtTenantName.TabIndex = 43
        Me.ToolTip1.SetToolTip(Me.txtTenantName, "Name")
        '
        'lvZones
        '
        Me.lvZones.AutoArrange = False
        Me.lvZones.CheckBoxes = True
        Me.lvZones.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Zone})
        Me.lvZones.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        ListViewItem1.StateImageIndex = 0
        ListViewItem2.StateImageIndex = 0
        Me.lvZones.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2})
        Me.lvZones.LabelWrap = False
        Me.lvZones.Location = New System.Drawing.Point(5, 7)
        Me.lvZones.MultiSelect = False
        Me.lvZones.Name = "lvZones"
        Me.lvZones.Size = New System.Drawing.Size(254, 138)
        Me.lvZones.TabIndex = 50
        Me.ToolTip1.SetToolTip(Me.lvZones, "Tenant Zones")
        Me.lvZones.UseCompatibleStateImageBehavior = False
        Me.lvZones.View = System.Windows.Forms.View.List
        '
        'comboObjectType
        '
        Me.comboObjectType.BackColor = System.Drawing.SystemColors.Window
        Me.comboObjectType.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboObjectType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboObjectType.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboObjectType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboObjectType.Items.AddRange(New Object() {Me.CAL_OBJECT, Me.TIM_OBJECT})
        Me.comboObjectType.Location = New System.Drawing.Point(427, 15)
        Me.comboObjectType.Name = "comboObjectType"
        Me.comboObjectType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboObjectType.Size = New System.Drawing.Size(65, 25)
        Me.comboObjectType.TabIndex = 97
        Me.ToolTip1.SetToolTip(Me.comboObjectType, "ASIC/2 Object Type")
        '
        'txtOPCTagName
        '
        Me.txtOPCTagName.AcceptsReturn = True
        Me.txtOPCTagName.BackColor = System.Drawing.SystemColors.Window
        Me.txtOPCTagName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOPCTagName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOPCTagName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOPCTagName.Location = New System.Drawing.Point(257, 15)
        Me.txtOPCTagName.MaxLength = 0
        Me.txtOPCTagName.Name = "txtOPCTagName"
        Me.txtOPCTagName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOPCTagName.Size = New System.Drawing.Size(68, 25)
        Me.txtOPCTagName.TabIndex = 94
        Me.ToolTip1.SetToolTip(Me.txtOPCTagName, "OPC Tag")
        '
        'comboRate
        '
        Me.comboRate.BackColor = System.Drawing.SystemColors.Window
        Me.comboRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboRate.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboRate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboRate.Location = New System.Drawing.Point(599, 15)
        Me.comboRate.Name = "comboRate"
        Me.comboRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboRate.Size = New System.Drawing.Size(125, 25)
        Me.comboRate.TabIndex = 99
        Me.ToolTip1.SetToolTip(Me.comboRate, "Billing Rate")
        '
        'txtZoneName
        '
        Me.txtZoneName.AcceptsReturn = True
        Me.txtZoneName.BackColor = System.Drawing.SystemColors.Window
        Me.txtZoneName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtZoneName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtZoneName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtZoneName.Location = New System.Drawing.Point(65, 15)
        Me.txtZoneName.MaxLength = 0
        Me.txtZoneName.Name = "txtZoneName"
        Me.txtZoneName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtZoneName.Size = New System.Drawing.Size(191, 25)
        Me.txtZoneName.TabIndex = 93
        Me.txtZoneName.Text = "Zone Name"
        Me.ToolTip1.SetToolTip(Me.txtZoneName, "Name")
        '
        'txtRateCents
        '
        Me.txtRateCents.AcceptsReturn = True
        Me.txtRateCents.BackColor = System.Drawing.SystemColors.Window
        Me.txtRateCents.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRateCents.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRateCents.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRateCents.Location = New System.Drawing.Point(364, 20)
        Me.txtRateCents.MaxLength = 2
        Me.txtRateCents.Name = "txtRateCents"
        Me.txtRateCents.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRateCents.Size = New System.Drawing.Size(36, 27)
        Me.txtRateCents.TabIndex = 103
        Me.ToolTip1.SetToolTip(Me.txtRateCents, "Cents")
        '
        'txtRateDollars
        '
        Me.txtRateDollars.AcceptsReturn = True
        Me.txtRateDollars.BackColor = System.Drawing.SystemColors.Window
        Me.txtRateDollars.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRateDollars.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRateDollars.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRateDollars.Location = New System.Drawing.Point(308, 20)
        Me.txtRateDollars.MaxLength = 3
        Me.txtRateDollars.Name = "txtRateDollars"
        Me.txtRateDollars.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRateDollars.Size = New System.Drawing.Size(52, 27)
        Me.txtRateDollars.TabIndex = 102
        Me.txtRateDollars.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtRateDollars, "Dollars")
        '
        'txtRateName
        '
        Me.txtRateName.AcceptsReturn = True
        Me.txtRateName.BackColor = System.Drawing.SystemColors.Window
        Me.txtRateName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRateName.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRateName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRateName.Location = New System.Drawing.Point(5, 20)
        Me.txtRateName.MaxLength = 0
        Me.txtRateName.Name = "txtRateName"
        Me.txtRateName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRateName.Size = New System.Drawing.Size(289, 27)
        Me.txtRateName.TabIndex = 95
        Me.ToolTip1.SetToolTip(Me.txtRateName, "Name")
        '
        'comboRateUnits
        '
        Me.comboRateUnits.BackColor = System.Drawing.SystemColors.Window
        Me.comboRateUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboRateUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboRateUnits.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboRateUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboRateUnits.Location = New System.Drawing.Point(403, 20)
        Me.comboRateUnits.Name = "comboRateUnits"
        Me.comboRateUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboRateUnits.Size = New System.Drawing.Size(144, 25)
        Me.comboRateUnits.TabIndex = 96
        Me.ToolTip1.SetToolTip(Me.comboRateUnits, "Billing Units")
        '
        'comboRateType
        '
        Me.comboRateType.BackColor = System.Drawing.SystemColors.Window
        Me.comboRateType.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboRateType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboRateType.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboRateType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboRateType.Location = New System.Drawing.Point(550, 20)
        Me.comboRateType.Name = "comboRateType"
        Me.comboRateType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboRateType.Size = New System.Drawing.Size(420, 25)
        Me.comboRateType.TabIndex = 97
        Me.ToolTip1.SetToolTip(Me.comboRateType, "Rate Type")
        '
        'chkIncludeRates
        '
        Me.chkIncludeRates.Checked = True
        Me.chkIncludeRates.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeRates.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIncludeRates.Location = New System.Drawing.Point(163, 50)
        Me.chkIncludeRates.Name = "chkIncludeRates"
        Me.chkIncludeRates.Size = New System.Drawing.Size(163, 24)
        Me.chkIncludeRates.TabIndex = 94
        Me.chkIncludeRates.Text = "include billing rates"
        Me.ToolTip1.SetToolTip(Me.chkIncludeRates, "Allow user to create, edit, delete other users, and generate invoices, for this a" &
                "ccount")
        '
        'chkIncludeIntro
        '
        Me.chkIncludeIntro.Checked = True
        Me.chkIncludeIntro.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeIntro.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIncludeIntro.Location = New System.Drawing.Point(163, 23)
        Me.chkIncludeIntro.Name = "chkIncludeIntro"
        Me.chkIncludeIntro.Size = New System.Drawing.Size(143, 24)
        Me.chkIncludeIntro.TabIndex = 93
        Me.chkIncludeIntro.Text = "include intro text"
        Me.ToolTip1.SetToolTip(Me.chkIncludeIntro, "Allow user to create, edit, delete other users, and generate invoices, for this a" &
                "ccount")
        '
        'txtIPAddress
        '
        Me.txtIPAddress.AcceptsReturn = True
        Me.txtIPAddress.BackColor = System.Drawing.SystemColors.Window
        Me.txtIPAddress.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtIPAddress.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIPAddress.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtIPAddress.Location = New System.Drawing.Point(878, 48)
        Me.txtIPAddress.MaxLength = 0
        Me.txtIPAddress.Name = "txtIPAddress"
        Me.txtIPAddress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtIPAddress.Size = New System.Drawing.Size(75, 25)
        Me.txtIPAddress.TabIndex = 107
        Me.ToolTip1.SetToolTip(Me.txtIPAddress, "OPC Tag")
        Me.txtIPAddress.Visible = False
        '
        'chkSuperUser
        '
        Me.chkSuperUser.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSuperUser.Location = New System.Drawing.Point(101, 441)
        Me.chkSuperUser.Name = "chkSuperUser"
        Me.chkSuperUser.Size = New System.Drawing.Size(121, 23)
        Me.chkSuperUser.TabIndex = 89
        Me.chkSuperUser.Text = "Super user"
        Me.ToolTip1.SetToolTip(Me.chkSuperUser, "Allow user to create, edit, delete other users, and generate invoices, for this a" &
                "ccount")
        '
        'isBACnet
        '
        Me.isBACnet.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.isBACnet.Location = New System.Drawing.Point(947, 20)
        Me.isBACnet.Name = "isBACnet"
        Me.isBACnet.Size = New System.Drawing.Size(31, 23)
        Me.isBACnet.TabIndex = 130
        Me.ToolTip1.SetToolTip(Me.isBACnet, "Allow user to create, edit, delete other users, and generate invoices, for this a" &
                "ccount")
        '
        'BACDevType
        '
        Me.BACDevType.BackColor = System.Drawing.SystemColors.Window
        Me.BACDevType.Cursor = System.Windows.Forms.Cursors.Default
        Me.BACDevType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BACDevType.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BACDevType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.BACDevType.Items.AddRange(New Object() {"", "DorroTo ASIC/1", "DorroTo ASIC/2", "DorroTo ASIC/3", "JCI FX-PCV VAV", "KMC SimplyVAV BAC-8x"})
        Me.BACDevType.Location = New System.Drawing.Point(965, 17)
        Me.BACDevType.Name = "BACDevType"
        Me.BACDevType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BACDevType.Size = New System.Drawing.Size(168, 25)
        Me.BACDevType.TabIndex = 131
        Me.ToolTip1.SetToolTip(Me.BACDevType, "BACnet Device Type")
        '
        'mskinpOPCDeviceAddress
        '
        Me.mskinpOPCDeviceAddress.Location = New System.Drawing.Point(326, 15)
        Me.mskinpOPCDeviceAddress.Name = "mskinpOPCDeviceAddress"
        Me.mskinpOPCDeviceAddress.OcxState = CType(resources.GetObject("mskinpOPCDeviceAddress.OcxState"), System.Windows.Forms.AxHost.State)
        Me.mskinpOPCDeviceAddress.Mask = "#######"
        Me.mskinpOPCDeviceAddress.Size = New System.Drawing.Size(51, 28)
        Me.mskinpOPCDeviceAddress.TabIndex = 95
        Me.ToolTip1.SetToolTip(Me.mskinpOPCDeviceAddress, "OPC Device")
        '
        'mskInstanceNumber
        '
        Me.mskInstanceNumber.Location = New System.Drawing.Point(378, 15)
        Me.mskInstanceNumber.Name = "mskInstanceNumber"
        Me.mskInstanceNumber.OcxState = CType(resources.GetObject("mskInstanceNumber.OcxState"), System.Windows.Forms.AxHost.State)
        Me.mskInstanceNumber.Mask = "###"
        Me.mskInstanceNumber.Size = New System.Drawing.Size(48, 28)
        Me.mskInstanceNumber.TabIndex = 96
        Me.ToolTip1.SetToolTip(Me.mskInstanceNumber, "Object Instance Number")
        '
        'mskinpZoneNumber
        '
        Me.mskinpZoneNumber.Location = New System.Drawing.Point(8, 15)
        Me.mskinpZoneNumber.Name = "mskinpZoneNumber"
        Me.mskinpZoneNumber.OcxState = CType(resources.GetObject("mskinpZoneNumber.OcxState"), System.Windows.Forms.AxHost.State)
        Me.mskinpZoneNumber.Mask = "######"
        Me.mskinpZoneNumber.Size = New System.Drawing.Size(56, 28)
        Me.mskinpZoneNumber.TabIndex = 92
        Me.ToolTip1.SetToolTip(Me.mskinpZoneNumber, "Zone Number")
        '
        'tabsMain
        '
        Me.tabsMain.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.tabsMain.Controls.Add(Me.tabTenants)
        Me.tabsMain.Controls.Add(Me.tabUsers)
        Me.tabsMain.Controls.Add(Me.tabZones)
        Me.tabsMain.Controls.Add(Me.tabSchedules)
        Me.tabsMain.Controls.Add(Me.tabRates)
        Me.tabsMain.Controls.Add(Me.tabHolidays)
        Me.tabsMain.Controls.Add(Me.tabConfig)
        Me.tabsMain.Controls.Add(Me.tab_Exit)
        Me.tabsMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabsMain.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabsMain.HotTrack = True
        Me.tabsMain.ItemSize = New System.Drawing.Size(50, 25)
        Me.tabsMain.Location = New System.Drawing.Point(0, 0)
        Me.tabsMain.Name = "tabsMain"
        Me.tabsMain.SelectedIndex = 0
        Me.tabsMain.Size = New System.Drawing.Size(1172, 596)
        Me.tabsMain.TabIndex = 1
        Me.tabsMain.Visible = False
        '
        'tabTenants
        '
        Me.tabTenants.Controls.Add(Me.gridTenants)
        Me.tabTenants.Controls.Add(Me.frameEditTenant)
        Me.tabTenants.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabTenants.Location = New System.Drawing.Point(4, 29)
        Me.tabTenants.Name = "tabTenants"
        Me.tabTenants.Size = New System.Drawing.Size(1164, 563)
        Me.tabTenants.TabIndex = 4
        Me.tabTenants.Text = "  Tenants  "
        Me.tabTenants.UseVisualStyleBackColor = True
        '
        'gridTenants
        '
        Me.gridTenants.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridTenants.Location = New System.Drawing.Point(6, 15)
        Me.gridTenants.Name = "gridTenants"
        Me.gridTenants.OcxState = CType(resources.GetObject("gridTenants.OcxState"), System.Windows.Forms.AxHost.State)
        Me.gridTenants.Cols = 7
        Me.gridTenants.FixedCols = 0
        Me.gridTenants.Size = New System.Drawing.Size(1147, 344)
        Me.gridTenants.TabIndex = 42
        '
        'frameEditTenant
        '
        Me.frameEditTenant.BackColor = System.Drawing.SystemColors.Control
        Me.frameEditTenant.Controls.Add(Me.lblCountry)
        Me.frameEditTenant.Controls.Add(Me.comboTenantSchedule)
        Me.frameEditTenant.Controls.Add(Me.cmdClearTenantInputs)
        Me.frameEditTenant.Controls.Add(Me.cmdDeleteTenant)
        Me.frameEditTenant.Controls.Add(Me.cmdUpdateTenant)
        Me.frameEditTenant.Controls.Add(Me.cmdAddTenant)
        Me.frameEditTenant.Controls.Add(Me.comboTenantContact)
        Me.frameEditTenant.Controls.Add(Me.txtZipCode)
        Me.frameEditTenant.Controls.Add(Me.comboState)
        Me.frameEditTenant.Controls.Add(Me.txtCity)
        Me.frameEditTenant.Controls.Add(Me.txtStreet3)
        Me.frameEditTenant.Controls.Add(Me.txtStreet2)
        Me.frameEditTenant.Controls.Add(Me.txtStreet1)
        Me.frameEditTenant.Controls.Add(Me.txtTenantName)
        Me.frameEditTenant.Controls.Add(Me.frameZones)
        Me.frameEditTenant.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.frameEditTenant.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameEditTenant.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameEditTenant.Location = New System.Drawing.Point(0, 389)
        Me.frameEditTenant.Name = "frameEditTenant"
        Me.frameEditTenant.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameEditTenant.Size = New System.Drawing.Size(1164, 174)
        Me.frameEditTenant.TabIndex = 42
        Me.frameEditTenant.TabStop = False
        '
        'cmdClearTenantInputs
        '
        Me.cmdClearTenantInputs.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClearTenantInputs.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClearTenantInputs.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClearTenantInputs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClearTenantInputs.Location = New System.Drawing.Point(10, 53)
        Me.cmdClearTenantInputs.Name = "cmdClearTenantInputs"
        Me.cmdClearTenantInputs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClearTenantInputs.Size = New System.Drawing.Size(100, 29)
        Me.cmdClearTenantInputs.TabIndex = 55
        Me.cmdClearTenantInputs.Text = "Clear Inputs"
        Me.cmdClearTenantInputs.UseVisualStyleBackColor = False
        '
        'cmdDeleteTenant
        '
        Me.cmdDeleteTenant.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDeleteTenant.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDeleteTenant.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDeleteTenant.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeleteTenant.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDeleteTenant.Location = New System.Drawing.Point(892, 123)
        Me.cmdDeleteTenant.Name = "cmdDeleteTenant"
        Me.cmdDeleteTenant.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDeleteTenant.Size = New System.Drawing.Size(84, 41)
        Me.cmdDeleteTenant.TabIndex = 54
        Me.cmdDeleteTenant.Text = "Delete"
        Me.cmdDeleteTenant.UseVisualStyleBackColor = False
        '
        'cmdUpdateTenant
        '
        Me.cmdUpdateTenant.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdUpdateTenant.BackColor = System.Drawing.SystemColors.Control
        Me.cmdUpdateTenant.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdUpdateTenant.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUpdateTenant.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdUpdateTenant.Location = New System.Drawing.Point(982, 123)
        Me.cmdUpdateTenant.Name = "cmdUpdateTenant"
        Me.cmdUpdateTenant.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdUpdateTenant.Size = New System.Drawing.Size(84, 41)
        Me.cmdUpdateTenant.TabIndex = 53
        Me.cmdUpdateTenant.Text = "Update"
        Me.cmdUpdateTenant.UseVisualStyleBackColor = False
        '
        'cmdAddTenant
        '
        Me.cmdAddTenant.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAddTenant.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAddTenant.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddTenant.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddTenant.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAddTenant.Location = New System.Drawing.Point(1073, 123)
        Me.cmdAddTenant.Name = "cmdAddTenant"
        Me.cmdAddTenant.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddTenant.Size = New System.Drawing.Size(84, 41)
        Me.cmdAddTenant.TabIndex = 52
        Me.cmdAddTenant.Text = "Create"
        Me.cmdAddTenant.UseVisualStyleBackColor = False
        '
        'frameZones
        '
        Me.frameZones.BackColor = System.Drawing.SystemColors.Control
        Me.frameZones.Controls.Add(Me.lvZones)
        Me.frameZones.Controls.Add(Me.mskinpZoneMultiplier2)
        Me.frameZones.Controls.Add(Me.mskinpZoneMultiplier3)
        Me.frameZones.Controls.Add(Me.mskinpZoneMultiplier1)
        Me.frameZones.Cursor = System.Windows.Forms.Cursors.Default
        Me.frameZones.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameZones.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameZones.Location = New System.Drawing.Point(622, 10)
        Me.frameZones.Name = "frameZones"
        Me.frameZones.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameZones.Size = New System.Drawing.Size(266, 154)
        Me.frameZones.TabIndex = 55
        '
        'mskinpZoneMultiplier2
        '
        Me.mskinpZoneMultiplier2.Location = New System.Drawing.Point(114, 34)
        Me.mskinpZoneMultiplier2.Name = "mskinpZoneMultiplier2"
        Me.mskinpZoneMultiplier2.OcxState = CType(resources.GetObject("mskinpZoneMultiplier2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.mskinpZoneMultiplier2.Size = New System.Drawing.Size(40, 24)
        Me.mskinpZoneMultiplier2.TabIndex = 57
        Me.mskinpZoneMultiplier2.Visible = False
        '
        'mskinpZoneMultiplier3
        '
        Me.mskinpZoneMultiplier3.Location = New System.Drawing.Point(114, 59)
        Me.mskinpZoneMultiplier3.Name = "mskinpZoneMultiplier3"
        Me.mskinpZoneMultiplier3.OcxState = CType(resources.GetObject("mskinpZoneMultiplier3.OcxState"), System.Windows.Forms.AxHost.State)
        Me.mskinpZoneMultiplier3.Size = New System.Drawing.Size(40, 23)
        Me.mskinpZoneMultiplier3.TabIndex = 58
        Me.mskinpZoneMultiplier3.Visible = False
        '
        'mskinpZoneMultiplier1
        '
        Me.mskinpZoneMultiplier1.Location = New System.Drawing.Point(114, 10)
        Me.mskinpZoneMultiplier1.Name = "mskinpZoneMultiplier1"
        Me.mskinpZoneMultiplier1.OcxState = CType(resources.GetObject("mskinpZoneMultiplier1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.mskinpZoneMultiplier1.Size = New System.Drawing.Size(40, 23)
        Me.mskinpZoneMultiplier1.TabIndex = 59
        Me.mskinpZoneMultiplier1.Visible = False
        '
        'tabUsers
        '
        Me.tabUsers.Controls.Add(Me.frameUserBottomFrame)
        Me.tabUsers.Controls.Add(Me.frameAddUser)
        Me.tabUsers.Controls.Add(Me.gridUsers)
        Me.tabUsers.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabUsers.Location = New System.Drawing.Point(4, 29)
        Me.tabUsers.Name = "tabUsers"
        Me.tabUsers.Size = New System.Drawing.Size(1164, 563)
        Me.tabUsers.TabIndex = 3
        Me.tabUsers.Text = "   Users   "
        Me.tabUsers.UseVisualStyleBackColor = True
        '
        'frameUserBottomFrame
        '
        Me.frameUserBottomFrame.Controls.Add(Me.txtSearchUser)
        Me.frameUserBottomFrame.Controls.Add(Me.cmdNextUser)
        Me.frameUserBottomFrame.Controls.Add(Me.Label28)
        Me.frameUserBottomFrame.Controls.Add(Me.chkIncludeRates)
        Me.frameUserBottomFrame.Controls.Add(Me.chkIncludeIntro)
        Me.frameUserBottomFrame.Controls.Add(Me.Label7)
        Me.frameUserBottomFrame.Controls.Add(Me.btnPrintAll)
        Me.frameUserBottomFrame.Controls.Add(Me.Label6)
        Me.frameUserBottomFrame.Controls.Add(Me.cmdNextUserByZone)
        Me.frameUserBottomFrame.Controls.Add(Me.cmdFindUserByZone)
        Me.frameUserBottomFrame.Controls.Add(Me.mskinpFindByZone)
        Me.frameUserBottomFrame.Controls.Add(Me.cmdFindUser)
        Me.frameUserBottomFrame.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.frameUserBottomFrame.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameUserBottomFrame.Location = New System.Drawing.Point(0, 461)
        Me.frameUserBottomFrame.Name = "frameUserBottomFrame"
        Me.frameUserBottomFrame.Size = New System.Drawing.Size(844, 102)
        Me.frameUserBottomFrame.TabIndex = 79
        Me.frameUserBottomFrame.TabStop = False
        '
        'txtSearchUser
        '
        Me.txtSearchUser.AcceptsReturn = True
        Me.txtSearchUser.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtSearchUser.BackColor = System.Drawing.SystemColors.Window
        Me.txtSearchUser.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSearchUser.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearchUser.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSearchUser.Location = New System.Drawing.Point(466, 37)
        Me.txtSearchUser.MaxLength = 20
        Me.txtSearchUser.Name = "txtSearchUser"
        Me.txtSearchUser.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSearchUser.Size = New System.Drawing.Size(204, 27)
        Me.txtSearchUser.TabIndex = 98
        '
        'cmdNextUser
        '
        Me.cmdNextUser.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdNextUser.BackColor = System.Drawing.SystemColors.Control
        Me.cmdNextUser.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNextUser.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNextUser.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNextUser.Location = New System.Drawing.Point(745, 34)
        Me.cmdNextUser.Name = "cmdNextUser"
        Me.cmdNextUser.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNextUser.Size = New System.Drawing.Size(51, 30)
        Me.cmdNextUser.TabIndex = 97
        Me.cmdNextUser.Text = "Next"
        Me.cmdNextUser.UseVisualStyleBackColor = False
        '
        'Label28
        '
        Me.Label28.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label28.BackColor = System.Drawing.SystemColors.Control
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.Enabled = False
        Me.Label28.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.Location = New System.Drawing.Point(468, 11)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(321, 21)
        Me.Label28.TabIndex = 96
        Me.Label28.Text = "Search both current and deleted users "
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Enabled = False
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(516, 75)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(87, 21)
        Me.Label7.TabIndex = 87
        Me.Label7.Text = "Zone #:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnPrintAll
        '
        Me.btnPrintAll.BackColor = System.Drawing.SystemColors.Control
        Me.btnPrintAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnPrintAll.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrintAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPrintAll.Location = New System.Drawing.Point(7, 39)
        Me.btnPrintAll.Name = "btnPrintAll"
        Me.btnPrintAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnPrintAll.Size = New System.Drawing.Size(147, 41)
        Me.btnPrintAll.TabIndex = 90
        Me.btnPrintAll.Text = "Write User Cards"
        Me.btnPrintAll.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Enabled = False
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(369, 41)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(90, 21)
        Me.Label6.TabIndex = 86
        Me.Label6.Text = "Name/login:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdNextUserByZone
        '
        Me.cmdNextUserByZone.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdNextUserByZone.BackColor = System.Drawing.SystemColors.Control
        Me.cmdNextUserByZone.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNextUserByZone.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNextUserByZone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNextUserByZone.Location = New System.Drawing.Point(745, 70)
        Me.cmdNextUserByZone.Name = "cmdNextUserByZone"
        Me.cmdNextUserByZone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNextUserByZone.Size = New System.Drawing.Size(51, 30)
        Me.cmdNextUserByZone.TabIndex = 85
        Me.cmdNextUserByZone.Text = "Next"
        Me.cmdNextUserByZone.UseVisualStyleBackColor = False
        '
        'cmdFindUserByZone
        '
        Me.cmdFindUserByZone.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdFindUserByZone.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFindUserByZone.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFindUserByZone.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFindUserByZone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFindUserByZone.Location = New System.Drawing.Point(674, 70)
        Me.cmdFindUserByZone.Name = "cmdFindUserByZone"
        Me.cmdFindUserByZone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFindUserByZone.Size = New System.Drawing.Size(60, 30)
        Me.cmdFindUserByZone.TabIndex = 83
        Me.cmdFindUserByZone.Text = "Find"
        Me.cmdFindUserByZone.UseVisualStyleBackColor = False
        '
        'mskinpFindByZone
        '
        Me.mskinpFindByZone.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.mskinpFindByZone.Location = New System.Drawing.Point(603, 73)
        Me.mskinpFindByZone.Name = "mskinpFindByZone"
        Me.mskinpFindByZone.OcxState = CType(resources.GetObject("mskinpFindByZone.OcxState"), System.Windows.Forms.AxHost.State)
        Me.mskinpFindByZone.Mask = "######"
        Me.mskinpFindByZone.Size = New System.Drawing.Size(67, 25)
        Me.mskinpFindByZone.TabIndex = 82
        '
        'cmdFindUser
        '
        Me.cmdFindUser.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.cmdFindUser.BackColor = System.Drawing.SystemColors.Control
        Me.cmdFindUser.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdFindUser.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFindUser.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdFindUser.Location = New System.Drawing.Point(674, 36)
        Me.cmdFindUser.Name = "cmdFindUser"
        Me.cmdFindUser.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdFindUser.Size = New System.Drawing.Size(60, 29)
        Me.cmdFindUser.TabIndex = 81
        Me.cmdFindUser.Text = "Find"
        Me.cmdFindUser.UseVisualStyleBackColor = False
        '
        'frameAddUser
        '
        Me.frameAddUser.BackColor = System.Drawing.SystemColors.Control
        Me.frameAddUser.Controls.Add(Me.txtPhoneNumber)
        Me.frameAddUser.Controls.Add(Me.chkSuperUser)
        Me.frameAddUser.Controls.Add(Me.txtPassword)
        Me.frameAddUser.Controls.Add(Me.chkboxAdministrator)
        Me.frameAddUser.Controls.Add(Me.cmdDeleteUser)
        Me.frameAddUser.Controls.Add(Me.cmdPrintUserCard)
        Me.frameAddUser.Controls.Add(Me.txtLogin)
        Me.frameAddUser.Controls.Add(Me.lblLogin)
        Me.frameAddUser.Controls.Add(Me.Label5)
        Me.frameAddUser.Controls.Add(Me.cmdClearUserInputs)
        Me.frameAddUser.Controls.Add(Me.cmdUpdateUser)
        Me.frameAddUser.Controls.Add(Me.listTenantZones)
        Me.frameAddUser.Controls.Add(Me.txtLastName)
        Me.frameAddUser.Controls.Add(Me.comboUserTenant)
        Me.frameAddUser.Controls.Add(Me.txtFirstName)
        Me.frameAddUser.Controls.Add(Me.cmdAddUser)
        Me.frameAddUser.Controls.Add(Me.mskinpAccessCode)
        Me.frameAddUser.Controls.Add(Me.lblZones)
        Me.frameAddUser.Controls.Add(Me.lblAccessCodeHelp)
        Me.frameAddUser.Controls.Add(Me.lblAccessCode)
        Me.frameAddUser.Controls.Add(Me.lblUserCompany)
        Me.frameAddUser.Controls.Add(Me.lblUserLastName)
        Me.frameAddUser.Controls.Add(Me.lblUserFirstName)
        Me.frameAddUser.Dock = System.Windows.Forms.DockStyle.Right
        Me.frameAddUser.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameAddUser.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameAddUser.Location = New System.Drawing.Point(844, 0)
        Me.frameAddUser.Name = "frameAddUser"
        Me.frameAddUser.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameAddUser.Size = New System.Drawing.Size(320, 563)
        Me.frameAddUser.TabIndex = 25
        Me.frameAddUser.TabStop = False
        '
        'txtPhoneNumber
        '
        Me.txtPhoneNumber.Location = New System.Drawing.Point(97, 378)
        Me.txtPhoneNumber.Mask = "(999) 000-0000"
        Me.txtPhoneNumber.Name = "txtPhoneNumber"
        Me.txtPhoneNumber.Size = New System.Drawing.Size(203, 23)
        Me.txtPhoneNumber.TabIndex = 90
        '
        'txtPassword
        '
        Me.txtPassword.AcceptsReturn = True
        Me.txtPassword.BackColor = System.Drawing.SystemColors.Window
        Me.txtPassword.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPassword.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassword.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPassword.Location = New System.Drawing.Point(97, 345)
        Me.txtPassword.MaxLength = 20
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPassword.Size = New System.Drawing.Size(204, 27)
        Me.txtPassword.TabIndex = 31
        Me.txtPassword.UseSystemPasswordChar = True
        '
        'cmdDeleteUser
        '
        Me.cmdDeleteUser.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDeleteUser.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDeleteUser.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeleteUser.ForeColor = System.Drawing.Color.Red
        Me.cmdDeleteUser.Location = New System.Drawing.Point(18, 534)
        Me.cmdDeleteUser.Name = "cmdDeleteUser"
        Me.cmdDeleteUser.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDeleteUser.Size = New System.Drawing.Size(86, 40)
        Me.cmdDeleteUser.TabIndex = 88
        Me.cmdDeleteUser.Text = "Delete"
        Me.cmdDeleteUser.UseVisualStyleBackColor = False
        '
        'cmdPrintUserCard
        '
        Me.cmdPrintUserCard.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPrintUserCard.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrintUserCard.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrintUserCard.ForeColor = System.Drawing.Color.Black
        Me.cmdPrintUserCard.Location = New System.Drawing.Point(97, 480)
        Me.cmdPrintUserCard.Name = "cmdPrintUserCard"
        Me.cmdPrintUserCard.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrintUserCard.Size = New System.Drawing.Size(124, 34)
        Me.cmdPrintUserCard.TabIndex = 83
        Me.cmdPrintUserCard.Text = "Print User Card"
        Me.cmdPrintUserCard.UseVisualStyleBackColor = False
        '
        'txtLogin
        '
        Me.txtLogin.AcceptsReturn = True
        Me.txtLogin.BackColor = System.Drawing.SystemColors.Window
        Me.txtLogin.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLogin.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLogin.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLogin.Location = New System.Drawing.Point(97, 313)
        Me.txtLogin.MaxLength = 40
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLogin.Size = New System.Drawing.Size(204, 27)
        Me.txtLogin.TabIndex = 30
        '
        'lblLogin
        '
        Me.lblLogin.BackColor = System.Drawing.SystemColors.Control
        Me.lblLogin.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLogin.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLogin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLogin.Location = New System.Drawing.Point(7, 319)
        Me.lblLogin.Name = "lblLogin"
        Me.lblLogin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLogin.Size = New System.Drawing.Size(87, 21)
        Me.lblLogin.TabIndex = 85
        Me.lblLogin.Text = "Web login:"
        Me.lblLogin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Enabled = False
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(30, 384)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(64, 21)
        Me.Label5.TabIndex = 81
        Me.Label5.Text = "Phone:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdClearUserInputs
        '
        Me.cmdClearUserInputs.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClearUserInputs.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClearUserInputs.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClearUserInputs.ForeColor = System.Drawing.Color.Red
        Me.cmdClearUserInputs.Location = New System.Drawing.Point(240, 480)
        Me.cmdClearUserInputs.Name = "cmdClearUserInputs"
        Me.cmdClearUserInputs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClearUserInputs.Size = New System.Drawing.Size(60, 34)
        Me.cmdClearUserInputs.TabIndex = 80
        Me.cmdClearUserInputs.Text = "Clear"
        Me.cmdClearUserInputs.UseVisualStyleBackColor = False
        '
        'cmdUpdateUser
        '
        Me.cmdUpdateUser.BackColor = System.Drawing.SystemColors.Control
        Me.cmdUpdateUser.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdUpdateUser.Enabled = False
        Me.cmdUpdateUser.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUpdateUser.ForeColor = System.Drawing.Color.Black
        Me.cmdUpdateUser.Location = New System.Drawing.Point(116, 534)
        Me.cmdUpdateUser.Name = "cmdUpdateUser"
        Me.cmdUpdateUser.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdUpdateUser.Size = New System.Drawing.Size(87, 40)
        Me.cmdUpdateUser.TabIndex = 40
        Me.cmdUpdateUser.Text = "Update"
        Me.cmdUpdateUser.UseVisualStyleBackColor = False
        '
        'listTenantZones
        '
        Me.listTenantZones.BackColor = System.Drawing.SystemColors.Window
        Me.listTenantZones.CheckOnClick = True
        Me.listTenantZones.Cursor = System.Windows.Forms.Cursors.Default
        Me.listTenantZones.Enabled = False
        Me.listTenantZones.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.listTenantZones.ForeColor = System.Drawing.SystemColors.WindowText
        Me.listTenantZones.Location = New System.Drawing.Point(97, 126)
        Me.listTenantZones.MultiColumn = True
        Me.listTenantZones.Name = "listTenantZones"
        Me.listTenantZones.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.listTenantZones.Size = New System.Drawing.Size(203, 92)
        Me.listTenantZones.TabIndex = 29
        '
        'txtLastName
        '
        Me.txtLastName.AcceptsReturn = True
        Me.txtLastName.BackColor = System.Drawing.SystemColors.Window
        Me.txtLastName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLastName.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLastName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLastName.Location = New System.Drawing.Point(97, 58)
        Me.txtLastName.MaxLength = 0
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLastName.Size = New System.Drawing.Size(204, 27)
        Me.txtLastName.TabIndex = 27
        '
        'comboUserTenant
        '
        Me.comboUserTenant.BackColor = System.Drawing.SystemColors.Window
        Me.comboUserTenant.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboUserTenant.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboUserTenant.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboUserTenant.Location = New System.Drawing.Point(97, 91)
        Me.comboUserTenant.Name = "comboUserTenant"
        Me.comboUserTenant.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboUserTenant.Size = New System.Drawing.Size(204, 27)
        Me.comboUserTenant.TabIndex = 28
        '
        'txtFirstName
        '
        Me.txtFirstName.AcceptsReturn = True
        Me.txtFirstName.BackColor = System.Drawing.SystemColors.Window
        Me.txtFirstName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFirstName.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFirstName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFirstName.Location = New System.Drawing.Point(97, 25)
        Me.txtFirstName.MaxLength = 0
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFirstName.Size = New System.Drawing.Size(204, 27)
        Me.txtFirstName.TabIndex = 26
        '
        'cmdAddUser
        '
        Me.cmdAddUser.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAddUser.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddUser.Enabled = False
        Me.cmdAddUser.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddUser.ForeColor = System.Drawing.Color.Black
        Me.cmdAddUser.Location = New System.Drawing.Point(215, 534)
        Me.cmdAddUser.Name = "cmdAddUser"
        Me.cmdAddUser.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddUser.Size = New System.Drawing.Size(86, 40)
        Me.cmdAddUser.TabIndex = 34
        Me.cmdAddUser.Text = "Create"
        Me.cmdAddUser.UseVisualStyleBackColor = False
        '
        'mskinpAccessCode
        '
        Me.mskinpAccessCode.Location = New System.Drawing.Point(97, 346)
        Me.mskinpAccessCode.Name = "mskinpAccessCode"
        Me.mskinpAccessCode.OcxState = CType(resources.GetObject("mskinpAccessCode.OcxState"), System.Windows.Forms.AxHost.State)
        Me.mskinpAccessCode.Size = New System.Drawing.Size(89, 26)
        Me.mskinpAccessCode.TabIndex = 30
        Me.mskinpAccessCode.Visible = False
        '
        'lblZones
        '
        Me.lblZones.BackColor = System.Drawing.SystemColors.Control
        Me.lblZones.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblZones.Enabled = False
        Me.lblZones.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZones.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblZones.Location = New System.Drawing.Point(26, 137)
        Me.lblZones.Name = "lblZones"
        Me.lblZones.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblZones.Size = New System.Drawing.Size(68, 21)
        Me.lblZones.TabIndex = 39
        Me.lblZones.Text = "Zones:"
        Me.lblZones.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAccessCodeHelp
        '
        Me.lblAccessCodeHelp.BackColor = System.Drawing.SystemColors.Control
        Me.lblAccessCodeHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAccessCodeHelp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccessCodeHelp.ForeColor = System.Drawing.Color.Red
        Me.lblAccessCodeHelp.Location = New System.Drawing.Point(199, 341)
        Me.lblAccessCodeHelp.Name = "lblAccessCodeHelp"
        Me.lblAccessCodeHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAccessCodeHelp.Size = New System.Drawing.Size(106, 38)
        Me.lblAccessCodeHelp.TabIndex = 37
        Me.lblAccessCodeHelp.Text = "Unique string of 4 or more digits"
        Me.lblAccessCodeHelp.Visible = False
        '
        'lblAccessCode
        '
        Me.lblAccessCode.BackColor = System.Drawing.SystemColors.Control
        Me.lblAccessCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAccessCode.Enabled = False
        Me.lblAccessCode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccessCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAccessCode.Location = New System.Drawing.Point(7, 353)
        Me.lblAccessCode.Name = "lblAccessCode"
        Me.lblAccessCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAccessCode.Size = New System.Drawing.Size(87, 21)
        Me.lblAccessCode.TabIndex = 35
        Me.lblAccessCode.Text = "Password:"
        Me.lblAccessCode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUserCompany
        '
        Me.lblUserCompany.BackColor = System.Drawing.SystemColors.Control
        Me.lblUserCompany.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUserCompany.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserCompany.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUserCompany.Location = New System.Drawing.Point(7, 96)
        Me.lblUserCompany.Name = "lblUserCompany"
        Me.lblUserCompany.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUserCompany.Size = New System.Drawing.Size(87, 21)
        Me.lblUserCompany.TabIndex = 34
        Me.lblUserCompany.Text = "Tenant: "
        Me.lblUserCompany.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUserLastName
        '
        Me.lblUserLastName.BackColor = System.Drawing.SystemColors.Control
        Me.lblUserLastName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUserLastName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserLastName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUserLastName.Location = New System.Drawing.Point(7, 63)
        Me.lblUserLastName.Name = "lblUserLastName"
        Me.lblUserLastName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUserLastName.Size = New System.Drawing.Size(87, 21)
        Me.lblUserLastName.TabIndex = 33
        Me.lblUserLastName.Text = "Last:"
        Me.lblUserLastName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUserFirstName
        '
        Me.lblUserFirstName.BackColor = System.Drawing.SystemColors.Control
        Me.lblUserFirstName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUserFirstName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserFirstName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUserFirstName.Location = New System.Drawing.Point(7, 30)
        Me.lblUserFirstName.Name = "lblUserFirstName"
        Me.lblUserFirstName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUserFirstName.Size = New System.Drawing.Size(87, 20)
        Me.lblUserFirstName.TabIndex = 31
        Me.lblUserFirstName.Text = "First:"
        Me.lblUserFirstName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gridUsers
        '
        Me.gridUsers.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridUsers.Location = New System.Drawing.Point(4, 7)
        Me.gridUsers.Name = "gridUsers"
        Me.gridUsers.OcxState = CType(resources.GetObject("gridUsers.OcxState"), System.Windows.Forms.AxHost.State)
        Me.gridUsers.Cols = 7
        Me.gridUsers.FixedCols = 0
        Me.gridUsers.Size = New System.Drawing.Size(839, 441)
        Me.gridUsers.TabIndex = 38
        '
        'tabZones
        '
        Me.tabZones.Controls.Add(Me.frameZoneButtons)
        Me.tabZones.Controls.Add(Me.gridZones)
        Me.tabZones.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabZones.Location = New System.Drawing.Point(4, 29)
        Me.tabZones.Name = "tabZones"
        Me.tabZones.Size = New System.Drawing.Size(1164, 563)
        Me.tabZones.TabIndex = 6
        Me.tabZones.Text = "Zones"
        Me.tabZones.UseVisualStyleBackColor = True
        '
        'frameZoneButtons
        '
        Me.frameZoneButtons.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.frameZoneButtons.Controls.Add(Me.BACDevType)
        Me.frameZoneButtons.Controls.Add(Me.isBACnet)
        Me.frameZoneButtons.Controls.Add(Me.txtIPAddress)
        Me.frameZoneButtons.Controls.Add(Me.btnVerifyTag)
        Me.frameZoneButtons.Controls.Add(Me.comboAttribute)
        Me.frameZoneButtons.Controls.Add(Me.comboObjectType)
        Me.frameZoneButtons.Controls.Add(Me.cmdDeleteZone)
        Me.frameZoneButtons.Controls.Add(Me.txtOPCTagName)
        Me.frameZoneButtons.Controls.Add(Me.comboRate)
        Me.frameZoneButtons.Controls.Add(Me.cmdClearZoneInputs)
        Me.frameZoneButtons.Controls.Add(Me.cmdUpdateZone)
        Me.frameZoneButtons.Controls.Add(Me.cmdAddZone)
        Me.frameZoneButtons.Controls.Add(Me.txtZoneName)
        Me.frameZoneButtons.Controls.Add(Me.mskinpOPCDeviceAddress)
        Me.frameZoneButtons.Controls.Add(Me.mskInstanceNumber)
        Me.frameZoneButtons.Controls.Add(Me.mskinpZoneNumber)
        Me.frameZoneButtons.Controls.Add(Me.lblBillingRate)
        Me.frameZoneButtons.Controls.Add(Me.lblZoneTenantName)
        Me.frameZoneButtons.Location = New System.Drawing.Point(8, 436)
        Me.frameZoneButtons.Name = "frameZoneButtons"
        Me.frameZoneButtons.Size = New System.Drawing.Size(1152, 113)
        Me.frameZoneButtons.TabIndex = 92
        Me.frameZoneButtons.TabStop = False
        '
        'btnVerifyTag
        '
        Me.btnVerifyTag.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVerifyTag.ForeColor = System.Drawing.Color.Red
        Me.btnVerifyTag.Location = New System.Drawing.Point(389, 63)
        Me.btnVerifyTag.Name = "btnVerifyTag"
        Me.btnVerifyTag.Size = New System.Drawing.Size(155, 42)
        Me.btnVerifyTag.TabIndex = 106
        Me.btnVerifyTag.Text = "Verify OPC tag"
        '
        'cmdDeleteZone
        '
        Me.cmdDeleteZone.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDeleteZone.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeleteZone.Location = New System.Drawing.Point(878, 69)
        Me.cmdDeleteZone.Name = "cmdDeleteZone"
        Me.cmdDeleteZone.Size = New System.Drawing.Size(84, 41)
        Me.cmdDeleteZone.TabIndex = 103
        Me.cmdDeleteZone.Text = "Delete"
        '
        'cmdClearZoneInputs
        '
        Me.cmdClearZoneInputs.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClearZoneInputs.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClearZoneInputs.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClearZoneInputs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClearZoneInputs.Location = New System.Drawing.Point(13, 47)
        Me.cmdClearZoneInputs.Name = "cmdClearZoneInputs"
        Me.cmdClearZoneInputs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClearZoneInputs.Size = New System.Drawing.Size(106, 29)
        Me.cmdClearZoneInputs.TabIndex = 101
        Me.cmdClearZoneInputs.Text = "Clear Inputs"
        Me.cmdClearZoneInputs.UseVisualStyleBackColor = False
        '
        'cmdUpdateZone
        '
        Me.cmdUpdateZone.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdUpdateZone.BackColor = System.Drawing.SystemColors.Control
        Me.cmdUpdateZone.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdUpdateZone.Enabled = False
        Me.cmdUpdateZone.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUpdateZone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdUpdateZone.Location = New System.Drawing.Point(969, 69)
        Me.cmdUpdateZone.Name = "cmdUpdateZone"
        Me.cmdUpdateZone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdUpdateZone.Size = New System.Drawing.Size(84, 41)
        Me.cmdUpdateZone.TabIndex = 102
        Me.cmdUpdateZone.Text = "Update"
        Me.cmdUpdateZone.UseVisualStyleBackColor = False
        '
        'cmdAddZone
        '
        Me.cmdAddZone.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAddZone.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAddZone.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddZone.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddZone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAddZone.Location = New System.Drawing.Point(1059, 69)
        Me.cmdAddZone.Name = "cmdAddZone"
        Me.cmdAddZone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddZone.Size = New System.Drawing.Size(84, 41)
        Me.cmdAddZone.TabIndex = 100
        Me.cmdAddZone.Text = "Create"
        Me.cmdAddZone.UseVisualStyleBackColor = False
        '
        'lblBillingRate
        '
        Me.lblBillingRate.BackColor = System.Drawing.SystemColors.Control
        Me.lblBillingRate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBillingRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBillingRate.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBillingRate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBillingRate.Location = New System.Drawing.Point(724, 15)
        Me.lblBillingRate.Name = "lblBillingRate"
        Me.lblBillingRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBillingRate.Size = New System.Drawing.Size(82, 28)
        Me.lblBillingRate.TabIndex = 104
        Me.lblBillingRate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblZoneTenantName
        '
        Me.lblZoneTenantName.BackColor = System.Drawing.SystemColors.Control
        Me.lblZoneTenantName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblZoneTenantName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblZoneTenantName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZoneTenantName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblZoneTenantName.Location = New System.Drawing.Point(808, 15)
        Me.lblZoneTenantName.Name = "lblZoneTenantName"
        Me.lblZoneTenantName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblZoneTenantName.Size = New System.Drawing.Size(134, 28)
        Me.lblZoneTenantName.TabIndex = 105
        Me.lblZoneTenantName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gridZones
        '
        Me.gridZones.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gridZones.Location = New System.Drawing.Point(13, 15)
        Me.gridZones.Name = "gridZones"
        Me.gridZones.OcxState = CType(resources.GetObject("gridZones.OcxState"), System.Windows.Forms.AxHost.State)
        Me.gridZones.Cols = 13
        Me.gridZones.FixedCols = 0
        Me.gridZones.Size = New System.Drawing.Size(1111, 417)
        Me.gridZones.TabIndex = 62
        '
        'tabSchedules
        '
        Me.tabSchedules.Controls.Add(Me.Label8)
        Me.tabSchedules.Controls.Add(Me.frameAddSchedule)
        Me.tabSchedules.Controls.Add(Me.cmdSaveSchedule)
        Me.tabSchedules.Controls.Add(Me.cmdReadScheduleFromDB)
        Me.tabSchedules.Controls.Add(Me.cmdSetNonBillableHours)
        Me.tabSchedules.Controls.Add(Me.cmdSetHoursBillable)
        Me.tabSchedules.Controls.Add(Me.comboSchedules)
        Me.tabSchedules.Controls.Add(Me.lblSchedule)
        Me.tabSchedules.Controls.Add(Me.Label25)
        Me.tabSchedules.Controls.Add(Me.gridSchedule)
        Me.tabSchedules.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabSchedules.Location = New System.Drawing.Point(4, 29)
        Me.tabSchedules.Name = "tabSchedules"
        Me.tabSchedules.Size = New System.Drawing.Size(1164, 563)
        Me.tabSchedules.TabIndex = 2
        Me.tabSchedules.Text = "  Schedules  "
        Me.tabSchedules.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(22, 364)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(442, 29)
        Me.Label8.TabIndex = 27
        Me.Label8.Text = "$$ = HVAC/Lighting services are billed for in this hour"
        '
        'frameAddSchedule
        '
        Me.frameAddSchedule.Controls.Add(Me.cmdSaveScheduleName)
        Me.frameAddSchedule.Controls.Add(Me.cmdEditScheduleName)
        Me.frameAddSchedule.Controls.Add(Me.txtEditScheduleName)
        Me.frameAddSchedule.Controls.Add(Me.lblNewSchedule)
        Me.frameAddSchedule.Controls.Add(Me.txtNewScheduleName)
        Me.frameAddSchedule.Controls.Add(Me.cmdAddNewSchedule)
        Me.frameAddSchedule.Location = New System.Drawing.Point(556, 5)
        Me.frameAddSchedule.Name = "frameAddSchedule"
        Me.frameAddSchedule.Size = New System.Drawing.Size(583, 103)
        Me.frameAddSchedule.TabIndex = 26
        Me.frameAddSchedule.TabStop = False
        '
        'cmdSaveScheduleName
        '
        Me.cmdSaveScheduleName.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSaveScheduleName.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSaveScheduleName.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSaveScheduleName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSaveScheduleName.Location = New System.Drawing.Point(394, 63)
        Me.cmdSaveScheduleName.Name = "cmdSaveScheduleName"
        Me.cmdSaveScheduleName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSaveScheduleName.Size = New System.Drawing.Size(182, 29)
        Me.cmdSaveScheduleName.TabIndex = 30
        Me.cmdSaveScheduleName.Text = "Save Edited Name"
        Me.cmdSaveScheduleName.UseVisualStyleBackColor = False
        Me.cmdSaveScheduleName.Visible = False
        '
        'cmdEditScheduleName
        '
        Me.cmdEditScheduleName.BackColor = System.Drawing.SystemColors.Control
        Me.cmdEditScheduleName.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEditScheduleName.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEditScheduleName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEditScheduleName.Location = New System.Drawing.Point(394, 63)
        Me.cmdEditScheduleName.Name = "cmdEditScheduleName"
        Me.cmdEditScheduleName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEditScheduleName.Size = New System.Drawing.Size(182, 29)
        Me.cmdEditScheduleName.TabIndex = 29
        Me.cmdEditScheduleName.Text = "Edit Schedule Name"
        Me.cmdEditScheduleName.UseVisualStyleBackColor = False
        '
        'txtEditScheduleName
        '
        Me.txtEditScheduleName.Enabled = False
        Me.txtEditScheduleName.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEditScheduleName.Location = New System.Drawing.Point(77, 62)
        Me.txtEditScheduleName.Name = "txtEditScheduleName"
        Me.txtEditScheduleName.Size = New System.Drawing.Size(307, 27)
        Me.txtEditScheduleName.TabIndex = 28
        '
        'lblNewSchedule
        '
        Me.lblNewSchedule.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNewSchedule.Location = New System.Drawing.Point(10, 28)
        Me.lblNewSchedule.Name = "lblNewSchedule"
        Me.lblNewSchedule.Size = New System.Drawing.Size(67, 20)
        Me.lblNewSchedule.TabIndex = 27
        Me.lblNewSchedule.Text = "Name:"
        '
        'txtNewScheduleName
        '
        Me.txtNewScheduleName.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNewScheduleName.Location = New System.Drawing.Point(77, 21)
        Me.txtNewScheduleName.Name = "txtNewScheduleName"
        Me.txtNewScheduleName.Size = New System.Drawing.Size(307, 27)
        Me.txtNewScheduleName.TabIndex = 25
        '
        'cmdAddNewSchedule
        '
        Me.cmdAddNewSchedule.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAddNewSchedule.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddNewSchedule.Enabled = False
        Me.cmdAddNewSchedule.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddNewSchedule.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAddNewSchedule.Location = New System.Drawing.Point(394, 20)
        Me.cmdAddNewSchedule.Name = "cmdAddNewSchedule"
        Me.cmdAddNewSchedule.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddNewSchedule.Size = New System.Drawing.Size(182, 29)
        Me.cmdAddNewSchedule.TabIndex = 23
        Me.cmdAddNewSchedule.Text = "Create New Schedule"
        Me.cmdAddNewSchedule.UseVisualStyleBackColor = False
        '
        'cmdSaveSchedule
        '
        Me.cmdSaveSchedule.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSaveSchedule.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSaveSchedule.Enabled = False
        Me.cmdSaveSchedule.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSaveSchedule.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSaveSchedule.Location = New System.Drawing.Point(953, 396)
        Me.cmdSaveSchedule.Name = "cmdSaveSchedule"
        Me.cmdSaveSchedule.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSaveSchedule.Size = New System.Drawing.Size(182, 43)
        Me.cmdSaveSchedule.TabIndex = 22
        Me.cmdSaveSchedule.Text = "Save Schedule to DB"
        Me.cmdSaveSchedule.UseVisualStyleBackColor = False
        '
        'cmdReadScheduleFromDB
        '
        Me.cmdReadScheduleFromDB.BackColor = System.Drawing.SystemColors.Control
        Me.cmdReadScheduleFromDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdReadScheduleFromDB.Enabled = False
        Me.cmdReadScheduleFromDB.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdReadScheduleFromDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdReadScheduleFromDB.Location = New System.Drawing.Point(703, 396)
        Me.cmdReadScheduleFromDB.Name = "cmdReadScheduleFromDB"
        Me.cmdReadScheduleFromDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdReadScheduleFromDB.Size = New System.Drawing.Size(246, 43)
        Me.cmdReadScheduleFromDB.TabIndex = 21
        Me.cmdReadScheduleFromDB.Text = "Read schedule from DB"
        Me.cmdReadScheduleFromDB.UseVisualStyleBackColor = False
        '
        'cmdSetNonBillableHours
        '
        Me.cmdSetNonBillableHours.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSetNonBillableHours.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSetNonBillableHours.Enabled = False
        Me.cmdSetNonBillableHours.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSetNonBillableHours.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSetNonBillableHours.Location = New System.Drawing.Point(271, 396)
        Me.cmdSetNonBillableHours.Name = "cmdSetNonBillableHours"
        Me.cmdSetNonBillableHours.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSetNonBillableHours.Size = New System.Drawing.Size(279, 43)
        Me.cmdSetNonBillableHours.TabIndex = 20
        Me.cmdSetNonBillableHours.Text = "Make Selected Hours Non-Billable"
        Me.cmdSetNonBillableHours.UseVisualStyleBackColor = False
        '
        'cmdSetHoursBillable
        '
        Me.cmdSetHoursBillable.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSetHoursBillable.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSetHoursBillable.Enabled = False
        Me.cmdSetHoursBillable.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSetHoursBillable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSetHoursBillable.Location = New System.Drawing.Point(22, 396)
        Me.cmdSetHoursBillable.Name = "cmdSetHoursBillable"
        Me.cmdSetHoursBillable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSetHoursBillable.Size = New System.Drawing.Size(243, 43)
        Me.cmdSetHoursBillable.TabIndex = 19
        Me.cmdSetHoursBillable.Text = "Make Selected Hours Billable"
        Me.cmdSetHoursBillable.UseVisualStyleBackColor = False
        '
        'comboSchedules
        '
        Me.comboSchedules.BackColor = System.Drawing.SystemColors.Window
        Me.comboSchedules.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboSchedules.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboSchedules.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comboSchedules.Location = New System.Drawing.Point(113, 71)
        Me.comboSchedules.Name = "comboSchedules"
        Me.comboSchedules.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboSchedules.Size = New System.Drawing.Size(260, 25)
        Me.comboSchedules.TabIndex = 18
        '
        'lblSchedule
        '
        Me.lblSchedule.BackColor = System.Drawing.SystemColors.Control
        Me.lblSchedule.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSchedule.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSchedule.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSchedule.Location = New System.Drawing.Point(26, 73)
        Me.lblSchedule.Name = "lblSchedule"
        Me.lblSchedule.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSchedule.Size = New System.Drawing.Size(84, 21)
        Me.lblSchedule.TabIndex = 24
        Me.lblSchedule.Text = "Schedule: "
        '
        'Label25
        '
        Me.Label25.Font = New System.Drawing.Font("Arial", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(10, 20)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(548, 45)
        Me.Label25.TabIndex = 28
        Me.Label25.Text = "The web interface supports schedules with half hour resolution"
        '
        'gridSchedule
        '
        Me.gridSchedule.Location = New System.Drawing.Point(10, 119)
        Me.gridSchedule.Name = "gridSchedule"
        Me.gridSchedule.OcxState = CType(resources.GetObject("gridSchedule.OcxState"), System.Windows.Forms.AxHost.State)
        Me.gridSchedule.Rows = 9
        Me.gridSchedule.Cols = 25
        Me.gridSchedule.Size = New System.Drawing.Size(2212, 474)
        Me.gridSchedule.TabIndex = 23
        '
        'tabRates
        '
        Me.tabRates.Controls.Add(Me.GroupBox1)
        Me.tabRates.Controls.Add(Me.gridRates)
        Me.tabRates.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabRates.Location = New System.Drawing.Point(4, 29)
        Me.tabRates.Name = "tabRates"
        Me.tabRates.Size = New System.Drawing.Size(1164, 563)
        Me.tabRates.TabIndex = 5
        Me.tabRates.Text = "   Rates   "
        Me.tabRates.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtRateCents)
        Me.GroupBox1.Controls.Add(Me.lblDot)
        Me.GroupBox1.Controls.Add(Me.txtRateDollars)
        Me.GroupBox1.Controls.Add(Me.cmdClearRateInputs)
        Me.GroupBox1.Controls.Add(Me.cmdUpdateRate)
        Me.GroupBox1.Controls.Add(Me.cmdAddRate)
        Me.GroupBox1.Controls.Add(Me.cmdDeleteRate)
        Me.GroupBox1.Controls.Add(Me.txtRateName)
        Me.GroupBox1.Controls.Add(Me.comboRateUnits)
        Me.GroupBox1.Controls.Add(Me.comboRateType)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 343)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1169, 116)
        Me.GroupBox1.TabIndex = 95
        Me.GroupBox1.TabStop = False
        '
        'lblDot
        '
        Me.lblDot.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDot.Location = New System.Drawing.Point(355, 25)
        Me.lblDot.Name = "lblDot"
        Me.lblDot.Size = New System.Drawing.Size(21, 22)
        Me.lblDot.TabIndex = 104
        Me.lblDot.Text = "."
        '
        'cmdClearRateInputs
        '
        Me.cmdClearRateInputs.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClearRateInputs.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClearRateInputs.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClearRateInputs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClearRateInputs.Location = New System.Drawing.Point(5, 49)
        Me.cmdClearRateInputs.Name = "cmdClearRateInputs"
        Me.cmdClearRateInputs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClearRateInputs.Size = New System.Drawing.Size(105, 30)
        Me.cmdClearRateInputs.TabIndex = 101
        Me.cmdClearRateInputs.Text = "Clear Inputs"
        Me.cmdClearRateInputs.UseVisualStyleBackColor = False
        '
        'cmdUpdateRate
        '
        Me.cmdUpdateRate.BackColor = System.Drawing.SystemColors.Control
        Me.cmdUpdateRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdUpdateRate.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUpdateRate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdUpdateRate.Location = New System.Drawing.Point(413, 65)
        Me.cmdUpdateRate.Name = "cmdUpdateRate"
        Me.cmdUpdateRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdUpdateRate.Size = New System.Drawing.Size(144, 41)
        Me.cmdUpdateRate.TabIndex = 99
        Me.cmdUpdateRate.Text = "Update This Rate"
        Me.cmdUpdateRate.UseVisualStyleBackColor = False
        '
        'cmdAddRate
        '
        Me.cmdAddRate.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAddRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddRate.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddRate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAddRate.Location = New System.Drawing.Point(566, 65)
        Me.cmdAddRate.Name = "cmdAddRate"
        Me.cmdAddRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddRate.Size = New System.Drawing.Size(144, 41)
        Me.cmdAddRate.TabIndex = 98
        Me.cmdAddRate.Text = "Add New Rate"
        Me.cmdAddRate.UseVisualStyleBackColor = False
        '
        'cmdDeleteRate
        '
        Me.cmdDeleteRate.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDeleteRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDeleteRate.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeleteRate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDeleteRate.Location = New System.Drawing.Point(259, 65)
        Me.cmdDeleteRate.Name = "cmdDeleteRate"
        Me.cmdDeleteRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDeleteRate.Size = New System.Drawing.Size(144, 41)
        Me.cmdDeleteRate.TabIndex = 100
        Me.cmdDeleteRate.Text = "Delete Rate"
        Me.cmdDeleteRate.UseVisualStyleBackColor = False
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(295, 25)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(21, 22)
        Me.Label9.TabIndex = 105
        Me.Label9.Text = "$"
        '
        'gridRates
        '
        Me.gridRates.Dock = System.Windows.Forms.DockStyle.Top
        Me.gridRates.Location = New System.Drawing.Point(0, 0)
        Me.gridRates.Name = "gridRates"
        Me.gridRates.OcxState = CType(resources.GetObject("gridRates.OcxState"), System.Windows.Forms.AxHost.State)
        Me.gridRates.Cols = 4
        Me.gridRates.FixedCols = 0
        Me.gridRates.Size = New System.Drawing.Size(1164, 590)
        Me.gridRates.TabIndex = 82
        '
        'tabHolidays
        '
        Me.tabHolidays.Controls.Add(Me.frameAddHoliday)
        Me.tabHolidays.Controls.Add(Me.frameDeleteHoliday)
        Me.tabHolidays.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabHolidays.Location = New System.Drawing.Point(4, 29)
        Me.tabHolidays.Name = "tabHolidays"
        Me.tabHolidays.Size = New System.Drawing.Size(1164, 563)
        Me.tabHolidays.TabIndex = 1
        Me.tabHolidays.Text = "  Holidays  "
        Me.tabHolidays.UseVisualStyleBackColor = True
        '
        'frameAddHoliday
        '
        Me.frameAddHoliday.BackColor = System.Drawing.SystemColors.Control
        Me.frameAddHoliday.Controls.Add(Me.cmdAddHoliday)
        Me.frameAddHoliday.Controls.Add(Me.txtHolidayDescription)
        Me.frameAddHoliday.Controls.Add(Me.mvCalendar)
        Me.frameAddHoliday.Controls.Add(Me.lblCalendar)
        Me.frameAddHoliday.Controls.Add(Me.lblHolidayDescription)
        Me.frameAddHoliday.Enabled = False
        Me.frameAddHoliday.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameAddHoliday.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameAddHoliday.Location = New System.Drawing.Point(428, 16)
        Me.frameAddHoliday.Name = "frameAddHoliday"
        Me.frameAddHoliday.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameAddHoliday.Size = New System.Drawing.Size(369, 384)
        Me.frameAddHoliday.TabIndex = 6
        Me.frameAddHoliday.TabStop = False
        '
        'cmdAddHoliday
        '
        Me.cmdAddHoliday.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAddHoliday.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddHoliday.Enabled = False
        Me.cmdAddHoliday.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddHoliday.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAddHoliday.Location = New System.Drawing.Point(19, 335)
        Me.cmdAddHoliday.Name = "cmdAddHoliday"
        Me.cmdAddHoliday.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddHoliday.Size = New System.Drawing.Size(161, 40)
        Me.cmdAddHoliday.TabIndex = 8
        Me.cmdAddHoliday.Text = "Add Holiday"
        Me.cmdAddHoliday.UseVisualStyleBackColor = False
        '
        'txtHolidayDescription
        '
        Me.txtHolidayDescription.AcceptsReturn = True
        Me.txtHolidayDescription.BackColor = System.Drawing.SystemColors.Window
        Me.txtHolidayDescription.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtHolidayDescription.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHolidayDescription.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtHolidayDescription.Location = New System.Drawing.Point(19, 308)
        Me.txtHolidayDescription.MaxLength = 0
        Me.txtHolidayDescription.Name = "txtHolidayDescription"
        Me.txtHolidayDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtHolidayDescription.Size = New System.Drawing.Size(339, 25)
        Me.txtHolidayDescription.TabIndex = 7
        '
        'mvCalendar
        '
        Me.mvCalendar.Location = New System.Drawing.Point(19, 49)
        Me.mvCalendar.Name = "mvCalendar"
        Me.mvCalendar.OcxState = CType(resources.GetObject("mvCalendar.OcxState"), System.Windows.Forms.AxHost.State)
        Me.mvCalendar.Size = New System.Drawing.Size(208, 188)
        Me.mvCalendar.TabIndex = 9
        '
        'lblCalendar
        '
        Me.lblCalendar.BackColor = System.Drawing.SystemColors.Control
        Me.lblCalendar.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCalendar.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCalendar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCalendar.Location = New System.Drawing.Point(19, 20)
        Me.lblCalendar.Name = "lblCalendar"
        Me.lblCalendar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCalendar.Size = New System.Drawing.Size(251, 33)
        Me.lblCalendar.TabIndex = 12
        Me.lblCalendar.Text = "Currently selected date = none"
        '
        'lblHolidayDescription
        '
        Me.lblHolidayDescription.BackColor = System.Drawing.SystemColors.Control
        Me.lblHolidayDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHolidayDescription.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHolidayDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHolidayDescription.Location = New System.Drawing.Point(19, 281)
        Me.lblHolidayDescription.Name = "lblHolidayDescription"
        Me.lblHolidayDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHolidayDescription.Size = New System.Drawing.Size(222, 23)
        Me.lblHolidayDescription.TabIndex = 10
        Me.lblHolidayDescription.Text = "Name for Holiday (Optional) "
        '
        'frameDeleteHoliday
        '
        Me.frameDeleteHoliday.BackColor = System.Drawing.SystemColors.Control
        Me.frameDeleteHoliday.Controls.Add(Me.cmdDeleteHoliday)
        Me.frameDeleteHoliday.Controls.Add(Me.listHolidays)
        Me.frameDeleteHoliday.Controls.Add(Me.lblDeleteHelp)
        Me.frameDeleteHoliday.Controls.Add(Me.lblCurrentHolidays)
        Me.frameDeleteHoliday.Enabled = False
        Me.frameDeleteHoliday.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frameDeleteHoliday.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameDeleteHoliday.Location = New System.Drawing.Point(16, 16)
        Me.frameDeleteHoliday.Name = "frameDeleteHoliday"
        Me.frameDeleteHoliday.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frameDeleteHoliday.Size = New System.Drawing.Size(404, 384)
        Me.frameDeleteHoliday.TabIndex = 2
        Me.frameDeleteHoliday.TabStop = False
        '
        'cmdDeleteHoliday
        '
        Me.cmdDeleteHoliday.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDeleteHoliday.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDeleteHoliday.Enabled = False
        Me.cmdDeleteHoliday.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeleteHoliday.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDeleteHoliday.Location = New System.Drawing.Point(10, 335)
        Me.cmdDeleteHoliday.Name = "cmdDeleteHoliday"
        Me.cmdDeleteHoliday.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDeleteHoliday.Size = New System.Drawing.Size(160, 40)
        Me.cmdDeleteHoliday.TabIndex = 4
        Me.cmdDeleteHoliday.Text = "Delete Holiday"
        Me.cmdDeleteHoliday.UseVisualStyleBackColor = False
        '
        'listHolidays
        '
        Me.listHolidays.BackColor = System.Drawing.SystemColors.Window
        Me.listHolidays.Cursor = System.Windows.Forms.Cursors.Default
        Me.listHolidays.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.listHolidays.ForeColor = System.Drawing.SystemColors.WindowText
        Me.listHolidays.ItemHeight = 17
        Me.listHolidays.Location = New System.Drawing.Point(10, 49)
        Me.listHolidays.Name = "listHolidays"
        Me.listHolidays.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.listHolidays.Size = New System.Drawing.Size(385, 140)
        Me.listHolidays.TabIndex = 3
        '
        'lblDeleteHelp
        '
        Me.lblDeleteHelp.BackColor = System.Drawing.SystemColors.Control
        Me.lblDeleteHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDeleteHelp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeleteHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDeleteHelp.Location = New System.Drawing.Point(10, 256)
        Me.lblDeleteHelp.Name = "lblDeleteHelp"
        Me.lblDeleteHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDeleteHelp.Size = New System.Drawing.Size(260, 60)
        Me.lblDeleteHelp.TabIndex = 11
        '
        'lblCurrentHolidays
        '
        Me.lblCurrentHolidays.BackColor = System.Drawing.SystemColors.Control
        Me.lblCurrentHolidays.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCurrentHolidays.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentHolidays.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCurrentHolidays.Location = New System.Drawing.Point(10, 20)
        Me.lblCurrentHolidays.Name = "lblCurrentHolidays"
        Me.lblCurrentHolidays.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCurrentHolidays.Size = New System.Drawing.Size(250, 33)
        Me.lblCurrentHolidays.TabIndex = 5
        Me.lblCurrentHolidays.Text = "Currently defined Holidays"
        '
        'tabConfig
        '
        Me.tabConfig.Controls.Add(Me.overlay_hide_fields)
        Me.tabConfig.Controls.Add(Me.mskinpMaxHoursSelectable)
        Me.tabConfig.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabConfig.Location = New System.Drawing.Point(4, 29)
        Me.tabConfig.Name = "tabConfig"
        Me.tabConfig.Size = New System.Drawing.Size(1164, 563)
        Me.tabConfig.TabIndex = 7
        Me.tabConfig.Text = "  Advanced  "
        Me.tabConfig.UseVisualStyleBackColor = True
        '
        'overlay_hide_fields
        '
        Me.overlay_hide_fields.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.overlay_hide_fields.BackColor = System.Drawing.Color.Wheat
        Me.overlay_hide_fields.CausesValidation = False
        Me.overlay_hide_fields.Controls.Add(Me.Label26)
        Me.overlay_hide_fields.Controls.Add(Me.txtLocalURL)
        Me.overlay_hide_fields.Controls.Add(Me.edManagementPhone)
        Me.overlay_hide_fields.Controls.Add(Me.mskServiceProviderPhone)
        Me.overlay_hide_fields.Controls.Add(Me.chkUseNewInvoicing)
        Me.overlay_hide_fields.Controls.Add(Me.Label24)
        Me.overlay_hide_fields.Controls.Add(Me.txtManagementPhoneExt)
        Me.overlay_hide_fields.Controls.Add(Me.txtManagementEmail)
        Me.overlay_hide_fields.Controls.Add(Me.Label23)
        Me.overlay_hide_fields.Controls.Add(Me.Label4)
        Me.overlay_hide_fields.Controls.Add(Me.GroupBox2)
        Me.overlay_hide_fields.Controls.Add(Me.Label22)
        Me.overlay_hide_fields.Controls.Add(Me.Label21)
        Me.overlay_hide_fields.Controls.Add(Me.btnWriteTenantUserData)
        Me.overlay_hide_fields.Controls.Add(Me.cboMinMinutes)
        Me.overlay_hide_fields.Controls.Add(Me.cboMinHours)
        Me.overlay_hide_fields.Controls.Add(Me.Label17)
        Me.overlay_hide_fields.Controls.Add(Me.Label18)
        Me.overlay_hide_fields.Controls.Add(Me.Label19)
        Me.overlay_hide_fields.Controls.Add(Me.Label16)
        Me.overlay_hide_fields.Controls.Add(Me.cboMaxMins)
        Me.overlay_hide_fields.Controls.Add(Me.Label15)
        Me.overlay_hide_fields.Controls.Add(Me.cboMaxHours)
        Me.overlay_hide_fields.Controls.Add(Me.Label14)
        Me.overlay_hide_fields.Controls.Add(Me.btnInstallFolder)
        Me.overlay_hide_fields.Controls.Add(Me.cboSessionTimeout)
        Me.overlay_hide_fields.Controls.Add(Me.Label13)
        Me.overlay_hide_fields.Controls.Add(Me.Label12)
        Me.overlay_hide_fields.Controls.Add(Me.txtInstallFolder)
        Me.overlay_hide_fields.Controls.Add(Me.Label11)
        Me.overlay_hide_fields.Controls.Add(Me.comboMasterTenant)
        Me.overlay_hide_fields.Controls.Add(Me.Label10)
        Me.overlay_hide_fields.Controls.Add(Me.txtURL)
        Me.overlay_hide_fields.Controls.Add(Me.txtManagementAddress3)
        Me.overlay_hide_fields.Controls.Add(Me.cboManagementState)
        Me.overlay_hide_fields.Controls.Add(Me.txtManagementCountry)
        Me.overlay_hide_fields.Controls.Add(Me.txtManagementZipCode)
        Me.overlay_hide_fields.Controls.Add(Me.txtManagementCity)
        Me.overlay_hide_fields.Controls.Add(Me.txtManagementAddress2)
        Me.overlay_hide_fields.Controls.Add(Me.txtManagementAddress1)
        Me.overlay_hide_fields.Controls.Add(Me.Label1)
        Me.overlay_hide_fields.Controls.Add(Me.btnUpdateConfiguration)
        Me.overlay_hide_fields.Controls.Add(Me.txtDBVersion)
        Me.overlay_hide_fields.Controls.Add(Me.Label3)
        Me.overlay_hide_fields.Controls.Add(Me.txtServiceProviderName)
        Me.overlay_hide_fields.Controls.Add(Me.Label2)
        Me.overlay_hide_fields.Controls.Add(Me.txtPropMgrName)
        Me.overlay_hide_fields.Controls.Add(Me.lblPropMgrName)
        Me.overlay_hide_fields.Location = New System.Drawing.Point(0, 0)
        Me.overlay_hide_fields.Name = "overlay_hide_fields"
        Me.overlay_hide_fields.Size = New System.Drawing.Size(1153, 545)
        Me.overlay_hide_fields.TabIndex = 106
        Me.overlay_hide_fields.TabStop = False
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Wheat
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(96, 64)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(205, 26)
        Me.Label26.TabIndex = 183
        Me.Label26.Text = "Internal Network URL:"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtLocalURL
        '
        Me.txtLocalURL.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLocalURL.Location = New System.Drawing.Point(312, 63)
        Me.txtLocalURL.Name = "txtLocalURL"
        Me.txtLocalURL.Size = New System.Drawing.Size(336, 27)
        Me.txtLocalURL.TabIndex = 182
        Me.txtLocalURL.Text = "http://203.0.113.10:8808/IxvoLor/"
        '
        'edManagementPhone
        '
        Me.edManagementPhone.Location = New System.Drawing.Point(838, 193)
        Me.edManagementPhone.Mask = "(999) 000-0000"
        Me.edManagementPhone.Name = "edManagementPhone"
        Me.edManagementPhone.Size = New System.Drawing.Size(169, 29)
        Me.edManagementPhone.TabIndex = 181
        '
        'mskServiceProviderPhone
        '
        Me.mskServiceProviderPhone.Location = New System.Drawing.Point(838, 307)
        Me.mskServiceProviderPhone.Mask = "(999) 000-0000"
        Me.mskServiceProviderPhone.Name = "mskServiceProviderPhone"
        Me.mskServiceProviderPhone.Size = New System.Drawing.Size(169, 29)
        Me.mskServiceProviderPhone.TabIndex = 180
        '
        'chkUseNewInvoicing
        '
        Me.chkUseNewInvoicing.AutoSize = True
        Me.chkUseNewInvoicing.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkUseNewInvoicing.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseNewInvoicing.Location = New System.Drawing.Point(115, 240)
        Me.chkUseNewInvoicing.Name = "chkUseNewInvoicing"
        Me.chkUseNewInvoicing.Size = New System.Drawing.Size(211, 21)
        Me.chkUseNewInvoicing.TabIndex = 179
        Me.chkUseNewInvoicing.Text = "Use new invoicing algorithm"
        Me.chkUseNewInvoicing.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(1001, 198)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(40, 28)
        Me.Label24.TabIndex = 178
        Me.Label24.Text = "ext."
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtManagementPhoneExt
        '
        Me.txtManagementPhoneExt.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtManagementPhoneExt.Location = New System.Drawing.Point(1038, 198)
        Me.txtManagementPhoneExt.MaxLength = 8
        Me.txtManagementPhoneExt.Name = "txtManagementPhoneExt"
        Me.txtManagementPhoneExt.Size = New System.Drawing.Size(62, 27)
        Me.txtManagementPhoneExt.TabIndex = 177
        '
        'txtManagementEmail
        '
        Me.txtManagementEmail.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtManagementEmail.Location = New System.Drawing.Point(838, 228)
        Me.txtManagementEmail.Name = "txtManagementEmail"
        Me.txtManagementEmail.Size = New System.Drawing.Size(313, 27)
        Me.txtManagementEmail.TabIndex = 176
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(749, 228)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(91, 28)
        Me.Label23.TabIndex = 175
        Me.Label23.Text = "Mgt email:"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(979, 340)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 28)
        Me.Label4.TabIndex = 133
        Me.Label4.Text = "DB version:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label20)
        Me.GroupBox2.Controls.Add(Me.txtUserIntroLetter)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(10, 377)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(993, 176)
        Me.GroupBox2.TabIndex = 174
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Welcome message"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(83, 30)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(964, 16)
        Me.Label20.TabIndex = 172
        Me.Label20.Text = "CUSTOM MERGE TEXT: {URL} = website address  {tenant} = tenant name {user} = user n" &
    "ame  {m_phone} = building mgt phone #  {m_email} mgt email"
        '
        'txtUserIntroLetter
        '
        Me.txtUserIntroLetter.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserIntroLetter.Location = New System.Drawing.Point(8, 53)
        Me.txtUserIntroLetter.Multiline = True
        Me.txtUserIntroLetter.Name = "txtUserIntroLetter"
        Me.txtUserIntroLetter.Size = New System.Drawing.Size(977, 113)
        Me.txtUserIntroLetter.TabIndex = 171
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(720, 198)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(120, 28)
        Me.Label22.TabIndex = 172
        Me.Label22.Text = "Mgt phone:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(760, 130)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(78, 29)
        Me.Label21.TabIndex = 171
        Me.Label21.Text = "City:"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnWriteTenantUserData
        '
        Me.btnWriteTenantUserData.BackColor = System.Drawing.SystemColors.Control
        Me.btnWriteTenantUserData.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnWriteTenantUserData.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnWriteTenantUserData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnWriteTenantUserData.Location = New System.Drawing.Point(1028, 416)
        Me.btnWriteTenantUserData.Name = "btnWriteTenantUserData"
        Me.btnWriteTenantUserData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnWriteTenantUserData.Size = New System.Drawing.Size(123, 34)
        Me.btnWriteTenantUserData.TabIndex = 170
        Me.btnWriteTenantUserData.Text = "Write Datafile"
        Me.btnWriteTenantUserData.UseVisualStyleBackColor = False
        '
        'cboMinMinutes
        '
        Me.cboMinMinutes.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboMinMinutes.Items.AddRange(New Object() {"0", "5", "10", "15", "20", "25", "30", "35", "40", "45", "50", "55"})
        Me.cboMinMinutes.Location = New System.Drawing.Point(587, 204)
        Me.cboMinMinutes.Name = "cboMinMinutes"
        Me.cboMinMinutes.Size = New System.Drawing.Size(65, 27)
        Me.cboMinMinutes.TabIndex = 167
        '
        'cboMinHours
        '
        Me.cboMinHours.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboMinHours.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "12", "18", "24"})
        Me.cboMinHours.Location = New System.Drawing.Point(493, 204)
        Me.cboMinHours.Name = "cboMinHours"
        Me.cboMinHours.Size = New System.Drawing.Size(65, 27)
        Me.cboMinHours.TabIndex = 166
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Wheat
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(646, 208)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(44, 26)
        Me.Label17.TabIndex = 165
        Me.Label17.Text = "min"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Wheat
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(554, 208)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(29, 26)
        Me.Label18.TabIndex = 163
        Me.Label18.Text = "hr"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Wheat
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(418, 207)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(74, 27)
        Me.Label19.TabIndex = 161
        Me.Label19.Text = "Minimum:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Wheat
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(380, 208)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(34, 26)
        Me.Label16.TabIndex = 160
        Me.Label16.Text = "min"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboMaxMins
        '
        Me.cboMaxMins.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboMaxMins.Items.AddRange(New Object() {"0", "5", "10", "15", "20", "25", "30", "35", "40", "45", "50", "55"})
        Me.cboMaxMins.Location = New System.Drawing.Point(313, 204)
        Me.cboMaxMins.Name = "cboMaxMins"
        Me.cboMaxMins.Size = New System.Drawing.Size(65, 27)
        Me.cboMaxMins.TabIndex = 159
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Wheat
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(283, 208)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(27, 26)
        Me.Label15.TabIndex = 158
        Me.Label15.Text = "hr"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboMaxHours
        '
        Me.cboMaxHours.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboMaxHours.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "12", "18", "24", "36", "48", "72", "96", "168"})
        Me.cboMaxHours.Location = New System.Drawing.Point(220, 204)
        Me.cboMaxHours.Name = "cboMaxHours"
        Me.cboMaxHours.Size = New System.Drawing.Size(64, 27)
        Me.cboMaxHours.TabIndex = 157
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Wheat
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(37, 206)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(179, 27)
        Me.Label14.TabIndex = 156
        Me.Label14.Text = "Max request length:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnInstallFolder
        '
        Me.btnInstallFolder.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnInstallFolder.Location = New System.Drawing.Point(604, 137)
        Me.btnInstallFolder.Name = "btnInstallFolder"
        Me.btnInstallFolder.Size = New System.Drawing.Size(44, 28)
        Me.btnInstallFolder.TabIndex = 155
        Me.btnInstallFolder.Text = "..."
        '
        'cboSessionTimeout
        '
        Me.cboSessionTimeout.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSessionTimeout.Items.AddRange(New Object() {"3", "4", "5", "6", "7", "8", "9", "10", "15", "20", "30", "45", "60"})
        Me.cboSessionTimeout.Location = New System.Drawing.Point(312, 170)
        Me.cboSessionTimeout.Name = "cboSessionTimeout"
        Me.cboSessionTimeout.Size = New System.Drawing.Size(113, 27)
        Me.cboSessionTimeout.TabIndex = 154
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Wheat
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(64, 171)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(237, 24)
        Me.Label13.TabIndex = 153
        Me.Label13.Text = "Web session timeout (minutes) :"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Wheat
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(88, 139)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(213, 24)
        Me.Label12.TabIndex = 152
        Me.Label12.Text = "Website source install folder:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtInstallFolder
        '
        Me.txtInstallFolder.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInstallFolder.Location = New System.Drawing.Point(312, 137)
        Me.txtInstallFolder.Name = "txtInstallFolder"
        Me.txtInstallFolder.ReadOnly = True
        Me.txtInstallFolder.Size = New System.Drawing.Size(292, 27)
        Me.txtInstallFolder.TabIndex = 151
        Me.txtInstallFolder.Text = "C:\IxvoLor_webServer\IxvoLor"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Wheat
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(5, 105)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(296, 26)
        Me.Label11.TabIndex = 148
        Me.Label11.Text = "ADMINISTRATOR TENANT (management):"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'comboMasterTenant
        '
        Me.comboMasterTenant.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboMasterTenant.Items.AddRange(New Object() {"2", "2 1/2", "3", "3 1/2", "4", "4 1/2", "5"})
        Me.comboMasterTenant.Location = New System.Drawing.Point(312, 102)
        Me.comboMasterTenant.Name = "comboMasterTenant"
        Me.comboMasterTenant.Size = New System.Drawing.Size(336, 27)
        Me.comboMasterTenant.TabIndex = 147
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Wheat
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(180, 28)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(121, 26)
        Me.Label10.TabIndex = 146
        Me.Label10.Text = "Website URL:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtURL
        '
        Me.txtURL.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtURL.Location = New System.Drawing.Point(312, 27)
        Me.txtURL.Name = "txtURL"
        Me.txtURL.Size = New System.Drawing.Size(336, 27)
        Me.txtURL.TabIndex = 145
        Me.txtURL.Text = "http://203.0.113.10:8808/IxvoLor/"
        '
        'txtManagementAddress3
        '
        Me.txtManagementAddress3.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtManagementAddress3.Location = New System.Drawing.Point(845, 560)
        Me.txtManagementAddress3.Name = "txtManagementAddress3"
        Me.txtManagementAddress3.Size = New System.Drawing.Size(311, 27)
        Me.txtManagementAddress3.TabIndex = 144
        '
        'cboManagementState
        '
        Me.cboManagementState.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboManagementState.Location = New System.Drawing.Point(989, 129)
        Me.cboManagementState.Name = "cboManagementState"
        Me.cboManagementState.Size = New System.Drawing.Size(63, 27)
        Me.cboManagementState.TabIndex = 143
        '
        'txtManagementCountry
        '
        Me.txtManagementCountry.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtManagementCountry.Location = New System.Drawing.Point(838, 161)
        Me.txtManagementCountry.Name = "txtManagementCountry"
        Me.txtManagementCountry.Size = New System.Drawing.Size(156, 27)
        Me.txtManagementCountry.TabIndex = 142
        Me.txtManagementCountry.Text = Me.DEFAULT_COUNTRY
        '
        'txtManagementZipCode
        '
        Me.txtManagementZipCode.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtManagementZipCode.Location = New System.Drawing.Point(1049, 129)
        Me.txtManagementZipCode.Name = "txtManagementZipCode"
        Me.txtManagementZipCode.Size = New System.Drawing.Size(104, 27)
        Me.txtManagementZipCode.TabIndex = 141
        '
        'txtManagementCity
        '
        Me.txtManagementCity.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtManagementCity.Location = New System.Drawing.Point(838, 130)
        Me.txtManagementCity.Name = "txtManagementCity"
        Me.txtManagementCity.Size = New System.Drawing.Size(148, 27)
        Me.txtManagementCity.TabIndex = 139
        '
        'txtManagementAddress2
        '
        Me.txtManagementAddress2.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtManagementAddress2.Location = New System.Drawing.Point(838, 95)
        Me.txtManagementAddress2.Name = "txtManagementAddress2"
        Me.txtManagementAddress2.Size = New System.Drawing.Size(315, 27)
        Me.txtManagementAddress2.TabIndex = 138
        '
        'txtManagementAddress1
        '
        Me.txtManagementAddress1.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtManagementAddress1.Location = New System.Drawing.Point(838, 64)
        Me.txtManagementAddress1.Name = "txtManagementAddress1"
        Me.txtManagementAddress1.Size = New System.Drawing.Size(315, 27)
        Me.txtManagementAddress1.TabIndex = 137
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(646, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(194, 28)
        Me.Label1.TabIndex = 136
        Me.Label1.Text = "Invoice return address:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnUpdateConfiguration
        '
        Me.btnUpdateConfiguration.BackColor = System.Drawing.SystemColors.Control
        Me.btnUpdateConfiguration.Enabled = False
        Me.btnUpdateConfiguration.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUpdateConfiguration.Location = New System.Drawing.Point(1009, 501)
        Me.btnUpdateConfiguration.Name = "btnUpdateConfiguration"
        Me.btnUpdateConfiguration.Size = New System.Drawing.Size(147, 39)
        Me.btnUpdateConfiguration.TabIndex = 135
        Me.btnUpdateConfiguration.Text = "Save"
        Me.btnUpdateConfiguration.UseVisualStyleBackColor = False
        '
        'txtDBVersion
        '
        Me.txtDBVersion.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtDBVersion.Location = New System.Drawing.Point(1079, 340)
        Me.txtDBVersion.Name = "txtDBVersion"
        Me.txtDBVersion.ReadOnly = True
        Me.txtDBVersion.Size = New System.Drawing.Size(69, 29)
        Me.txtDBVersion.TabIndex = 134
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(685, 300)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(155, 29)
        Me.Label3.TabIndex = 130
        Me.Label3.Text = "Installer phone #:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtServiceProviderName
        '
        Me.txtServiceProviderName.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtServiceProviderName.Location = New System.Drawing.Point(838, 271)
        Me.txtServiceProviderName.Name = "txtServiceProviderName"
        Me.txtServiceProviderName.Size = New System.Drawing.Size(313, 27)
        Me.txtServiceProviderName.TabIndex = 128
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(712, 271)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(128, 28)
        Me.Label2.TabIndex = 127
        Me.Label2.Text = "Installed by:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPropMgrName
        '
        Me.txtPropMgrName.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPropMgrName.Location = New System.Drawing.Point(838, 28)
        Me.txtPropMgrName.Name = "txtPropMgrName"
        Me.txtPropMgrName.Size = New System.Drawing.Size(315, 27)
        Me.txtPropMgrName.TabIndex = 125
        '
        'lblPropMgrName
        '
        Me.lblPropMgrName.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPropMgrName.Location = New System.Drawing.Point(655, 28)
        Me.lblPropMgrName.Name = "lblPropMgrName"
        Me.lblPropMgrName.Size = New System.Drawing.Size(185, 29)
        Me.lblPropMgrName.TabIndex = 124
        Me.lblPropMgrName.Text = "Building Management:"
        Me.lblPropMgrName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'mskinpMaxHoursSelectable
        '
        Me.mskinpMaxHoursSelectable.Location = New System.Drawing.Point(377, 220)
        Me.mskinpMaxHoursSelectable.Name = "mskinpMaxHoursSelectable"
        Me.mskinpMaxHoursSelectable.OcxState = CType(resources.GetObject("mskinpMaxHoursSelectable.OcxState"), System.Windows.Forms.AxHost.State)
        Me.mskinpMaxHoursSelectable.Size = New System.Drawing.Size(30, 26)
        Me.mskinpMaxHoursSelectable.TabIndex = 105
        Me.mskinpMaxHoursSelectable.Visible = False
        '
        'tab_Exit
        '
        Me.tab_Exit.Controls.Add(Me.btnExit)
        Me.tab_Exit.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tab_Exit.Location = New System.Drawing.Point(4, 29)
        Me.tab_Exit.Name = "tab_Exit"
        Me.tab_Exit.Size = New System.Drawing.Size(1164, 563)
        Me.tab_Exit.TabIndex = 8
        Me.tab_Exit.Text = "   Exit Configuration  "
        Me.tab_Exit.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.BackColor = System.Drawing.SystemColors.Control
        Me.btnExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnExit.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnExit.Location = New System.Drawing.Point(428, 212)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnExit.Size = New System.Drawing.Size(327, 40)
        Me.btnExit.TabIndex = 2
        Me.btnExit.Text = "Exit IxvoLor Configuration Interface"
        Me.btnExit.UseVisualStyleBackColor = False
        '
        'tabsDB
        '
        Me.tabsDB.Controls.Add(Me._tabsDB_TabPage0)
        Me.tabsDB.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabsDB.ItemSize = New System.Drawing.Size(50, 25)
        Me.tabsDB.Location = New System.Drawing.Point(28, 20)
        Me.tabsDB.Name = "tabsDB"
        Me.tabsDB.SelectedIndex = 0
        Me.tabsDB.Size = New System.Drawing.Size(510, 142)
        Me.tabsDB.TabIndex = 15
        '
        '_tabsDB_TabPage0
        '
        Me._tabsDB_TabPage0.Controls.Add(Me.chkUseDefaultDB)
        Me._tabsDB_TabPage0.Controls.Add(Me.txtOpenDB)
        Me._tabsDB_TabPage0.Controls.Add(Me.btnBrowseDB)
        Me._tabsDB_TabPage0.Controls.Add(Me.cmdOpenDB)
        Me._tabsDB_TabPage0.Location = New System.Drawing.Point(4, 29)
        Me._tabsDB_TabPage0.Name = "_tabsDB_TabPage0"
        Me._tabsDB_TabPage0.Size = New System.Drawing.Size(502, 109)
        Me._tabsDB_TabPage0.TabIndex = 0
        Me._tabsDB_TabPage0.Text = "   Open Database   "
        '
        'chkUseDefaultDB
        '
        Me.chkUseDefaultDB.Checked = True
        Me.chkUseDefaultDB.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseDefaultDB.Location = New System.Drawing.Point(96, 59)
        Me.chkUseDefaultDB.Name = "chkUseDefaultDB"
        Me.chkUseDefaultDB.Size = New System.Drawing.Size(211, 30)
        Me.chkUseDefaultDB.TabIndex = 17
        Me.chkUseDefaultDB.Text = "Use Default Database"
        '
        'txtOpenDB
        '
        Me.txtOpenDB.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOpenDB.Location = New System.Drawing.Point(10, 10)
        Me.txtOpenDB.Name = "txtOpenDB"
        Me.txtOpenDB.Size = New System.Drawing.Size(441, 27)
        Me.txtOpenDB.TabIndex = 16
        Me.txtOpenDB.Text = "select IxvoLor database to configure"
        Me.txtOpenDB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnBrowseDB
        '
        Me.btnBrowseDB.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowseDB.Location = New System.Drawing.Point(452, 10)
        Me.btnBrowseDB.Name = "btnBrowseDB"
        Me.btnBrowseDB.Size = New System.Drawing.Size(38, 28)
        Me.btnBrowseDB.TabIndex = 15
        Me.btnBrowseDB.Text = "..."
        '
        'cmdOpenDB
        '
        Me.cmdOpenDB.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOpenDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOpenDB.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOpenDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOpenDB.Location = New System.Drawing.Point(317, 49)
        Me.cmdOpenDB.Name = "cmdOpenDB"
        Me.cmdOpenDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOpenDB.Size = New System.Drawing.Size(173, 41)
        Me.cmdOpenDB.TabIndex = 14
        Me.cmdOpenDB.Text = "Open Database"
        Me.cmdOpenDB.UseVisualStyleBackColor = False
        '
        'saveFile_IxvoLorDB
        '
        Me.saveFile_IxvoLorDB.DefaultExt = "s"
        '
        'browserInstallFolder
        '
        Me.browserInstallFolder.Description = "IxvoLor Web source files folder"
        Me.browserInstallFolder.SelectedPath = "C:\IxvoLor_webServer\IxvoLor\"
        '
        'Main_Window
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1172, 596)
        Me.Controls.Add(Me.tabsMain)
        Me.Controls.Add(Me.tabsDB)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 30)
        Me.Name = "Main_Window"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "DorroTo IxvoLor Configuration Interface"
        CType(Me.mskinpOPCDeviceAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskInstanceNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskinpZoneNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabsMain.ResumeLayout(False)
        Me.tabTenants.ResumeLayout(False)
        CType(Me.gridTenants, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameEditTenant.ResumeLayout(False)
        Me.frameEditTenant.PerformLayout()
        Me.frameZones.ResumeLayout(False)
        CType(Me.mskinpZoneMultiplier2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskinpZoneMultiplier3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskinpZoneMultiplier1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabUsers.ResumeLayout(False)
        Me.frameUserBottomFrame.ResumeLayout(False)
        Me.frameUserBottomFrame.PerformLayout()
        CType(Me.mskinpFindByZone, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameAddUser.ResumeLayout(False)
        Me.frameAddUser.PerformLayout()
        CType(Me.mskinpAccessCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabZones.ResumeLayout(False)
        Me.frameZoneButtons.ResumeLayout(False)
        Me.frameZoneButtons.PerformLayout()
        CType(Me.gridZones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSchedules.ResumeLayout(False)
        Me.frameAddSchedule.ResumeLayout(False)
        Me.frameAddSchedule.PerformLayout()
        CType(Me.gridSchedule, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabRates.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.gridRates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabHolidays.ResumeLayout(False)
        Me.frameAddHoliday.ResumeLayout(False)
        Me.frameAddHoliday.PerformLayout()
        CType(Me.mvCalendar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frameDeleteHoliday.ResumeLayout(False)
        Me.tabConfig.ResumeLayout(False)
        Me.overlay_hide_fields.ResumeLayout(False)
        Me.overlay_hide_fields.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.mskinpMaxHoursSelectable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Exit.ResumeLayout(False)
        Me.tabsDB.ResumeLayout(False)
        Me._tabsDB_TabPage0.ResumeLayout(False)
        Me._tabsDB_TabPage0.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents mskinpZoneMultiplier3 As AxMSMask.AxMaskEdBox
    Public WithEvents mskinpZoneMultiplier1 As AxMSMask.AxMaskEdBox
    Friend WithEvents lvZones As System.Windows.Forms.ListView
    Friend WithEvents Zone As System.Windows.Forms.ColumnHeader
    Public WithEvents tabsDB As System.Windows.Forms.TabControl
    Public WithEvents _tabsDB_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents cmdOpenDB As System.Windows.Forms.Button
    Friend WithEvents tab_Exit As System.Windows.Forms.TabPage
    Friend WithEvents frameAddSchedule As System.Windows.Forms.GroupBox
    Friend WithEvents txtNewScheduleName As System.Windows.Forms.TextBox
    Friend WithEvents lblNewSchedule As System.Windows.Forms.Label
    Public WithEvents cmdAddNewSchedule As System.Windows.Forms.Button
    Friend WithEvents txtEditScheduleName As System.Windows.Forms.TextBox
    Public WithEvents cmdEditScheduleName As System.Windows.Forms.Button
    Public WithEvents cmdSaveScheduleName As System.Windows.Forms.Button
    Public WithEvents cmdFindUser As System.Windows.Forms.Button
    Public WithEvents comboTenantSchedule As System.Windows.Forms.ComboBox
    Friend WithEvents openFile_LateshiftDB As System.Windows.Forms.OpenFileDialog
    Friend WithEvents saveFile_IxvoLorDB As System.Windows.Forms.SaveFileDialog
    Public WithEvents tabTenants As System.Windows.Forms.TabPage
    Public WithEvents tabHolidays As System.Windows.Forms.TabPage
    Public WithEvents tabSchedules As System.Windows.Forms.TabPage
    Public WithEvents tabUsers As System.Windows.Forms.TabPage
    Public WithEvents tabZones As System.Windows.Forms.TabPage
    Public WithEvents tabRates As System.Windows.Forms.TabPage
    Public WithEvents tabConfig As System.Windows.Forms.TabPage
    Friend WithEvents txtOpenDB As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowseDB As System.Windows.Forms.Button
    Friend WithEvents openFileDatabase As System.Windows.Forms.OpenFileDialog
    Public WithEvents mskinpFindByZone As AxMSMask.AxMaskEdBox
    Public WithEvents cmdFindUserByZone As System.Windows.Forms.Button
    Public WithEvents cmdNextUserByZone As System.Windows.Forms.Button
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Public WithEvents mskinpMaxHoursSelectable As AxMSMask.AxMaskEdBox
    Friend WithEvents overlay_hide_fields As System.Windows.Forms.GroupBox
    Friend WithEvents lblPropMgrName As System.Windows.Forms.Label
    Friend WithEvents txtPropMgrName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtServiceProviderName As System.Windows.Forms.TextBox
    Friend WithEvents txtDBVersion As System.Windows.Forms.TextBox
    Friend WithEvents btnUpdateConfiguration As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtManagementAddress1 As System.Windows.Forms.TextBox
    Friend WithEvents txtManagementAddress2 As System.Windows.Forms.TextBox
    Friend WithEvents txtManagementCity As System.Windows.Forms.TextBox
    Friend WithEvents txtManagementZipCode As System.Windows.Forms.TextBox
    Friend WithEvents txtManagementCountry As System.Windows.Forms.TextBox
    Friend WithEvents cboManagementState As System.Windows.Forms.ComboBox
    Friend WithEvents txtManagementAddress3 As System.Windows.Forms.TextBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents cmdPrintUserCard As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents frameUserBottomFrame As System.Windows.Forms.GroupBox
    Public WithEvents cmdDeleteUser As System.Windows.Forms.Button
    Friend WithEvents frameZoneButtons As System.Windows.Forms.GroupBox
    Public WithEvents comboAttribute As System.Windows.Forms.ComboBox
    Public WithEvents comboObjectType As System.Windows.Forms.ComboBox
    Friend WithEvents cmdDeleteZone As System.Windows.Forms.Button

    Public WithEvents txtOPCTagName As System.Windows.Forms.TextBox
    Public WithEvents comboRate As System.Windows.Forms.ComboBox
    Public WithEvents cmdClearZoneInputs As System.Windows.Forms.Button
    Public WithEvents cmdUpdateZone As System.Windows.Forms.Button
    Public WithEvents cmdAddZone As System.Windows.Forms.Button
    Public WithEvents txtZoneName As System.Windows.Forms.TextBox
    Public WithEvents mskinpOPCDeviceAddress As AxMSMask.AxMaskEdBox
    Public WithEvents mskInstanceNumber As AxMSMask.AxMaskEdBox
    Public WithEvents mskinpZoneNumber As AxMSMask.AxMaskEdBox
    Public WithEvents lblBillingRate As System.Windows.Forms.Label
    Public WithEvents lblZoneTenantName As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents txtRateCents As System.Windows.Forms.TextBox
    Friend WithEvents lblDot As System.Windows.Forms.Label
    Public WithEvents txtRateDollars As System.Windows.Forms.TextBox
    Public WithEvents cmdClearRateInputs As System.Windows.Forms.Button
    Public WithEvents cmdUpdateRate As System.Windows.Forms.Button
    Public WithEvents cmdAddRate As System.Windows.Forms.Button
    Public WithEvents cmdDeleteRate As System.Windows.Forms.Button
    Public WithEvents txtRateName As System.Windows.Forms.TextBox
    Public WithEvents comboRateUnits As System.Windows.Forms.ComboBox
    Public WithEvents comboRateType As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents lblLogin As System.Windows.Forms.Label
    Public WithEvents txtLogin As System.Windows.Forms.TextBox
    Friend WithEvents btnVerifyTag As System.Windows.Forms.Button
    Public WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtURL As System.Windows.Forms.TextBox
    Public WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents comboMasterTenant As System.Windows.Forms.ComboBox
    Friend WithEvents chkboxAdministrator As System.Windows.Forms.CheckBox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtInstallFolder As System.Windows.Forms.TextBox
    Friend WithEvents cboSessionTimeout As System.Windows.Forms.ComboBox
    Public WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents browserInstallFolder As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnInstallFolder As System.Windows.Forms.Button
    Friend WithEvents cboMaxHours As System.Windows.Forms.ComboBox
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cboMaxMins As System.Windows.Forms.ComboBox
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cboMinMinutes As System.Windows.Forms.ComboBox
    Friend WithEvents cboMinHours As System.Windows.Forms.ComboBox
    Friend WithEvents chkUseDefaultDB As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncludeRates As System.Windows.Forms.CheckBox
    Friend WithEvents chkIncludeIntro As System.Windows.Forms.CheckBox
    Public WithEvents btnPrintAll As System.Windows.Forms.Button
    Public WithEvents btnWriteTenantUserData As System.Windows.Forms.Button
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtUserIntroLetter As System.Windows.Forms.TextBox
    Friend WithEvents txtManagementEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtManagementPhoneExt As System.Windows.Forms.TextBox
    Public WithEvents txtPassword As System.Windows.Forms.TextBox
    Public WithEvents Label28 As System.Windows.Forms.Label
    Public WithEvents cmdNextUser As System.Windows.Forms.Button
    Public WithEvents txtSearchUser As System.Windows.Forms.TextBox
    Public WithEvents txtIPAddress As System.Windows.Forms.TextBox
    Friend WithEvents chkUseNewInvoicing As System.Windows.Forms.CheckBox
    Friend WithEvents chkSuperUser As System.Windows.Forms.CheckBox
    Friend WithEvents Label25 As System.Windows.Forms.Label

    Friend WithEvents isBACnet As System.Windows.Forms.CheckBox
    Public WithEvents BACDevType As System.Windows.Forms.ComboBox
    Friend WithEvents edManagementPhone As System.Windows.Forms.MaskedTextBox
    Friend WithEvents mskServiceProviderPhone As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtPhoneNumber As System.Windows.Forms.MaskedTextBox
    Public WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtLocalURL As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
End Class
