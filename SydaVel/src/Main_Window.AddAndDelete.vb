Option Strict Off
Option Explicit On
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Main_Window
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' Builds the folder of the running assembly, reports the database path under that folder, and
	''' then stops the application with End. End ends the process at once, so no code after the
	''' message box runs.
	''' </summary>
	Private Sub btnCreate_ZALDETIA_DB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		
		Dim sDir As String
		
		sDir = System.Reflection.Assembly.GetExecutingAssembly.Location
		' Mid is 1-based and LastIndexOf is 0-based, so LastIndexOf + 1 is the count of characters
		' up to and including the last backslash. For example, "C:\App\prog.exe" has its last
		' backslash at index 6, so Mid(s, 1, 7) gives "C:\App\".
		sDir = Mid(sDir, 1, sDir.LastIndexOf("\") + 1)
		
		' The folder already ends in a backslash, so ASI_DB_File is appended to it directly.
		MsgBox("Database " & sDir & ASI_DB_File & " created. Program will now exit.")
		
		End
		
	End Sub
	
	' Button Event handlers
	Private Sub btnExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnExit.Click
		
		End
		
	End Sub
	
	''' <summary>
	''' Fills FieldTypes and LS_Tables. The four-argument Add follows the VB Collection order (item,
	''' key, before, after), so the type name is the item and the number string is its key. A VB
	''' Collection raises an error on a repeated key, so these Adds cannot run twice on the same
	''' collections without clearing them first.
	''' </summary>
	Private Sub ReadDatabase()
		
		
		
		FieldTypes.Add("dbBoolean", "1", Nothing, Nothing)
		FieldTypes.Add("dbByte", "2", Nothing, Nothing)
		FieldTypes.Add("dbInteger", "3", Nothing, Nothing)
		FieldTypes.Add("dbLong", "4", Nothing, Nothing)
		FieldTypes.Add("dbCurrency", "5", Nothing, Nothing)
		FieldTypes.Add("dbSingle", "6", Nothing, Nothing)
		FieldTypes.Add("dbDouble", "7", Nothing, Nothing)
		FieldTypes.Add("dbDate", "8", Nothing, Nothing)
		FieldTypes.Add("dbBinary", "9", Nothing, Nothing)
		FieldTypes.Add("dbText", "10", Nothing, Nothing)
		FieldTypes.Add("dbLongBinary", "11", Nothing, Nothing)
		FieldTypes.Add("dbMemo", "12", Nothing, Nothing)
		' Keys 13 and 14 are skipped, so a lookup by either of those keys finds no entry.
		FieldTypes.Add("dbGUID", "15", Nothing, Nothing)
		FieldTypes.Add("dbBigInt", "16", Nothing, Nothing)
		FieldTypes.Add("dbVarBinary", "17", Nothing, Nothing)
		FieldTypes.Add("dbChar", "18", Nothing, Nothing)
		FieldTypes.Add("dbNumeric", "19", Nothing, Nothing)
		FieldTypes.Add("dbDecimal", "20", Nothing, Nothing)
		FieldTypes.Add("dbFloat", "21", Nothing, Nothing)
		FieldTypes.Add("dbTime", "22", Nothing, Nothing)
		FieldTypes.Add("dbTimeStamp", "23", Nothing, Nothing)
		
		' Load the main database tables - these are tables that are immediately visible to the
		' web server.
		
		LS_Tables.Add("Global", "Global", Nothing, Nothing)
		' Each table's name is both its item and its key, so a lookup by name returns that same
		' name.
		LS_Tables.Add("GroupUserList", "GroupUserList", Nothing, Nothing)
		LS_Tables.Add("GroupTableList", "GroupTableList", Nothing, Nothing)
		LS_Tables.Add("GroupTable", "GroupTable", Nothing, Nothing)
		LS_Tables.Add("Holiday", "Holiday", Nothing, Nothing)
		LS_Tables.Add("HolidayTable", "HolidayTable", Nothing, Nothing)
		LS_Tables.Add("Lease", "Lease", Nothing, Nothing)
		LS_Tables.Add("Rate", "Rate", Nothing, Nothing)
		LS_Tables.Add("RateTable", "RateTable", Nothing, Nothing)
		LS_Tables.Add("User", "User", Nothing, Nothing)
		LS_Tables.Add("UserList", "UserList", Nothing, Nothing)
		LS_Tables.Add("Version", "Version", Nothing, Nothing)
		LS_Tables.Add("Zone", "Zone", Nothing, Nothing)
		LS_Tables.Add("Building", "Building", Nothing, Nothing)
		
	End Sub
	
    
    
    
	''' <summary>
	''' Right-aligns text in a field of the given width by adding spaces in front. Nothing is
	''' treated as an empty string. The loop runs from the current length up to length - 1, so "42"
	''' with length 5 gets three spaces and becomes "   42". A string that is already as long as
	''' length, or longer, comes back unchanged and is not cut.
	''' </summary>
	Public Function PadLeft(ByVal inpString As String, ByVal length As Short) As String
		Dim PadString As String
		
		PadString = ""
		If Not inpString Is Nothing Then
			PadString = inpString
		End If
		
		For i As Integer = Len(PadString) To length - 1
			PadString = " " & PadString
		Next 
		
		PadLeft = PadString
	End Function
    
    
	''' <summary>
	''' Pads on the right to Pad_to_Length, 24 by default. String.PadRight never shortens text. On
	''' Error Resume Next skips the error when inpString is Nothing or the length is negative, and
	''' the function then returns Nothing.
	''' </summary>
	Public Function Pad(ByVal inpString As String, Optional ByVal Pad_to_Length As Short = 24) As String

		On Error Resume Next
		
		Pad = inpString.PadRight(Pad_to_Length)
		
	End Function

	' Add a holiday
	Private Sub cmdAddHoliday_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddHoliday.Click
		
		' The date is written with the "d" (short date) format of the current culture. The
		' description goes through SQL_Encode inside the statement, but the list shows the raw
		' text.
		activeConn.Execute("INSERT INTO tbl_Holidays (fPK, fHoliday, fDescription) VALUES ('" & Utility.CreatePrimaryKey(TBL_HOLIDAYS) & "', '" & gdDateClicked.ToString("d") & "', '" & Utility.SQL_Encode(txtHolidayDescription.Text) & "')")
		
		' The list text "date - description" is the format cmdDeleteHoliday_Click parses back.
		' That handler splits on the first " -", so the two must stay in step.
		listHolidays.Items.Add(gdDateClicked.ToString("d") & " - " & txtHolidayDescription.Text)
		txtHolidayDescription.Text = ""
		txtHolidayDescription.Text = ""
		ReadHolidays_FromDB()
		
	End Sub
	
	''' <summary>
	''' Adds a billing rate after checking that units and type are chosen and that the name is not
	''' already stored.
	''' </summary>
	Private Sub cmdAddRate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddRate.Click
		
		Dim sSQL As String
		
		Dim rate As Double
		Dim rateName As String
		Dim rateUnits As String
		Dim rateType As String
		
		Dim sRatePK As String
		
		Dim iGridRate As Short
		
		
		Dim rs As Recordset
        
		
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		
		If comboRateUnits.SelectedIndex < 0 Then
			MsgBox("Please select the units for this rate, e.g. $/hour")
			Exit Sub
		End If
		
		If comboRateType.SelectedIndex < 0 Then
			MsgBox("Please select the type for this rate, e.g. HVAC + Lighting")
			Exit Sub
		End If
		
		iGridRate = gridRates.Row
		sRatePK = RateGridPKs(iGridRate)
		
		rateName = Utility.SQL_Encode(txtRateName.Text)
		' RateUnitPKs and RateTypePKs are filled from index 1 by InitRateData, so combo item n
		' maps to entry n + 1. For example, the first unit (index 0) reads RateUnitPKs(1).
		rateUnits = RateUnitPKs(comboRateUnits.SelectedIndex + 1)
		rateType = RateTypePKs(comboRateType.SelectedIndex + 1)
		rate = getRate()
		
		' Has the user requested an existing rate name?
		sSQL = "SELECT fPK FROM tbl_BillingRate WHERE fName = '" & rateName & "'"
		rs = activeConn.Execute(sSQL)
		If Not rs.EOF Then
			rs.MoveFirst()
			If Not rs.EOF Then
				MsgBox("Duplicate name not allowed")
				rs.Close()
				' The jump goes to the label so the cursor is reset on this path as well.
				GoTo cmdAddRate_Click_EXIT
			End If
		End If
		rs.Close()
		
		
		' The rate is joined into the SQL unquoted, as a number, while the other values are quoted
		' text.
		sSQL = "INSERT INTO tbl_BillingRate (fPK, fRate, fName, rUnits, rControlType) " & _
			" VALUES ('" & Utility.CreatePrimaryKey(TBL_BILLINGRATE) & "', " & rate & ", '" & rateName & "', '" & rateUnits & "', '" & rateType & "') "
		
		activeConn.Execute(sSQL)
		
		' ReadRates_fromDB rebuilds gridRates and RateGridPKs from the table, so the new rate
		' appears in the grid with its key.
		ReadRates_fromDB()
		
cmdAddRate_Click_EXIT: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

	End Sub
    
	''' <summary>
	''' Adds a tenant in order: its mailing address first, then the tenant row that points at that
	''' address, then one zone association for each checked zone.
	''' </summary>
	Private Sub cmdAddTenant_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddTenant.Click
		
		
		Dim sSQL As String
		
		Dim sStatePK As String
		Dim sAddressPK As String
		Dim sTenantPK As String
		Dim sSchedulePK As String
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		
		If comboState.SelectedIndex >= 0 Then
			' StatePKs is indexed by combo position directly, with no + 1. TenantSchedulePKs and
			' TenantZonePKs below are read at index + 1.
			sStatePK = StatePKs(comboState.SelectedIndex)
		Else
			MsgBox("Please select a State/Province")
			GoTo cmdAddTenant_Click_EXIT
		End If
		
		If comboTenantSchedule.SelectedIndex = NONE_SELECTED Then
			MsgBox("Please select a Schedule")
			GoTo cmdAddTenant_Click_EXIT
		End If
		
		sSchedulePK = TenantSchedulePKs(comboTenantSchedule.SelectedIndex + 1)
		
		'Create the Mailing address
		sAddressPK = Utility.CreatePrimaryKey(TBL_ADDRESS)
		' The address key is created before the tenant insert because the tenant row refers to it.
		sSQL = "INSERT INTO tbl_Address(fPK, fStreet, fStreet2, fStreet3, fCity, " & "rState_Province, fZip_PostalCode, fDescription)" & "VALUES ('" & sAddressPK & "', '" & Utility.SQL_Encode(txtStreet1.Text) & "','" & Utility.SQL_Encode(txtStreet2.Text) & "','" & Utility.SQL_Encode(txtStreet3.Text) & "', '" & Utility.SQL_Encode(txtCity.Text) & "','" & sStatePK & "','" & Utility.SQL_Encode(txtZipCode.Text) & "', '" & "Mailing Address" & "')"
		activeConn.Execute(sSQL)
		
		sTenantPK = Utility.CreatePrimaryKey(TBL_TENANT)
		' The same address key is stored as both the mailing and the billing address. The billing
		' contact and site are stored as empty strings.
		sSQL = "INSERT INTO tbl_Tenant(fPK, fName, rMailingAddress, rBillingAddress, rBillingContact, " & "rSite, rSchedule)" & "VALUES ('" & sTenantPK & "', '" & Utility.SQL_Encode(txtTenantName.Text) & "', '" & sAddressPK & "', '" & sAddressPK & "', '" & "" & "', '" & "" & "', '" & sSchedulePK & "')"
		
		activeConn.Execute(sSQL)
		
		
		Dim iloop As Integer
		
		' Build the associations
		For Each iloop In lvZones.CheckedIndices
			' Build a new association table
			sSQL = "INSERT INTO rel_Tenants_to_Zones(rTenant, rZone, fZoneMultiplier)" & "VALUES ('" & sTenantPK & "', '" & TenantZonePKs(iloop + 1) & "', '" & DEFAULT_ZONE_MULTIPLIER & "')"
			activeConn.Execute(sSQL)
		Next iloop

		ReadTenants_FromDB()
		
cmdAddTenant_Click_EXIT: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		
	End Sub
	
	''' <summary>
	''' Adds a user after checking the password length, the tenant choice, uniqueness, and the rules
	''' for administrator and super user.
	''' </summary>
	Private Sub cmdAddUser_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddUser.Click
		
		Dim rs As Recordset
		
		Dim sSQL As String
		
		Dim sAccessCode As String
		Dim sTenantPK As String
		
		Dim sUserPK As String
		Dim sLogin As String
		Dim sPhoneNumber As String
		
		Dim iTenantIndex As Short
		Dim iAdmin As Integer
		Dim iSU As Integer
		
		iAdmin = 0
		iSU = 0
		
		sAccessCode = txtPassword.Text
		
		' Len counts characters, so the access code must have MIN_ACCESSCODE_LEN to
		' MAX_ACCESSCODE_LEN characters, both limits included.
		If Len(sAccessCode) < MIN_ACCESSCODE_LEN Then
            MsgBox("Password must be at least " & MIN_ACCESSCODE_LEN & " digits long.")
            Exit Sub
        End If
		
		If Len(sAccessCode) > MAX_ACCESSCODE_LEN Then
            MsgBox("Password cannot exceed " & MAX_ACCESSCODE_LEN & " digits.")
            Exit Sub
        End If
		
		If comboUserTenant.SelectedIndex < 0 Then
            MsgBox("Please associate this user with a tenant")
            comboUserTenant.Focus()
            Exit Sub
        End If
		
        ' Every Exit Sub after this line is inside the Try, so the Finally block still resets the
        ' cursor.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

		
		' Add user to database
		Try
			' Check to make sure user is not duplicated
		
            If bUsingPhoneInterface = True Then
                ' The access code is checked for uniqueness only when the phone interface is in
                ' use. The login is checked only when the web interface is in use.
                If Not AccessCode_isUnique(sAccessCode, "") Then
                    MsgBox("That password has already been allocated, enter a new password.")
                    Exit Sub
                End If
            End If

            ' When the web interface is off, sLogin stays Nothing. Joining Nothing into the SQL
            ' gives an empty string, so the login is stored as ''.
            If bUsingWebInterface = True Then
                sLogin = Utility.SQL_Encode(Trim(txtLogin.Text))

                If Not Login_isUnique(sLogin, "") Then
                    MsgBox("The login (" & sLogin & ") has already been allocated, enter a unique login.")
                    txtLogin.Focus()
                    Exit Sub
                End If
            End If
			
			
			sUserPK = Utility.CreatePrimaryKey(TBL_USER)
			
			' Does this user act as a Account Administrator?
			If chkboxAdministrator.Checked Then
                ' Under Option Strict Off, True stored in an Integer becomes -1. The flags are
                ' therefore 0 or -1, the same values used for fDeleted.
                iAdmin = True
            End If
			
			' Is this user a Super User?
			If chkSuperUser.Checked Then
				
				' Not is bitwise here. Not 0 is -1 (true) and Not -1 is 0 (false). This works only
				' because the flag is -1 and never 1, since Not 1 is -2, which also counts as
				' true.
				If Not iAdmin Then
					MsgBox("A Super User must also be an Account Administrator")
					chkboxAdministrator.Focus()
					Exit Sub
				End If
				
				' The check is by the selected tenant's display name, not by its key.
				If isMasterTenantSelected(CStr(comboUserTenant.Items.Item(comboUserTenant.SelectedIndex))) = False Then
					MsgBox("A Super User must belong to the master tenant, regular tenant users cannot be Super Users")
					chkboxAdministrator.Focus()
					Exit Sub
				End If
				
                iSU = True
            End If
			
			' TenantPKs is one-based and is rewritten by every PopulateTenantPulldownList call.
			' Index + 1 is right only while the array was last filled in the same order as
			' comboUserTenant.
			iTenantIndex = comboUserTenant.SelectedIndex + 1
			sTenantPK = TenantPKs(iTenantIndex)
			
			sPhoneNumber = Utility.SQL_Encode(Trim(txtPhoneNumber.Text))
			
			' The full name is the encoded first name, a space, and the encoded last name. The
			' password goes through DESModule.encryptPassword and then SQL_Encode. The two flags
			' are joined unquoted as 0 or -1.
			sSQL = "INSERT INTO tbl_User(fPK, fFirstName, fLastName, fFullName, fPassword, " & "rTenant,  fLogin, fPhoneNumber, fAccountAdministrator, fSuperUser) " & "VALUES ('" & sUserPK & "','" & Utility.SQL_Encode(txtFirstName.Text) & "','" & Utility.SQL_Encode(txtLastName.Text) & "','" & Utility.SQL_Encode(txtFirstName.Text) & " " & Utility.SQL_Encode(txtLastName.Text) & "','" & Utility.SQL_Encode(DESModule.encryptPassword(sAccessCode)) & "', '" & sTenantPK & "', '" & sLogin & "', '" & sPhoneNumber & "'," & iAdmin & "," & iSU & ")"

            ' The user row is inserted before SaveUserZoneData runs, so the zone data is saved
            ' against a user key that already exists.
            rs = activeConn.Execute(sSQL)
			
			' Now save the checked list box data so we don't loose everything
			SaveUserZoneData(sUserPK, listTenantZones)
			
			' Refresh the display...
			ReadUsers_FromDB()
			
		Catch excep As System.Exception
			' Any failure, database errors included, is shown in full with its stack trace, and
			' the user is not added.
			System.Windows.Forms.MessageBox.Show(excep.ToString)
		Finally
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		End Try

    End Sub
	
	''' <summary>
	''' Returns True when the name matches the tenant that the configuration row names as master
	''' tenant. The inner join keeps only that tenant's row, and the WHERE clause compares its name.
	''' </summary>
	Public Function isMasterTenantSelected(ByVal sName As String) As Boolean
		
		Dim sSQL As String
		Dim rs As Recordset
		
		sSQL = "SELECT fName FROM tbl_Configuration INNER JOIN tbl_Tenant " & "ON tbl_Configuration.rMasterTenant = tbl_Tenant.fPK " & "WHERE fName = '" & Utility.SQL_Encode(sName) & "'"
        rs = activeConn.Execute(sSQL)
		
		isMasterTenantSelected = CBool(Not rs.EOF)
		
		rs.Close()
		
	End Function
	
	' Create a new zone
	Private Sub cmdAddZone_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddZone.Click
		
		' Adds a zone. Required fields come first, then ranges, then rate, IP address and number
		' uniqueness. A zone is inserted only when every check passes.
		Try
			
			Dim iZone As Integer
			Dim iDevice As Integer
			Dim iInstance As Short
			Dim rs As Recordset
			Dim sSQL As String
			Dim sOPCTagName As String
			Dim sObjectCode As String
			Dim sAttribute As String
			Dim sIPAddress As String
            
			
			If IsBlankMaskedEdit(mskinpZoneNumber, "Zone number") Then Exit Sub
			If IsBlankTextBox(txtZoneName, "Zone name") Then Exit Sub
			If IsBlankMaskedEdit(mskInstanceNumber, "Timer Instance number") Then Exit Sub
			If IsBlankMaskedEdit(mskinpOPCDeviceAddress, "Device Address") Then Exit Sub
			
			' ClipText is the entry without the mask literals. The "###" mask set by
			' cmdClearZoneInputs_Click caps this at 999, which keeps Val's result inside a Short.
			iInstance = Val(mskInstanceNumber.ClipText)
			If iInstance > MAX_TIMERINSTANCE Then
                MsgBox("Timer Instance number is greater than the maximum allowable value (" & MAX_TIMERINSTANCE & ")")
                Exit Sub
            End If
			
            iDevice = Val(mskinpOPCDeviceAddress.ClipText)
            ' Only the device address has a lower bound. Instance and zone numbers are checked
            ' only against their maximum.
            If iDevice < MIN_DEVICEADDRESS Then
                MsgBox("Device address is less than the minimum allowable value (" & MIN_DEVICEADDRESS & ")")
                Exit Sub
            End If

            If iDevice > MAX_DEVICEADDRESS Then
                MsgBox("Device address is greater than the maximum allowable address (" & MAX_DEVICEADDRESS & ")")
                Exit Sub
            End If


            ' Both tests are needed: the text can be typed without an item being selected, and an
            ' item index alone does not rule out empty text.
            If comboRate.Text = "" Or comboRate.SelectedIndex < 0 Then
                MsgBox("Please select a valid rate")
                comboRate.Focus()
                Exit Sub
            End If

            iZone = Val(mskinpZoneNumber.ClipText)
            If iZone > MAX_ZONENUMBER Then
                MsgBox("Zone number is greater than the maximum allowable value (" & MAX_ZONENUMBER & ")")
                Exit Sub
            End If

            sObjectCode = comboObjectType.Text
            sAttribute = comboAttribute.Text

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' Check to see if the IP field has anything entered there and if so, is it a valid IP
            sOPCTagName = Trim(txtOPCTagName.Text)

            sIPAddress = Trim(txtIPAddress.Text)
            ' The IP address is optional. A blank entry skips validation and is stored as an empty
            ' string.
            If sIPAddress <> "" Then
                If Not isValidIPAddress(sIPAddress) Then
                    MsgBox("The value (" & sIPAddress & ") is not a valid IP address. Please enter a valid IP address or leave the field blank")
                    txtIPAddress.Focus()
                    Exit Sub
                End If
            End If
			

            ' Now check to make sure this zone number does not already exist...
            sSQL = "SELECT fPK FROM tbl_Zone WHERE fZoneNumber = " & iZone
			' The query does not filter on fDeleted, so a zone number held by any row, deleted
			' ones included, blocks the add.
			rs = activeConn.Execute(sSQL)

            If Not rs.EOF Then
                rs.MoveFirst()
                MsgBox("Zone number " & iZone & " already exists, please select a new value")
                rs.Close()
                Exit Sub
            End If
            rs.Close()
			

            
            ' All cleared so build a database entry.
            sSQL = "INSERT INTO tbl_Zone (fPK, fZoneNumber, fName, fOPCTagName, " & _
                    "fDeviceAddress, fInstanceNumber, fDeleted, " & _
                    "rRate, fObjectCode, fAttribute, fEtherlink_Address) " & _
                    " VALUES ('" & Utility.CreatePrimaryKey(TBL_ZONE) & "', " & _
                    iZone & ", " & "'" & Utility.SQL_Encode(txtZoneName.Text) & "', '" & Utility.SQL_Encode(sOPCTagName) & "', " & _
                    iDevice & ", " & iInstance & ", " & ActiveDeletedVal & ", " & "'" & RateComboPKs(comboRate.SelectedIndex + 1) & "', '" & Utility.SQL_Encode(sObjectCode) & "', '" & Utility.SQL_Encode(sAttribute) & "','" & Utility.SQL_Encode(sIPAddress) & "')"
            ' RateComboPKs(SelectedIndex + 1) follows the one-based order that
            ' PopulateBillingRatePulldown builds. The zone's fDeleted gets ActiveDeletedVal.
            activeConn.Execute(sSQL)
			
            ' The clear handler is called directly, so the inputs reset only after a successful
            ' insert.
            cmdClearZoneInputs_Click(cmdClearZoneInputs, New System.EventArgs()) ' Clear the inputs now that we've completed a sucessful add

            ReadZones_FromDB(iZone)
			
		Catch excep As System.Exception
			System.Windows.Forms.MessageBox.Show(excep.ToString)
		Finally
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		End Try
		
	End Sub
    
	''' <summary>
	''' Clears the tenant inputs. Zone checks and the state choice are cleared without emptying
	''' their lists, but the contact list is emptied.
	''' </summary>
	Private Sub cmdClearTenantInputs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClearTenantInputs.Click
		
		txtTenantName.Text = ""
		txtCity.Text = ""
		txtStreet1.Text = ""
		txtStreet2.Text = ""
		txtStreet3.Text = ""
		txtZipCode.Text = ""
		lblCountry.Text = ""
		
		Dim iloop As Integer
		
		For Each iloop In lvZones.CheckedIndices
			lvZones.Items(iloop).Checked = False
		Next iloop
		
		comboTenantContact.Items.Clear()
		comboState.SelectedIndex = NONE_SELECTED
	End Sub
	
	Private Sub cmdClearZoneInputs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClearZoneInputs.Click
		
		' Each mask is restored after clearing: six digits for the zone number, seven for the
		' device address and three for the instance.
		ClearMaskedInput(mskinpZoneNumber, "######")
		ClearMaskedInput(mskinpOPCDeviceAddress, "#######")
		ClearMaskedInput(mskInstanceNumber, "###")
		
		txtOPCTagName.Text = ""
		txtZoneName.Text = ""
		lblZoneTenantName.Text = ""
		
		lblBillingRate.Text = ""
		comboRate.Text = ""
		
	End Sub
	
	''' <summary>
	''' Deletes the first selected holiday after confirmation, matching the row by both its date and
	''' its description.
	''' </summary>
	Private Sub cmdDeleteHoliday_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDeleteHoliday.Click
		
		Dim iholiday As Short
		Dim Response As MsgBoxResult
		Dim sSQL As String
		Dim iDate As Short
		Dim sDescription As String
		Dim sDate As String
		
		For iholiday = 0 To listHolidays.Items.Count - 1
            If listHolidays.GetSelected(iholiday) Then
                Response = MsgBox("Remove " & VB6.GetItemString(listHolidays, iholiday) & "?", MsgBoxStyle.YesNo, "Delete Holiday")
                If Response = MsgBoxResult.Yes Then
                    ' InStr is 1-based, so its result minus 1 is the length of the date part. For
                    ' an 8-character date, " -" is found at 9, iDate is 8, Left takes 8
                    ' characters, and Mid from 12 skips " - " to give the description.
                    iDate = InStr(VB6.GetItemString(listHolidays, iholiday), " -") - 1
                    sDate = Strings.Left(VB6.GetItemString(listHolidays, iholiday), iDate)
                    sDescription = Utility.SQL_Encode(Mid(VB6.GetItemString(listHolidays, iholiday), iDate + 4))
                    ' The # marks make the date a Jet/Access date literal. Every row with this
                    ' date and description is deleted.
                    sSQL = "DELETE FROM tbl_Holidays WHERE fHoliday = #" & sDate & "# AND fDescription = '" & sDescription & "'"
                    activeConn.Execute(sSQL)
                    listHolidays.Items.RemoveAt(iholiday)
                    ' RemoveAt shifts the later indexes, so the loop stops after one removal. Only
                    ' one holiday is deleted per click.
                    Exit For
                End If
            End If
        Next iholiday
		
	End Sub
	
	' Flag this tenant for deletion
	Private Sub cmdDeleteTenant_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDeleteTenant.Click
		
		Dim Response As MsgBoxResult
		Dim sSQL As String
		Dim sTenantPK As String
		
		Dim Index As Short
		Dim iTenantRow As Short
		
		iTenantRow = gridTenants.Row
		
		' Verify
		If Not (gridTenants.Row < gridTenants.FixedRows) Then
			Response = MsgBox("Delete tenant """ & gridTenants.TextMatrix(iTenantRow, TENANTS_NAME_COL) & """?", MsgBoxStyle.YesNo, "Delete tenant")
			If Response = MsgBoxResult.Yes Then
				
				sTenantPK = TenantGridPKs(iTenantRow)
				' Mark tenant for deletion
				sSQL = "UPDATE tbl_Tenant SET fDeleted = -1 WHERE fPK = '" & sTenantPK & "'"
				' The tenant row is kept with fDeleted = -1. PopulateTenantPulldownList lists only
				' fDeleted = 0, so the tenant drops out of the pulldowns.
				activeConn.Execute(sSQL)
				
				' Remove zone_to_tenant associations
				sSQL = "DELETE FROM rel_Tenants_to_Zones WHERE rTenant = '" & sTenantPK & "'"
				activeConn.Execute(sSQL)
				
				' Remove it from the grid
				gridTenants.RemoveItem(iTenantRow)
				
				' Now reorder the array removing the selected item
				For Index = iTenantRow To gridTenants.Rows - 1
					' This shifts the keys so entry n matches grid row n again. For example, with
					' data rows 1 to 4, deleting row 2 leaves Rows = 4, and the loop copies keys 3
					' to 2 and 4 to 3. It reads index Rows, so the array must reach that index.
					TenantGridPKs(Index) = TenantGridPKs(Index + 1)
				Next Index
				
				' Now clear the inputs
				txtTenantName.Text = ""
				txtStreet1.Text = ""
				txtStreet2.Text = ""
				txtStreet3.Text = ""
				txtCity.Text = ""
				txtZipCode.Text = ""
				comboState.SelectedIndex = NONE_SELECTED
				comboTenantContact.SelectedIndex = NONE_SELECTED
				' This removes the zone items themselves, not just their checks.
				lvZones.Items.Clear()
			Else
				Exit Sub 'the user said No
			End If
		Else
			GoTo cmdDeleteTenant_Click_EXIT
		End If
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default ' Default cursor type
		' Leaving here keeps the failure message for the heading-row path only.
		Exit Sub
		
cmdDeleteTenant_Click_EXIT: 
		' Return cursor type to "normal type"
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		MsgBox("Unable to delete tenant")
		
	End Sub
	
#Region "Upgrade Support "
	''' <summary>
	''' Gives one shared form instance. The form is created on first use, and again if the instance
	''' was set to Nothing or has been disposed. m_InitializingDefInstance is True only while that
	''' constructor runs inside this getter.
	''' </summary>
	Public Shared Property DefInstance() As Main_Window
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New Main_Window()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set
			m_vb6FormDefInstance = Value
		End Set
	End Property
	Public Property IsInitializing() As Boolean
		Get
			Return m_IsInitializing
		End Get
		Set(ByVal value As Boolean)
			m_IsInitializing = value
		End Set
	End Property
#End Region 
End Class
