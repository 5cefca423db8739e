Imports System.IO
Imports SydaVel

Public Class AdvancedTests
    ''' <summary>
    ''' The Advanced tab shows the configuration; saving needs a state, writes it with the
    ''' intro letter, and empties an install folder that doesn't exist.
    ''' </summary>
    <Fact>
    Public Sub ShowAndSaveConfiguration()
        Using app As New FormHelper()
            Dim f As Main_Window = app.Form
            File.WriteAllText("IntroLetter.txt", "Hello")
            app.ClickTab(6)
            Assert.Equal("Building Management", f.txtPropMgrName.Text)
            Assert.Equal("Service Provider", f.txtServiceProviderName.Text)
            Assert.Equal("2.8f", f.txtDBVersion.Text.Trim())
            Assert.Equal("CA", f.cboManagementState.Text)
            Assert.Equal("http://localhost/", f.txtURL.Text)
            Assert.Equal("Hello", f.txtUserIntroLetter.Text)
            f.cboManagementState.SelectedIndex = -1
            app.Press(f.btnUpdateConfiguration)
            Assert.Equal("Please select a State/Province", app.LastShown())
            f.cboManagementState.SelectedIndex = f.cboManagementState.FindStringExact("NV")
            f.txtPropMgrName.Text = "New Management"
            f.txtUserIntroLetter.Text = "Welcome"
            f.txtInstallFolder.Text = Path.Combine(app.Folder, "none")
            app.Press(f.btnUpdateConfiguration)
            Assert.Equal("The install folder (" & Path.Combine(app.Folder, "none") & ") could not be found. Create the folder before saving this configuration value.The default value (C:\IxvoLor\WebServer\IxvoLor\) will be saved at this time.", app.LastShown())
            Assert.Equal("Welcome", File.ReadAllText("IntroLetter.txt"))
            app.ClickTab(0)
            app.ClickTab(6)
            Assert.Equal("New Management", f.txtPropMgrName.Text)
            Assert.Equal("NV", f.cboManagementState.Text)
            Assert.Equal("", f.txtInstallFolder.Text)
        End Using
    End Sub

    ''' <summary>
    ''' A configuration with no management address still shows; saving twice keeps one
    ''' management address and the phone settings that have no box on the tab.
    ''' </summary>
    <Fact>
    Public Sub ConfigurationWithoutAddress()
        Using app As New FormHelper()
            Dim f As Main_Window = app.Form
            app.Query("UPDATE tbl_Configuration SET rManagementCompanyAddress = NULL, fAccessPhoneNumber = '5550100', fMaxCallLengthIntervals = 4, fMaxRetryLimit = 3, fInputTimeoutIntervals = 5")
            Dim addresses As Long = CLng(app.Scalar("SELECT COUNT(*) FROM tbl_Address"))
            app.ClickTab(6)
            Assert.Equal("Building Management", f.txtPropMgrName.Text)
            f.cboManagementState.SelectedIndex = f.cboManagementState.FindStringExact("NV")
            app.Press(f.btnUpdateConfiguration)
            app.Press(f.btnUpdateConfiguration)
            Assert.Equal(addresses + 1, app.Scalar("SELECT COUNT(*) FROM tbl_Address"))
            Assert.Equal({"5550100", 4L, 3L, 5L, 1L}, app.Query("SELECT fAccessPhoneNumber, fMaxCallLengthIntervals, fMaxRetryLimit, fInputTimeoutIntervals, (SELECT COUNT(*) FROM tbl_Address WHERE fPK = rManagementCompanyAddress) FROM tbl_Configuration")(0))
        End Using
    End Sub

    ''' <summary>
    ''' The folder picked in the folder dialog fills the install folder box.
    ''' </summary>
    <Fact>
    Public Sub PickInstallFolder()
        Using app As New FormHelper(), picker As New Timer With {.Interval = 50}
            Dim f As Main_Window = app.Form
            app.ClickTab(6)
            AddHandler picker.Tick, Sub()
                                        Dim open As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(o) o.Visible AndAlso o.Text = "Browse For Folder")
                                        If open Is Nothing Then Return
                                        picker.Stop()
                                        f.browserInstallFolder.SelectedPath = app.Folder
                                        open.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                                    End Sub
            picker.Start()
            app.Press(f.btnInstallFolder)
            Assert.Equal(app.Folder, f.txtInstallFolder.Text)
        End Using
    End Sub

    ''' <summary>
    ''' The tenant/user data file lists each tenant in capitals with its users, passwords hidden.
    ''' </summary>
    <Fact>
    Public Sub WriteTenantUserData()
        Using app As New FormHelper()
            app.ClickTab(6)
            app.Press(app.Form.btnWriteTenantUserData)
            Dim text As String = File.ReadAllText("TenantUserData_" & Date.Today.ToString("MMddyy") & ".txt")
            Assert.Contains("ACME", text)
            Assert.Contains("Doe, Jane, ********, 101", text)
            Assert.DoesNotContain("pass1234", text)
        End Using
    End Sub

    ''' <summary>
    ''' A tab click checks the licence's evaluation date; one not yet reached lets the tab load.
    ''' </summary>
    <Fact>
    Public Sub TabClickChecksEvaluationAndLoads()
        Using app As New FormHelper()
            CType(app.GetField("Licenser"), GetLicenseKey.IxvoLor_Licensing).EvaluationDate = Date.Today.AddDays(30).ToString("M/d/yyyy")
            app.Query("INSERT INTO tbl_BillingRate (fPK, fName, fRate, rUnits, rControlType) VALUES ('11000000000000000009', 'Late', 2, '18A8A3F0B6554E83B1C3', '17B2EFAF6F854211BDD5')")
            app.ClickTab(4)
            Assert.Equal(3, app.Form.gridRates.Rows)
        End Using
    End Sub

    ''' <summary>
    ''' The selected user's card, with the tenant and its weekly schedule (a block that runs
    ''' past midnight ends at midnight and goes on the next day), is written (the print that follows
    ''' fails without a printer); with no user selected, the prompt.
    ''' </summary>
    <Fact>
    Public Sub PrintUserCard()
        Using app As New FormHelper()
            Dim f As Main_Window = app.Form
            app.ClickTab(1)
            f.gridUsers.Row = 0
            app.Press(f.cmdPrintUserCard)
            Assert.Equal("Please select a user by clicking in the grid, or search by password or zone", app.LastShown())
            app.Query("INSERT INTO tbl_Schedule_Segments (fPK, rSchedule, fStartHour, rScheduleState) VALUES ('12000000000000000002', '02E2CD757C654AF4AD1E', 18, '220F3B7965544F388BCD'), ('12000000000000000003', '02E2CD757C654AF4AD1E', 24, '2290897FF2B94B8795EB'), ('12000000000000000004', '02E2CD757C654AF4AD1E', 42, '220F3B7965544F388BCD'), ('12000000000000000005', '02E2CD757C654AF4AD1E', 50, '2290897FF2B94B8795EB')")
            app.ClickCell(f.gridUsers, 1, 0)
            app.Press(f.cmdPrintUserCard)
            Dim card As String = File.ReadAllText(Path.Combine(app.Folder, "C:/IxvoLor/UserCards/JaneDoe_HowTo.txt"))
            Assert.Contains("Jane Doe (Acme)", card)
            Assert.Contains(" 6pm to 12 Midnight (on) Monday, Tuesday" & vbCrLf & "12 Mdnt to  2am (on) Wednesday", card)
            Assert.Contains("jdoe", card)
            Assert.Contains("101", card)
        End Using
    End Sub

    ''' <summary>
    ''' A card for each user with zones, in the UserCards folder.
    ''' </summary>
    <Fact>
    Public Sub WriteAllUserCards()
        Using app As New FormHelper()
            app.ClickTab(1)
            app.Press(app.Form.btnPrintAll)
            Dim cards() As String = Directory.GetFiles(app.Folder, "*.txt", SearchOption.AllDirectories).Where(Function(c) c.Contains("UserCards/UserCards/")).ToArray()
            Assert.Equal({"Acme_Jane Doe.txt"}, cards.Select(Function(c) Path.GetFileName(c)).ToArray())
            Assert.Contains("101", File.ReadAllText(cards(0)))
        End Using
    End Sub
End Class
