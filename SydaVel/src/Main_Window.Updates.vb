Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Scripting
Imports OPCAutomation
Imports System.IO
Imports ADODB

Partial Friend Class Main_Window
	Inherits System.Windows.Forms.Form
	
	
	Private Sub cmdPrintUserCard_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrintUserCard.Click
		
		
		Dim fName As String = "C:\IxvoLor\UserCards"
		Dim sCardFilename As String = fName & "\UserCard.txt"
		Dim sSQL As String = ""
		Dim PrintX As StreamWriter
		Dim sUserPK As String
		
		Dim rs As Recordset
		
		Try
			Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

			' Row 0 is the fixed header row. Any row outside 1 to Rows - 1 means nothing valid is
			' selected.
			If gridUsers.Row <= 0 Or gridUsers.Row >= gridUsers.Rows Then
				MessageBox.Show("Please select a user by clicking in the grid, or search by password or zone")
				Exit Sub
			End If
			
			' The inner joins return no rows for a user with no zone links, so such a user gets no
			' card and no message.
			sSQL = "SELECT * FROM (tbl_User INNER JOIN rel_Users_to_Zones ON tbl_User.fPK = rel_Users_to_Zones.rUser) INNER JOIN tbl_Zone ON rel_Users_to_Zones.rZone = tbl_Zone.fPK " & "WHERE tbl_User.fPK = '" & UserGridPKs(gridUsers.Row) & "'"
			
			rs = activeConn.Execute(sSQL)
			If rs.EOF Then
				rs.Close()
				Exit Sub
			End If
			rs.MoveFirst()
			
			' The file name comes from first name plus last name. Users with the same name write
			' to the same file, and the later one overwrites the earlier.
			sCardFilename = rs.Fields("fFirstName").Value & rs.Fields("fLastName").Value & "_HowTo.txt"
			
			PrintX = New StreamWriter("C:\IxvoLor\UserCards\" & sCardFilename)
			Print_User_Card(PrintX, rs, sUserPK, "", False)
			' The writer is closed before the same file is opened for reading, so everything
			' written is on disk.
			PrintX.Close()
			rs.Close()
			
			' fileToPrint and printFont are form fields. They are set before Print so they hold
			' the file and font while the document prints.
			fileToPrint = New System.IO.StreamReader(fName & "\" & sCardFilename)
			printFont = New Font("Arial", 14)
			PrintDocument1.Print()
			
			fileToPrint.Close()
		Catch ex As Exception
			MsgBox(ex.Message)
		Finally
			' Each close has its own Try because closing a recordset that is already closed
			' throws, and any of the three may still be Nothing. One failure must not skip the
			' others or the cursor reset.
			Try
				rs.Close()
			Catch
			End Try
			Try
				PrintX.Close()
			Catch
			End Try
			Try
				fileToPrint.Close()
			Catch
			End Try
			Cursor.Current = System.Windows.Forms.Cursors.Default
		End Try
		
	End Sub
	
	Private Sub cmdReadScheduleFromDB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReadScheduleFromDB.Click
		ShowSchedule(CShort(comboSchedules.SelectedIndex))
	End Sub
	Private Sub cmdSaveSchedule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSaveSchedule.Click
		WriteSchedule_ToDB()
	End Sub
	Private Sub cmdSetHoursBillable_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSetHoursBillable.Click
		'Set all clicked cells to the billable hour symbol
		UpdateGridCells(BILLABLE_SYMBOL)
	End Sub
	Private Sub cmdSetNonBillableHours_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSetNonBillableHours.Click
		'Set all clicked cells to the NON_billable hour symbol
		UpdateGridCells(NON_BILLABLE_SYMBOL)
	End Sub
	Private Sub cmdUpdateRate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUpdateRate.Click
		Dim dlgResult As MsgBoxResult
		Dim sRatePK, sSQL, strControlType As String
		Dim iRow As Short
		
		iRow = CShort(gridRates.Row)
		Try
			
			Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
			
			dlgResult = MsgBox("Update Rate named """ & gridRates.TextMatrix(iRow, RATES_NAME_COL) & """?", MsgBoxStyle.YesNo, "Update Rate")
			If dlgResult = MsgBoxResult.Yes Then
				sRatePK = RateGridPKs(iRow)
				
				Dim strRateName As String = SQL_Encode(txtRateName.Text)
				Dim dRate As Double = getRate()
				' Combo indexes start at 0 while the PK arrays start at 1, hence the + 1. The
				' first item, index 0, maps to RateUnitPKs(1). The same offset is used for the
				' rate, schedule and tenant arrays elsewhere.
				Dim strUnitPK As String = SQL_Encode(RateUnitPKs(comboRateUnits.SelectedIndex + 1))
				strControlType = SQL_Encode(RateTypePKs(comboRateType.SelectedIndex + 1))
				
				sSQL = "UPDATE tbl_BillingRate " & "SET fRate = " & dRate & ", " & "fName = '" & strRateName & "', " & "rUnits = '" & strUnitPK & "', " & "rControlType = '" & strControlType & "' " & "WHERE fPK = '" & sRatePK & "'"
				activeConn.Execute(sSQL)
				
				iRow = CShort(gridRates.Row)
				gridRates.TextMatrix(iRow, RATES_NAME_COL) = Trim(txtRateName.Text) 'update grid data
				' The grid shows whole dollars when cents are empty or zero. Dollars 12 with cents
				' 50 shows "12.50", and with cents 0 shows "12".
				If txtRateCents.Text = "" Or txtRateCents.Text = "0" Or txtRateCents.Text = "00" Then
					gridRates.TextMatrix(iRow, RATES_RATE_COL) = txtRateDollars.Text
				Else
					gridRates.TextMatrix(iRow, RATES_RATE_COL) = txtRateDollars.Text & "." & txtRateCents.Text
				End If
				gridRates.TextMatrix(iRow, RATES_UNITS_COL) = comboRateUnits.Text
				gridRates.TextMatrix(iRow, RATES_TYPE_COL) = comboRateType.Text
				
			End If
		Catch ex As Exception
			MessageBox.Show(ex.ToString)
		Finally
			Cursor.Current = System.Windows.Forms.Cursors.Default
		End Try
	End Sub
	Private Sub cmdUpdateTenant_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUpdateTenant.Click
		
		Dim dlgResult As MsgBoxResult
		Dim sQuery, sTenantPK, sTenantContactPK, sSelectedStatePK, strTenantScheduleAsPick, sTenantSchedulePK As String
		Dim tenantAddress As Tenant_Address
		Dim iRow As Short
		Dim rs As Recordset
		Dim sStreetAddressPK As String
		
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor 'change mouse cursor to hour glass for a minute
		
		iRow = CShort(gridTenants.Row)
		dlgResult = MsgBox("Update tenant """ & gridTenants.TextMatrix(iRow, TENANTS_NAME_COL) & """ with this data?", MsgBoxStyle.YesNo, "Update Tenant")
		If dlgResult = MsgBoxResult.Yes Then
			'Make sure a tenant is selected from the grid
			sTenantPK = TenantGridPKs(iRow)
			
			If comboTenantContact.SelectedIndex >= 0 Then
				sTenantContactPK = TenantContactPKs(comboTenantContact.SelectedIndex)
			Else
				sTenantContactPK = ""
			End If
			
			If comboState.SelectedIndex >= 0 Then
				'Make sure the state PK is not null
				sSelectedStatePK = StatePKs(comboState.SelectedIndex)
			Else
				MsgBox("Please select a State/Province")
				' Jumps past all updates straight to the cursor reset, so nothing is written
				' without a state.
				GoTo GetOutTaDodge
			End If
			
			' Computed before the -1 check. With no selection it becomes 0, but it is only used in
			' the branch where a schedule is picked.
			strTenantScheduleAsPick = CInt(comboTenantSchedule.SelectedIndex + 1)
			If comboTenantSchedule.SelectedIndex = NONE_SELECTED Then
				MsgBox("Please select a Schedule")
			Else
				sTenantSchedulePK = TenantSchedulePKs(strTenantScheduleAsPick)
				sQuery = "UPDATE tbl_Tenant " & "SET fName = '" & SQL_Encode(Trim(txtTenantName.Text)) & "', " & "rBillingContact = '" & sTenantContactPK & "', " & "rSchedule = '" & sTenantSchedulePK & "' " & "WHERE fPK = '" & sTenantPK & "'"
				activeConn.Execute(sQuery)
				
				'delete any tenant/zone relationships for this tenant
				sQuery = "DELETE FROM rel_Tenants_to_Zones WHERE rTenant = '" & sTenantPK & "'"
				activeConn.Execute(sQuery)
				SaveTenantZoneData(sTenantPK, lvZones)
				
				sQuery = "SELECT rMailingAddress FROM tbl_Tenant WHERE fPK = '" & sTenantPK & "'"
				rs = activeConn.Execute(sQuery)
				If rs.EOF = False Then
					rs.MoveFirst()
					sStreetAddressPK = CStr(rs.Fields("rMailingAddress").Value)
					' fDeleted is written as 0 on every save, whatever it held before.
					sQuery = "UPDATE tbl_Address " & "SET fStreet = '" & SQL_Encode(Trim(txtStreet1.Text)) & "', " & "fStreet2 = '" & SQL_Encode(Trim(txtStreet2.Text)) & "', " & "fStreet3 = '" & SQL_Encode(Trim(txtStreet3.Text)) & "', " & "fCity = '" & SQL_Encode(Trim(txtCity.Text)) & "', " & "rState_Province = '" & sSelectedStatePK & "', " & "fZip_PostalCode = '" & SQL_Encode(Trim(txtZipCode.Text)) & "', " & "fDeleted = " & 0 & " " & "WHERE fPK = '" & sStreetAddressPK & "'"
					activeConn.Execute(sQuery)
					
					'Update the concatenated mailing addrees for the grid tenantAddress.CityStateZip
					getConcatenatedAddress(sStreetAddressPK, tenantAddress)
				Else
					' A tenant row with no result here shows "Unknown" in the address columns
					' instead of failing.
					tenantAddress.Street = "Unknown"
					tenantAddress.CityStateZip = "Unknown"
					tenantAddress.Country = "Unknown"
				End If
				rs.Close()
				
				'update the tenant name on the grid, it could have changed since we read from the grid
				iRow = CShort(gridTenants.Row)
				gridTenants.TextMatrix(iRow, TENANTS_NAME_COL) = Trim(txtTenantName.Text)
				gridTenants.TextMatrix(iRow, TENANTS_SCHEDULE_COL) = TenantScheduleNames(strTenantScheduleAsPick)
				' Read back after SaveTenantZoneData so the grid shows the zones just saved.
				gridTenants.TextMatrix(iRow, TENANTS_ZONES_COL) = getTenantZones(sTenantPK, cTenantZones, True)
				gridTenants.TextMatrix(iRow, TENANTS_ADDRESSLINE1_COL) = tenantAddress.Street
				gridTenants.TextMatrix(iRow, TENANTS_ADDRESSLINE2_COL) = tenantAddress.CityStateZip
				gridTenants.TextMatrix(iRow, TENANTS_ADDRESSLINE3_COL) = tenantAddress.Country
				If sTenantContactPK = "" Then
					gridTenants.TextMatrix(iRow, TENANTS_CONTACT_COL) = ""
				Else
					gridTenants.TextMatrix(iRow, TENANTS_CONTACT_COL) = comboTenantContact.Text
				End If
				
				'Remove and users in this tenant from any zones that aren't linked to that tenant
				'Example
				'A master tenant user is assigned to master and child tenants, then for some reason removed from the child tenant.
				'This should remove the master tenant user from any zones that are associated with the child tenant
				sQuery = "DELETE FROM rel_Users_to_Zones " & "WHERE rUser IN (SELECT fPK FROM tbl_User WHERE rTenant = '" & sTenantPK & "') " & "AND NOT rel_Users_to_Zones.rZone IN (SELECT rZone FROM rel_Tenants_to_Zones WHERE rTenant = '" & sTenantPK & "')"
				activeConn.Execute(sQuery)
				
			End If
		End If
GetOutTaDodge: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub
	Private Sub cmdUpdateUser_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUpdateUser.Click
		Dim sQuery As String
		Dim strUserPK, strPassword As String
		Dim strLogin, strPhoneNumber As String
		Dim iRow As Short
		Dim iAdministrator As Integer = 0
		Dim iSuperUser As Integer = 0
		
		Try
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor 'change mouse to hour glass for second or two
			
			iRow = CShort(gridUsers.Row)
			' A user's tenant is fixed after creation. The combo text is compared with grid column
			' 1 to detect a change.
			If Trim(comboUserTenant.Text) <> Trim(gridUsers.TextMatrix(iRow, USERS_TENANT_COL)) Then
				MsgBox("Cannot change the tenant a user is associated to.  " & "You can revert this user to tenant """ & gridUsers.TextMatrix(iRow, USERS_TENANT_COL) & """ to update user data, " & "or delete this user and add a new one at tenant """ & comboUserTenant.Text & """.")
				Exit Sub
			End If
			
			'Make sure the password has not been changed (changing the password is not allowed after an insert due to the need to be uniquely entered)
			If bUsingPhoneInterface Then
				If Trim(txtPassword.Text) <> Trim(ShownUserPassword) Then 'the grid shows the password masked, so compare with the one read when the user was shown
					MsgBox("Cannot change an existing user's password.  " & "To change password first delete existing user and " & "then add user with new code.")
					Exit Sub
				End If
			End If
			
			strUserPK = UserGridPKs(iRow)
			strPassword = Trim(txtPassword.Text)
			strPhoneNumber = SQL_Encode(Trim(txtPhoneNumber.Text).Replace("(", "").Replace(")", "").Replace("-", "").Replace(" ", ""))
			strLogin = Trim(txtLogin.Text)
			
			'check for existing login data to assure uniqueness
			If Login_isUnique(strLogin, strUserPK) = False Then
				MsgBox("The login """ & strLogin & """ has already been allocated.  User data was NOT updated.  " & "To save the updates try again with a different unique password.")
				Exit Sub
			End If
			
			If bUsingPhoneInterface Then
				'check for existing access code (password) data to assure uniqueness
				If AccessCode_isUnique(strPassword, strUserPK) = False Then
					MsgBox("The password """ & strPassword & """ has already been allocated.  User data was NOT updated.  " & "To save the updates try again with a different unique password.")
					Exit Sub
				End If
			End If
			
			'Check for a valid length password
			If strPassword.Length > MAX_ACCESSCODE_LEN Then
				MsgBox("The password is too long. Try again with a different unique password.")
				Exit Sub
			ElseIf strPassword.Length < MIN_ACCESSCODE_LEN Then 
				MsgBox("The password is too short.  Try again with a different unique password.")
				Exit Sub
			End If
			
			'set to false to negate the bit, setting to Ture will cause an error (-1 against a DB bit column is proper though)
			If chkboxAdministrator.Checked = True Then
				' -1 is the VB True value and is what gets written to the bit columns. Keep it -1
				' rather than 1 so the Not test below and the "<> False" test for the grid both
				' stay correct.
				iAdministrator = BOOL_DB_YES
			End If
			
			
			If chkSuperUser.Checked = True Then
				' iAdministrator only ever holds 0 or -1, so the bitwise Not gives -1 (true) for 0
				' and 0 for -1. Any other value, such as 1, would make Not nonzero and let a
				' non-administrator through.
				If Not iAdministrator Then
					MsgBox("A Super User must also be an Account Administrator")
					chkboxAdministrator.Focus()
					Exit Sub
				End If
				
				If isMasterTenantSelected(comboUserTenant.Items(comboUserTenant.SelectedIndex)) = False Then
					MsgBox("A Super User must belong to the master tenant, regular tenant users cannot be Super Users")
					chkboxAdministrator.Focus()
					Exit Sub
				End If
				iSuperUser = BOOL_DB_YES
			End If
			
			'First Update the user table
			
			sQuery = "UPDATE tbl_User " & "SET fFirstName = '" & SQL_Encode(txtFirstName.Text) & "', " & "fLastName = '" & SQL_Encode(txtLastName.Text) & "', " & "fFullName = '" & SQL_Encode(txtFirstName.Text) & " " & SQL_Encode(txtLastName.Text) & "', " & "fLogin = '" & SQL_Encode(strLogin) & "', " & "fPassword = '" & SQL_Encode(DESModule.encryptPassword(strPassword)) & "', " & "fPhoneNumber = '" & strPhoneNumber & "', " & "fAccountAdministrator = " & iAdministrator & ", " & "fSuperUser = " & iSuperUser & " " & "WHERE fPK = '" & strUserPK & "'"
			
			
			
			activeConn.Execute(sQuery)
			
			'Next remove the existing zone links for the user
			sQuery = "DELETE FROM rel_Users_to_Zones " & "WHERE rUser = '" & strUserPK & "'"
			activeConn.Execute(sQuery)
			
			'Then add the zones from the zone list box for this user
			SaveUserZoneData(strUserPK, listTenantZones)
			
			
			iRow = CShort(gridUsers.Row)
			gridUsers.TextMatrix(iRow, USERS_NAME_COL) = Trim(txtFirstName.Text) & " " & Trim(txtLastName.Text)
			gridUsers.TextMatrix(iRow, USERS_LOGIN_COL) = Trim(txtLogin.Text)
			gridUsers.TextMatrix(iRow, USERS_TENANT_COL) = comboUserTenant.Text
			gridUsers.TextMatrix(iRow, USERS_ACCESSCODE_COL) = "********" 'password
			gridUsers.TextMatrix(iRow, USERS_ZONES_COL) = getUserZones(strUserPK, TenantPKs(comboUserTenant.SelectedIndex + 1))
			gridUsers.TextMatrix(iRow, USERS_PHONE_NUMBER_COL) = Trim(txtPhoneNumber.Text)
			If (iAdministrator <> False) Then
				gridUsers.TextMatrix(iRow, USERS_ADMIN_COL) = "Yes"
			Else
				gridUsers.TextMatrix(iRow, USERS_ADMIN_COL) = "No"
			End If
			
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		Catch excep As Exception
			MsgBox(excep.Message.ToString & vbNewLine & vbNewLine & If(excep.InnerException Is Nothing, "", excep.InnerException.ToString) & vbNewLine & vbNewLine & excep.StackTrace.ToString)
		Finally
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		End Try
		
	End Sub
	Private Sub cmdUpdateZone_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUpdateZone.Click
		
		Dim dlgResult As MsgBoxResult
		Dim sZonePK, sQuery As String
		Dim iRow As Short
		Dim sZoneNumber, sZoneName, sTenantPK, sOPCDeviceAddress, sZoneInstanceNumber, sOPCTagName, sObjectCode, sAttribute As String
		Dim lngDeviceAddress As Long
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor 'change mouse to hour glass for second or two
		iRow = CShort(gridZones.Row)
		dlgResult = MsgBox("Update zone #""" & gridZones.TextMatrix(iRow, ZoneGridColumns.ZoneColumn) & """ - named """ & gridZones.TextMatrix(iRow, ZoneGridColumns.ZoneNameColumn) & """?", MsgBoxStyle.YesNo, "Update zone")
		If dlgResult = MsgBoxResult.Yes Then
			'Make sure a zone is selected from the grid
			sZonePK = ZoneGridPKs(iRow)
			
			If comboRate.Text = "" Or comboRate.SelectedIndex < 0 Then
				MsgBox("Please select a valid rate")
				comboRate.Focus()
				Exit Sub
			End If
			
			'strip out special single and double quotes to avoid Access DB data entry errors
			sZoneNumber = SQL_Encode(mskinpZoneNumber.ClipText)
			sZoneName = SQL_Encode(txtZoneName.Text)
			sTenantPK = SQL_Encode(lblZoneTenantName.Text)
			sOPCDeviceAddress = SQL_Encode(mskinpOPCDeviceAddress.ClipText)
			If IsBlankMaskedEdit(mskinpOPCDeviceAddress, "Device Address") Then Exit Sub
			' Val reads the digits a partly filled mask holds, where CLng would throw.
			lngDeviceAddress = Val(sOPCDeviceAddress)
			'valid device address is between 0 and 65536
			If isBACnet.Checked Then
				If lngDeviceAddress < 0 Or lngDeviceAddress > 4194303 Then
					MsgBox("Valid BACnet device address = 1 to 4,194,303")
					mskinpOPCDeviceAddress.Focus()
					Exit Sub
				End If
			Else
				If lngDeviceAddress < 0 Or lngDeviceAddress > 65536 Then
					MsgBox("Valid ASI device address range = 1 to 65,536")
					mskinpOPCDeviceAddress.Focus()
					Exit Sub
				End If
			End If
			If mskInstanceNumber.ClipText <> "" Then
				' Underscores are the mask's empty-position placeholders and are removed. An empty
				' mask stores 0.
				sZoneInstanceNumber = SQL_Encode(mskInstanceNumber.ClipText).Replace("_", "")
			Else
				sZoneInstanceNumber = 0
			End If
			sOPCTagName = SQL_Encode(txtOPCTagName.Text)
			sObjectCode = SQL_Encode(comboObjectType.Text)
			sAttribute = SQL_Encode(comboAttribute.Text)
			If isBACnet.Checked Then sOPCTagName = "" : sObjectCode = "" : sAttribute = "" 'a BACnet zone keeps no OPC tag, type or attribute
			Dim strIPAddress As String = SQL_Encode(txtIPAddress.Text)
			
			sQuery = "UPDATE tbl_Zone " & "SET fName = '" & sZoneName & "', " & "fDeviceAddress = '" & sOPCDeviceAddress & "', " & "fInstanceNumber = '" & sZoneInstanceNumber & "', " & "fOPCTagName = '" & sOPCTagName & "', " & "rRate = '" & RateComboPKs(comboRate.SelectedIndex + 1) & "',  " & "fZoneNumber = '" & sZoneNumber & "', " & "fObjectCode = '" & sObjectCode & "', " & "fAttribute = '" & sAttribute & "' , " & "fEtherlink_Address = '" & strIPAddress & "' , " & "fBACnet = '" & If(isBACnet.Checked, BOOL_DB_YES, BOOL_DB_NO) & "' , " & "fBACnetDeviceCode = '" & BACDevType.SelectedIndex & "' " & "WHERE fPK = '" & sZonePK & "'"
			activeConn.Execute(sQuery)
			'Note that if you change the sort order on GRID zones the UPDATE data will not corrrectly reflect on the grid.  Make sure that sort order hasn't changed.
			
			iRow = CShort(gridZones.Row)
			Try
				With gridZones
					' Moving Row and Col below would otherwise trigger the grid's click handling.
					' The flag is cleared in Finally so an error cannot leave clicks suppressed.
					SkipClickEvent = True 'stops the click event from automatically being fired
					If isBACnet.Checked Then
						' The UPDATE above wrote these as blank; the grid columns filled below from
						' the same controls show blanks for BACnet zones too.
						txtOPCTagName.Text = "" 'clear out OPC tag name 
						comboAttribute.SelectedIndex = NONE_SELECTED 'clear out Attribute (OSI PI specific)
						comboObjectType.SelectedIndex = NONE_SELECTED 'clear out Object Type (OSI PI specific)
						
						' The cleared mask is read back into grid column 4 below, so for these
						' devices the grid shows an empty instance number.
						If isASIC1Device(BACDevType.SelectedIndex) Then
							ClearMaskedInput(mskInstanceNumber, "###")
						End If
					End If
					
					' With flexFillRepeat and the RowSel/ColSel range set, one CellBackColor
					' assignment colours the whole row from the first non-fixed column to the
					' last. BACnet rows get a pale green tint.
					.FillStyle = MSFlexGridLib.FillStyleSettings.flexFillRepeat
					.Row = iRow
					.Col = .FixedCols
					.RowSel = iRow
					.ColSel = .Cols - 1
					.CellBackColor = If(isBACnet.Checked, System.Drawing.Color.FromArgb(245, 255, 250), System.Drawing.Color.White)
				End With
			Catch ex As Exception
				MsgBox(ex.Message)
			Finally
				SkipClickEvent = False
			End Try
			
			
			
			
			'update the zone name on the grid, it could have changed since we read from the grid (this update is redundant may be faster without it but no retested)
			gridZones.TextMatrix(iRow, ZoneGridColumns.ZoneColumn) = mskinpZoneNumber.ClipText
			gridZones.TextMatrix(iRow, ZoneGridColumns.ZoneNameColumn) = Trim(txtZoneName.Text)
			gridZones.TextMatrix(iRow, ZoneGridColumns.OPCColumn) = txtOPCTagName.Text
			gridZones.TextMatrix(iRow, ZoneGridColumns.DeviceColumn) = mskinpOPCDeviceAddress.ClipText
			gridZones.TextMatrix(iRow, ZoneGridColumns.InstanceNumberColumn) = mskInstanceNumber.ClipText
			gridZones.TextMatrix(iRow, ZoneGridColumns.RateColumn) = comboRate.Text
			gridZones.TextMatrix(iRow, ZoneGridColumns.AttributeColumn) = comboAttribute.Text
			gridZones.TextMatrix(iRow, ZoneGridColumns.TypeColumn) = comboObjectType.Text
			gridZones.TextMatrix(iRow, ZoneGridColumns.BACnetFlagColumn) = If(isBACnet.Checked, BACNET_TEXT_FLAG, "") '"Is BACnet" column 
			gridZones.TextMatrix(iRow, ZoneGridColumns.BACnetDeviceColumn) = BACDevType.Text
			
		End If
		
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		
	End Sub
	
	'OTHER COMBO BOX controls (not manipulating grid)
	
	
	Private Sub comboRate_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboRate.SelectedIndexChanged
		' Selection events raised while the form is still being built are ignored.
		If DefInstance.IsInitializing Then Exit Sub
		
		
		If comboRate.SelectedIndex > NONE_SELECTED Then 'make sure the selection box is cleared before forcing a selection
			lblBillingRate.Text = RateComboUnits(comboRate.SelectedIndex + 1)
		End If
		
	End Sub
	Private Sub comboState_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboState.SelectedIndexChanged
		If DefInstance.IsInitializing Then Exit Sub
		
		If comboState.SelectedIndex > NONE_SELECTED Then ' make sure the selection box is cleared before forcing a selection
			' Item data 1 marks a US entry. Every other state or province is shown as Canada.
			If VB6.GetItemData(comboState, comboState.SelectedIndex) = COUNTRY_USA Then
				lblCountry.Text = DEFAULT_COUNTRY 'if US
			Else
				lblCountry.Text = "Canada"
			End If
		End If
		
	End Sub
	''' <summary>
	''' Repeats the SelectedIndexChanged logic so a choice made with the keyboard also updates the
	''' country label.
	''' </summary>
	Private Sub comboState_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles comboState.KeyUp
		
		
		If comboState.SelectedIndex > NONE_SELECTED Then 'make sure the selection box is cleared before forcing a selection
			If VB6.GetItemData(comboState, comboState.SelectedIndex) = COUNTRY_USA Then
				lblCountry.Text = DEFAULT_COUNTRY 'if US
			Else
				lblCountry.Text = "Canada"
			End If
		End If
		
	End Sub
	Private Sub comboUserTenant_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboUserTenant.SelectedIndexChanged
		If DefInstance.IsInitializing Then Exit Sub
		
		'Setup access based on the tenant that the user is under
		UpdateControlsEnabled_byTenantPick()
		
	End Sub
	''' <summary>
	''' Repeats the SelectedIndexChanged handling so a tenant chosen with the keyboard also updates
	''' which controls are enabled.
	''' </summary>
	Private Sub comboUserTenant_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles comboUserTenant.KeyUp
		
		'Setup access based on the tenant that the user is under
		UpdateControlsEnabled_byTenantPick()
		
	End Sub
End Class
