' Lets an operator find the users who may override a zone and step through them in the user grid,
' write one text card per user, and save the management address and system configuration to the
' database. The zone search fills the FindUsersByZone array and stores the current position in the
' Next button's Tag, so the Next handler depends on a search having run first. The print-all
' handler closes the fileToPrint reader that the page printer draws from. It uses
' WelcomeIntroText, which the configuration save refreshes from the intro letter box. Smaller
' handlers enable the save button, fill the BACnet device and attribute combos, match the country
' to the chosen state and put the assembly version in the window title.
Imports System.IO
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class Main_Window
    Inherits System.Windows.Forms.Form

    'Start Code to print cards

    Private Sub cmdFindUserByZone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFindUserByZone.Click
        Dim lZoneNum As Integer
        Dim intRow As Integer
        Dim rsUserID As ADODB.Recordset
        Dim zonePK As String
        Dim userPK As String

        ' ClipText drops the mask's literal characters, so a mask left blank or holding only
        ' spaces counts as no input.
        If Trim(mskinpFindByZone.ClipText) = "" Then
            MessageBox.Show("Enter zone number to search for")
            Exit Sub
        End If

        ' Val reads leading digits and stops at the first other character, and CInt makes the
        ' result an integer, so for input 12 the query matches fZoneNumber = 12.
        lZoneNum = CInt(Val(mskinpFindByZone.ClipText))
        rsUserID = activeConn.Execute("SELECT fPK FROM tbl_Zone WHERE fZoneNumber = " & lZoneNum)
        ' When no zone row matches, the search ends before any state is touched, so the earlier
        ' results and the Next button stay as they were.
        If rsUserID.EOF Then
            MessageBox.Show("Could not find zone number " & lZoneNum)
            rsUserID.Close()
            Exit Sub
        End If

        rsUserID.MoveFirst()
        zonePK = rsUserID.Fields("fPK").Value
        rsUserID.Close()

        ' The join to tbl_User supplies the fLastName sort and drops links whose user has no
        ' tbl_User row; the alphabetical order is the order the Next button walks.
        rsUserID = activeConn.Execute("SELECT rUser FROM rel_Users_to_Zones INNER JOIN tbl_User ON rel_Users_to_Zones.rUser = tbl_User.fPK WHERE rZone = '" & zonePK & "' ORDER BY fLastName")
        If rsUserID.EOF Then
            MessageBox.Show("No users have access to override zone number " & lZoneNum)
            rsUserID.Close()
            Exit Sub
        End If

        userPK = rsUserID.Fields("rUser").Value
        rsUserID.MoveFirst()

        'copy rows to Find User Array
        ReDim FindUsersByZone(1)
        ' FindUsersByZone is used 1-based: slot 0 stays empty and each match goes at its running
        ' count, so after the loop the upper bound equals the number of users found.
        intRow = 1

        Do While Not rsUserID.EOF
            'Copy values to array.
            Dim thisUser As Users_Info = New Users_Info()
            ' findUserRow gives 0 for a user missing from the grid; Math.Max below then selects
            ' row 1 instead.
            thisUser.GridRow = findUserRow(rsUserID.Fields("rUser").Value)
            thisUser.Index = CShort(intRow)

            ' Only the first user is selected and scrolled to now; the others are shown one at a
            ' time by the Next button.
            If intRow = 1 Then
                gridUsers.Row = Math.Max(thisUser.GridRow, 1)
                MakeRowVisible(Math.Max(thisUser.GridRow, 1))
            End If

            ReDim Preserve FindUsersByZone(intRow)
            FindUsersByZone(intRow) = thisUser

            rsUserID.MoveNext()
            intRow += 1
        Loop
        ' The loop leaves intRow one past the last user; for three users it ends at 4 and drops
        ' back to 3 here.
        intRow -= 1

        ' The Next button shows only when there is a second user. Its Tag holds the array index of
        ' the user now shown, and the Find button's Tag keeps the zone number for the end-of-list
        ' message.
        cmdNextUserByZone.Visible = intRow > 1
        cmdNextUserByZone.Tag = 1
        cmdFindUserByZone.Tag = lZoneNum
        rsUserID.Close()
    End Sub

    ''' <summary>
    ''' Scans UserGridPKs from 1 through gridUsers.Rows and returns the first index whose key equals
    ''' thisPK, or 0 when none does, so the array must reach at least gridUsers.Rows.
    ''' </summary>
    Function findUserRow(ByVal thisPK As String) As Integer
        Dim loopCount As Integer

        findUserRow = 0

        For loopCount = 1 To gridUsers.Rows
            If UserGridPKs(loopCount) = thisPK Then
                findUserRow = loopCount
                Exit For
            End If
        Next loopCount
    End Function

    Private Sub cmdNextUserByZone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNextUserByZone.Click
        Dim findUserIndex As Integer
        Dim thisUserInfo As Users_Info

        ' The zone search sets this Tag to 1, the index of the user it already selected.
        findUserIndex = CInt(cmdNextUserByZone.Tag)

        ' With three users the Tag goes 1, 2, 3: the second click shows entry 3 and hides the
        ' button because 3 is not below the upper bound 3, so a click arrives only while a later
        ' entry exists.
        If findUserIndex <= FindUsersByZone.GetUpperBound(0) Then
            findUserIndex = findUserIndex + 1
            cmdNextUserByZone.Tag = findUserIndex
            thisUserInfo = FindUsersByZone(findUserIndex)

            gridUsers.Row = Math.Max(thisUserInfo.GridRow, 1)
            MakeRowVisible(Math.Max(thisUserInfo.GridRow, 1))
            cmdNextUserByZone.Visible = findUserIndex < FindUsersByZone.GetUpperBound(0)
        Else
            MsgBox("No more users exist with access to zone # " & cmdFindUserByZone.Tag)
            cmdNextUserByZone.Visible = False
        End If
    End Sub
    'Start Code to print cards
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

        ' Runs once per page for as long as the print job lasts. fileToPrint keeps its read
        ' position between calls, so each page continues from the line after the last one drawn.
        Dim linesPerPage As Single = 0
        Dim yPos As Single = 0
        Dim count As Integer = 0
        Dim leftMargin As Single = e.MarginBounds.Left
        Dim topMargin As Single = e.MarginBounds.Top
        Dim line As String = Nothing

        ' Calculate the number of lines per page.
        linesPerPage = e.MarginBounds.Height / _
           printFont.GetHeight(e.Graphics)

        ' Print each line of the file.
        While count < linesPerPage
            line = fileToPrint.ReadLine()
            ' ReadLine returns Nothing at the end of the file, which ends the loop early on the
            ' last page.
            If line Is Nothing Then
                Exit While
            End If
            ' Lines are stacked down from the top margin one font height apart. With a margin
            ' height of 900 and a font height of 15, linesPerPage is 60 and lines land at offsets
            ' 0 to 885.
            yPos = topMargin + (count * _
               printFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New StringFormat())
            count += 1
        End While

        ' If more lines exist, print another page.
        If (Not line Is Nothing) Then
            ' line is still set here only when the loop stopped because the page was full, so
            ' PrintDocument raises PrintPage again for the next page.
            e.HasMorePages = True
        End If
    End Sub
    'End code to print cards
    Public Sub MakeRowVisible(ByVal rowNumber As Integer)
        ' Scrolls the grid only when the row is above the current top row or more than 10 rows
        ' below it, and then makes that row the top. With TopRow 5, row 3 becomes the top, row 12
        ' leaves the view alone, and row 20 becomes the top.
        Dim oldTopRow As Integer

        oldTopRow = gridUsers.TopRow

        If oldTopRow > rowNumber Then
            gridUsers.TopRow = rowNumber
        ElseIf oldTopRow < rowNumber - 10 Then
            gridUsers.TopRow = rowNumber
        End If
    End Sub


    ''' <summary>
    ''' Asks for confirmation, then writes one text card for each user who has a tenant and at least
    ''' one zone link, whose fDeleted equals ActiveDeletedVal and whose fIndirectLogin equals
    ''' BOOL_DB_NO. Each card lists that user's zones in zone-number order, with billing rates when
    ''' the rates box is ticked. An exception shows its message and stops the batch, and cards
    ''' already written stay in place.
    ''' </summary>
    Private Sub btnPrintAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrintAll.Click

        'Start Code to print cards
        Dim sFolderPath As String = "c:\IxvoLor\UserCards"
        Dim sFilePath As String = sFolderPath + "\UserCard.txt"
        Dim answer As MsgBoxResult
        Dim sw As System.IO.StreamWriter
        Dim rsPrintZone As ADODB.Recordset
        Try

            answer = MessageBox.Show("Write instructions to a file for all users?", "Print All cards", MessageBoxButtons.YesNo)

            ' MessageBox.Show returns a DialogResult, which is compared with MsgBoxResult.Yes;
            ' both have the same numeric value for Yes.
            If (answer = MsgBoxResult.Yes) Then
                'Check for  which card to print, then print card to file
                Dim rsUser As ADODB.Recordset
                Dim sql As String
                sql = "SELECT tbl_User.fPK as UserPK FROM tbl_User WHERE tbl_User.fPK IN " & _
                      "(SELECT tbl_User.fPK FROM ((tbl_User INNER JOIN rel_Users_to_Zones ON tbl_User.fPK = rel_Users_to_Zones.rUser) INNER JOIN tbl_Tenant ON tbl_User.rTenant = tbl_Tenant.fPK) " & _
                      "INNER JOIN tbl_Zone ON tbl_Zone.fPK = rel_Users_to_Zones.rZone ORDER BY tbl_Tenant.fName) " & _
                      "AND tbl_User.fDeleted = " & ActiveDeletedVal & " AND tbl_User.fIndirectLogin = " & BOOL_DB_NO
                rsUser = activeConn.Execute(sql)
                ' With no qualifying users the handler ends without writing a file; the Finally
                ' block still runs, and its Close calls on the unassigned recordset and writer
                ' fail inside their own Try blocks.
                If rsUser.EOF Then
                    rsUser.Close()
                    Exit Sub
                End If
                rsUser.MoveFirst()

                ' The EOF test above guarantees a first row, so this post-tested loop writes at
                ' least one card.
                Do
                    If chkIncludeRates.Checked Then 'include rates
                        ' The LEFT JOINs keep zones that have no billing rate; for those zones
                        ' fRate and BillingUnits come back null and the zone still appears on the
                        ' card.
                        rsPrintZone = activeConn.Execute("SELECT tbl_User.*, tbl_Zone.*, tbl_Tenant.fName as TenantName, tbl_BillingRate.fRate, tbl_BillingUnits.fName as BillingUnits FROM ((((tbl_User INNER JOIN rel_Users_to_Zones ON tbl_User.fPK = rel_Users_to_Zones.rUser) INNER JOIN tbl_Zone ON rel_Users_to_Zones.rZone = tbl_Zone.fPK) INNER JOIN tbl_Tenant ON tbl_User.rTenant = tbl_Tenant.fPK) LEFT JOIN tbl_BillingRate ON tbl_Zone.rRate = tbl_BillingRate.fPK) LEFT JOIN tbl_BillingUnits ON tbl_BillingRate.rUnits = tbl_BillingUnits.fPK " & _
                                                         "WHERE tbl_User.fPK = '" & rsUser.Fields("UserPK").Value & "' ORDER BY tbl_Zone.fZoneNumber")
                    Else 'dont include rates
                        rsPrintZone = activeConn.Execute("SELECT tbl_User.*, tbl_Zone.*, tbl_Tenant.fName as TenantName FROM ((tbl_User INNER JOIN rel_Users_to_Zones ON tbl_User.fPK = rel_Users_to_Zones.rUser) INNER JOIN tbl_Zone ON rel_Users_to_Zones.rZone = tbl_Zone.fPK) INNER JOIN tbl_Tenant ON tbl_User.rTenant = tbl_Tenant.fPK " & _
                                                         "WHERE tbl_User.fPK = '" & rsUser.Fields("UserPK").Value & "' ORDER BY tbl_Zone.fZoneNumber")
                    End If

                    ' The folder part is c:\IxvoLor\UserCards\UserCards\, and StreamWriter does
                    ' not create folders. A missing folder raises DirectoryNotFoundException,
                    ' which ends the whole batch at the Catch. Two users with the same tenant and
                    ' full name write the same file, and the later one overwrites the earlier.
                    sFilePath = sFolderPath & "\UserCards\" & rsPrintZone.Fields("TenantName").Value & "_" & rsPrintZone.Fields("fFullName").Value & ".txt"
                    ' False opens the file for overwrite, so running the batch again replaces each
                    ' card instead of appending to it.
                    sw = New StreamWriter(sFilePath, False)

                    '***************************************************************************************************
                    'write intro letter to first line of card

                    Dim puserLetter As String
                    ' WelcomeIntroText is set by the configuration save from the intro letter box;
                    ' when the intro box is not ticked, the card gets an empty string.
                    If chkIncludeIntro.Checked Then
                        puserLetter = WelcomeIntroText
                    Else
                        puserLetter = ""
                    End If

                    ' The tenant name is read from the current row; every row of this recordset
                    ' belongs to the one user and so to the same tenant.
                    Print_User_Card(sw, rsPrintZone, CStr(rsPrintZone.Fields("TenantName").Value), puserLetter, chkIncludeRates.Checked)
                    ' Closing the writer here flushes the card before the next user opens a new
                    ' file; the Finally block closes it once more inside a Try.
                    sw.Close()
                    rsPrintZone.Close()

                    rsUser.MoveNext()

                Loop Until rsUser.EOF
                rsUser.Close()

                MsgBox("User cards written to folder " & sFolderPath & "\UserCards\")
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            'Close the file.
            Try
                ' Each Close here sits in its own empty Catch, so an object that is Nothing or
                ' already closed cannot stop the others from being closed.
                rsPrintZone.Close()
            Catch
            End Try
            Try
                sw.Close()
            Catch
            End Try
            Try
                ' fileToPrint is the reader that PrintDocument1_PrintPage draws from; this handler
                ' closes it as well.
                fileToPrint.Close()
            Catch
            End Try
        End Try
    End Sub

    'Sub write new intro letter to config table
    Private Sub btnUpdateConfiguration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateConfiguration.Click
        ' Saves the management address and the configuration settings in one pass. It replaces the
        ' address row, re-reads the stored phone settings, falls back to defaults for unset
        ' combos, then updates tbl_Configuration and rewrites IntroLetter.txt. A State/Province
        ' must be chosen first, or nothing is written.
        Dim strAccessPhone As String
        Dim intMaxCallLengthIntervals As Integer
        Dim intMaxRetries As Integer
        Dim intInputTimeOutIntervals As Integer
        Dim maxHrs As Integer
        Dim maxMins As Integer
        Dim minHrs As Integer
        Dim minMins As Integer
        Dim ManagementStateCode As String = ""
        ' This local shadows the field of the same name. The DELETE below reaches the field
        ' through Me. The new key goes into this local, the configuration row and the field, so
        ' the next save deletes this save's address.
        Dim ManagementAddressPK As String = ""
        Dim SQLcmd As String
        Dim strMasterTenantPK As String = ""
        Dim SessionTimeout As Integer = CInt(DEFAULT_SESSION_TIMEOUT)
        Dim sValidatedInstallFolder As String = ""

        Try
            Cursor.Current = Cursors.WaitCursor

            ' The state check comes before the DELETE, so an unset state leaves the old address
            ' and configuration untouched; the Finally block still resets the cursor.
            If cboManagementState.SelectedIndex >= 0 Then
                ManagementStateCode = StatePKs(cboManagementState.SelectedIndex)
            Else
                MsgBox("Please select a State/Province")
                Exit Sub
            End If


            'delete address
            activeConn.Execute("DELETE FROM tbl_Address WHERE fPK = '" & Me.ManagementAddressPK & "'")

            'Add new address
            ManagementAddressPK = CreatePrimaryKey(TBL_ADDRESS)
            ManagementStateCode = StatePKs(cboManagementState.SelectedIndex)
            ' The address row is replaced on every save, even when no address field changed.
            ' Address fields go through SQL_Encode, while the country only has its single quotes
            ' doubled.
            SQLcmd = "INSERT INTO tbl_Address(fPK, fStreet, fStreet2, fStreet3, fCity, rState_Province, fZip_PostalCode, fDescription, fCountryOther)" & _
                "VALUES ('" & ManagementAddressPK & "', '" & SQL_Encode(txtManagementAddress1.Text) & "','" & SQL_Encode(txtManagementAddress2.Text) & "','" & SQL_Encode(txtManagementAddress3.Text) & "','" & SQL_Encode(txtManagementCity.Text) & "','" & ManagementStateCode & "','" & SQL_Encode(txtManagementZipCode.Text) & "', 'Mailing Address', '" & Replace(txtManagementCountry.Text, "'", "''") & "')"

            activeConn.Execute(SQLcmd)
            Me.ManagementAddressPK = ManagementAddressPK
            ' The phone settings have no controls here, so the stored values are written back.
            Dim rsPhone As ADODB.Recordset = activeConn.Execute("SELECT fAccessPhoneNumber, fMaxCallLengthIntervals, fMaxRetryLimit, fInputTimeoutIntervals FROM tbl_Configuration")
            ' Appending "" turns a null field into an empty string, which Val reads as 0. With no
            ' configuration row the numbers stay 0 and the phone string stays Nothing, which the
            ' UPDATE concatenates as an empty string.
            If Not rsPhone.EOF Then
                strAccessPhone = Replace(rsPhone.Fields("fAccessPhoneNumber").Value & "", "'", "''")
                intMaxCallLengthIntervals = Val(rsPhone.Fields("fMaxCallLengthIntervals").Value & "")
                intMaxRetries = Val(rsPhone.Fields("fMaxRetryLimit").Value & "")
                intInputTimeOutIntervals = Val(rsPhone.Fields("fInputTimeoutIntervals").Value & "")
            End If
            rsPhone.Close()
            'Session timeout
            Try
                ' Text that CInt cannot convert, such as an empty box, falls back to
                ' DEFAULT_SESSION_TIMEOUT.
                SessionTimeout = CInt(cboSessionTimeout.Text)
            Catch ex As Exception
                SessionTimeout = CInt(DEFAULT_SESSION_TIMEOUT)
            End Try

            'MAX Hours
            If cboMaxHours.SelectedIndex > NONE_SELECTED Then
                ' Each hour and minute combo uses its chosen item, or its default when nothing is
                ' selected; the chosen item must convert with CInt.
                maxHrs = CInt(cboMaxHours.Items(cboMaxHours.SelectedIndex))
            Else
                maxHrs = CInt(DEFAULT_MAX_HOURS)
            End If
            'MIN Hours
            If cboMinHours.SelectedIndex > NONE_SELECTED Then
                minHrs = CInt(cboMinHours.Items(cboMinHours.SelectedIndex))
            Else
                minHrs = CInt(DEFAULT_MIN_HOURS)
            End If
            'Max Minutes
            If cboMaxMins.SelectedIndex > NONE_SELECTED Then
                maxMins = CInt(cboMaxMins.Items(cboMaxMins.SelectedIndex))
            Else
                maxMins = CInt(DEFAULT_MAX_MINUTES)
            End If
            'Min Minutes
            If cboMinMinutes.SelectedIndex > NONE_SELECTED Then
                minMins = CInt(cboMinMinutes.Items(cboMinMinutes.SelectedIndex))
            Else
                minMins = CInt(DEFAULT_MIN_MINUTES)
            End If

            If comboMasterTenant.SelectedIndex > NONE_SELECTED Then
                ' TenantPKs is offset by one from the combo, so combo entry 0 reads TenantPKs(1).
                ' With no tenant chosen, rMasterTenant is saved as an empty string.
                strMasterTenantPK = TenantPKs(comboMasterTenant.SelectedIndex + 1)
            End If

            Try
                ' Only a folder that exists is saved; otherwise sValidatedInstallFolder keeps its
                ' empty string. The empty Catch keeps a bad path from stopping the save.
                If Directory.Exists(Trim(txtInstallFolder.Text)) Then
                    sValidatedInstallFolder = Trim(txtInstallFolder.Text)
                Else
                    MsgBox("The install folder (" & Trim(txtInstallFolder.Text) & ") could not be found. Create the folder before saving this configuration value." & "The default value (C:\IxvoLor\WebServer\IxvoLor\) will be saved at this time.")
                End If
            Catch ex As Exception
            End Try

            Dim sManagementPhone As String = ""
            Dim extension As String = ""
            Dim sManagementEmail As String = ""
            sManagementEmail = txtManagementEmail.Text
            sManagementPhone = edManagementPhone.Text
            extension = txtManagementPhoneExt.Text
            ' The extension is added only when it holds a non-space character, so phone 555-0100
            ' with extension 12 is saved as "555-0100 x12".
            If txtManagementPhoneExt.Text.Replace(" ", "") <> "" Then
                sManagementPhone = sManagementPhone & " x" & extension
            End If

            ' The flag is written as 0 when the box is unticked and as BOOL_DB_YES when it is
            ' ticked.
            Dim UseNewInvoiceCalculator As Integer = 0
            If chkUseNewInvoicing.Checked Then
                UseNewInvoiceCalculator = BOOL_DB_YES
            End If

            'sql writing config table
            SQLcmd = "UPDATE tbl_Configuration SET fManagementCompany = '" & Replace(txtPropMgrName.Text, "'", "''") & "', fServiceProvider = '" & Replace(txtServiceProviderName.Text, "'", "''") & "', fMaxCallLengthIntervals = " & intMaxCallLengthIntervals & ", fServiceProviderPhone = '" & Replace(mskServiceProviderPhone.Text, "'", "''") & "', fAccessPhoneNumber = '" & strAccessPhone & "', fMaxRetryLimit = " & intMaxRetries & ", fInputTimeoutIntervals = " & intInputTimeOutIntervals & ", rManagementCompanyAddress = '" & ManagementAddressPK & "', rMasterTenant = '" & strMasterTenantPK & "', fWebURL = '" & Replace(txtURL.Text, "'", "''") & "', fLocalURL = '" & Replace(txtLocalURL.Text, "'", "''") & "', fSessionTimeout = " & SessionTimeout & ", fMAXRequestHours = " & maxHrs & ",  fMAXRequestMinutes = " & maxMins & ", fMINRequestHours = " & minHrs & ",  fMINRequestMinutes = " & minMins & ", fInstallFolder = '" & Replace(sValidatedInstallFolder, "'", "''") & "', fManagementPhone = '" & Replace(sManagementPhone, "'", "''") & "', fManagementEmail = '" & Replace(sManagementEmail, "'", "''") & "' , fUseNewInvoiceCalculator = " & UseNewInvoiceCalculator
            ' The UPDATE has no WHERE clause, so it sets these values on every row of
            ' tbl_Configuration. Text values have their single quotes doubled, and numbers go in
            ' as they are.
            activeConn.Execute(SQLcmd)

            ' The print-all handler puts WelcomeIntroText at the top of each card, so the new
            ' letter applies to cards written after this save.
            WelcomeIntroText = txtUserIntroLetter.Text

            Dim Writer As StreamWriter
            ' The relative path puts IntroLetter.txt in the process's current working directory,
            ' and False replaces any earlier letter.
            Writer = New StreamWriter("IntroLetter.txt", False)
            Writer.Write(WelcomeIntroText)
            'Close the file.
            Writer.Close()

        Catch ex As Exception
            ' ToString shows the full exception with its stack trace. If an exception comes after
            ' the address INSERT, the new address row and key stay in place without the
            ' configuration update.
            MessageBox.Show(ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub mskinpPhoneNumber_Change(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Like the change handlers below, this only turns the save button on.
        btnUpdateConfiguration.Enabled = True
    End Sub

    Private Sub txtPropMgrName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPropMgrName.TextChanged
        btnUpdateConfiguration.Enabled = True
    End Sub

    Private Sub txtServiceProviderName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtServiceProviderName.TextChanged
        btnUpdateConfiguration.Enabled = True
    End Sub

    Private Sub mskServiceProviderPhone_Change(ByVal sender As System.Object, ByVal e As System.EventArgs)
        btnUpdateConfiguration.Enabled = True
    End Sub


    Private Sub cboCallLength_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        btnUpdateConfiguration.Enabled = True
    End Sub

    Private Sub cboRetryAttempts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        btnUpdateConfiguration.Enabled = True
    End Sub

    Private Sub cboInputWait_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        btnUpdateConfiguration.Enabled = True
    End Sub

    ''' <summary>
    ''' Fills BACDevType combo using values from tbl_BACnetDevices.
    ''' </summary>
    ''' <param name="thisAttribute">The device type to select, or NO_ATTRIBUTE to select the first (empty) entry.</param>
    Private Sub fillBACnetDeviceCombo(ByVal thisAttribute As String)
        Try
            Dim rsDevices As ADODB.Recordset = Nothing

            BACDevType.Items.Clear()

            'first item of combo is empty
            BACDevType.Items.Insert(0, "")

            Try
                Dim strSQL As String = "SELECT fCode, fName FROM tbl_BACnetDevices ORDER BY fCode"

                rsDevices = activeConn.Execute(strSQL)
                If Not rsDevices.EOF Then
                    rsDevices.MoveFirst()

                    Do While True
                        If Not rsDevices.EOF Then
                            ' Each device is inserted at the list position equal to its fCode, so
                            ' with the empty entry at 0 the codes must run 1, 2, 3 and so on. A
                            ' gap makes Insert throw, and the inner Catch shows the message and
                            ' keeps the devices added so far.
                            BACDevType.Items.Insert(CInt(rsDevices.Fields("fCode").Value), rsDevices.Fields("fName").Value)
                        End If

                        rsDevices.MoveNext()
                        If rsDevices.EOF Then
                            Exit Do
                        End If
                    Loop
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                Try
                    ' If Execute failed, rsDevices is still Nothing, and this Close fails inside
                    ' its own Try.
                    rsDevices.Close()
                Catch
                End Try
            End Try

            ' NO_ATTRIBUTE picks the empty first entry; any other value is matched against the
            ' device names through SelectedItem.
            If thisAttribute = NO_ATTRIBUTE Then
                BACDevType.SelectedIndex = 0
            Else
                BACDevType.SelectedItem = thisAttribute
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds comboAttribute for an object type. Index "1" gets only TIME_REMAINING, index "0"
    ''' gets the four word attributes, and any other index leaves the list empty. On an empty list,
    ''' setting SelectedIndex to 0 throws, and the empty Catch ends the call quietly.
    ''' </summary>
    Private Sub fillAttributesCombo(ByVal thisObjectIndex As String, ByVal thisAttribute As String)
        Try

            comboAttribute.Items.Clear()

            Select Case thisObjectIndex
                Case "1"
                    comboAttribute.Items.Add(TIME_REMAINING)
                    comboAttribute.SelectedIndex = 0
                Case "0"
                    comboAttribute.Items.Add(INTERM_HIGH_WORD)
                    comboAttribute.Items.Add(INTERM_LOW_WORD)
                    comboAttribute.Items.Add(RESULT_HIGH_WORD)
                    comboAttribute.Items.Add(RESULT_LOW_WORD)

            End Select

            ' Tag records the index the list was built for, and it is set even when the list stays
            ' empty.
            comboAttribute.Tag = thisObjectIndex

            If thisAttribute = NO_ATTRIBUTE Then
                comboAttribute.SelectedIndex = 0
            Else
                comboAttribute.SelectedItem = thisAttribute
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub comboObjectType_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboObjectType.SelectionChangeCommitted
        ' Tag is compared as text with the new index, so choosing the same object type again keeps
        ' the current attribute instead of rebuilding the list.
        If CStr(comboObjectType.SelectedIndex) <> comboAttribute.Tag Then
            fillAttributesCombo(CStr(comboObjectType.SelectedIndex), NO_ATTRIBUTE)
        End If
    End Sub
    'I put this here to prevent 
    ' an infinite loop on the change code
    Private Sub cboManagementState_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboManagementState.SelectedIndexChanged
        If DefInstance.IsInitializing Then Exit Sub

        ' Each state's item data holds a country code. A USA code sets DEFAULT_COUNTRY, a Canada
        ' code sets Canada, and any other code leaves the country box as typed.
        If cboManagementState.SelectedIndex > NONE_SELECTED Then
            If VB6.GetItemData(cboManagementState, cboManagementState.SelectedIndex) = COUNTRY_USA Then
                txtManagementCountry.Text = DEFAULT_COUNTRY
            End If
            If VB6.GetItemData(cboManagementState, cboManagementState.SelectedIndex) = COUNTRY_CANADA Then
                txtManagementCountry.Text = "Canada"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the same country rule after a key is released, but without the initializing check.
    ''' </summary>
    Private Sub cboManagementState_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cboManagementState.KeyUp

        If cboManagementState.SelectedIndex > NONE_SELECTED Then
            If VB6.GetItemData(cboManagementState, cboManagementState.SelectedIndex) = COUNTRY_USA Then
                txtManagementCountry.Text = DEFAULT_COUNTRY
            End If
            If VB6.GetItemData(cboManagementState, cboManagementState.SelectedIndex) = COUNTRY_CANADA Then
                txtManagementCountry.Text = "Canada"
            End If
        End If
    End Sub

    Private Sub Main_Window_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        ' Runs each time the window is activated and rebuilds the title from the assembly version
        ' with its last part removed. For a version a.b.c.d, LastIndexOf finds the final dot, so
        ' the title shows a.b.c.
        Dim Version As Reflection.Assembly
        Version = Reflection.Assembly.GetExecutingAssembly
        Version = Reflection.Assembly.GetExecutingAssembly
        Dim name As Reflection.AssemblyName = Version.GetName
        Me.VersionNumber = name.Version.ToString

        Dim PeriodNumber As Integer
        PeriodNumber = VersionNumber.LastIndexOf(".")
        Me.VersionNumber = VersionNumber.Substring(0, PeriodNumber)

        ' sender is the form raising Activated, and setting Text through it is resolved late; the
        ' title joins Licenser.CustomerName with the trimmed version.
        sender.Text = Licenser.CustomerName & " - " & "IxvoLor Configuration Module (v" & VersionNumber & ")"

    End Sub

End Class
