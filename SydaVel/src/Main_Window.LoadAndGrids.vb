' Loads the configuration form and fills its schedule, holiday and user grids from the database,
' and writes the schedule grid back. Load checks the license, opens a log file and the database,
' and branches on the database result. The Read*_FromDB methods query activeConn through ADODB
' recordsets and rebuild their lists or grids, with InitUserData and InitScheduleData expected to
' lay out headers first. SkipClickEvent mutes the user and zone grid handlers while rows are
' rebuilt. Grid_Selection_* carries the rectangle from the schedule SelChange handler to
' UpdateGridCells, and comboSchedules.Tag carries the current schedule key from
' ReadSchedules_FromDB to WriteSchedule_ToDB.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.OleDb
Imports MSFlexGridLib
Imports System.IO
Imports SydaVel.Utility

Partial Friend Class Main_Window
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' A failed license check shows its message and ends the process before any form state is
    ''' touched, so no later step runs without a valid license.
    ''' </summary>
    Private Sub Main_Window_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Try
            Dim errorMessage As String = ""
            Dim InterfaceList As String = ""
            Dim DefaultTCPPort As String = ""
            Dim TenantConfiguredForPhone As Boolean = False
            If Licenser.checkLicense(False, GetLicenseKey.IxvoLor_Licensing.IdentifierType.CONFIGURE_INTERFACES, errorMessage, InterfaceList, False, DefaultTCPPort, TenantConfiguredForPhone) = False Then
                MsgBox(errorMessage)
                End
            Else
                ' InStr returns a 1-based position or 0, and Option Strict Off turns that into a
                ' Boolean, so any match is True. For instance, "Phone,Web" lowercases to
                ' "phone,web", giving positions 1 and 7, so both flags become True.
                bUsingPhoneInterface = InStr(InterfaceList.ToLower(), "phone")
                bUsingWebInterface = InStr(InterfaceList.ToLower(), "web")
            End If

            ReactToEvents = False   ' Don't perform code in the various *.onChange events until after the database has been opened and data has been loaded into the form

            ASI_DB_File = "IxvoLor.mdb"
            fso = CreateObject("Scripting.FileSystemObject")

            ' Open log file that will contain the SQL statements executed and what was returned from the database
            If Directory.Exists("Logs") = False Then Directory.CreateDirectory("Logs")
            ' Str puts a leading space before a positive number, and Timer is seconds since
            ' midnight, so each start writes to a file such as "ConfigureDB 41234.5.Log". The True
            ' argument appends if that name already exists.
            txtStream = New System.IO.StreamWriter("Logs/" & "ConfigureDB" & Str(VB.Timer) & ".Log", True)
            txtStream.WriteLine("Program initializing at " & Date.Now.ToString)

            txtOpenDB.Text = openFileDatabase.FileName

            Randomize()
            ' "Prelim" sends the user to the browse dialog, "Problem" ends the program, and "OK"
            ' or any other result simply continues.
            Select Case openDatabase()
                Case "Prelim"
                    btnBrowseDB_Click(eventSender, eventArgs)
                Case "OK"
                Case "Problem"
                    End
            End Select
        Catch ex As Exception
            MsgBox("Error while loading application. " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A DBNull field becomes the literal text "NULL", so both cases come back padded to the same
    ''' width (25 by default).
    ''' </summary>
    Public Function ConvertToString(ByVal sField As Object, Optional ByVal padLen As Short = 25) As String
        If IsNothing(padLen) = True Then padLen = 25
        If IsDBNull(sField) = False Then
            ConvertToString = Pad(CType(sField, String), padLen)
        Else
            ConvertToString = Pad("NULL", padLen)
        End If
    End Function


    Private Sub gridRates_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles gridRates.ClickEvent
        ShowRate(CShort(gridRates.Row))
    End Sub
    ''' <summary>
    ''' Normalises the selection so the start is never past the stop, whichever way the user
    ''' dragged. For example, a drag from row 5, column 10 back to row 2, column 3 is stored as rows
    ''' 2 to 5 and columns 3 to 10, ready for UpdateGridCells.
    ''' </summary>
    Private Sub gridSchedule_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles gridSchedule.SelChange
        Dim StartRow As Short
        Dim StopRow As Short
        Dim StartCol As Short
        Dim StopCol As Short

        If gridSchedule.Row > gridSchedule.RowSel Then
            StartRow = gridSchedule.RowSel
            StopRow = gridSchedule.Row
        Else
            StartRow = gridSchedule.Row
            StopRow = gridSchedule.RowSel
        End If
        If gridSchedule.Col > gridSchedule.ColSel Then
            StartCol = gridSchedule.ColSel
            StopCol = gridSchedule.Col
        Else
            StartCol = gridSchedule.Col
            StopCol = gridSchedule.ColSel
        End If
        cmdSetHoursBillable.Enabled = True
        cmdSetNonBillableHours.Enabled = True
        cmdReadScheduleFromDB.Enabled = True
        cmdSaveSchedule.Enabled = True
        Grid_Selection_StartRow = StartRow
        Grid_Selection_StopRow = StopRow
        Grid_Selection_StartCol = StartCol
        Grid_Selection_StopCol = StopCol
    End Sub

    Private Sub gridTenants_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles gridTenants.ClickEvent
        ShowTenant_onTenantTab(CShort(gridTenants.Row))
    End Sub
    ''' <summary>
    ''' ReadUsers_FromDB sets SkipClickEvent while it adds rows and moves the current cell to colour
    ''' them, so this handler and EnterCell do not call ShowUser for each row it touches.
    ''' </summary>
    Private Sub gridUsers_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles gridUsers.ClickEvent
        If Not SkipClickEvent Then
            ShowUser(CShort(gridUsers.Row))
        End If
    End Sub
    Private Sub gridUsers_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles gridUsers.EnterCell
        If Not SkipClickEvent Then
            ShowUser(CShort(gridUsers.Row))
        End If
    End Sub
    Private Sub gridZones_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles gridZones.ClickEvent
        If Not SkipClickEvent Then
            ShowZone(CShort(gridZones.Row))
        End If
    End Sub

    Private Sub listHolidays_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles listHolidays.SelectedIndexChanged
        lblDeleteHelp.Text = "Click ""Delete Holiday"" to REMOVE [" & VB6.GetItemString(listHolidays, listHolidays.SelectedIndex) & "] from list"
        cmdDeleteHoliday.Enabled = True
    End Sub
    ''' <summary>
    ''' Rebuilds the holiday list in ascending date order, one entry per row as a short date, " - "
    ''' and the description. No rows leave the list empty.
    ''' </summary>
    Public Sub ReadHolidays_FromDB()
        Dim strHoliday As String
        Dim rs1 As ADODB.Recordset

        strHoliday = "SELECT fHoliday, fDescription FROM tbl_Holidays ORDER BY fHoliday ASC"
        rs1 = activeConn.Execute(strHoliday)

        listHolidays.Items.Clear()
        If Not rs1.EOF Then
            rs1.MoveFirst()
            Do Until rs1.EOF
                listHolidays.Items.Add(CType(rs1.Fields("fHoliday").Value, Date).ToString("d") & " - " & rs1.Fields("fDescription").Value)
                rs1.MoveNext()
            Loop
        End If
        rs1.Close()
    End Sub
    ''' <summary>
    ''' ShowScheduleIndex is 1-based. The row at that position supplies comboSchedules.Tag and the
    ''' combo selection index ShowScheduleIndex - 1. For example, 2 picks the second row's fPK and
    ''' selects combo item 1.
    ''' </summary>
    Public Sub ReadSchedules_FromDB(ByVal ShowScheduleIndex As Short)
        Dim strSchedule As String
        Dim rs1 As ADODB.Recordset

        Dim cnt As Short

        cnt = 0
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' CInt(False) is 0, so only rows with fDeleted = 0 are listed. There is no ORDER BY,
            ' so combo items and SchedulePKs follow whatever order the database returns, and each
            ' keeps the other's index.
            strSchedule = "SELECT fName, fPK FROM tbl_Schedule WHERE fDeleted = " & CInt(False)
            rs1 = activeConn.Execute(strSchedule)

            comboSchedules.Items.Clear()

            If Not rs1.EOF Then
                rs1.MoveFirst()
                cnt = 1
                Do Until rs1.EOF
                    If cnt = ShowScheduleIndex Then comboSchedules.Tag = CType(rs1.Fields("fPK").Value, String)
                    comboSchedules.Items.Add(rs1.Fields("fName").Value)
                    ' SchedulePKs is filled from index 1, one element grown per row, so element 0
                    ' is never set here and index n matches combo item n - 1.
                    ReDim Preserve SchedulePKs(cnt)
                    SchedulePKs(cnt) = CStr(rs1.Fields("fPK").Value)
                    rs1.MoveNext()
                    cnt = cnt + 1
                Loop
            End If
            rs1.Close()
            txtEditScheduleName.Enabled = False
            cmdEditScheduleName.Text = "Edit Schedule Name"
            ' If ShowScheduleIndex is beyond the number of schedules, this assignment throws and
            ' the Catch below reports it in a message box.
            If comboSchedules.Items.Count > 0 Then comboSchedules.SelectedIndex = ShowScheduleIndex - 1

            txtEditScheduleName.Text = comboSchedules.Text
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        Finally
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Run-length encodes the grid. A new segment is recorded only when a cell's state differs from
    ''' the previous cell's, and it is stamped with a running hour count across the week. For
    ''' example, if Monday is all billable and Tuesday is non-billable from 12 AM to 8 AM, the
    ''' segments start at hour 0 (UNOCC_PK), 24 (OCCUPIED_PK) and 33 (UNOCC_PK).
    ''' </summary>
    Public Sub WriteSchedule_ToDB()
        Dim strSchedule As String
        Dim cnt As Short
        Dim idx As Short
        Dim iDay As Short
        Dim sHour As Short
        Dim sRowContents As String
        Dim sState As String
        Dim calcState As String
        Dim iCol As Short
        ' Declaring (192) gives slots 0 to 192, and idx advances once per recorded segment.
        Dim myScheduleDaySegments(192) As Schedule_Segment
        Dim scheduleID As String

        scheduleID = comboSchedules.Tag

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        sRowContents = ""
        sHour = 0
        idx = 0
        For iDay = MONDAY To SUNDAY
            gridSchedule.Row = iDay
            For iCol = COL_12AM To COL_11PM
                gridSchedule.Col = iCol
                sState = gridSchedule.Text
                calcState = convertValueToState(sState)
                If sRowContents <> calcState Then
                    sRowContents = calcState
                    myScheduleDaySegments(idx).ScheduleState = sRowContents
                    myScheduleDaySegments(idx).startHour = sHour
                    idx = idx + 1
                End If
                sHour = sHour + 1
            Next iCol
        Next iDay

        ' process the holiday schedule... since I'm assuming that it is going to come out of the
        ' grid after the weekly schedule... this line does the trick in making this code work
        iDay = HOLIDAY
        gridSchedule.Row = iDay
        ' The holiday's hour count is restarted from its row number as (row - 1) * 24, not carried
        ' on from the weekly loop. Clearing sRowContents next forces the holiday's first hour to
        ' open a new segment, even if it matches Sunday's last state.
        sHour = (iDay - 1) * 24
        ' ok, now we've initiated the loop..let's start the holiday schedule loop
        sRowContents = ""
        For iCol = COL_12AM To COL_11PM
            gridSchedule.Col = iCol
            sState = gridSchedule.Text
            calcState = convertValueToState(sState)
            If sRowContents <> calcState Then
                sRowContents = calcState
                myScheduleDaySegments(idx).ScheduleState = sRowContents
                myScheduleDaySegments(idx).startHour = sHour
                idx = idx + 1
            End If
            sHour = sHour + 1
        Next iCol

        ' All existing segments for the schedule are deleted first, so the rows inserted below are
        ' the complete stored schedule. Single quotes in the key are doubled to keep the SQL
        ' literal intact.
        strSchedule = "DELETE FROM tbl_Schedule_Segments WHERE rSchedule = '" & Replace(scheduleID, "'", "''") & "'"
        activeConn.Execute(strSchedule)

        For cnt = 0 To idx - 1
            With myScheduleDaySegments(cnt)
                ' Each segment gets a fresh key from CreatePrimaryKey, and its start hour is
                ' written as a quoted string.
                strSchedule = "INSERT INTO tbl_Schedule_Segments (fPK, rSchedule, rScheduleState, fStartHour) VALUES ('" & CreatePrimaryKey(TBL_SCHEDULE_SEGMENTS) & "', '" & Replace(scheduleID, "'", "''") & "', '" & .ScheduleState & "', '" & CStr(.startHour) & "')"
                activeConn.Execute(strSchedule)
            End With
        Next cnt
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub
    ''' <summary>
    ''' The header loop indexes HoursOfDay by column number, so the labels line up only while
    ''' COL_12AM to COL_11PM are columns 1 to 24. Single-digit hours carry a leading space to keep
    ''' every label four characters wide.
    ''' </summary>
    Public Sub InitScheduleData()
        DaysOfWeek(MONDAY) = WKDY_MONDAY
        DaysOfWeek(TUESDAY) = WKDY_TUESDAY
        DaysOfWeek(WEDNESDAY) = WKDY_WEDNESDAY
        DaysOfWeek(THURSDAY) = WKDY_THURSDAY
        DaysOfWeek(FRIDAY) = WKDY_FRIDAY
        DaysOfWeek(SATURDAY) = WKDY_SATURDAY
        DaysOfWeek(SUNDAY) = WKDY_SUNDAY
        DaysOfWeek(HOLIDAY) = WKDY_HOLIDAY

        HoursOfDay(1) = "12 a"
        HoursOfDay(2) = " 1 a"
        HoursOfDay(3) = " 2 a"
        HoursOfDay(4) = " 3 a"
        HoursOfDay(5) = " 4 a"
        HoursOfDay(6) = " 5 a"
        HoursOfDay(7) = " 6 a"
        HoursOfDay(8) = " 7 a"
        HoursOfDay(9) = " 8 a"
        HoursOfDay(10) = " 9 a"
        HoursOfDay(11) = "10 a"
        HoursOfDay(12) = "11 a"
        HoursOfDay(13) = "12 p"
        HoursOfDay(14) = " 1 p"
        HoursOfDay(15) = " 2 p"
        HoursOfDay(16) = " 3 p"
        HoursOfDay(17) = " 4 p"
        HoursOfDay(18) = " 5 p"
        HoursOfDay(19) = " 6 p"
        HoursOfDay(20) = " 7 p"
        HoursOfDay(21) = " 8 p"
        HoursOfDay(22) = " 9 p"
        HoursOfDay(23) = "10 p"
        HoursOfDay(24) = "11 p"

        gridSchedule.Row = TITLE_ROW
        Dim cntr As Short
        For cntr = COL_12AM To COL_11PM
            gridSchedule.Col = cntr
            gridSchedule.Text = HoursOfDay(cntr)
            ' The width is 640 twips. In MSFlexGrid, alignment 4 centres the text both
            ' horizontally and vertically.
            gridSchedule.set_ColWidth(cntr, 640)
            gridSchedule.set_ColAlignment(cntr, 4)
        Next cntr

    End Sub
    ''' <summary>
    ''' The billable symbol maps to UNOCC_PK and the non-billable symbol to OCCUPIED_PK. Text
    ''' matching neither symbol assigns nothing, so the function returns Nothing.
    ''' </summary>
    Public Function convertValueToState(ByVal sValue As String) As String

        Select Case sValue
            Case Main_Window.BILLABLE_SYMBOL
                convertValueToState = UNOCC_PK
            Case Main_Window.NON_BILLABLE_SYMBOL
                convertValueToState = OCCUPIED_PK
        End Select

    End Function
    ''' <summary>
    ''' Writes the symbol into every cell of the rectangle last stored by gridSchedule_SelChange,
    ''' one row and one column at a time.
    ''' </summary>
    Public Sub UpdateGridCells(ByVal sSymbol As String)
        Dim Col, Row As Short
        For Row = Grid_Selection_StartRow To Grid_Selection_StopRow
            gridSchedule.Row = Row
            For Col = Grid_Selection_StartCol To Grid_Selection_StopCol
                gridSchedule.Col = Col
                gridSchedule.Text = sSymbol
            Next Col
        Next Row
    End Sub
    ''' <summary>
    ''' Selecting from position 0 for the maximum length highlights the whole masked value on entry,
    ''' so typing replaces it.
    ''' </summary>
    Private Sub mskinpZoneNumber_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mskinpZoneNumber.Enter
        mskinpZoneNumber.SelStart = 0
        mskinpZoneNumber.SelLength = MAX_ZONENUMBER_LEN
    End Sub
    Private Sub mskinpOPCDeviceAddress_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mskinpOPCDeviceAddress.Enter
        mskinpOPCDeviceAddress.SelStart = 0
        mskinpOPCDeviceAddress.SelLength = MAX_DEVICEADDRESS_LEN
    End Sub
    Private Sub mskInstanceNumber_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mskInstanceNumber.Enter
        mskInstanceNumber.SelStart = 0
        mskInstanceNumber.SelLength = MAX_TIMERINSTANCE_LEN
    End Sub
    Private Sub mvCalendar_DateClick(ByVal eventSender As System.Object, ByVal eventArgs As AxMSComCtl2.DMonthViewEvents_DateClickEvent) Handles mvCalendar.DateClick
        ' The clicked date is kept in gdDateClicked, and cmdAddHoliday is enabled only once a date
        ' has been chosen.
        gdDateClicked = eventArgs.dateClicked
        cmdAddHoliday.Enabled = True
        lblCalendar.Text = "Currently selected date = " & eventArgs.dateClicked.ToString("d")
    End Sub
    ''' <summary>
    ''' Rebuilds the user grid from row 1 down, leaving row 0 for the header added by InitUserData.
    ''' It joins each user to its tenant, skips deleted users and the two listed keys, and sorts by
    ''' tenant name, then last name. Each user triggers a separate zone query through getUserZones.
    ''' </summary>
    Public Sub ReadUsers_FromDB()
        Dim rs1 As ADODB.Recordset
        Dim strUser As String
        Dim UserZones As String
        Dim rowCount As Short
        Dim rowCntr As Short
        Dim GridColors As MSFlexGridLib.FillStyleSettings
        Dim IsAdmin As String
        Dim PhoneNumber As String
        Dim ParsedPhoneNumber As String
        Dim exp As Exception

        IsAdmin = "No"
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Try
            gridUsers.Redraw = False
            SkipClickEvent = True

            strUser = "SELECT tbl_User.fFullName, tbl_User.fPassword, tbl_Tenant.fName, " & _
                " tbl_User.fPK AS UserPK, fAccountAdministrator, " & _
                " tbl_Tenant.fPK AS TenantPK, fPhoneNumber, fLogin FROM tbl_User INNER JOIN tbl_Tenant ON " & _
                "tbl_User.rTenant = tbl_Tenant.fPK " & _
                "WHERE NOT tbl_User.fPK IN ('140460A1995449189167', '1477A1302CE8491E971F') AND tbl_User.fDeleted = 0 " & _
                "ORDER BY tbl_Tenant.fName, tbl_User.fLastName"

            rs1 = activeConn.Execute(strUser)
            rowCount = 1
            rowCntr = 1

            If Not rs1.EOF Then
                rs1.MoveFirst()
                ' ok, for each hit in user database, I have to query the Users_to_Zones
                ' database and query all zones (if any) and place them in the grid along
                ' with the users... Let's get busy
                Do While Not rs1.EOF

                    UserZones = getUserZones(CType(rs1.Fields("UserPK").Value, String), CType(rs1.Fields("TenantPK").Value, String))

                    PhoneNumber = ""
                    If IsDBNull(rs1.Fields("fPhoneNumber").Value) = False Then
                        PhoneNumber = rs1.Fields("fPhoneNumber").Value
                    End If
                    If IsDBNull(rs1.Fields("fAccountAdministrator").Value) = False Then
                        ' Under Option Strict Off, True compares as -1, so "Yes" appears only for
                        ' a stored value of -1. NULL or any other value shows "No".
                        If CType(rs1.Fields("fAccountAdministrator").Value, Short) = True Then
                            IsAdmin = "Yes"
                        Else
                            IsAdmin = "No"
                        End If
                    Else
                        IsAdmin = "No"
                    End If

                    If rowCount >= gridUsers.Rows Then
                        gridUsers.Rows = rowCount + 1
                    End If

                    ' Strips dashes, spaces and parentheses, then round-trips the result through
                    ' Long. For example, "(555) 123-4567" becomes "5551234567", and leading zeros
                    ' are dropped. Text that still is not a number stays as stripped, because the
                    ' parse error is ignored.
                    ParsedPhoneNumber = PhoneNumber.Replace("-", "")
                    ParsedPhoneNumber = ParsedPhoneNumber.Replace(" ", "")
                    ParsedPhoneNumber = ParsedPhoneNumber.Replace("(", "")
                    ParsedPhoneNumber = ParsedPhoneNumber.Replace(")", "")
                    Try
                        ParsedPhoneNumber = Long.Parse(ParsedPhoneNumber)
                    Catch exp
                    End Try
                    PhoneNumber = Utility.getPhoneFormat(ParsedPhoneNumber)

                    ' AddItem inserts rather than overwrites, so rows left from an earlier load
                    ' are pushed below the new ones. Setting Rows to rowCount after the loop cuts
                    ' them off; for example, 3 users give rows 1 to 3 and Rows = 4.
                    gridUsers.AddItem(rs1.Fields("fFullName").Value & vbTab & rs1.Fields("fName").Value _
                    & vbTab & rs1.Fields("fLogin").Value _
                    & vbTab & "********" & vbTab & UserZones _
                    & vbTab & PhoneNumber & vbTab _
                    & IsAdmin, rowCount)

                    ' UserGridPKs holds each user key at the same index as its grid row.
                    ReDim Preserve UserGridPKs(rowCount + 1)
                    UserGridPKs(rowCount) = CType(rs1.Fields("UserPK").Value, String)
                    rs1.MoveNext()
                    rowCount = rowCount + 1
                Loop
            End If
            gridUsers.Rows = rowCount
            rs1.Close()

            PopulateTenantPulldownList(comboUserTenant)
            Call cmdClearUserInputs_Click(cmdClearUserInputs, New System.EventArgs())

            ' now, color the grid so it is a bit more palatable
            GridColors = gridUsers.FillStyle
            Dim RowColorFlag As Boolean = False
            For rowCntr = 2 To gridUsers.Rows - 1
                ' rowCntr Mod 2 is 0 (False) for even rows, so rows 2, 4, 6 and so on are shaded
                ' and the first data row is not.
                RowColorFlag = rowCntr Mod 2
                If RowColorFlag = False Then
                    Try
                        With gridUsers
                            .FillStyle = MSFlexGridLib.FillStyleSettings.flexFillRepeat
                            .Row = rowCntr
                            .Col = .FixedCols
                            .RowSel = rowCntr
                            .ColSel = .Cols - 1
                            .CellBackColor = Drawing.Color.FromArgb(248, 248, 255)
                        End With
                    Catch ex As Exception
                        'do nothing; empty grid
                    Finally
                        ' do nothing
                    End Try
                    RowColorFlag = True
                Else
                    RowColorFlag = False
                End If
            Next rowCntr
            gridUsers.FillStyle = GridColors
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' Redraw and SkipClickEvent are restored in Finally, so the grid repaints and the
            ' click handlers work again even after an error.
            gridUsers.Redraw = True
            SkipClickEvent = False
        End Try
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Returns the user's non-deleted zone numbers in ascending order, joined with ", " (for
    ''' example, zones 3 and 7 give "3, 7"). It returns "none" when the user has no zones.
    ''' </summary>
    Public Function getUserZones(ByVal UserPK As String, ByVal TenantPK As String) As String
        Dim strZones As String
        Dim UserZones As String
        Dim rs As ADODB.Recordset

        strZones = "SELECT tbl_Zone.fZoneNumber FROM rel_Users_to_Zones INNER JOIN " & _
            "tbl_Zone ON rel_Users_to_Zones.rZone = tbl_Zone.fPK WHERE rel_Users_to_Zones.rUser = '" & Replace(UserPK, "'", "''") & _
            "' AND tbl_Zone.fDeleted = " & CInt(False) & " ORDER BY fZoneNumber ASC"
        rs = activeConn.Execute(strZones)
        If Not rs.EOF Then
            rs.MoveFirst()
            UserZones = CType(rs.Fields("fZoneNumber").Value, String)
            rs.MoveNext()
            Do Until rs.EOF
                UserZones = UserZones & ", " & rs.Fields("fZoneNumber").Value
                rs.MoveNext()
            Loop
            getUserZones = UserZones
        Else
            getUserZones = "none"
        End If
        rs.Close()
    End Function

    Public Sub InitUserData()
        Dim rs As ADODB.Recordset
        Dim StretchRatio As Double
        Dim PrimaryScreen As System.Windows.Forms.Screen
        Dim scrTwips_x As Integer
        Dim scrTwips_y As Integer
        Dim VertAlign As Integer
        Dim FixedWidth As Integer

        rs = activeConn.Execute("SELECT fWebURL, fLocalURL FROM tbl_Configuration")
        If Not rs.EOF Then
            rs.MoveFirst()
            If IsDBNull(rs.Fields("fWebURL").Value) Then
                WebURL = "http://"
            Else
                WebURL = rs.Fields("fWebURL").Value
            End If
            If IsDBNull(rs.Fields("fLocalURL").Value) Then
                LocalURL = "http://"
            Else
                LocalURL = rs.Fields("fLocalURL").Value
            End If
        End If
        rs.Close()
        gbShowingExistingUser = False

        ' FixedRows is set to 0 so the header can be added at index 0, then set back to 1 at the
        ' end to freeze that row as the heading.
        gridUsers.FixedRows = 0
        gridUsers.AddItem("User Name" & vbTab & "Tenant" & vbTab & "Login" & vbTab & "Password" & vbTab & "Zones" & vbTab & "Phone #" & vbTab & "Admin?", 0)

        StretchRatio = 0.8
        PrimaryScreen = System.Windows.Forms.Screen.PrimaryScreen
        ' The grid's total width is 80% of the primary screen's width in pixels.
        FixedWidth = CInt(PrimaryScreen.Bounds.Width * StretchRatio)

        ' the following lines convert screen resolutions from pixels to twips
        ' and helps determine the vertical alignment
        Using DeviceCaps As System.Drawing.Graphics = Me.CreateGraphics()
            ' Twips per pixel is 1440 divided by DPI, rounded by CInt. For example, 96 DPI gives
            ' 15 and 120 DPI gives 12.
            scrTwips_x = CInt(1440 / DeviceCaps.DpiX)
            scrTwips_y = CInt(1440 / DeviceCaps.DpiY)
        End Using

        VertAlign = txtFirstName.Left
        ' Each column gets a fraction of FixedWidth, and the fractions passed here add up to 0.87.
        setDimensions(gridUsers, txtFirstName, USERS_NAME_COL, 0.2, FixedWidth, scrTwips_x, VertAlign, False)
        setDimensions(gridUsers, txtFirstName, USERS_TENANT_COL, 0.2, FixedWidth, scrTwips_x, VertAlign, False)
        setDimensions(gridUsers, txtFirstName, USERS_LOGIN_COL, 0.1, FixedWidth, scrTwips_x, VertAlign, False)
        setDimensions(gridUsers, txtFirstName, USERS_ACCESSCODE_COL, 0.1, FixedWidth, scrTwips_x, VertAlign, False)
        setDimensions(gridUsers, txtFirstName, USERS_ZONES_COL, 0.12, FixedWidth, scrTwips_x, VertAlign, False)
        setDimensions(gridUsers, txtFirstName, USERS_PHONE_NUMBER_COL, 0.075, FixedWidth, scrTwips_x, VertAlign, False)
        setDimensions(gridUsers, txtFirstName, USERS_ADMIN_COL, 0.075, FixedWidth, scrTwips_x, VertAlign, False)

        ' In MSFlexGrid, alignment 1 is left-centre and 7 is right-centre, so the masked password
        ' column sits on the right.
        gridUsers.set_ColAlignment(USERS_NAME_COL, 1)
        gridUsers.set_ColAlignment(USERS_TENANT_COL, 1)
        gridUsers.set_ColAlignment(USERS_ACCESSCODE_COL, 7)
        gridUsers.set_ColAlignment(USERS_ZONES_COL, 1)
        gridUsers.set_ColAlignment(USERS_PHONE_NUMBER_COL, 1)
        gridUsers.set_ColAlignment(USERS_ADMIN_COL, 1)

        gridUsers.FixedRows = 1

    End Sub

End Class
