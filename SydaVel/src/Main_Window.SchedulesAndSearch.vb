' Handles the rate editor, schedule editor, zone deletion, user search and tab switching on the
' main form, reading and writing the database through the shared ADODB connection activeConn with
' SQL built as strings. Grid rows and combo items map to database keys through parallel 1-based
' arrays such as RateGridPKs, SchedulePKs and TenantSchedulePKs, so combo index i pairs with array
' slot i + 1. Schedules are stored as segments whose start hour counts from the start of the week;
' fillScheduleGrid expands them into ScheduleGridCells and can paint gridSchedule from that table.
' LoadZonesAndSchedules fills the tenant-tab lists and the TenantSchedulePKs and
' TenantScheduleNames arrays that getScheduleName and getTenantScheduleIndex search.
Imports ADODB
Imports System.IO
Imports System.Data.SqlClient

Imports System.Security.Cryptography

Partial Friend Class Main_Window
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Loads the billing rate behind grid row iRow, found through RateGridPKs, into the rate editor
	''' and selects its type and units in the combos; when no row matches the key, the editor is
	''' left as it was.
	''' </summary>
	Public Sub ShowRate(ByRef iRow As Short)

		Dim RS As ADODB.Recordset
		' The joins return the rate's unit and control-type keys so the combos below can be
		' matched by key instead of by display text.
		RS = activeConn.Execute("SELECT tbl_BillingRate.fName as RateName, tbl_BillingRate.fRate, " & _
                                " tbl_BillingUnits.fPK as UnitsPK, tbl_ControlType.fPK as TypePK " & _
                                " FROM (tbl_BillingRate INNER JOIN tbl_BillingUnits ON tbl_BillingRate.rUnits = tbl_BillingUnits.fPK) " & _
                                " INNER JOIN tbl_ControlType ON tbl_BillingRate.rControlType = tbl_ControlType.fPK " & _
                                " WHERE tbl_BillingRate.fpk = '" & RateGridPKs(iRow) & "'")
		If Not RS.EOF Then
			RS.MoveFirst()
			txtRateName.Text = RS.Fields("RateName").Value

            Dim iDollars As Integer
            ' Splits the rate into whole dollars and cents, e.g. fRate 12.5 gives iDollars 12 and
            ' iCents (12.5 - 12) * 100 = 50, shown as "50".
            iDollars = Math.Floor(RS.Fields("fRate").Value)
            txtRateDollars.Text = iDollars

            Dim iCents As Integer
            ' Assigning the product to an Integer rounds it, so a value such as 7.0000000001 from
            ' floating-point subtraction still becomes 7.
            iCents = (RS.Fields("fRate").Value - iDollars) * 100

			' A whole-dollar rate leaves the cents box empty rather than showing "00".
			If iCents > 0 Then
				txtRateCents.Text = Format(iCents, "00")
			Else
				txtRateCents.Text = ""
			End If
			
			' RateTypePKs is 1-based and parallel to the combo items, so slot i selects index i -
			' 1; if no key matches, the combo keeps its previous selection.
			For i As Short = 1 To comboRateType.Items.Count
                If RateTypePKs(i) = RS.Fields("TypePK").Value Then
                    comboRateType.SelectedIndex = i - 1
                    Exit For
                End If
			Next 
			
			For i As Short = 1 To comboRateUnits.Items.Count
                If RateUnitPKs(i) = RS.Fields("UnitsPK").Value Then
                    comboRateUnits.SelectedIndex = i - 1
                    Exit For
                End If
            Next

            ' Update and delete are only offered once a rate has actually been loaded.
            cmdUpdateRate.Enabled = True
            cmdDeleteRate.Enabled = True

		End If
		
	End Sub
	
	''' <summary>
	''' Selects the item whose key in the 1-based aListOfPKs equals thisPK, leaving the selection
	''' unchanged when none matches; aListOfPKs needs at least Items.Count + 1 slots or the indexing
	''' throws.
	''' </summary>
	Public Sub MatchCombo(ByRef thisPK As String, ByRef aCombo As System.Windows.Forms.ComboBox, ByRef aListOfPKs() As String)
		For i As Short = 1 To aCombo.Items.Count
            If aListOfPKs(i) = thisPK Then
                aCombo.SelectedIndex = i - 1
                Exit For
            End If
        Next 
	End Sub
	
    ''' <summary>
    ''' Every tab click first re-checks an evaluation license and ends the program, after showing
    ''' the message the check wrote into sAssertion, if the period check fails; then it reloads the
    ''' selected tab from the database so each tab shows current data when opened.
    ''' </summary>
    Private Sub tabsMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabsMain.Click
        Dim sAssertion As String = ""
        If Licenser.runningEvalLicense Then
            If Not Licenser.checkEvalPeriod(False, Licenser.EvaluationDate, sAssertion) Then
                MsgBox(sAssertion)
                End
            End If
        End If

		Select Case tabsMain.SelectedIndex
			Case USER_TAB ' User Management Tab
                ReadUsers_FromDB()
                ' The intro letter is read from a relative path, so it depends on the working
                ' directory; when the file is absent WelcomeIntroText keeps its previous value.
                If File.Exists("IntroLetter.txt") Then
                    Dim sr As New StreamReader("IntroLetter.txt")
                    WelcomeIntroText = sr.ReadToEnd()
                    sr.Close()
                End If
                ' Contact details are fetched only once, while ManagementEmail still holds
                ' UNINIT_FLAG.
                If ManagementEmail = UNINIT_FLAG Then
                    getContactInfo(ManagementEmail, ManagementPhone, WebsiteURL)
                End If
            Case TENANT_TAB ' Tenant Tab
                ReadTenants_FromDB()
            Case SCHEDULE_TAB ' Tenant Schedules Tab
                ReadSchedules_FromDB(1)
            Case ZONE_TAB 'Zone Tab
                ReadZones_FromDB(-1)
            Case HOLIDAY_TAB ' Holidays Tab
                ReadHolidays_FromDB()
            Case RATE_TAB 'rates tab
                ReadRates_fromDB()
            Case ADVANCED_TAB ' System Configuration
                ReadConfigurationData_fromDB()
            Case DBMAINT_TAB ' DB Maintenance
                Read_DBMaint_Data_fromDB()
            Case EXIT_TAB ' Exit
                End 'to prevent runtime error form being thrown after desired back-up performed and user selects another tab
        End Select

    End Sub
	
	Private Sub cmdClearRateInputs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClearRateInputs.Click
		txtRateName.Text = ""
		txtRateDollars.Text = ""
		txtRateCents.Text = ""
		' NONE_SELECTED is used directly as the combo index to clear both selections.
		comboRateUnits.SelectedIndex = NONE_SELECTED
        comboRateType.SelectedIndex = NONE_SELECTED
    End Sub
	
	Private Sub cmdClearUserInputs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClearUserInputs.Click
		txtPassword.Text = ""
		txtFirstName.Text = ""
		txtLastName.Text = ""
		txtPhoneNumber.Text = ""
		txtLogin.Text = ""
		chkboxAdministrator.Checked = False
		' Clearing also empties the tenant-zone list so the next user entered starts with no
		' zones.
		listTenantZones.Items.Clear()
		comboUserTenant.Text = ""
        chkSuperUser.Checked = False

    End Sub
	
    ''' <summary>
    ''' Deletes the zone on the current gridZones row after confirmation, also removing its rows in
    ''' the user and tenant relation tables, then clears the zone editor and reloads the grid;
    ''' ZoneGridPKs must stay aligned with the grid rows.
    ''' </summary>
    Private Sub cmdDeleteZone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteZone.Click
        Dim iRow As Integer = gridZones.Row
        Dim SQLstring As String
        Dim response As MsgBoxResult = MsgBox("This will delete zone #" & gridZones.TextMatrix(gridZones.Row, ZoneGridColumns.ZoneColumn) & ".  Proceed with deletion?", MsgBoxStyle.YesNo)
        If response = MsgBoxResult.No Then Exit Sub

        SQLstring = "DELETE FROM tbl_Zone WHERE fPK = '" & ZoneGridPKs(iRow) & "'"
        activeConn.Execute(SQLstring)

        SQLstring = "DELETE FROM rel_Users_to_Zones WHERE rZone = '" & ZoneGridPKs(iRow) & "'"
        activeConn.Execute(SQLstring)

        SQLstring = "DELETE FROM rel_Tenants_to_Zones WHERE rZone = '" & ZoneGridPKs(iRow) & "'"
        activeConn.Execute(SQLstring)

        ' The editor is cleared before the reload so no input still refers to the deleted zone.
        DefInstance.cmdClearZoneInputs_Click(cmdClearZoneInputs, New System.EventArgs())
        ReadZones_FromDB(-1)

    End Sub

    Private Sub comboSchedules_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboSchedules.SelectedIndexChanged
        ShowSchedule(comboSchedules.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Turns a combo index into the 1-based SchedulePKs slot, falling back to slot 1 when nothing
    ''' is selected (index -1), paints that schedule and stores its key in comboSchedules.Tag, which
    ''' the rename handler uses as the row to update; the name box returns to read-only mode.
    ''' </summary>
    Private Sub ShowSchedule(ByVal iSchedComboIndex As Short)

        Try
            Cursor.Current = Cursors.WaitCursor
            Dim iSchedIndex As Short
            If iSchedComboIndex >= 0 Then
                iSchedIndex = iSchedComboIndex + 1
            Else
                iSchedIndex = 1
            End If

            fillScheduleGrid(SchedulePKs(iSchedIndex), True)

            comboSchedules.Tag = SchedulePKs(iSchedIndex)

            txtEditScheduleName.Text = comboSchedules.Text
            txtEditScheduleName.Enabled = False

            cmdEditScheduleName.Visible = True
            cmdSaveScheduleName.Visible = False


        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Expands one schedule's segments into ScheduleGridCells, rows as days and columns as hours,
    ''' and optionally copies the table into gridSchedule. Each segment writes its state from its
    ''' own column to the end of its day and over every later day through SUNDAY, so with segments
    ''' read in start-hour order each later segment overwrites the earlier one from its start onward
    ''' and the table ends up showing the segment in effect at each hour.
    ''' </summary>
    Private Sub fillScheduleGrid(ByVal Schedule_PK As String, ByVal bFillGrid As Boolean)
        Dim sSQLstring As String
        Dim rsSchedule_Segments As ADODB.Recordset
        Dim iDayOfWeek As Short
        Dim iStartHour As Short
        Dim iHourOfDay As Short
        Dim sStartState As String
        Dim iHour As Short
        Dim iDay As Short
        Dim sThisState As String
        Dim bHoursWasGreater24 As Boolean = False

        Try
            gridSchedule.Redraw = False

            'initialize row 8 of schedule array
            iDay = HOLIDAY
            ' The holiday row is reset to BILLABLE_SYMBOL first so it has a value even when no
            ' segment reaches the holiday day.
            For iHour = COL_12AM To COL_11PM
                ScheduleGridCells(iDay, iHour) = BILLABLE_SYMBOL
            Next

            'get segments from db
            sSQLstring = "SELECT fStartHour, rScheduleState FROM tbl_Schedule_Segments " & _
                        "WHERE rSchedule = '" & Schedule_PK & "' ORDER BY fStartHour ASC"
            rsSchedule_Segments = activeConn.Execute(sSQLstring)

            If rsSchedule_Segments.EOF = False Then
                rsSchedule_Segments.MoveFirst()
                iStartHour = 0
                sStartState = UNOCC_PK
                Do While rsSchedule_Segments.EOF = False
                    iHourOfDay = rsSchedule_Segments.Fields("fStartHour").Value Mod 24
                    ' fStartHour counts hours from the start of the week: e.g. 32 gives iHourOfDay
                    ' 32 Mod 24 = 8 and iDayOfWeek (32 - 8) / 24 + 1 = 2.
                    iDayOfWeek = (rsSchedule_Segments.Fields("fStartHour").Value - iHourOfDay) / 24 + 1
                    ' A segment on day HOLIDAY or later ends the weekly pass with the recordset
                    ' still on that row, so the holiday pass below starts with it; because of the
                    ' ascending sort, all remaining segments are at or beyond that day too.
                    If (iDayOfWeek >= HOLIDAY) Then
                        bHoursWasGreater24 = True
                        Exit Do
                    End If
                    ' A segment whose rScheduleState equals UNOCC_PK shows as BILLABLE_SYMBOL; any
                    ' other state shows as NON_BILLABLE_SYMBOL.
                    If (rsSchedule_Segments.Fields("rScheduleState").Value = UNOCC_PK) Then
                        sThisState = BILLABLE_SYMBOL
                    Else
                        sThisState = NON_BILLABLE_SYMBOL
                    End If

                    'enter rest of hours the first day
                    For iHour = iHourOfDay + 1 To COL_11PM
                        ScheduleGridCells(iDayOfWeek, iHour) = sThisState
                    Next
                    'enter the hours for rest of week
                    For iDay = iDayOfWeek + 1 To SUNDAY
                        For iHour = COL_12AM To COL_11PM
                            ScheduleGridCells(iDay, iHour) = sThisState
                        Next
                    Next

                    rsSchedule_Segments.MoveNext()
                Loop
            End If

            'bug#300
            If bHoursWasGreater24 = True Then
                ' Each remaining segment writes only into the HOLIDAY row, from its hour column to
                ' the end of the row; the day computed below is not used to choose the row.
                iDay = HOLIDAY
                Do While rsSchedule_Segments.EOF = False
                    iHourOfDay = rsSchedule_Segments.Fields("fStartHour").Value Mod 24
                    iDayOfWeek = (rsSchedule_Segments.Fields("fStartHour").Value - iHourOfDay) / 24 + 1
                    If (rsSchedule_Segments.Fields("rScheduleState").Value = UNOCC_PK) Then
                        sThisState = BILLABLE_SYMBOL
                    Else
                        sThisState = NON_BILLABLE_SYMBOL
                    End If

                    'enter rest of hours the first day
                    For iHour = iHourOfDay + 1 To COL_11PM
                        ScheduleGridCells(iDay, iHour) = sThisState
                    Next

                    rsSchedule_Segments.MoveNext()
                Loop
            End If
            'fill schedule grid
            If bFillGrid Then
                gridSchedule.Size = New System.Drawing.Size(1120, 190)
                For iDay = MONDAY To HOLIDAY
                    gridSchedule.Row = iDay
                    gridSchedule.Col = 0
                    gridSchedule.Text = DaysOfWeek(iDay)

                    For iHour = COL_12AM To COL_11PM
                        gridSchedule.Col = iHour
                        gridSchedule.Text = ScheduleGridCells(iDay, iHour)
                    Next
                Next
            End If

            rsSchedule_Segments.Close()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            ' Redraw is restored in Finally so a failed query does not leave the grid frozen.
            gridSchedule.Redraw = True
        End Try
    End Sub
    Private Sub txtNewScheduleName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNewScheduleName.TextChanged
        ' The add button is enabled only while the trimmed name is non-empty.
        cmdAddNewSchedule.Enabled = Trim(txtNewScheduleName.Text).Length > 0
    End Sub

    ''' <summary>
    ''' Creates the schedule row plus one segment at start hour 0, so the new schedule has a state
    ''' for the whole week, then appends it to the combo and SchedulePKs and selects it, which
    ''' raises SelectedIndexChanged and paints it through ShowSchedule.
    ''' </summary>
    Private Sub cmdAddNewSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddNewSchedule.Click
        Dim sName As String
        Dim iCount As Integer
        Dim iResponse As MsgBoxResult
        Dim sNewScheduleID As String

        Try
            Cursor.Current = Cursors.WaitCursor

            'add schedule to schedule listing
            sName = Trim(txtNewScheduleName.Text)

            iResponse = MsgBox("Add schedule named """ & sName & """?  Any changes to current schedule since last save will be lost.  To save changes to current schedule select NO and save manually.", MsgBoxStyle.YesNo)
            If iResponse = MsgBoxResult.No Then
                Exit Sub
            End If

            sNewScheduleID = Utility.CreatePrimaryKey(TBL_SCHEDULE)
            ' Single quotes in the name are doubled so names with apostrophes keep the SQL string
            ' intact; rCreator is always the same fixed key.
            activeConn.Execute("INSERT INTO tbl_Schedule (fPK, fName, rCreator) VALUES ('" & sNewScheduleID & "', '" & Replace(sName, "'", "''") & "', '1477A1302CE8491E971F')")

            activeConn.Execute("INSERT INTO tbl_Schedule_Segments(fPK, rSchedule, fStartHour, rScheduleState) VALUES ('" & Utility.CreatePrimaryKey(TBL_SCHEDULE_SEGMENTS) & "', '" & sNewScheduleID & "', '0', '2290897FF2B94B8795EB')")

            comboSchedules.Items.Add(sName)
            iCount = comboSchedules.Items.Count
            ' SchedulePKs grows to Items.Count, so the new item at combo index iCount - 1 pairs
            ' with slot iCount, keeping the one-off mapping.
            ReDim Preserve SchedulePKs(iCount)
            SchedulePKs(iCount) = sNewScheduleID

            comboSchedules.Tag = sNewScheduleID
            comboSchedules.SelectedIndex = iCount - 1

            ' Clearing the box raises TextChanged, which disables the add button again.
            txtNewScheduleName.Text = ""

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Switches the name box into edit mode by swapping the edit button for the save button.
    ''' </summary>
    Private Sub cmdEditScheduleName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditScheduleName.Click
        Try
            txtEditScheduleName.Enabled = True
            cmdEditScheduleName.Visible = False
            cmdSaveScheduleName.Visible = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Saves the new name for the schedule keyed by comboSchedules.Tag, then rebuilds the combo and
    ''' SchedulePKs together from tbl_Schedule and finds the renamed schedule's new position by key;
    ''' blank names are rejected before any update.
    ''' </summary>
    Private Sub cmdSaveScheduleName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveScheduleName.Click
        Dim sNewText As String
        Dim rsSchedules As ADODB.Recordset
        Dim iIndexToSet As Short = NONE_SELECTED
        Dim iScheduleIndex As Short = 1
        Try
            sNewText = Trim(txtEditScheduleName.Text)

            If sNewText = "" Then
                MsgBox("Enter a non-blank name for the schedule")
                Exit Sub
            End If

            activeConn.Execute("UPDATE tbl_Schedule SET fName = '" & Replace(sNewText, "'", "''") & "' WHERE fPK = '" & comboSchedules.Tag & "'")

            comboSchedules.Items.Clear()

            ' The query has no ORDER BY, so items follow whatever order the database returns;
            ' SchedulePKs is overwritten in the same loop without ReDim, so it must already have a
            ' slot for every row.
            rsSchedules = activeConn.Execute("SELECT fPK, fName FROM tbl_Schedule")
            iScheduleIndex = 1
            While rsSchedules.EOF = False
                comboSchedules.Items.Add(rsSchedules.Fields("fName").Value)
                If rsSchedules.Fields("fPK").Value = comboSchedules.Tag Then
                    ' The renamed schedule's position is the item just added, i.e. Count - 1.
                    iIndexToSet = comboSchedules.Items.Count() - 1
                    ' The tenant schedule names are in name order, so the slot is found by key.
                    If getTenantScheduleIndex(comboSchedules.Tag) > 0 Then TenantScheduleNames(getTenantScheduleIndex(comboSchedules.Tag)) = sNewText
                End If
                SchedulePKs(iScheduleIndex) = rsSchedules.Fields("fPK").Value
                rsSchedules.MoveNext()
                iScheduleIndex += 1
            End While

            cmdEditScheduleName.Visible = True
            cmdSaveScheduleName.Visible = False
            txtEditScheduleName.Enabled = False
            ' Setting the index re-runs ShowSchedule through the event; if the key was not found
            ' the index is NONE_SELECTED, and the text is set afterwards so the box shows the new
            ' name either way.
            comboSchedules.SelectedIndex = iIndexToSet
            comboSchedules.Text = sNewText
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Finds non-deleted users whose full name or login contains the typed text, selects the first
    ''' match in gridUsers, and stores every match in query order with its grid row in
    ''' FindUsersByName for cmdNextUser to step through.
    ''' </summary>
    Private Sub cmdFindUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFindUser.Click
        Dim sPK As String
        Dim iRow As Integer

        Dim iCount As Integer = 1

        If Trim(txtSearchUser.Text) = "" Then
            MessageBox.Show("Enter a partial user name or login to search for")
            Exit Sub
        End If

        ' Concatenating the Boolean False puts the text "False" into the SQL, giving "fDeleted =
        ' False".
        Dim RS As Recordset = activeConn.Execute("SELECT fPK, fFullName, fLogin FROM tbl_User " & _
                            "WHERE  (fFullName LIKE '%" & Replace(txtSearchUser.Text, "'", "''") & "%' OR fLogin LIKE  '%" & Replace(txtSearchUser.Text, "'", "''") & "%') " & _
                            " AND fDeleted = " & False)
        If RS.EOF Then
            MessageBox.Show("No users found")
            Exit Sub
        End If

        sPK = RS.Fields("fPK").Value
        ' Keeps the found row in view: it becomes the top row when it is above TopRow or more than
        ' 10 rows below it; UserGridPKs needs slots up to gridUsers.Rows.
        For iRow = 1 To gridUsers.Rows
            If UserGridPKs(iRow) = sPK Then
                gridUsers.Row = iRow
                If gridUsers.TopRow > iRow Then
                    gridUsers.TopRow = iRow
                ElseIf gridUsers.TopRow < iRow - 10 Then
                    gridUsers.TopRow = iRow
                End If
            End If
        Next

        ' Rewinds to the first record so every match, including the one used above, is collected.
        RS.MoveFirst()
        ReDim FindUsersByName(1)
        iCount = 1
        Do While RS.EOF = False
            Dim UserSearchName As New Users_Info
            UserSearchName.GridRow = findUserRow(RS.Fields("fPK").Value)
            UserSearchName.Index = iCount
            If iCount = 1 Then
                ' Math.Max keeps the selection on row 1 when findUserRow returns a row below 1.
                gridUsers.Row = System.Math.Max(UserSearchName.GridRow, 1)
                MakeRowVisible(System.Math.Max(UserSearchName.GridRow, 1))
            End If
            ReDim Preserve FindUsersByName(iCount)
            FindUsersByName(iCount) = UserSearchName
            RS.MoveNext()
            iCount = iCount + 1
        Loop

        ' The loop leaves iCount one past the last match, so this yields the match count; the next
        ' button appears only for two or more matches.
        iCount = iCount - 1
        cmdNextUser.Visible = iCount > 1
        cmdNextUser.Tag = 1
        cmdFindUser.Tag = txtSearchUser.Text
    End Sub

    'bug#120 Get Schedule name
    'bug#120 Get Schedule index
    Public Function getScheduleName(ByVal thisPK As String) As String
        ' Returns "n/a" for a blank key or one not in TenantSchedulePKs, otherwise the cached name
        ' from the same slot; TenantSchedulePKs must already be allocated by LoadZonesAndSchedules
        ' or GetUpperBound throws.
        getScheduleName = "n/a"
        If Trim(thisPK) = "" Then Exit Function

        For ndx As Integer = 1 To TenantSchedulePKs.GetUpperBound(0)
            If TenantSchedulePKs(ndx) = thisPK Then
                getScheduleName = TenantScheduleNames(ndx)
                Exit Function
            End If
        Next
    End Function

    Public Function getTenantScheduleIndex(ByVal SchedulePK As String) As Integer
        Dim iSchedule As Integer
        ' Returns the 1-based slot of the key in TenantSchedulePKs, or -1 when absent, which is
        ' why callers test for a result above 0.
        getTenantScheduleIndex = -1
        For iSchedule = 1 To TenantSchedulePKs.GetUpperBound(0)
            If TenantSchedulePKs(iSchedule) = SchedulePK Then
                getTenantScheduleIndex = iSchedule
                Exit Function
            End If
        Next

    End Function

    ''' <summary>
    ''' Fills the tenant tab: zones that are not deleted, sorted by number, go into lvZones with
    ''' TenantZonePKs in parallel, and all schedules, sorted by name, go into comboTenantSchedule
    ''' with TenantSchedulePKs and TenantScheduleNames in parallel, each array grown one slot per
    ''' row from index 1.
    ''' </summary>
    Sub LoadZonesAndSchedules()
        Dim i As Integer
        Dim RS As ADODB.Recordset
        Dim SQLstring As String

        'update zones - used for assigning zones to tenants in tenant tab screen
        SQLstring = "SELECT fZoneNumber, fPK FROM tbl_Zone WHERE fDeleted = " & False & " ORDER BY fZoneNumber ASC"
        RS = activeConn.Execute(SQLstring)
        lvZones.Clear()
        If RS.EOF = False Then
            RS.MoveFirst()
            i = 1
            Do While RS.EOF = False
                lvZones.Items.Add(RS.Fields("fZoneNumber").Value)
                ReDim Preserve TenantZonePKs(i)
                TenantZonePKs(i) = RS.Fields("fPK").Value
                RS.MoveNext()
                i = i + 1
            Loop
        End If

        'the following collects tenant schedule information
        SQLstring = "SELECT fPK, fName FROM tbl_Schedule ORDER BY fName ASC"
        RS = activeConn.Execute(SQLstring)
        comboTenantSchedule.Items.Clear()
        If RS.EOF = False Then
            RS.MoveFirst()
            i = 1
            Do While RS.EOF = False
                comboTenantSchedule.Items.Add(RS.Fields("fName").Value)
                ReDim Preserve TenantSchedulePKs(i)
                TenantSchedulePKs(i) = RS.Fields("fPK").Value
                ReDim Preserve TenantScheduleNames(i)
                TenantScheduleNames(i) = RS.Fields("fName").Value
                RS.MoveNext()
                i = i + 1
            Loop
        End If
        RS.Close()
    End Sub

    Private Sub btnBrowseDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseDB.Click
        ' Only Access .mdb files can be picked, one at a time.
        openFileDatabase.Filter = "Access database (*.mdb)|*.mdb"
        openFileDatabase.Multiselect = False
        If openFileDatabase.ShowDialog() = DialogResult.OK Then
            txtOpenDB.Text = openFileDatabase.FileName
            ' A chosen file marks the box with Tag "Done" and switches it to regular,
            ' right-aligned text; cancelling leaves the box unchanged.
            txtOpenDB.Tag = "Done"
            txtOpenDB.Font = New System.Drawing.Font(txtOpenDB.Font, FontStyle.Regular)
            txtOpenDB.TextAlign = HorizontalAlignment.Right
        End If
    End Sub

End Class
