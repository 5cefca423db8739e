' Builds the tenant-facing text the program prints and exports. It also handles several form
' controls for tenants, rates, OPC/BACnet tags, installation and user search. Print_User_Card
' drives the main path: it calls getScheduleTimes, which loads the tenant's schedule through
' fillScheduleGrid, scans ScheduleGridCells for non-billable blocks per day, merges days with
' identical blocks and returns one text line per group. The card then adds login details and walks
' the zone recordset to its end. Database work goes through the shared activeConn, and several
' handlers read and write controls that other handlers also change.
#Region "Imports"
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
#End Region

#Region "GUI Events"
Partial Friend Class Main_Window
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on each edit. The cleaner is called only when the text holds a character outside
    ''' letters, digits, underscore and whitespace. The inequality test matters because assigning
    ''' Text raises this event again, and the second pass stops once cleaning leaves the text
    ''' unchanged.
    ''' </summary>
    Private Sub txtTenantName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTenantName.TextChanged
        If System.Text.RegularExpressions.Regex.IsMatch(txtTenantName.Text, "[^a-zA-Z_0-9_\s]") Then
            'there is at least one invalid characte
            Dim sTemp As String
            sTemp = Utility.Clean_FileName_Input(txtTenantName.Text)
            If txtTenantName.Text <> sTemp Then
                Dim iSel As Integer
                ' The caret position is saved before Text is replaced, because the assignment
                ' moves it. It is then put one place back, which assumes a single typed character
                ' was removed, and it is held at 0 when already at the start.
                iSel = txtTenantName.SelectionStart
                txtTenantName.Text = sTemp ' replace with cleaned up file name
                MsgBox("Invalid character deleted, use only alphanumeric characters, spaces, and dash, underbar or ampersand characters.")
                If iSel > 0 Then
                    txtTenantName.SelectionStart = iSel - 1
                Else
                    txtTenantName.SelectionStart = 0
                End If
            End If
        End If
    End Sub
#End Region

#Region "rates and costs"
    ''' <summary>
    ''' Adds whole dollars to cents read from two text boxes: "12" and "5" give 12.05, while "12"
    ''' and "50" give 12.5. Val reads only a leading number, so non-numeric or empty text counts as
    ''' 0 rather than raising, and two empty boxes give 0.0.
    ''' </summary>
    Public Function getRate() As Double
        Dim dRet As Double = 0.0
        Try
            dRet = Val(txtRateDollars.Text) + Val(txtRateCents.Text) / 100
        Catch ex As Exception
        End Try

        Return dRet
    End Function
#End Region

#Region "Printing and Exporting"
    ''' <summary>
    ''' Per-day working set for getScheduleTimes. Each startTimeN/endTimeN array holds the Nth
    ''' non-billable block for a day index 1 to 8, as grid column numbers, with -1 meaning not set.
    ''' sDays and sDescription are filled only on the first day of each group of matching days.
    ''' </summary>
    Private Structure UserCard_Info
        Dim startTime1() As Integer, endTime1() As Integer
        Dim startTime2() As Integer, endTime2() As Integer
        Dim startTime3() As Integer, endTime3() As Integer
        Dim startTime4() As Integer, endTime4() As Integer
        Dim startTime5() As Integer, endTime5() As Integer
        Dim startTime6() As Integer, endTime6() As Integer
        Dim numSchedules As Integer 'the number of distinct schedules set up this tenant
        Dim sDays() As String 'which days get these schedules ( seq "Mon" seq "Tue-Fri" etc )
        Dim sDescription() As String 'values like: 7 am to 6 pm
    End Structure

    ''' <summary>
    ''' Fills sWeeklySchedule with one line per group of days that share the same non-billable
    ''' hours, and sets sTenantName from the database; both are ByRef outputs. The tenant key is
    ''' passed as a command parameter, and Nothing is sent as an empty string. If the query returns
    ''' no rows, the tenant name is left as passed and an empty schedule string becomes the
    ''' phone-request message. Errors are shown in a message box rather than raised to the caller.
    ''' </summary>
    Public Sub getScheduleTimes(ByVal rTenant As String, ByRef sWeeklySchedule As String, ByRef sTenantName As String)

        Dim rs2 As ADODB.Recordset
        Dim sQuery As String
        Dim uInfo As UserCard_Info

        Try

            rs2 = Nothing
            sQuery = "SELECT tbl_Tenant.fName as TenantName, tbl_Schedule.fPK as SchedulePK, fStartHour, rScheduleState " & _
                        "FROM (tbl_Tenant INNER JOIN tbl_Schedule ON tbl_Tenant.rSchedule = tbl_Schedule.fPK) " & _
                        "INNER JOIN tbl_Schedule_Segments ON tbl_Schedule_Segments.rSchedule = tbl_Schedule.fPK " & _
                        "WHERE tbl_Tenant.fPK = ? ORDER BY fStartHour"

            Dim cmdSchedule As New ADODB.Command
            cmdSchedule.ActiveConnection = activeConn
            cmdSchedule.CommandText = sQuery
            cmdSchedule.Parameters.Append(cmdSchedule.CreateParameter("TenantPK", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, If(rTenant, "")))
            rs2 = cmdSchedule.Execute()
            ' Every joined row carries the same tenant and schedule columns, so only the first row
            ' is read for the schedule key and the tenant name.
            If Not rs2.EOF Then
                rs2.MoveFirst()
                'check if different than default
                Dim sScheduleName As String
                Dim sTempScheduleState As String = BILLABLE_SYMBOL
                sScheduleName = rs2.Fields("SchedulePK").Value()
                ' ScheduleGridCells is read below only after this call, so the scan depends on
                ' fillScheduleGrid having loaded the grid for this schedule key.
                fillScheduleGrid(sScheduleName, False)
                sTenantName = rs2.Fields("TenantName").Value
                Dim i As Integer
                Dim j As Integer
                Dim k As Short = 1
                Dim iDayInSchedule As Integer = 0

                'set up both tenant page and zone cards
                ReDim uInfo.sDays(8)
                ' The arrays are sized 0 to 8 so days can be indexed 1 to 8 directly; index 0 is
                ' never filled or read.
                ReDim uInfo.sDescription(8)
                ReDim uInfo.endTime1(8)
                ReDim uInfo.startTime1(8)
                ReDim uInfo.endTime2(8)
                ReDim uInfo.startTime2(8)
                ReDim uInfo.endTime3(8)
                ReDim uInfo.startTime3(8)
                ReDim uInfo.endTime4(8)
                ReDim uInfo.startTime4(8)
                ReDim uInfo.endTime5(8)
                ReDim uInfo.startTime5(8)
                ReDim uInfo.endTime6(8)
                ReDim uInfo.startTime6(8)
                'AFTER HOURS - SCHEDULED SERVICE START TIMES
                For i = 1 To 8
                    uInfo.sDays(i) = ""
                    uInfo.sDescription(i) = ""
                    ' This value is only a placeholder; it is replaced by the group count once
                    ' grouping is done.
                    uInfo.numSchedules = 8
                    uInfo.startTime1(i) = -1
                    uInfo.startTime2(i) = -1
                    uInfo.startTime3(i) = -1
                    uInfo.endTime1(i) = -1
                    uInfo.endTime2(i) = -1
                    uInfo.endTime3(i) = -1
                    uInfo.startTime4(i) = -1
                    uInfo.startTime5(i) = -1
                    uInfo.startTime6(i) = -1
                    uInfo.endTime4(i) = -1
                    uInfo.endTime5(i) = -1
                    uInfo.endTime6(i) = -1
                Next


                Dim bFound As Boolean = False
                ' Each day index is scanned from its first hour with the state reset to billable,
                ' so blocks never carry across days. A day that is non-billable for all 24 hours
                ' records startTime1 = 1 and keeps endTime1 at -1.
                For i = 1 To 8 'there are sometimes 8 entries from grid
                    bFound = False
                    sTempScheduleState = BILLABLE_SYMBOL
                    For j = 1 To 24 'check every hour
                        ' Each day starts billable, so a block that runs through the last hour
                        ' keeps end -1 (midnight) and the next day's blocks pair in their own
                        ' day. A change away from billable records a start and a change
                        ' back records an end, both as grid column numbers: columns 8 to 18
                        ' non-billable on an otherwise billable day give startTime1 = 8 and
                        ' endTime1 = 19.
                        If ScheduleGridCells(i, j) <> sTempScheduleState Then
                            'this is the pattern that we will parse during input, but first we need to find the segments
                            If sTempScheduleState = BILLABLE_SYMBOL Then
                                sTempScheduleState = NON_BILLABLE_SYMBOL
                                bFound = True
                                ' Each start fills the first free slot of six. A seventh start on
                                ' one day shows the error message and is not stored.
                                If uInfo.startTime1(i) = -1 Then
                                    uInfo.startTime1(i) = j
                                Else
                                    If uInfo.startTime2(i) = -1 Then
                                        uInfo.startTime2(i) = j
                                    Else
                                        If uInfo.startTime3(i) = -1 Then
                                            uInfo.startTime3(i) = j
                                        Else
                                            If uInfo.startTime4(i) = -1 Then
                                                uInfo.startTime4(i) = j
                                            Else
                                                If uInfo.startTime5(i) = -1 Then
                                                    uInfo.startTime5(i) = j
                                                Else
                                                    If uInfo.startTime6(i) = -1 Then
                                                        uInfo.startTime6(i) = j
                                                    Else
                                                        MsgBox("Unexpected error in getScheduleTimes (1)")
                                                    End If
                                                End If

                                            End If
                                        End If
                                    End If
                                End If


                            Else
                                sTempScheduleState = BILLABLE_SYMBOL
                                bFound = True
                                ' Ends fill their slots in the same order as starts, so endTimeN
                                ' pairs with startTimeN on the same day.
                                If uInfo.endTime1(i) = -1 Then
                                    uInfo.endTime1(i) = j
                                Else
                                    If uInfo.endTime2(i) = -1 Then
                                        uInfo.endTime2(i) = j
                                    Else
                                        If uInfo.endTime3(i) = -1 Then
                                            uInfo.endTime3(i) = j
                                        Else
                                            If uInfo.endTime4(i) = -1 Then
                                                uInfo.endTime4(i) = j
                                            Else
                                                If uInfo.endTime5(i) = -1 Then
                                                    uInfo.endTime5(i) = j
                                                Else
                                                    If uInfo.endTime6(i) = -1 Then
                                                        uInfo.endTime6(i) = j
                                                    Else
                                                        MsgBox("Unexpected error in getScheduleTimes (2)")
                                                    End If
                                                End If

                                            End If
                                        End If
                                    End If
                                End If

                            End If
                        End If
                    Next
                    'circumposition where changes over the first (or last hour) of day
                    If Not bFound Then
                        If sTempScheduleState = NON_BILLABLE_SYMBOL Then
                            uInfo.startTime1(i) = 1
                            uInfo.endTime1(i) = 24
                            sTempScheduleState = BILLABLE_SYMBOL
                        End If
                    End If
                Next

                'this code pulls out the first free block and looks for a match with all following blocks
                Dim bMatchFound() As Boolean
                ' bMatchFound marks days already placed in a group. A day not yet marked starts a
                ' new group, and later days are then compared against it.
                ReDim bMatchFound(8)
                Dim sDaySched As String = ""
                Dim sDayDescr As String = ""
                ' nGroups counts the groups formed and later becomes numSchedules.
                Dim nGroups As Integer = 0

                For i = 1 To 8
                    If Not bMatchFound(i) Then
                        sDaySched = ""
                        sDayDescr = ""
                        ' The same sDaySched is passed for each of the six pairs, and the result
                        ' becomes the group's description. Pairs still at -1 are passed as well
                        ' and left to buildTimeString.
                        Utility.buildTimeString(sDaySched, uInfo.startTime1(i), uInfo.endTime1(i))
                        Utility.buildTimeString(sDaySched, uInfo.startTime2(i), uInfo.endTime2(i))
                        Utility.buildTimeString(sDaySched, uInfo.startTime3(i), uInfo.endTime3(i))
                        Utility.buildTimeString(sDaySched, uInfo.startTime4(i), uInfo.endTime4(i))
                        Utility.buildTimeString(sDaySched, uInfo.startTime5(i), uInfo.endTime5(i))
                        Utility.buildTimeString(sDaySched, uInfo.startTime6(i), uInfo.endTime6(i))
                        bMatchFound(i) = True
                        uInfo.sDays(i) = DaysOfWeek(i)
                        uInfo.sDescription(i) = sDaySched
                        nGroups += 1 'we found another group
                        'now check all other days, don't repeat this day, any match gets added
                        For j = nGroups + 1 To 7
                            If Not bMatchFound(j) Then
                                ' A later day joins the group only when all six of its start/end
                                ' pairs equal those of the group's first day. It is then appended,
                                ' after a comma, to that day's sDays and marked so it does not
                                ' start a group of its own.
                                If (uInfo.startTime1(i) = uInfo.startTime1(j) And uInfo.endTime1(i) = uInfo.endTime1(j)) Then
                                    'there's a match in the first block so far so good
                                    If (uInfo.startTime2(i) = uInfo.startTime2(j) And uInfo.endTime2(i) = uInfo.endTime2(j)) Then
                                        'there's a match in the second block so far so good
                                        If (uInfo.startTime3(i) = uInfo.startTime3(j) And uInfo.endTime3(i) = uInfo.endTime3(j)) Then
                                            'there's a match in the third block so far so good
                                            If (uInfo.startTime4(i) = uInfo.startTime4(j) And uInfo.endTime4(i) = uInfo.endTime4(j)) Then
                                                'there's a match in the fourth block so far so good
                                                If (uInfo.startTime5(i) = uInfo.startTime5(j) And uInfo.endTime5(i) = uInfo.endTime5(j)) Then
                                                    'there's a match in the fifth block so far so good
                                                    If (uInfo.startTime6(i) = uInfo.startTime6(j) And uInfo.endTime6(i) = uInfo.endTime6(j)) Then
                                                        'there's a match in the sixth block so far so good
                                                        uInfo.sDays(i) += ", " & DaysOfWeek(j)
                                                        bMatchFound(j) = True
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next

                    End If
                    'by the time we get here, all days with this sequence are flagged

                Next

                uInfo.numSchedules = nGroups 'tells picture box how big to make itself
                sWeeklySchedule = ""
                'want to insert: (on) Days
                For i = 1 To 8
                    ' Only the first day of a group has a non-empty sDays, so this writes one line
                    ' per group in day order. A group whose description came back empty is written
                    ' as no scheduled service.
                    If uInfo.sDays(i) <> "" Then

                        If uInfo.sDescription(i) = "" Then
                            sWeeklySchedule &= "no scheduled service " & "(on) " & uInfo.sDays(i) & vbCrLf
                        Else
                            sWeeklySchedule &= uInfo.sDescription(i) & " (on) " & uInfo.sDays(i) & vbCrLf
                        End If
                    End If
                Next

            End If

            ' This is also reached when the query returned no rows, because the string is only
            ' appended to above.
            If sWeeklySchedule = "" Then
                sWeeklySchedule = " HVAC and/or lighting services are not scheduled and must be requested by phone as needed"
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        Finally

            ' rs2 is still Nothing if the command fails before Execute, so Close is wrapped to
            ' keep the Finally block from raising.
            Try
                rs2.Close()
            Catch
            End Try

        End Try

    End Sub

    Private Structure Schedule_Segment
        Dim Schedule As String
        Dim startHour As Short
        Dim ScheduleState As String
    End Structure


    Private Structure Tenant_Address
        'for the print of everything on one page, tenant key info is repeated
        Dim Street As String
        Dim CityStateZip As String
        Dim Country As String
    End Structure

    ''' <summary>
    ''' Turns an hour count into a 12-hour clock label, and Mod 24 lets hours past one day wrap. For
    ''' example, 0 and 24 give "12 am", 9 gives "9 am", 12 gives "12 pm", and 13 and 37 give "1 pm".
    ''' </summary>
    Public Function getTimeOfDay(ByVal iHour As Integer) As String
        Dim sTemp As String = ""
        Dim iHour2 As Integer

        iHour2 = iHour Mod 24
        If iHour2 < 12 Then 'morning hours

            If iHour2 = 0 Then
                sTemp = "12 am"
            Else
                sTemp = iHour2.ToString & " am"
            End If

        Else
            iHour2 -= 12
            If iHour2 = 0 Then
                sTemp = "12 pm"
            Else
                sTemp = iHour2.ToString & " pm"
            End If

        End If

        Return sTemp

    End Function

    ''' <summary>
    ''' Each day covers 24 hours counted from hour 0, and hours at or past HOURS_PER_WEEK fall into
    ''' an eighth index. For example, 30 is at least 24 but under 48, so it gives 2, and 150 gives
    ''' 7. Negative hours give 1.
    ''' </summary>
    Public Function getDay(ByVal iHour As Integer) As Integer
        'this returns a day index 1-8 for the hour of the week

        If iHour >= HOURS_PER_WEEK Then
            Return 8
        ElseIf iHour >= 144 Then
            Return 7
        ElseIf iHour >= 120 Then
            Return 6
        ElseIf iHour >= 96 Then
            Return 5
        ElseIf iHour >= 72 Then
            Return 4
        ElseIf iHour >= 48 Then
            Return 3
        ElseIf iHour >= 24 Then
            Return 2
        Else
            Return 1
        End If
    End Function
#End Region


#Region "Zones and Controllers"
    ''' <summary>
    ''' Writes one user's card to printFile. rsData must sit on the user's first zone row and not at
    ''' EOF, because the Do loop writes a zone before it tests EOF. The loop runs the recordset to
    ''' its end, so the caller cannot reuse its position. When the schedule query returns rows,
    ''' sTenantName is overwritten by getScheduleTimes, so the printed name comes from the tenant
    ''' record.
    ''' </summary>
    Public Sub Print_User_Card(ByRef printFile As System.IO.StreamWriter, ByRef rsData As ADODB.Recordset, _
                               ByVal sTenantName As String, ByVal sIntroText As String, ByVal bIncludeRates As Boolean)
        'yes, this routine assumes we are at the zone already
        Dim sWeeklySchedule As String = ""

        getScheduleTimes(rsData.Fields("rTenant").Value, sWeeklySchedule, sTenantName)

        If sIntroText <> "" Then
            'insert replacement symbols
            Dim sTemp As String
            ' The placeholders {user}, {tenant}, {m_email}, {m_phone} and {URL} are replaced; text
            ' without them passes through unchanged.
            sTemp = sIntroText ' manipulate the original, not the defaults
            sTemp = sTemp.Replace("{user}", rsData.Fields("fFullName").Value.ToString)
            sTemp = sTemp.Replace("{tenant}", sTenantName)
            sTemp = sTemp.Replace("{m_email}", ManagementEmail)
            ' A ten-character phone is grouped for display, so "5551234567" becomes "(555)
            ' 123-4567". Any other length is inserted as stored.
            If ManagementPhone.Length = 10 Then
                sTemp = sTemp.Replace("{m_phone}", "(" & ManagementPhone.Substring(0, 3) & ") " & ManagementPhone.Substring(3, 3) & "-" & ManagementPhone.Substring(6, 4))
            Else
                sTemp = sTemp.Replace("{m_phone}", ManagementPhone)
            End If

            sTemp = sTemp.Replace("{URL}", WebsiteURL)


            printFile.WriteLine(sTemp)
            printFile.WriteLine()

        End If

        printFile.WriteLine("How to schedule after-hours lights and cooling/heating: " & vbCrLf & rsData.Fields("fFullName").Value & " (" & sTenantName & ")")
        printFile.WriteLine("")
        printFile.WriteLine("WEBSITE: " & WebURL)
        printFile.WriteLine("Internal URL: " & LocalURL)
        printFile.WriteLine("LOGIN: " & rsData.Fields("fLogin").Value)
        printFile.WriteLine("")
        printFile.WriteLine("NORMAL HVAC/LIGHTS SCHEDULE: ")
        printFile.WriteLine(sWeeklySchedule)
        printFile.WriteLine("")
        printFile.WriteLine("USER ZONE(S):")


        Do

            ' When bIncludeRates is set, the zone's fRate is added in parentheses, in the given
            ' format, after the zone number and name.
            If bIncludeRates Then
                printFile.WriteLine(rsData.Fields("fZoneNumber").Value & " - " & rsData.Fields("fName").Value & " (" & VB.Format(rsData.Fields("fRate").Value, "$0.#0 per hour") & ")")
            Else
                printFile.WriteLine(rsData.Fields("fZoneNumber").Value & " - " & rsData.Fields("fName").Value)
            End If

            rsData.MoveNext()
        Loop Until rsData.EOF = True

    End Sub
#End Region

#Region "Debug and Testing"
    ''' <summary>
    ''' Writes a text listing of non-deleted users grouped under their tenant names, one line per
    ''' user with zones and phone. The file is named with today's month, day and year and is written
    ''' to the current working folder. The query orders by tenant name then last name, and a tenant
    ''' heading is written each time the tenant key differs from the previous row. The query leaves
    ''' out two fixed user keys.
    ''' </summary>
    Public Sub writeTenantUserData_toFile()
        Dim sQuery As String
        Dim rsData As ADODB.Recordset
        Dim sLastTenantPK As String
        Dim file As System.IO.StreamWriter

        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            sQuery = "SELECT tbl_User.fLastName, tbl_User.fFirstName, tbl_User.fPassword, tbl_Tenant.fName AS TenantName, tbl_User.fPK AS UserPK, tbl_Tenant.fPK AS TenantPK, fPhoneNumber " &
            "FROM tbl_User INNER JOIN tbl_Tenant ON tbl_User.rTenant = tbl_Tenant.fPK " &
            "WHERE NOT tbl_User.fPK IN ('140460A1995449189167', '1477A1302CE8491E971F') " &
            "AND tbl_User.fDeleted = 0 " &
            "ORDER BY tbl_Tenant.fName, tbl_User.fLastName"

            rsData = activeConn.Execute(sQuery)
            Dim sUserZones As String
            Dim sUserPhone As String
            ' A file of the same name, written earlier the same day, is deleted before writing
            ' starts.
            Dim sFilename As String = "TenantUserData_" & Date.Now.ToString("MMddyy") & ".txt"
            If System.IO.File.Exists(sFilename) Then System.IO.File.Delete(sFilename)
            file = New System.IO.StreamWriter(sFilename)
            file.WriteLine("Master List of Tenants and Users - " & Date.Now.ToString("D"))
            If Not rsData.EOF Then
                rsData.MoveFirst()
                sLastTenantPK = ""
                Do
                    ' getUserZones runs once for each user row and receives both the user key and
                    ' the tenant key.
                    sUserZones = getUserZones(rsData.Fields("UserPK").Value, rsData.Fields("TenantPK").Value)
                    sUserPhone = ""
                    ' A null phone is written as an empty field instead of failing on the string
                    ' assignment.
                    If Not IsDBNull(rsData.Fields("fPhoneNumber").Value) Then
                        sUserPhone = rsData.Fields("fPhoneNumber").Value
                    End If

                    If rsData.Fields("TenantPK").Value <> sLastTenantPK Then
                        file.WriteLine("")
                        sLastTenantPK = rsData.Fields("TenantPK").Value
                        Dim sTemp As String = rsData.Fields("TenantName").Value
                        sTemp = sTemp.ToUpper
                        file.WriteLine(sTemp)
                    End If

                    ' The password column is selected, but the line writes asterisks in its place.
                    file.WriteLine(rsData.Fields("fLastName").Value & ", " & rsData.Fields("fFirstName").Value & ", ********, " & sUserZones & ", " & sUserPhone)

                    rsData.MoveNext()
                Loop Until rsData.EOF

            Else
                file.WriteLine("NO DATA FOUND - " & Date.Now.ToString("D"))

            End If

            ' The recordset is closed here and again in Finally, where any error from the second
            ' close is swallowed.
            rsData.Close()

            Windows.Forms.Cursor.Current = Cursors.Default

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & vbCrLf & ex.StackTrace.ToString)
        Finally
            Try
                rsData.Close()
            Catch
            End Try

            Try
                file.Close()
            Catch
            End Try

        End Try
    End Sub
    Private Sub btnWriteTenantUserData_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles btnWriteTenantUserData.Click
        writeTenantUserData_toFile()
    End Sub

#End Region

#Region "OPC Configuration"

    ''' <summary>
    ''' After a Yes, deletes the rate for the grid's current row and then blanks rRate on each zone
    ''' that referenced it, so no zone keeps the removed key. Both statements take the key from
    ''' RateGridPKs at the row read before the prompt. The inputs are then cleared and the rate grid
    ''' is reloaded from the database.
    ''' </summary>
    Private Sub cmdDeleteRate_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdDeleteRate.Click
        Dim sQuery As String
        Dim iRow As Integer = gridRates.Row
        Dim bResponse As MsgBoxResult

        bResponse = MsgBox("This will delete the rate named " & gridRates.TextMatrix(gridRates.Row, RateGridColumns.RateNameColumn) & ".  Proceed with deletion?", MsgBoxStyle.YesNo)
        If (bResponse = MsgBoxResult.No) Then Return

        sQuery = "DELETE FROM tbl_BillingRate WHERE fPK = ?"
        Dim cmdDelete As New ADODB.Command
        cmdDelete.ActiveConnection = activeConn
        cmdDelete.CommandText = sQuery
        cmdDelete.Parameters.Append(cmdDelete.CreateParameter("RatePK", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, If(RateGridPKs(iRow), "")))
        cmdDelete.Execute()
        sQuery = "UPDATE tbl_Zone SET rRate = '' WHERE rRate =  ?"
        Dim cmdUpdate As New ADODB.Command
        cmdUpdate.ActiveConnection = activeConn
        cmdUpdate.CommandText = sQuery
        cmdUpdate.Parameters.Append(cmdUpdate.CreateParameter("RatePK", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, If(RateGridPKs(iRow), "")))
        cmdUpdate.Execute()

        DefInstance.cmdClearRateInputs_Click(cmdClearRateInputs, New System.EventArgs())
        ReadRates_fromDB()
    End Sub

    ''' <summary>
    ''' Checks the zone number, tag name, device address, instance number, object type and attribute
    ''' in that order, and reports the first empty one before returning. ClipText drops the mask's
    ''' literals, and any leftover "_" prompt characters are removed before conversion. With Option
    ''' Strict Off, the zone string converts to Long implicitly. The proxy's result chooses which
    ''' message is shown, and sTemp appears in brackets in both messages.
    ''' </summary>
    Private Sub btnVerifyTag_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles btnVerifyTag.Click
        Dim OPCProxy As New OPC
        Dim sTemp As String
        Dim iZoneNumber As Long = 0


        If Trim(Me.mskinpZoneNumber.ClipText) = "" Then
            MsgBox("Please enter the zone number")
            Return
        Else
            iZoneNumber = Trim(Me.mskinpZoneNumber.ClipText).Replace("_", "")
        End If
        If Trim(Me.txtOPCTagName.Text) = "" Then
            MsgBox("Please enter the OPC tag name")
            Return
        Else

        End If

        If Trim(Me.mskinpOPCDeviceAddress.ClipText) = "" Then
            MsgBox("Please enter the OPC device address")
            Return
        Else

        End If

        If Trim(Me.mskInstanceNumber.ClipText) = "" Then
            MsgBox("Please enter the instance number")
            Return
        Else

        End If

        If Trim(Me.comboObjectType.Text) = "" Then
            MsgBox("Please enter the object type")
            Return
        Else

        End If

        If Trim(Me.comboAttribute.Text) = "" Then
            MsgBox("Please enter the object attribute")
            Return
        Else

        End If

        If OPCProxy.VerifyOPCTag(sTemp, txtOPCTagName.Text, CShort(Trim(Me.mskinpOPCDeviceAddress.ClipText).Replace("_", "")), CShort(Trim(Me.mskInstanceNumber.ClipText).Replace("_", "")), Me.comboObjectType.Text, Me.comboAttribute.Text) Then

            MsgBox("The OPC configuration for zone #" & iZoneNumber & " [" & sTemp & "] is valid." & vbCrLf & vbCrLf & _
                   "This does NOT guarantee the zone is mapped to the correct controller, it does mean the system can communicate with the OPC server using the supplied address, object, instance etc.")


        Else
            MsgBox("The data for zone #" & iZoneNumber & " [" & sTemp & "] is not valid.")
        End If

    End Sub

#End Region

#Region "Installation"

    ''' <summary>
    ''' Rooting the dialog at MyComputer starts the browse at the drive list. The text box changes
    ''' only when the dialog returns OK.
    ''' </summary>
    Private Sub btnInstallFolder_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles btnInstallFolder.Click
        browserInstallFolder.RootFolder = Environment.SpecialFolder.MyComputer
        If browserInstallFolder.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtInstallFolder.Text = browserInstallFolder.SelectedPath
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Returns True when thisDBversion orders before theCurrentVersion. It returns False when the
    ''' two are equal or the DB version is later.
    ''' </summary>
    Public Function isOlderVersion(ByVal thisDBversion As String, ByVal theCurrentVersion As String) As Boolean
        'the need was to check digit by digit

        Dim i As Integer
        Dim thisDBDigit As String = ""
        Dim currVerDigit As String = ""
        Dim bRet As Boolean = False

        ' Each run of digits is padded to five places first, so a number compares by its value.
        thisDBversion = System.Text.RegularExpressions.Regex.Replace(thisDBversion, "\d+", Function(m) m.Value.PadLeft(5, "0"c))
        ' With padding, "1.9" becomes "00001.00009" and "1.10" becomes "00001.00010", so character
        ' order matches numeric order for digit runs of up to five places.
        theCurrentVersion = System.Text.RegularExpressions.Regex.Replace(theCurrentVersion, "\d+", Function(m) m.Value.PadLeft(5, "0"c))

        If thisDBversion = theCurrentVersion Then
            bRet = False
        Else

            ' Characters are compared one at a time and the first difference decides, so "1.2.3"
            ' against "1.3.0" is True. With the padding, "1.10" against "1.9" is False, and "2.7k"
            ' against "2.8f" is True. A shorter DB version that matches so far counts as
            ' older ("1.2" against "1.2.1"). A longer one that matches through the current
            ' version's length returns False ("1.2.10" against "1.2.1").
            For i = 0 To theCurrentVersion.Length - 1
                ' Running out of DB characters while every character so far has matched counts as
                ' older.
                If thisDBversion.Length > i Then
                    thisDBDigit = thisDBversion.Substring(i, 1)
                    currVerDigit = theCurrentVersion.Substring(i, 1)
                    Select Case thisDBDigit
                        Case Is < currVerDigit
                            bRet = True
                            Exit For
                        Case Is > currVerDigit
                            bRet = False
                            Exit For
                        Case Else

                    End Select
                Else
                    bRet = True
                    Exit For

                End If
            Next
        End If

        Return bRet

    End Function

#Region "Add Users, Coordinators"
    ''' <summary>
    ''' Pairs a position in UserHierarchy with the grid row that shows that user; cmdNextUser_Click
    ''' uses GridRow to move the selection.
    ''' </summary>
    Private Structure Users_Info
        Dim Index As Short ' index in UserHierarchy
        Dim GridRow As Integer 'actual screen row
    End Structure


    ''' <summary>
    ''' Enter, modifier and navigation keys fall into the empty first Case and leave the combo
    ''' alone. Any other key puts the selected item back, which undoes the typed text, and selects
    ''' the first item when nothing was selected.
    ''' </summary>
    Private Sub comboAttribute_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles comboAttribute.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim sTemp As String

        Select Case KeyCode
            Case System.Windows.Forms.Keys.Return, System.Windows.Forms.Keys.ShiftKey, System.Windows.Forms.Keys.ControlKey, System.Windows.Forms.Keys.Menu, System.Windows.Forms.Keys.Capital, System.Windows.Forms.Keys.Prior, System.Windows.Forms.Keys.Next, System.Windows.Forms.Keys.End, System.Windows.Forms.Keys.Home, System.Windows.Forms.Keys.Left, System.Windows.Forms.Keys.Up, System.Windows.Forms.Keys.Right, System.Windows.Forms.Keys.Down
            Case Else
                ' if you allow editing in a combobox, all the sudden typing a character has two effects, changes the SelectedItem value AND moves the CURSOR (yes it does)
                sTemp = comboAttribute.SelectedItem
                comboAttribute.SelectedItem = sTemp 'reset the cursor
                If comboAttribute.SelectedIndex = NONE_SELECTED Then comboAttribute.SelectedIndex = 0
                comboAttribute.Refresh()
        End Select

    End Sub

    Private Sub chkEnableScheduledCompaction_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

    End Sub

    ''' <summary>
    ''' The button's Tag holds the position in FindUsersByName of the last user shown, and
    ''' cmdFindUser.Tag holds the search text used in the message. Each click advances one match,
    ''' selects its grid row (no lower than row 1) and scrolls to it. The button is hidden once the
    ''' last match has been shown.
    ''' </summary>
    Private Sub cmdNextUser_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNextUser.Click
        'work with the tag field
        Dim iTag As Integer = cmdNextUser.Tag
        If iTag > FindUsersByName.GetUpperBound(0) Then
            MsgBox("No more user names or logins match the partial string " & cmdFindUser.Tag)
            cmdNextUser.Visible = False
            Return
        End If

        iTag += 1
        cmdNextUser.Tag = iTag

        Dim thisUser As Users_Info
        thisUser = FindUsersByName(iTag)
        gridUsers.Row = System.Math.Max(thisUser.GridRow, 1)
        MakeRowVisible(System.Math.Max(thisUser.GridRow, 1))

        'determine if another user matches the SQL pattern
        If iTag >= FindUsersByName.GetUpperBound(0) Then
            cmdNextUser.Visible = False
        Else
            cmdNextUser.Visible = True
        End If


    End Sub
#End Region

    ''' <summary>
    ''' Checking the box clears the OPC attribute, object type and tag name. Unchecking it resets
    ''' the BACnet device type to its first entry, and that reset does not check the box again,
    ''' because BACDevType_SelectedIndexChanged acts only on indexes above 0.
    ''' </summary>
    Private Sub isBACnet_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles isBACnet.CheckedChanged
        If isBACnet.Checked Then
            comboAttribute.SelectedIndex = NONE_SELECTED
            comboObjectType.SelectedIndex = NONE_SELECTED
            txtOPCTagName.Text = ""
        Else
            Me.BACDevType.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Choosing any device type past the first checks isBACnet if it is not already checked. That
    ''' in turn clears the OPC fields through isBACnet_CheckedChanged.
    ''' </summary>
    Private Sub BACDevType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BACDevType.SelectedIndexChanged
        If Me.BACDevType.SelectedIndex > 0 Then
            If Not isBACnet.Checked Then
                isBACnet.Checked = True
            End If
        End If
    End Sub

    Public Function isValidIPAddress(ByVal thisAddress As String) As Boolean
        Dim bRet As Boolean = False
        Dim sSubString As String
        Dim i As Integer
        Dim n As Integer
        Dim iStartPos As Integer = 0

        ' Four parts, the last one running to the end, each a number from 0 to 255.
        For i = 0 To 3
            n = If(i < 3, thisAddress.IndexOf(".", iStartPos), thisAddress.Length)
            If n > iStartPos Then
                sSubString = thisAddress.Substring(iStartPos, n - iStartPos)
                Try
                    Dim iOctet As Integer = CInt(sSubString)
                    If iOctet < 0 Or iOctet > 255 Then Return bRet

                Catch ex As Exception
                    Return bRet

                End Try
            Else
                Return bRet
            End If
            ' The next part starts just past the dot that ended this one.
            iStartPos = n + 1

        Next i

        bRet = True

        Return bRet
    End Function


End Class
