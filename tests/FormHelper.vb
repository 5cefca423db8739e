Imports System.IO
Imports System.Reflection
Imports Mono.Data.Sqlite
Imports SydaVel

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Makes Main_Window behind the licence check: its Load handler (the check) is taken off, and what
''' Load does after the check is done here, on a fresh copy of the seed database in a working folder
''' of its own. Message boxes are answered with Answer and their texts kept in Shown.
''' </summary>
Friend Class FormHelper
    Implements IDisposable

    Public ReadOnly Form As Main_Window
    Public ReadOnly Folder As String
    Public ReadOnly Shown As New List(Of String)
    Public Answer As DialogResult = DialogResult.Yes
    Public OpenResult As String
    ''' <summary>
    ''' The file Query reads: the default database unless a test opens another.
    ''' </summary>
    Public DatabaseFile As String
    Private ReadOnly Answerer As New Timer With {.Interval = 20}
    Private Shared ReadOnly Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    ''' <summary>
    ''' Rows a test may start from: tenant Acme with user Jane Doe (password in plain text) and
    ''' zone 101, and zone 102 (BACnet) that nobody may use.
    ''' </summary>
    Public Const Sample As String = "
INSERT INTO tbl_Zone (fPK, fZoneNumber, fName, fOPCTagName, fDeviceAddress, fInstanceNumber, rRate, fObjectCode, fAttribute, fEtherlink_Address, fBACnet, fBACnetDeviceCode)
  VALUES ('20000000000000000001', 101, 'Lobby', 'ASI', 12, 3, '11E77790B16E431ABF1A', 'TIM', 'TimeRemaining', '', 0, 0),
         ('20000000000000000002', 102, 'Hall', '', 13, 4, '11E77790B16E431ABF1A', '', '', '', -1, 2);
INSERT INTO tbl_Address (fPK, fStreet, fStreet2, fStreet3, fCity, rState_Province, fZip_PostalCode, fZipMinor, fCountryOther, fDescription)
  VALUES ('06000000000000000003', '1 Elm St', 'Suite 2', '', 'Fresno', '053A4765EDDB4B9480CB', '93650', '', '', 'Mailing Address');
INSERT INTO tbl_Tenant (fPK, fName, rMailingAddress, rBillingAddress, rBillingContact, rSite, rSchedule)
  VALUES ('15000000000000000001', 'Acme', '06000000000000000003', '06000000000000000003', '14000000000000000001', '', '02E2CD757C654AF4AD1E');
INSERT INTO rel_Tenants_to_Zones (rTenant, rZone, fZoneMultiplier) VALUES ('15000000000000000001', '20000000000000000001', 1);
INSERT INTO tbl_User (fPK, fFirstName, fLastName, fFullName, fPassword, rTenant, fLogin, fPhoneNumber, fAccountAdministrator, fSuperUser)
  VALUES ('14000000000000000001', 'Jane', 'Doe', 'Jane Doe', 'pass1234', '15000000000000000001', 'jdoe', '5550100199', 0, 0);
INSERT INTO rel_Users_to_Zones (rUser, rZone) VALUES ('14000000000000000001', '20000000000000000001');"

    Public Sub New(Optional ByVal openDb As Boolean = True, Optional ByVal extraSql As String = Sample)
        Folder = Path.Combine(Path.GetTempPath(), "sydavel-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(Folder, "C:/IxvoLor/DB"))
        Directory.CreateDirectory(Path.Combine(Folder, "C:/IxvoLor/UserCards"))
        Directory.CreateDirectory(Path.Combine(Folder, "c:/IxvoLor/UserCards/UserCards"))
        Directory.CreateDirectory(Path.Combine(Folder, "C:/IxvoLor/UserCards/UserCards"))
        DatabaseFile = Path.Combine(Folder, "C:/IxvoLor/DB/IxvoLor.mdb")
        MakeDatabase(DatabaseFile, extraSql)
        Environment.CurrentDirectory = Folder
        AddHandler Answerer.Tick, AddressOf AnswerMessageBox
        Answerer.Start()
        Form = New Main_Window()
        Main_Window.DefInstance = Form
        Dim load As [Delegate] = [Delegate].CreateDelegate(GetType(EventHandler), Form, "Main_Window_Load", False)
        GetType(Form).GetEvent("Load").RemoveEventHandler(Form, load)
        Form.Show()
        SetField("fso", CreateObject("Scripting.FileSystemObject"))
        If openDb Then OpenResult = CallPrivate("openDatabase")
    End Sub

    ''' <summary>
    ''' The seed database from IxvoLor.sql (or another SQL file beside the tests), with extra SQL run after it.
    ''' </summary>
    Public Shared Sub MakeDatabase(ByVal file As String, ByVal extraSql As String, Optional ByVal sqlFile As String = "IxvoLor.sql")
        Dim schema As String = IO.File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, sqlFile))
        Using conn As New SqliteConnection("Data Source=" & file)
            conn.Open()
            Using cmd As New SqliteCommand(schema & extraSql, conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Public Function Query(ByVal sql As String) As List(Of Object())
        Dim rows As New List(Of Object())
        Using conn As New SqliteConnection("Data Source=" & DatabaseFile)
            conn.Open()
            Using cmd As New SqliteCommand(sql, conn), reader As SqliteDataReader = cmd.ExecuteReader()
                While reader.Read()
                    Dim row(reader.FieldCount - 1) As Object
                    For i As Integer = 0 To reader.FieldCount - 1
                        row(i) = If(reader.GetDataTypeName(i).StartsWith("DATE"), reader.GetString(i), reader.GetValue(i))
                    Next
                    rows.Add(row)
                End While
            End Using
        End Using
        Return rows
    End Function

    Public Function Scalar(ByVal sql As String) As Object
        Dim rows As List(Of Object()) = Query(sql)
        Return If(rows.Count = 0, Nothing, rows(0)(0))
    End Function

    Public Function GetField(ByVal name As String) As Object
        Return GetType(Main_Window).GetField(name, Flags).GetValue(Form)
    End Function

    Public Sub SetField(ByVal name As String, ByVal value As Object)
        GetType(Main_Window).GetField(name, Flags).SetValue(Form, value)
    End Sub

    Public Function CallPrivate(ByVal name As String, ParamArray args() As Object) As Object
        Return GetType(Main_Window).GetMethod(name, Flags).Invoke(Form, args)
    End Function

    ''' <summary>
    ''' Presses a button as a click does.
    ''' </summary>
    Public Sub Press(ByVal button As Button)
        GetType(Button).GetMethod("OnClick", Flags).Invoke(button, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Clicks a tab of tabsMain, as the user does.
    ''' </summary>
    Public Sub ClickTab(ByVal index As Integer)
        Form.tabsMain.SelectedIndex = index
        Raise(Form.tabsMain, "OnClick", EventArgs.Empty)
    End Sub

    Public Sub Raise(ByVal target As Control, ByVal onEvent As String, ByVal args As EventArgs)
        target.GetType().GetMethod(onEvent, Flags).Invoke(target, {args})
    End Sub

    ''' <summary>
    ''' Clicks a grid's cell, or drags from it to rowSel, colSel, through the grid's mouse events.
    ''' </summary>
    Public Sub ClickCell(ByVal grid As AxMSFlexGridLib.AxMSFlexGrid, ByVal row As Integer, ByVal col As Integer, Optional ByVal rowSel As Integer = -1, Optional ByVal colSel As Integer = -1)
        Raise(grid, "OnMouseDown", CellPoint(grid, row, col))
        If rowSel >= 0 Then Raise(grid, "OnMouseMove", CellPoint(grid, rowSel, colSel))
        Raise(grid, "OnMouseUp", CellPoint(grid, If(rowSel >= 0, rowSel, row), If(rowSel >= 0, colSel, col)))
    End Sub

    ''' <summary>
    ''' The mouse at the middle of a cell, as the grid lays its rows and columns out.
    ''' </summary>
    Private Function CellPoint(ByVal grid As AxMSFlexGridLib.AxMSFlexGrid, ByVal row As Integer, ByVal col As Integer) As MouseEventArgs
        Dim height As Integer = CInt(grid.GetType().GetField("RowHeight", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing))
        Dim width As Func(Of Integer, Integer) = Function(c) CInt(grid.GetType().GetMethod("ColumnWidth", Flags).Invoke(grid, {c}))
        Dim x As Integer = Enumerable.Range(0, col).Sum(width) + width(col) \ 2
        Dim line As Integer = If(row < grid.FixedRows, row, grid.FixedRows + row - grid.TopRow)
        Return New MouseEventArgs(MouseButtons.Left, 1, x, line * height + height \ 2, 0)
    End Function

    ''' <summary>
    ''' The row whose first cell holds the text, or -1.
    ''' </summary>
    Public Shared Function Row(ByVal grid As AxMSFlexGridLib.AxMSFlexGrid, ByVal first As String) As Integer
        For r As Integer = 1 To grid.Rows - 1
            If grid.TextMatrix(r, 0) = first Then Return r
        Next
        Return -1
    End Function

    Public Function LastShown() As String
        Return If(Shown.Count = 0, "", Shown(Shown.Count - 1))
    End Function

    Private Sub AnswerMessageBox(ByVal sender As Object, ByVal e As EventArgs)
        For Each open As Form In Application.OpenForms.Cast(Of Form).ToList()
            If open.GetType().Name <> "MessageBoxForm" OrElse Not open.Visible Then Continue For
            Dim text As String = CStr(open.GetType().GetField("msgbox_text", Flags).GetValue(open))
            Shown.Add(text)
            Dim buttons() As Button = CType(open.GetType().GetField("buttons", Flags).GetValue(open), Button())
            Dim answer As Button = buttons.FirstOrDefault(Function(b) b IsNot Nothing AndAlso b.Text.Replace("&", "") = Me.Answer.ToString())
            If answer Is Nothing Then open.DialogResult = DialogResult.OK Else answer.PerformClick()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Answerer.Stop()
        Form.Dispose()
        Main_Window.DefInstance = Nothing
    End Sub
End Class
