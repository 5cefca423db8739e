Imports SydaVel

''' <summary>
''' Drives the schedule and holiday tabs of the main window through a FormHelper, as a user would:
''' it clicks grid cells, presses buttons and raises control events, then checks the grids and lists
''' on screen and the rows read back from the database. Each test opens its own helper in a Using
''' block, and some seed extra rows through the SQL string passed to the constructor. The Cells
''' helper turns the whole schedule grid into one string, so a week can be compared in a single
''' assertion.
''' </summary>
Public Class ScheduleHolidayTests
    ''' <summary>
    ''' Reads rows 1 to 8 and columns 1 to 24 of gridSchedule, writing "$" for a cell holding
    ''' exactly "$$" and "." for any other text, including an empty cell, with "|" after each row.
    ''' The result is always 8 × 25 = 200 characters, so Substring(0, 50) covers exactly the first
    ''' two rows.
    ''' </summary>
    Private Shared Function Cells(ByVal f As Main_Window) As String
        Dim text As New Text.StringBuilder
        For r As Integer = 1 To 8
            For c As Integer = 1 To 24
                text.Append(If(f.gridSchedule.TextMatrix(r, c) = "$$", "$", "."))
            Next
            text.Append("|")
        Next
        Return text.ToString()
    End Function

    ''' <summary>
    ''' The default schedule's week, a dragged block made non-billable and billable
    ''' again in part, saved, and read back the same.
    ''' </summary>
    <Fact>
    Public Sub ShowMarkSaveSchedule()
        Using app As New FormHelper()
            Dim f As Main_Window = app.Form
            app.ClickTab(3)
            Assert.Equal("Default", f.comboSchedules.Text)
            Assert.Equal(String.Join("|", Enumerable.Repeat(New String("$"c, 24), 8)) & "|", Cells(f))
            ' The range runs from row 2 column 1 back to row 1 column 6, so hours 1 to 6 of both
            ' rows become non-billable; the later single click on row 1 column 3 turns one of them
            ' billable again, which gives "..$..." in row 1 and "......" in row 2.
            app.ClickCell(f.gridSchedule, 2, 1, 1, 6)
            app.Press(f.cmdSetNonBillableHours)
            app.ClickCell(f.gridSchedule, 8, 20, 8, 24)
            app.Press(f.cmdSetNonBillableHours)
            app.ClickCell(f.gridSchedule, 1, 3)
            app.Press(f.cmdSetHoursBillable)
            Dim marked As String = Cells(f)
            Assert.Equal("..$...$$$$$$$$$$$$$$$$$$|......$$$$$$$$$$$$$$$$$$|", marked.Substring(0, 50))
            Assert.EndsWith("$$$$$$$$$$$$$$$$$$$.....|", marked)
            app.Press(f.cmdSaveSchedule)
            ' Hour offsets count as (row − 1) × 24 + (column − 1): row 1 gives 0, 2, 3 and 6, row
            ' 2 gives 24 and 30, and row 8 column 20 gives 187. The boundary at 168 (row 8, column
            ' 1) appears even though hours 30 to 186 are all billable, so row 8 starts a segment
            ' of its own.
            Assert.Equal(New Object() {0L, 2L, 3L, 6L, 24L, 30L, 168L, 187L}.ToList(), app.Query("SELECT fStartHour FROM tbl_Schedule_Segments ORDER BY fStartHour").Select(Function(r) r(0)).ToList())
            ' This change is never saved, so reading the schedule back from the database must
            ' restore the saved pattern exactly.
            app.ClickCell(f.gridSchedule, 5, 1, 5, 24)
            app.Press(f.cmdSetNonBillableHours)
            app.Press(f.cmdReadScheduleFromDB)
            Assert.Equal(marked, Cells(f))
        End Using
    End Sub

    ''' <summary>
    ''' A new schedule is added with one billable segment and shown; renaming refuses a blank
    ''' name, writes a new one and keeps the renamed schedule chosen; a tenant's schedule names
    ''' follow the rename of theirs alone.
    ''' </summary>
    <Fact>
    Public Sub CreateAndRenameSchedule()
        ' Alpha is added with an empty creator alongside the Sample rows, so that a rename can be
        ' shown to touch only the chosen schedule.
        Using app As New FormHelper(True, FormHelper.Sample & "INSERT INTO tbl_Schedule (fPK, fName, rCreator) VALUES ('02000000000000000009', 'Alpha', '');")
            Dim f As Main_Window = app.Form
            app.ClickTab(3)
            f.txtNewScheduleName.Text = "Weekend"
            app.Press(f.cmdAddNewSchedule)
            Assert.Equal("Weekend", f.comboSchedules.Text)
            Assert.Equal(1L, app.Scalar("SELECT COUNT(*) FROM tbl_Schedule_Segments INNER JOIN tbl_Schedule ON rSchedule = tbl_Schedule.fPK WHERE fName = 'Weekend'"))
            app.Press(f.cmdEditScheduleName)
            f.txtEditScheduleName.Text = " "
            app.Press(f.cmdSaveScheduleName)
            Assert.Equal("Enter a non-blank name for the schedule", app.LastShown())
            f.txtEditScheduleName.Text = "Late"
            app.Press(f.cmdSaveScheduleName)
            Assert.Equal("Late", f.comboSchedules.Text)
            ' The renamed schedule must stay selected at its own position in the combo, not jump
            ' back to the first entry.
            Assert.Equal(2, f.comboSchedules.SelectedIndex)
            Assert.Equal(New Object() {"Alpha", "Default", "Late"}.ToList(), app.Query("SELECT fName FROM tbl_Schedule ORDER BY fName").Select(Function(r) r(0)).ToList())
            ' Index 0 holds the schedule keyed 02E2CD757C654AF4AD1E (the former Default), as the
            ' final assertion shows: that key reads "Basic" while Alpha's key still reads "Alpha".
            f.comboSchedules.SelectedIndex = 0
            app.Press(f.cmdEditScheduleName)
            f.txtEditScheduleName.Text = "Basic"
            app.Press(f.cmdSaveScheduleName)
            Assert.Equal({"Alpha", "Basic"}, {f.getScheduleName("02000000000000000009"), f.getScheduleName("02E2CD757C654AF4AD1E")})
        End Using
    End Sub

    ''' <summary>
    ''' Holidays in date order across years; a calendar click and a name add one in its
    ''' place; delete takes the selected one out.
    ''' </summary>
    <Fact>
    Public Sub ListAddDeleteHolidays()
        ' The rows are inserted out of date order, with 2027 before 2026, so the list can only
        ' pass by sorting on the date across years.
        Using app As New FormHelper(True, "INSERT INTO tbl_Holidays (fPK, fHoliday, fDescription) VALUES ('16000000000000000001', '2027-01-01 00:00:00', 'New Year'), ('16000000000000000002', '2026-12-25 00:00:00', 'Christmas');")
            Dim f As Main_Window = app.Form
            app.ClickTab(5)
            ' The expected text uses the current culture's short date pattern, so the assertions
            ' hold whatever culture the tests run under.
            Dim day As Func(Of Integer, Integer, Integer, String) = Function(y, m, d) New Date(y, m, d).ToString("d")
            Assert.Equal({day(2026, 12, 25) & " - Christmas", day(2027, 1, 1) & " - New Year"}, f.listHolidays.Items.Cast(Of Object).Select(Function(i) i.ToString()).ToArray())
            ' A one-day range stands in for a click on 31 December; the label and the date of the
            ' next added holiday both come from this selection.
            app.Raise(f.mvCalendar, "OnDateSelected", New DateRangeEventArgs(New Date(2026, 12, 31), New Date(2026, 12, 31)))
            Assert.Equal("Currently selected date = " & day(2026, 12, 31), f.lblCalendar.Text)
            f.txtHolidayDescription.Text = "Eve"
            app.Press(f.cmdAddHoliday)
            ' The new date falls between Christmas and New Year, so it lands at index 1 rather
            ' than at the end.
            Assert.Equal(day(2026, 12, 31) & " - Eve", f.listHolidays.Items(1).ToString())
            ' Index 0 is Christmas, so after the delete only Eve and New Year remain, both in the
            ' list and in tbl_Holidays.
            f.listHolidays.SelectedIndex = 0
            app.Press(f.cmdDeleteHoliday)
            Assert.Equal(2, f.listHolidays.Items.Count)
            Assert.Equal(New Object() {"Eve", "New Year"}.ToList(), app.Query("SELECT fDescription FROM tbl_Holidays ORDER BY fHoliday").Select(Function(r) r(0)).ToList())
        End Using
    End Sub
End Class
