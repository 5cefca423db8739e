Option Strict Off
Option Explicit On

Imports ADODB
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Main_Window
	Inherits System.Windows.Forms.Form
	
	Private Shared Function EscapeSqlText(ByVal value As String) As String
		Return Replace(value, "'", "''")
	End Function
	
	Public Sub ShowZonesForTenant(ByVal TenantPK As String, ByRef aListBox As CheckedListBox, ByVal showData As Boolean)
		Dim rs As ADODB.Recordset
		Dim i As Short
		
		rs = activeConn.Execute("SELECT tbl_Zone.fZoneNumber, tbl_Zone.fPK FROM rel_Tenants_to_Zones INNER JOIN tbl_Zone ON rel_Tenants_to_Zones.rZone = tbl_Zone.fPK WHERE rel_Tenants_to_Zones.rTenant = '" & EscapeSqlText(TenantPK) & "' AND tbl_Zone.fDeleted = " & ActiveDeletedVal & " ORDER BY fZoneNumber ASC")
        aListBox.Items.Clear()
		If Not rs.EOF Then
			rs.MoveFirst()
            i = 0
			Do While Not rs.EOF
                aListBox.Items.Add(rs.Fields("fZoneNumber").Value)

				ReDim Preserve TenantZonePKs(i + 1)
				TenantZonePKs(i) = rs.Fields("fPK").Value
				
				ReDim Preserve TenantZoneNumbers(i + 1)
				TenantZoneNumbers(i) = rs.Fields("fZoneNumber").Value
				
				'choose to show as checked
				aListBox.SetItemChecked(i, showData)
				
				rs.MoveNext()
                i = i + 1
			Loop 
		Else
		End If 
		
		rs.Close()
        rs = Nothing
	End Sub
	
	
	'UPGRADE_WARNING: Event tabsMain.SelectedIndexChanged may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="372C3D4B-ED92-47CE-BFD3-C6435D169A49"'
	Private Sub tabsMain_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tabsMain.SelectedIndexChanged
		'this is the old machinery that says what gets updated when you click a tab - but not the
		'main place where I want to force updates of key lists - that is newtabcontrol
		If DefInstance.IsInitializing Then
			Exit Sub
		End If
		
		Select Case tabsMain.SelectedIndex
			Case USER_TAB
				ReadUsers_FromDB()
			Case TENANT_TAB
                ReadTenants_FromDB()
			Case SCHEDULE_TAB
				ReadSchedules_FromDB(1)
			Case ZONE_TAB
				ReadZones_FromDB(-1)
			Case HOLIDAY_TAB
				ReadHolidays_FromDB()
			Case RATE_TAB
				ReadRates_fromDB()
            Case ADVANCED_TAB
                ReadConfigurationData_fromDB()
            Case DBMAINT_TAB
                Read_DBMaint_Data_fromDB()
			Case EXIT_TAB
				'old tab control
		End Select
	End Sub
	
	Public Sub UpdateControlsEnabled_byTenantPick()
		Dim aTenantPK As String
		
		If comboUserTenant.SelectedIndex > -1 And ReactToEvents Then
			aTenantPK = TenantPKs(comboUserTenant.SelectedIndex + 1)
            ShowZonesForTenant(aTenantPK, listTenantZones, False)
			listTenantZones.Enabled = True
			lblAccessCode.Enabled = True
			lblZones.Enabled = True
			cmdAddUser.Enabled = True
			If gbShowingExistingUser Then
                cmdUpdateUser.Enabled = True
				
			End If
		End If
	End Sub
	
	Public Sub ShowUser(ByVal iRow As Short)
		Dim rUsers As ADODB.Recordset
		Dim szPW As Object
		Dim SQLSelectUser As String
		'try to show all the info
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		Try
			SQLSelectUser = "SELECT * FROM tbl_User WHERE fPK = '" & EscapeSqlText(UserGridPKs(iRow)) & "'"
			rUsers = activeConn.Execute(SQLSelectUser)
			If Not rUsers.EOF Then
				rUsers.MoveFirst()
				ShowSelectedTenant_byPK(rUsers.Fields("rTenant").Value, comboUserTenant)
				txtFirstName.Text = rUsers.Fields("fFirstName").Value
				txtLastName.Text = rUsers.Fields("fLastName").Value
				'decrypt the fPassword
				szPW = DESModule.decryptPassword(rUsers.Fields("fPassword").Value)
				If szPW = "Invalid" Then
					'UPGRADE_WARNING: Couldn't resolve default property of object szPW. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
					szPW = rUsers.Fields("fPassword").Value
				End If
				'UPGRADE_WARNING: Couldn't resolve default property of object szPW. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				txtPassword.Text = szPW
				ShownUserPassword = szPW
				'redone 2009.12.30
				ShowZonesForTenant(rUsers.Fields("rTenant").Value, listTenantZones, False)
				ShowZonesForUser(rUsers.Fields("fPK").Value)
				'UPGRADE_WARNING: Use of Null/IsNull() detected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
				If IsDBNull(rUsers.Fields("fPhoneNumber").Value) Then
					txtPhoneNumber.Text = ""
				Else
					txtPhoneNumber.Text = PadLeft(CStr(rUsers.Fields("fPhoneNumber").Value).Replace("-", "").Replace(" ", "").Replace("(", "").Replace(")", ""), 10)
				End If
				txtLogin.Text = rUsers.Fields("fLogin").Value
				chkboxAdministrator.Checked = (rUsers.Fields("fAccountAdministrator").Value = BOOL_DB_YES)
				chkSuperUser.Checked = (rUsers.Fields("fSuperUser").Value = BOOL_DB_YES)
				cmdUpdateUser.Enabled = True
				gbShowingExistingUser = True
			End If
			rUsers.Close()
			rUsers = Nothing
		Catch ex As Exception
			MsgBox(ex.Message)
		Finally
			Cursor.Current = System.Windows.Forms.Cursors.Default
		End Try
    End Sub
	
	Public Sub ShowSelectedTenant_byPK(ByVal thisTenantPK As Object, ByRef thisComboBox As ComboBox)
		Dim tenantIndex As Integer
		
		'UPGRADE_WARNING: Use of Null/IsNull() detected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
		If IsDBNull(thisTenantPK) Then
			thisComboBox.SelectedIndex = NONE_SELECTED
		Else
			For tenantIndex = 1 To thisComboBox.Items.Count
				If TenantPKs(tenantIndex) = thisTenantPK Then
					thisComboBox.SelectedIndex = tenantIndex - 1
					Exit For 
				End If 
			Next tenantIndex
		End If
	End Sub	
	
	Public Sub ShowZonesForUser(ByVal UserPK As String)
		Dim rZones As ADODB.Recordset
		Dim i, j As Short
		'find all the zones the user is to able to access as indicated by the relational table
        rZones = activeConn.Execute("SELECT tbl_Zone.fZoneNumber FROM rel_Users_to_Zones INNER JOIN tbl_Zone ON rel_Users_to_Zones.rZone = tbl_Zone.fPK WHERE rel_Users_to_Zones.rUser = '" & EscapeSqlText(UserPK) & "' " & " AND tbl_Zone.fDeleted = " & ActiveDeletedVal & " ORDER BY fZoneNumber ASC")

        If Not rZones.EOF Then
			rZones.MoveFirst()
            i = 0
            Do While Not rZones.EOF
                For j = i To listTenantZones.Items.Count - 1
                    If rZones.Fields("fZoneNumber").Value = TenantZoneNumbers(j) Then
                        listTenantZones.SetItemChecked(j, True)
                        i = i + 1
                        Exit For
                    End If
                Next

                rZones.MoveNext()
            Loop
        End If

        rZones.Close()
        rZones = Nothing
    End Sub
	
	Public Sub SaveUserZoneData(ByVal UserPK As String, ByRef theListBox As ListBox)
		Dim aStr As String
		Dim lastListBoxItem As Short
		Dim i As Short
		'wipe out all the existing zone links for the user
		aStr = "DELETE FROM rel_Users_to_Zones WHERE rUser = '" & EscapeSqlText(UserPK) & "'"
		activeConn.Execute(aStr)
		' For each zone card now assigned to the user, save the association to the database
        lastListBoxItem = listTenantZones.Items.Count - 1 'new zones for user
		
        For i = 0 To lastListBoxItem
            If listTenantZones.GetItemChecked(i) Then
                aStr = "INSERT INTO rel_Users_to_Zones(rUser, rZone) VALUES ('" & EscapeSqlText(UserPK) & "','" & EscapeSqlText(TenantZonePKs(i)) & "')"
                activeConn.Execute(aStr)
            End If
        Next
    End Sub
	
	Public Function AccessCode_isUnique(ByVal sCode As String, ByVal UserPK As String) As Boolean
		Dim rCodes As ADODB.Recordset 'named var to avoid name conflict in module levels
		rCodes = activeConn.Execute("SELECT fPK FROM tbl_User WHERE fPassword = '" & EscapeSqlText(DESModule.encryptPassword(sCode)) & "' AND fPK <> '" & EscapeSqlText(UserPK) & "'")
		AccessCode_isUnique = rCodes.EOF 'there are no existing fPasswords that match sCode (stored encrypted) excluding THIS UserPK
		rCodes.Close()
		rCodes = Nothing
	End Function
	
	Public Function Login_isUnique(ByVal sLogin As String, ByVal UserPK As String) As Boolean
		Dim rCodes As ADODB.Recordset 'named var to avoid name conflict in Module levels
		rCodes = activeConn.Execute("SELECT fPK FROM tbl_User WHERE fLogin = '" & EscapeSqlText(sLogin) & "' AND fPK <> '" & EscapeSqlText(UserPK) & "'")
		Login_isUnique = rCodes.EOF 'there are no existing fLogins that match sLogin excluding THIS UserPK
		rCodes.Close()
		rCodes = Nothing
	End Function
	
	Public Sub InitTenantData()
		Dim Recordset As ADODB.Recordset
		Dim aSQLStr As String
		Dim j As Short
		Dim i As Short
		gridTenants.FixedRows = 1
		Dim tempTenantWidth As Integer
        tempTenantWidth = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width * 0.9

        ' Scale the measurements if required. I don't know if this is an automatic
        ' scaling that can be turned off. In any event, we scale back because we
        ' are setting the font so the scaling becomes moot.
        Dim dpiScale As Double
        Dim twips_x As Integer
        Dim twips_y As Integer
        Using screenGraphics As Drawing.Graphics = CreateGraphics()
            twips_x = 1440 / screenGraphics.DpiX
            twips_y = 1440 / screenGraphics.DpiY
            Dim diagonalInches As Double
            diagonalInches = CalcPythag(System.Windows.Forms.Screen.GetBounds(New Drawing.Rectangle(0, 0, 50, 50)).Height * (1 / screenGraphics.DpiY), System.Windows.Forms.Screen.GetBounds(New Drawing.Rectangle(0, 0, 50, 50)).Width * (1 / screenGraphics.DpiX))
            Dim diagonalPixels As Double = Math.Sqrt(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width * System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width + System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height * System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height)
            dpiScale = CInt(diagonalPixels / diagonalInches)

            twips_x = twips_x * (dpiScale / 96)
            twips_y = twips_y * (dpiScale / 96)
        End Using

        Dim nextLeft As Integer

        nextLeft = txtTenantName.Left
        setDimensions(gridTenants, txtTenantName, TENANTS_NAME_COL, 0.16, tempTenantWidth, twips_x, nextLeft, True)
        setDimensions(gridTenants, txtStreet1, TENANTS_ADDRESSLINE1_COL, 0.17, tempTenantWidth, twips_x,
                      nextLeft, True)
        txtStreet2.Left = txtStreet1.Left
        txtStreet2.Width = txtStreet1.Width
        txtStreet3.Left = txtStreet1.Left
        txtStreet3.Width = txtStreet1.Width
        setDimensions(gridTenants, txtCity, TENANTS_ADDRESSLINE2_COL, 0.17, tempTenantWidth, twips_x,
                      nextLeft, True)
        comboState.Width = txtCity.Width
        comboState.Left = txtCity.Left
        txtZipCode.Left = txtCity.Left
        setDimensions(gridTenants, lblCountry, TENANTS_ADDRESSLINE3_COL, 0.08, tempTenantWidth, twips_x,
                      nextLeft, True)
        setDimensions(gridTenants, frameZones, TENANTS_ZONES_COL, 0.14, tempTenantWidth, twips_x,
                      nextLeft, True)
        ' Apparently, pixel size differs.
        If frameZones.Width > lvZones.Width Then
            lvZones.Width = frameZones.Width
        End If
        nextLeft = nextLeft + 6
        setDimensions(gridTenants, comboTenantSchedule, TENANTS_SCHEDULE_COL, 0.12, tempTenantWidth, twips_x,
                      nextLeft, True)
        setDimensions(gridTenants, comboTenantContact, TENANTS_CONTACT_COL, 0.12, tempTenantWidth, twips_x,
                      nextLeft, True)

        gridTenants.set_ColAlignment(TENANTS_NAME_COL, 1)
		gridTenants.set_ColAlignment(TENANTS_ADDRESSLINE1_COL, 1)
		gridTenants.set_ColAlignment(TENANTS_ADDRESSLINE2_COL, 1)
		gridTenants.set_ColAlignment(TENANTS_ADDRESSLINE3_COL, 1)
		gridTenants.set_ColAlignment(TENANTS_ZONES_COL, 7)
		gridTenants.set_ColAlignment(TENANTS_SCHEDULE_COL, 7)
		gridTenants.set_ColAlignment(TENANTS_CONTACT_COL, 7)

		gridTenants.set_TextMatrix(TITLE_ROW, TENANTS_NAME_COL, "Tenant Name")
		gridTenants.set_TextMatrix(TITLE_ROW, TENANTS_ADDRESSLINE1_COL, "Street Address")
		gridTenants.set_TextMatrix(TITLE_ROW, TENANTS_ADDRESSLINE2_COL, "State/Province")
		gridTenants.set_TextMatrix(TITLE_ROW, TENANTS_ADDRESSLINE3_COL, "Country")
		gridTenants.set_TextMatrix(TITLE_ROW, TENANTS_ZONES_COL, "Zones")
		gridTenants.set_TextMatrix(TITLE_ROW, TENANTS_SCHEDULE_COL, "Schedule")
		gridTenants.set_TextMatrix(TITLE_ROW, TENANTS_CONTACT_COL, "Tenant Contact")
		
		'now find out the states/provinces known to the system and add them to the combo lists
		aSQLStr = "SELECT fStateCode2, fCountryName, fPK FROM tbl_State_Province_Country ORDER BY fStateCode2 ASC"
        Recordset = activeConn.Execute(aSQLStr)
        j = 0
		If Not Recordset.EOF Then
			Recordset.MoveFirst()
            i = 0
			Do While Not Recordset.EOF
                ReDim Preserve StatePKs(j + 1)
                StatePKs(j) = Recordset.Fields("fPK").Value
				comboState.Items.Add(Recordset.Fields("fStateCode2").Value)
                cboManagementState.Items.Add(Recordset.Fields("fStateCode2").Value)

                'itemdata is 1 if the USA code matches, 0 if the Canada code matches,
                'and -1 if neither matches

				If Recordset.Fields("fCountryName").Value = DEFAULT_COUNTRY Then
					VB6.Support.SetItemData(comboState, i, COUNTRY_USA)
                    VB6.Support.SetItemData(cboManagementState, i, COUNTRY_USA)
                Else
                    If Recordset.Fields("fCountryName").Value = "Canada" Then
                        VB6.Support.SetItemData(comboState, i, COUNTRY_CANADA)
                        VB6.Support.SetItemData(cboManagementState, i, COUNTRY_CANADA)
                    Else
                        'Not Canada, not USA
                        VB6.Support.SetItemData(comboState, i, -1)
                        VB6.Support.SetItemData(cboManagementState, i, -1)
                    End If
                End If
				
				Recordset.MoveNext()
                j = j + 1
                i = i + 1
			Loop 
		Else
		End If
		
		Recordset.Close()
        Recordset = Nothing
		
		LoadZonesAndSchedules()
	End Sub

    Private Function CalcPythag(Side1 As Double, Side2 As Double) As Double
        CalcPythag = ((Side1 ^ 2) + (Side2 ^ 2)) ^ 0.5
    End Function
	
	Public Function getTenantZones(ByVal TenantPK As String, ByRef colTenantZones As Collection, ByVal bFillCollection As Boolean) As String
		Dim rFacZones As ADODB.Recordset 'named this var so no name conflict at module-levels
		Dim sZones As String
		'find all the zones the tenant has as indicated by the relational table
		rFacZones = activeConn.Execute("SELECT tbl_Zone.fZoneNumber, fZoneMultiplier FROM rel_Tenants_to_Zones INNER JOIN tbl_Zone ON rel_Tenants_to_Zones.rZone = tbl_Zone.fPK WHERE rel_Tenants_to_Zones.rTenant = '" & EscapeSqlText(TenantPK) & "' AND tbl_Zone.fDeleted = " & ActiveDeletedVal & " ORDER BY fZoneNumber ASC")
		If bFillCollection Then
            ClearCollection(colTenantZones)
		End If
		If Not rFacZones.EOF Then
			rFacZones.MoveFirst()
			'prime the pump
			sZones = rFacZones.Fields("fZoneNumber").Value
			If bFillCollection Then
				colTenantZones.Add(rFacZones.Fields("fZoneNumber").Value, rFacZones.Fields("fZoneNumber").Value)
			End If
			rFacZones.MoveNext()
			Do While Not rFacZones.EOF
                sZones = sZones & ", " & rFacZones.Fields("fZoneNumber").Value
                If bFillCollection Then
                    colTenantZones.Add(rFacZones.Fields("fZoneNumber").Value, rFacZones.Fields("fZoneNumber").Value)
                End If
				rFacZones.MoveNext()
			Loop 
			getTenantZones = sZones
		Else
			getTenantZones = "none"
		End If
		rFacZones.Close()
        rFacZones = Nothing
	End Function
	
	Private Sub getConcatenatedAddress(ByVal AddressPK As String, ByRef thisTenantAddress As Tenant_Address)
		Dim sCityStateZip As String
		Dim Recordset As ADODB.Recordset
		Dim sAddress As String
		Recordset = activeConn.Execute("SELECT tbl_Address.*, tbl_State_Province_Country.fStateCode2, tbl_State_Province_Country.fCountryName  FROM tbl_Address INNER JOIN tbl_State_Province_Country ON tbl_Address.rState_Province = tbl_State_Province_Country.fPK WHERE tbl_Address.fpK = '" & EscapeSqlText(AddressPK) & "'")
		thisTenantAddress.Street = "Unknown"
		thisTenantAddress.CityStateZip = "Unknown"

		thisTenantAddress.Country = "Unknown"
		If Not Recordset.EOF Then
			sAddress = Recordset.Fields("fStreet").Value
			'UPGRADE_WARNING: Use of Null/IsNull() detected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
			If Not IsDBNull(Recordset.Fields("fStreet2").Value) Then
				If Trim(Recordset.Fields("fStreet2").Value) <> "" Then
					sAddress = sAddress & ", " & Recordset.Fields("fStreet2").Value
				End If
			End If
			'UPGRADE_WARNING: Use of Null/IsNull() detected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
			If Not IsDBNull(Recordset.Fields("fStreet3").Value) Then
				If Trim(Recordset.Fields("fStreet3").Value) <> "" Then
					sAddress = sAddress & ", " & Recordset.Fields("fStreet3").Value
				End If
			End If
            'put city, state, zip together
			'UPGRADE_WARNING: Use of Null/IsNull() detected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
			If IsDBNull(Recordset.Fields("fCity").Value) Then
                sCityStateZip = "Unknown city"
			Else
                sCityStateZip = Recordset.Fields("fCity").Value
			End If'city


			'UPGRADE_WARNING: Use of Null/IsNull() detected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
			If IsDBNull(Recordset.Fields("fStateCode2").Value) Then
                sCityStateZip = sCityStateZip & ", " & "Unknown State"
			Else
				sCityStateZip = sCityStateZip & ", " & Recordset.Fields("fStateCode2").Value 'state
			End If

			'UPGRADE_WARNING: Use of Null/IsNull() detected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
			If IsDBNull(Recordset.Fields("fZip_PostalCode").Value) Then
                sCityStateZip = sCityStateZip & "  " & "xxxxx"
			Else
				sCityStateZip = sCityStateZip & "  " & Recordset.Fields("fZip_PostalCode").Value
			End If


            'UPGRADE_WARNING: Use of Null/IsNull() detected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
            If Not IsDBNull(Recordset.Fields("fZipMinor").Value) Then
                If Trim(Recordset.Fields("fZipMinor").Value) <> "" Then sCityStateZip = sCityStateZip & "-" & Recordset.Fields("fZipMinor").Value

            End If
            'country
            'UPGRADE_WARNING: Use of Null/IsNull() detected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
            If IsDBNull(Recordset.Fields("fCountryName").Value) Then
                'assume USA
                thisTenantAddress.Country = DEFAULT_COUNTRY
            Else
                thisTenantAddress.Country = Recordset.Fields("fCountryName").Value
            End If

            thisTenantAddress.CityStateZip = sCityStateZip
            thisTenantAddress.Street = sAddress
        End If
		
		Recordset.Close()
        Recordset = Nothing
	End Sub
End Class
