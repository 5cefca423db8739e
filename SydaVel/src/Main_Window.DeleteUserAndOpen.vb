' Handles two form buttons: deleting the user selected in the users grid, and opening a database.
' Deletion marks the user deleted, removes its zone links and billing-contact references, then
' drops the grid row and shifts the parallel UserGridPKs array so its indexes keep matching grid
' rows.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports MSFlexGridLib
Imports AxMSFlexGridLib
Imports AxMSComCtl2

Partial Friend Class Main_Window
	Inherits System.Windows.Forms.Form
#Region "MainDBGrid and EditRoutines"
	
	Private Sub cmdDeleteUser_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDeleteUser.Click
		Dim showMsg As Short = 0
		Dim response As MsgBoxResult
		Dim UserPK As String
		Dim strSQL As String
		Dim selGridRow As Short
		Dim y As Short
		
		selGridRow = gridUsers.Row
		' Header rows sit below FixedRows, so selecting one jumps to ExitMe with showMsg still 0,
		' which shows the selection prompt.
		If gridUsers.Row >= gridUsers.FixedRows Then
			response = MsgBox("Delete user """ & gridUsers.get_TextMatrix(selGridRow, USERS_NAME_COL) & """ from Tenant """ & gridUsers.get_TextMatrix(selGridRow, USERS_TENANT_COL) & """?", MsgBoxStyle.YesNo, "Delete user")
			If response = MsgBoxResult.Yes Then
				UserPK = UserGridPKs(selGridRow)
				
				' Doubling single quotes keeps the key intact inside the SQL literal; the user row
				' is flagged, not removed.
				strSQL = "UPDATE tbl_User SET fDeleted = -1 WHERE fPK = '" & Replace(UserPK, "'", "''") & "'"
				activeConn.Execute(strSQL)
				
				strSQL = "DELETE FROM rel_Users_to_Zones WHERE rUser = '" & Replace(UserPK, "'", "''") & "'"
				activeConn.Execute(strSQL)
				
				gridUsers.RemoveItem(selGridRow)
				' RemoveItem has already shrunk Rows, so deleting row 3 copies key 4 into slot 3,
				' key 5 into slot 4, and so on.
				For y = selGridRow To gridUsers.Rows - 1
					UserGridPKs(y) = UserGridPKs(y + 1)
				Next 
				
				txtFirstName.Text = ""
				txtLastName.Text = ""
				comboUserTenant.SelectedIndex = NONE_SELECTED
				listTenantZones.Items.Clear()
				txtPassword.Text = ""
				
				strSQL = "UPDATE tbl_Tenant SET rBillingContact = '' WHERE rBillingContact = '" & Replace(UserPK, "'", "''") & "'"
				activeConn.Execute(strSQL)
			End If
		Else
			GoTo ExitMe
		End If
		
		' This also runs when the user answers No.
		cmdClearUserInputs_Click(eventSender, eventArgs)
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		Exit Sub
		
ExitMe: 
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		Select Case showMsg
			Case 0
				MsgBox("Select a single user you wish to delete")
				gridUsers.Focus()
				GoTo leaveSub
			Case Else
				MsgBox("Unable to delete the user")
		End Select
		
leaveSub: 
	End Sub
	
	Private Sub cmdOpenDB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOpenDB.Click
		' "Prelim" opens the browse dialog, "OK" does nothing, and "Problem" ends the whole
		' application.
		Select Case openDatabase()
			Case "Prelim"
				btnBrowseDB_Click(eventSender, eventArgs)
			Case "OK"
			Case "Problem"
				End
		End Select
	End Sub
#End Region
End Class
