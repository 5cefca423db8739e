' Loads tenants from the ADODB connection into the tenant grid and shows the selected tenant's
' name, address, contacts, schedule and zones on the form. It also saves that tenant's zone
' choices. Several arrays share indexes with controls: TenantGridPKs follows grid rows,
' TenantContactPKs follows contact combo items, and TenantZonePKs follows zone list items shifted
' by one. ShowSelectedTenantZones must fill TenantZonePKs before SaveTenantZoneData reads it.
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6.Support

Partial Friend Class Main_Window
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' Rebuilds the tenant grid from row 1 down, one row per tenant, and stores each tenant key in
	''' TenantGridPKs at the same row index so ShowTenant_onTenantTab can map a grid row back to a
	''' tenant.
	''' </summary>
	Sub ReadTenants_FromDB()
		
		Dim sqlStr As String
		Dim theRecordset As ADODB.Recordset
		Dim row As Short
		Dim concatenatedZones As String
		Dim theAddress As Tenant_Address
		Dim aSchedule As String
		
		Try
			' The Finally block turns Redraw back on even if the load fails.
			gridTenants.Redraw = False 'suppress excessive repaints for all the new rows added
			
			Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
			
			LoadZonesAndSchedules()
			
			' Only tenants whose fDeleted equals ActiveDeletedVal are loaded, sorted by name. The
			' LEFT OUTER JOIN keeps tenants that have no billing contact.
			sqlStr = "SELECT tbl_Tenant.fName, tbl_Tenant.fPK AS TenantPK, tbl_User.fFullName AS BillingContact," & "rMailingAddress, rSchedule" & " FROM tbl_Tenant" & " LEFT OUTER JOIN tbl_User " & " ON tbl_Tenant.rBillingContact = tbl_User.fPK " & " WHERE tbl_tenant.fDeleted = " & CStr(ActiveDeletedVal) & " ORDER BY tbl_Tenant.fName ASC"
			theRecordset = activeConn.Execute(sqlStr)
			
			row = 1
			
			If theRecordset.EOF = False Then
				theRecordset.MoveFirst()
				
				While Not theRecordset.EOF
					
					' The grid grows one row ahead of the insert position, so AddItem always
					' targets an existing row.
					If row >= gridTenants.Rows Then
						gridTenants.Rows = row + 1
					End If
					
					concatenatedZones = getTenantZones(theRecordset.Fields.Item("TenantPK").Value, cTenantZones, False)
					getConcatenatedAddress(theRecordset.Fields.Item("rMailingAddress").Value, theAddress)
					
					aSchedule = getScheduleName(theRecordset.Fields.Item("rSchedule").Value)
					
					Call gridTenants.AddItem((theRecordset.Fields.Item("fName").Value & vbTab & theAddress.Street & vbTab & theAddress.CityStateZip & vbTab & theAddress.Country & vbTab & concatenatedZones & vbTab & aSchedule & vbTab & theRecordset.Fields.Item("BillingContact").Value & vbTab & theRecordset.Fields.Item("TenantPK").Value), row)
					
					' Resizing to row + 1 keeps one spare slot beyond the current row.
					ReDim Preserve TenantGridPKs(row + 1)
					TenantGridPKs(row) = theRecordset.Fields.Item("TenantPK").Value
					
					theRecordset.MoveNext()
					row = row + 1
					
				End While
				
			End If
			
			' Cuts the grid down to the rows just filled, which drops leftover rows from an
			' earlier, longer load. With 3 tenants, row ends at 4 and the grid keeps rows 0 to 3.
			gridTenants.Rows = row
			
			cmdClearTenantInputs_Click(cmdClearTenantInputs, New System.EventArgs())
			theRecordset.Close()
			
			'fixes row colours
			Dim lfillstyle As Integer = gridTenants.FillStyle
			' Shades even rows from 2 upward, so rows 2, 4, 6 get the light colour and odd rows
			' keep the default.
			Dim oddRow As Boolean = False
			For b = 2 To gridTenants.Rows - 1
				oddRow = CBool(b Mod 2)
				If oddRow = False Then
					Try
						With gridTenants
							' SkipClickEvent stays set while the selection moves for shading, and
							' the Finally block clears it even if shading fails.
							SkipClickEvent = True
							' With flexFillRepeat, CellBackColor fills the whole selected range
							' from the first non-fixed column to the last column, not just one
							' cell.
							.FillStyle = MSFlexGridLib.FillStyleSettings.flexFillRepeat
							.Row = b
							.Col = .FixedCols
							.RowSel = b
							.ColSel = .Cols - 1
							.CellBackColor = System.Drawing.Color.FromArgb(248, 248, 255)
						End With
					Catch ex As Exception
					Finally
						SkipClickEvent = False
					End Try
					oddRow = True
				Else
					oddRow = False
				End If
			Next
			' Restores the fill style that was active before shading.
			gridTenants.FillStyle = lfillstyle
			
		Catch ex As Exception
			MsgBox(ex.Message)
		Finally
			gridTenants.Redraw = True
		End Try
		
		' This runs after the Try block, whose Catch swallows errors, so the cursor resets on both
		' paths.
		Cursor.Current = System.Windows.Forms.Cursors.Default
		
	End Sub
	
	''' <summary>
	''' theGridRow must be a row filled by ReadTenants_FromDB, because the tenant key comes from
	''' TenantGridPKs at that index.
	''' </summary>
	Sub ShowTenant_onTenantTab(ByVal theGridRow As Short)
		
		Dim sqlStr As String
		Dim theRecordset As ADODB.Recordset
		Dim theTenantPK As String
		
		theTenantPK = TenantGridPKs(theGridRow)
		
		sqlStr = "SELECT tbl_Tenant.fName, tbl_Tenant.fPK AS TenantPK, tbl_Tenant.rBillingContact, tbl_User.fFullName AS BillingContact, tbl_Tenant.rMailingAddress, rSchedule" & " FROM tbl_Tenant" & " LEFT OUTER JOIN tbl_User" & " ON tbl_Tenant.rBillingContact = tbl_User.fPK" & " WHERE tbl_Tenant.fPK = '" & Replace(theTenantPK, "'", "''") & "'"
		theRecordset = activeConn.Execute(sqlStr)
		
		If theRecordset.EOF = False Then
			theRecordset.MoveFirst()
			
			'display tenant info - name, address, etc. from tbl_Tenant
			ShowSelectedTenantZones(theTenantPK)
			ShowTenantAddress(theRecordset.Fields.Item("rMailingAddress").Value)
			ShowTenantContacts(theTenantPK, theRecordset.Fields.Item("rBillingContact").Value)
			txtTenantName.Text = theRecordset.Fields.Item("fName").Value
			' The combo index is set to one less than the value getTenantScheduleIndex returns.
			comboTenantSchedule.SelectedIndex = getTenantScheduleIndex(theRecordset.Fields.Item("rSchedule").Value) - 1
		End If
		
		theRecordset.Close()
	End Sub
	
	''' <summary>
	''' Fills the address fields from one address record. Each NULL column becomes an empty text
	''' box.
	''' </summary>
	Sub ShowTenantAddress(ByVal AddressPK As String)
		Dim sqlStr As String
		Dim theRecordset As ADODB.Recordset
		
		' The LEFT JOIN keeps an address with no matching state row; its country and state show empty.
		sqlStr = "SELECT * FROM tbl_Address LEFT JOIN tbl_State_Province_Country " & " ON tbl_Address.rState_Province = tbl_State_Province_Country.fPK " & " WHERE tbl_Address.fPK = '" & Replace(AddressPK, "'", "''") & "'"
		theRecordset = activeConn.Execute(sqlStr)
		
		If theRecordset.EOF = False Then
			theRecordset.MoveFirst()
			
			If IsDBNull(theRecordset.Fields.Item("fStreet").Value) Then
				txtStreet1.Text = ""
			Else
				txtStreet1.Text = theRecordset.Fields.Item("fStreet").Value
			End If
			
			If IsDBNull(theRecordset.Fields.Item("fStreet2").Value) Then
				txtStreet2.Text = ""
			Else
				txtStreet2.Text = theRecordset.Fields.Item("fStreet2").Value
			End If
			
			If IsDBNull(theRecordset.Fields.Item("fStreet3").Value) Then
				txtStreet3.Text = ""
			Else
				txtStreet3.Text = theRecordset.Fields.Item("fStreet3").Value
			End If
			
			If IsDBNull(theRecordset.Fields.Item("fCity").Value) Then
				txtCity.Text = ""
			Else
				txtCity.Text = theRecordset.Fields.Item("fCity").Value
			End If
			
			If IsDBNull(theRecordset.Fields.Item("fZip_PostalCode").Value) Then
				txtZipCode.Text = ""
			Else
				txtZipCode.Text = theRecordset.Fields.Item("fZip_PostalCode").Value
			End If
			
			' Appending an empty string turns a NULL country, such as one from an unmatched join
			' row, into empty text.
			lblCountry.Text = theRecordset.Fields.Item("fCountryName").Value & ""
			
			' If no state code matches, FindComboIndex returns NONE_SELECTED.
			comboState.SelectedIndex = FindComboIndex(comboState, theRecordset.Fields.Item("fStateCode2").Value & "")
			
		End If
		
		theRecordset.Close()
	End Sub
	
	''' <summary>
	''' Lists the tenant's non-deleted users in the contact combo. Two fixed user keys are left out.
	''' The billing contact is preselected.
	''' </summary>
	Sub ShowTenantContacts(ByVal TenantPK As String, ByVal BillingContactPK As String)
		
		Dim sqlStr As String
		Dim theRecordset As ADODB.Recordset
		
		sqlStr = "SELECT fFullName, fPK, fPassword FROM tbl_User WHERE rTenant = '" & Replace(TenantPK, "'", "''") & "' AND fDeleted = " & CStr(ActiveDeletedVal) & " AND NOT fPK IN ('140460A1995449189167', '1477A1302CE8491E971F')"
		theRecordset = activeConn.Execute(sqlStr)
		comboTenantContact.Items.Clear()
		
		Dim index As Short
		Dim billingContactComboIndex As Short
		index = 0
		billingContactComboIndex = NONE_SELECTED
		
		If theRecordset.EOF = False Then
			theRecordset.MoveFirst()
			
			Do Until theRecordset.EOF
				' TenantContactPKs and the combo items are appended in the same order, so combo
				' index k maps to TenantContactPKs(k).
				ReDim Preserve TenantContactPKs(index + 1)
				TenantContactPKs(index) = theRecordset.Fields.Item("fPK").Value
				If theRecordset.Fields.Item("fPK").Value = BillingContactPK Then
					billingContactComboIndex = index
				End If
				'display user information from tbl_User
				comboTenantContact.Items.Add(theRecordset.Fields.Item("fFullName").Value)
				
				theRecordset.MoveNext()
				index = index + 1
			Loop 
		End If
		' Stays NONE_SELECTED when the billing contact is not among the listed users.
		comboTenantContact.SelectedIndex = billingContactComboIndex
		
		theRecordset.Close()
	End Sub
	
	''' <summary>
	''' Linear search that returns the index of the first item whose text equals MatchCode, or
	''' NONE_SELECTED if none does.
	''' </summary>
	Function FindComboIndex(ByRef aCombo As System.Windows.Forms.ComboBox, ByVal MatchCode As String) As Integer
		FindComboIndex = NONE_SELECTED
		Dim i As Short
		For i = 0 To aCombo.Items.Count - 1
			If VB6.GetItemString(aCombo, i) = MatchCode Then
				FindComboIndex = i
				Exit For
			End If
		Next i
	End Function
	
	Function displayString(ByVal aStr As String) As String
		If IsDBNull(aStr) = True Then
			displayString = ""
		Else
			displayString = aStr
		End If
	End Function
	
	''' <summary>
	''' Lists every non-deleted zone, then ticks the ones linked to the tenant. Both queries sort by
	''' zone number, so the tick pass can move forward through the list.
	''' </summary>
	Sub ShowSelectedTenantZones(ByVal TenantPK As String)
		
		Dim sqlStr As String
		Dim theRecordset As ADODB.Recordset
		Dim j As Short
		Dim c As Short
		Dim count As Short
		
		sqlStr = "SELECT tbl_Zone.fPK, tbl_Zone.fZoneNumber FROM tbl_Zone" & " WHERE tbl_Zone.fDeleted = " & CStr(ActiveDeletedVal) & " ORDER BY fZoneNumber ASC"
		
		theRecordset = activeConn.Execute(sqlStr)
		
		lvZones.Clear()
		
		If theRecordset.EOF = False Then
			theRecordset.MoveFirst()
			c = 0
			While Not theRecordset.EOF
				Call lvZones.Items.Add(theRecordset.Fields.Item("fZoneNumber").Value)
				c = c + 1
				' TenantZonePKs starts at 1: list item at index k has its key in TenantZonePKs(k +
				' 1).
				ReDim Preserve TenantZonePKs(c + 1)
				TenantZonePKs(c) = theRecordset.Fields.Item("fPK").Value
				theRecordset.MoveNext()
			End While
		Else
			
		End If
		theRecordset.Close()
		
		sqlStr = "SELECT tbl_Zone.fZoneNumber, rel_Tenants_to_Zones.rZone AS ZoneSelected, fZoneMultiplier" & " FROM tbl_Zone" & " LEFT OUTER JOIN rel_Tenants_to_Zones" & " ON tbl_Zone.fPK = rel_Tenants_to_Zones.rZone" & " WHERE rTenant = '" & Replace(TenantPK, "'", "''") & "'" & " AND tbl_Zone.fDeleted = " & CStr(ActiveDeletedVal) & " ORDER BY fZoneNumber ASC"
		theRecordset = activeConn.Execute(sqlStr)
		
		If theRecordset.EOF = False Then
			theRecordset.MoveFirst()
			c = 0
			While Not theRecordset.EOF
				' Each search resumes just after the previous match. With list 1, 2, 3, 5 and
				' tenant zones 2 and 5, zone 2 matches at index 1, so c becomes 2, and zone 5 is
				' then found at index 3.
				count = c
				For j = count To lvZones.Items.Count - 1
					If lvZones.Items(j).Text = theRecordset.Fields.Item("fZoneNumber").Value Then
						c = j + 1
						lvZones.Items(j).Checked = True
						Exit For
					End If
				Next 
				theRecordset.MoveNext()
			End While
		End If
		theRecordset.Close()
	End Sub
	
	''' <summary>
	''' Replaces the tenant's zone links completely: it deletes all of them, then inserts one row
	''' for each checked item.
	''' </summary>
	Sub SaveTenantZoneData(ByVal TenantPK As String, ByRef theListView As System.Windows.Forms.ListView)
		
		Dim sqlStr As String
		Dim c As Short
		
		sqlStr = "DELETE FROM rel_Tenants_to_Zones WHERE rTenant = '" & Replace(TenantPK, "'", "''") & "'"
		Call activeConn.Execute(sqlStr)
		
		For Each checkedIndex As Short In theListView.CheckedIndices
			' Adds one because TenantZonePKs is filled from index 1 by ShowSelectedTenantZones.
			c = checkedIndex + 1
			sqlStr = "INSERT INTO rel_Tenants_to_Zones(rTenant, rZone) VALUES ('" & Replace(TenantPK, "'", "''") & "','" & Replace(TenantZonePKs(c), "'", "''") & "')"
			Call activeConn.Execute(sqlStr)
		Next 

	End Sub
End Class
