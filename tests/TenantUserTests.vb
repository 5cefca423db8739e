Imports SydaVel

''' <summary>
''' Exercises the tenant tab and the user tab of the main window through a FormHelper: each test
''' fills the form's input controls, presses its buttons, and checks the grid text, the last message
''' shown and the rows queried from the database. The data opened by a FormHelper made with no
''' arguments holds tenant Acme (key 15000000000000000001) with zone 101 and user Jane Doe (key
''' 14000000000000000001, login jdoe), and the tests depend on it; FindUsers adds a second user. The
''' validation tests leave one field wrong at a time, so each press reaches the next check in turn,
''' and only the press with every field valid writes anything. Stored passwords are checked by
''' decrypting them with IxvoLor_Licensing.decryptPassword.
''' </summary>
Public Class TenantUserTests
    ''' <summary>
    ''' The tenant list, and a click on a tenant showing it.
    ''' </summary>
    <Fact>
    Public Sub ListAndShowTenant()
        Using app As New FormHelper()
            Dim f As Main_Window = app.Form
            ' The delete tests expect Row to give -1 once a name is no longer in the grid; here it
            ' locates Acme's row, whatever position that row has.
            Dim r As Integer = FormHelper.Row(f.gridTenants, "Acme")
            ' Column 1 joins the two street lines with ", ", and column 2 joins city, state and
            ' zip as "Fresno, CA  93650", with two spaces before the zip. Column 4 lists the zone
            ' numbers and column 6 the contact.
            Assert.Equal({"Acme", "1 Elm St, Suite 2", "Fresno, CA  93650", "USA", "101", "Default", "Jane Doe"}, Enumerable.Range(0, 7).Select(Function(c) f.gridTenants.TextMatrix(r, c)).ToArray())
            app.ClickCell(f.gridTenants, r, 0)
            Assert.Equal("Acme", f.txtTenantName.Text)
            ' Clicking the row splits the stored address back into its own inputs, so the second
            ' street line arrives in txtStreet2 on its own.
            Assert.Equal("Suite 2", f.txtStreet2.Text)
            Assert.Equal("Fresno", f.txtCity.Text)
            Assert.Equal("CA", f.comboState.Text)
            Assert.Equal("93650", f.txtZipCode.Text)
            Assert.Equal("Default", f.comboTenantSchedule.Text)
            Assert.Equal("Jane Doe", f.comboTenantContact.Text)
            Assert.Equal({"101"}, f.lvZones.CheckedItems.Cast(Of ListViewItem).Select(Function(i) i.Text.Trim()).ToArray())
        End Using
    End Sub

    ''' <summary>
    ''' A tenant needs a state and a schedule; with both it is added with its zones and listed.
    ''' </summary>
    <Fact>
    Public Sub CreateTenant()
        Using app As New FormHelper()
            Dim f As Main_Window = app.Form
            ' The inputs are cleared first so that no value from the tenant selected at load can
            ' reach the new tenant.
            app.Press(f.cmdClearTenantInputs)
            f.txtTenantName.Text = "Zenith"
            f.txtStreet1.Text = "9 Oak Rd"
            f.txtCity.Text = "Reno"
            f.txtZipCode.Text = "89501"
            f.comboTenantSchedule.SelectedIndex = 0
            ' The schedule is set while the state is blank, so this press can only fail on the
            ' state check; the next press swaps the two.
            f.comboState.SelectedIndex = -1
            app.Press(f.cmdAddTenant)
            Assert.Equal("Please select a State/Province", app.LastShown())
            f.comboState.SelectedIndex = f.comboState.FindStringExact("NV")
            f.comboTenantSchedule.SelectedIndex = -1
            app.Press(f.cmdAddTenant)
            Assert.Equal("Please select a Schedule", app.LastShown())
            ' Neither refused press may have written a row.
            Assert.Equal(0L, app.Scalar("SELECT COUNT(*) FROM tbl_Tenant WHERE fName = 'Zenith'"))
            f.comboTenantSchedule.SelectedIndex = 0
            ' Item 1 is zone 102, which column 4 then shows for the new tenant.
            f.lvZones.Items(1).Checked = True
            app.Press(f.cmdAddTenant)
            Dim r As Integer = FormHelper.Row(f.gridTenants, "Zenith")
            Assert.Equal("Reno, NV  89501", f.gridTenants.TextMatrix(r, 2).Trim())
            Assert.Equal("102", f.gridTenants.TextMatrix(r, 4))
        End Using
    End Sub

    ''' <summary>
    ''' Update writes the shown fields and zones; delete flags the tenant and drops its row.
    ''' </summary>
    <Fact>
    Public Sub UpdateAndDeleteTenant()
        Using app As New FormHelper()
            Dim f As Main_Window = app.Form
            ' Selecting Acme fills the inputs and fixes which key the update writes to, so the
            ' later queries can use Acme's key even after the rename.
            app.ClickCell(f.gridTenants, FormHelper.Row(f.gridTenants, "Acme"), 0)
            f.txtTenantName.Text = "Acme West"
            f.txtCity.Text = "Oakland"
            f.lvZones.Items(1).Checked = True
            app.Press(f.cmdUpdateTenant)
            Dim r As Integer = FormHelper.Row(f.gridTenants, "Acme West")
            Assert.Equal("Oakland, CA  93650", f.gridTenants.TextMatrix(r, 2).Trim())
            ' Several zones are joined with ", " in column 4.
            Assert.Equal("101, 102", f.gridTenants.TextMatrix(r, 4))
            app.ClickCell(f.gridTenants, r, 0)
            app.Press(f.cmdDeleteTenant)
            Assert.Equal(-1, FormHelper.Row(f.gridTenants, "Acme West"))
            ' The tenant row stays in tbl_Tenant with its deleted flag set; only its zone links
            ' are removed, as the next assertion checks.
            Assert.Equal(True, app.Scalar("SELECT fDeleted <> 0 FROM tbl_Tenant WHERE fPK = '15000000000000000001'") = 1L)
            Assert.Equal(0L, app.Scalar("SELECT COUNT(*) FROM rel_Tenants_to_Zones WHERE rTenant = '15000000000000000001'"))
        End Using
    End Sub

    ''' <summary>
    ''' The dash and ampersand stay; a character a file name can't hold is taken out, with a message.
    ''' </summary>
    <Fact>
    Public Sub TenantNameCharacters()
        Using app As New FormHelper()
            ' Setting Text is enough to run the form's check, with no button press; the first name
            ' holds only allowed characters, so no message appears.
            app.Form.txtTenantName.Text = "Smith & Sons-Ltd"
            Assert.Equal("Smith & Sons-Ltd", app.Form.txtTenantName.Text)
            Assert.Empty(app.Shown)
            ' The slash is removed and the rest is kept, so "Ac/me" becomes "Acme" together with a
            ' message.
            app.Form.txtTenantName.Text = "Ac/me"
            Assert.Equal("Acme", app.Form.txtTenantName.Text)
            Assert.Equal("Invalid character deleted, use only alphanumeric characters, spaces, and dash, underbar or ampersand characters.", app.LastShown())
        End Using
    End Sub

    ''' <summary>
    ''' The user list leaves out the fixed users; a click shows the user.
    ''' </summary>
    <Fact>
    Public Sub ListAndShowUser()
        Using app As New FormHelper()
            Dim f As Main_Window = app.Form
            app.ClickTab(1)
            ' Two rows means the header plus Jane Doe alone, so every other user in the data is
            ' left out of the grid.
            Assert.Equal(2, f.gridUsers.Rows)
            ' The grid masks the password, while the edit box below shows it in full.
            Assert.Equal({"Jane Doe", "Acme", "jdoe", "********", "101", "(555) 010-0199", "No"}, Enumerable.Range(0, 7).Select(Function(c) f.gridUsers.TextMatrix(1, c)).ToArray())
            app.ClickCell(f.gridUsers, 1, 0)
            Assert.Equal("Jane", f.txtFirstName.Text)
            Assert.Equal("Doe", f.txtLastName.Text)
            Assert.Equal("Acme", f.comboUserTenant.Text)
            Assert.Equal("pass1234", f.txtPassword.Text)
            Assert.Equal("jdoe", f.txtLogin.Text)
            Assert.Equal({"101"}, f.listTenantZones.CheckedItems.Cast(Of Object).Select(Function(i) i.ToString().Trim()).ToArray())
            Assert.False(f.chkboxAdministrator.Checked)
        End Using
    End Sub

    ''' <summary>
    ''' Password length, tenant and super-user rules, unique login where the web interface is
    ''' licensed; then the user is added with its zones.
    ''' </summary>
    <Fact>
    Public Sub CreateUser()
        Using app As New FormHelper()
            Dim f As Main_Window = app.Form
            app.ClickTab(1)
            app.Press(f.cmdClearUserInputs)
            f.txtFirstName.Text = "Sam"
            f.txtLastName.Text = "Lee"
            ' Three characters falls short of the four-character minimum, which is checked before
            ' the tenant is.
            f.txtPassword.Text = "123"
            app.Press(f.cmdAddUser)
            Assert.Equal("Password must be at least 4 digits long.", app.LastShown())
            f.txtPassword.Text = "sam12345"
            f.comboUserTenant.SelectedIndex = -1
            app.Press(f.cmdAddUser)
            Assert.Equal("Please associate this user with a tenant", app.LastShown())
            f.comboUserTenant.SelectedIndex = f.comboUserTenant.FindStringExact("Acme")
            ' The Super User rules are checked in order: first the Administrator box, then
            ' membership of the master tenant, which Acme does not have.
            f.chkSuperUser.Checked = True
            app.Press(f.cmdAddUser)
            Assert.Equal("A Super User must also be an Account Administrator", app.LastShown())
            f.chkboxAdministrator.Checked = True
            app.Press(f.cmdAddUser)
            Assert.StartsWith("A Super User must belong to the master tenant", app.LastShown())
            f.chkSuperUser.Checked = False
            ' Login uniqueness is enforced only when this private form field is true, so it is
            ' switched on before an existing login is tried.
            app.SetField("bUsingWebInterface", True)
            f.txtLogin.Text = "jdoe"
            app.Press(f.cmdAddUser)
            Assert.StartsWith("The login (jdoe) has already been allocated", app.LastShown())
            f.txtLogin.Text = "slee"
            ' Item 0 of the tenant's zones is 101, which column 4 then shows; the Administrator
            ' box is still checked from earlier, so column 6 reads "Yes".
            f.listTenantZones.SetItemChecked(0, True)
            app.Press(f.cmdAddUser)
            Dim r As Integer = FormHelper.Row(f.gridUsers, "Sam Lee")
            Assert.Equal("Yes", f.gridUsers.TextMatrix(r, 6))
            Assert.Equal("101", f.gridUsers.TextMatrix(r, 4))
            ' The password is stored encrypted, so it is compared only after decryptPassword is
            ' applied.
            Assert.Equal("sam12345", New GetLicenseKey.IxvoLor_Licensing().decryptPassword(CStr(app.Scalar("SELECT fPassword FROM tbl_User WHERE fLogin = 'slee'"))))
        End Using
    End Sub

    ''' <summary>
    ''' Update writes the names, the login, the encrypted password without its outer spaces and
    ''' the flags; another tenant is refused. With the phone interface the password can't change,
    ''' while the rest can, again and again.
    ''' </summary>
    <Fact>
    Public Sub UpdateUser()
        Using app As New FormHelper()
            Dim f As Main_Window = app.Form
            app.ClickTab(1)
            app.ClickCell(f.gridUsers, 1, 0)
            f.txtFirstName.Text = "Janet"
            ' The surrounding spaces are removed before encryption, so the stored value decrypts
            ' to "newpass9".
            f.txtPassword.Text = " newpass9 "
            f.txtLogin.Text = "janed"
            f.chkboxAdministrator.Checked = True
            app.Press(f.cmdUpdateUser)
            Assert.Equal("Janet Doe", f.gridUsers.TextMatrix(1, 0))
            Assert.Equal("Yes", f.gridUsers.TextMatrix(1, 6))
            Dim stored() As Object = app.Query("SELECT fPassword, fLogin FROM tbl_User WHERE fPK = '14000000000000000001'")(0)
            Assert.Equal("newpass9", New GetLicenseKey.IxvoLor_Licensing().decryptPassword(CStr(stored(0))))
            Assert.Equal("janed", stored(1))
            ' With this flag on, a password change is refused, but other fields still update; each
            ' loop pass clicks the row again to reload the inputs before editing.
            app.SetField("bUsingPhoneInterface", True)
            For Each name As String In {"Jan", "Jo"}
                app.ClickCell(f.gridUsers, 1, 0)
                f.txtFirstName.Text = name
                app.Press(f.cmdUpdateUser)
                Assert.Equal(name & " Doe", f.gridUsers.TextMatrix(1, 0))
            Next
            app.ClickCell(f.gridUsers, 1, 0)
            f.txtPassword.Text = "other123"
            app.Press(f.cmdUpdateUser)
            Assert.StartsWith("Cannot change an existing user's password.", app.LastShown())
            app.ClickCell(f.gridUsers, 1, 0)
            ' The tenant cannot change, so the grid still shows Acme, and the message names both
            ' the old tenant and the new one.
            f.comboUserTenant.SelectedIndex = f.comboUserTenant.FindStringExact("Building Management")
            app.Press(f.cmdUpdateUser)
            Assert.Equal("Acme", f.gridUsers.TextMatrix(1, 1))
            Assert.Equal("Cannot change the tenant a user is associated to.  You can revert this user to tenant ""Acme"" to update user data, or delete this user and add a new one at tenant ""Building Management"".", app.LastShown())
        End Using
    End Sub

    ''' <summary>
    ''' Delete flags the user, drops its zones and its billing contact role, and its row.
    ''' </summary>
    <Fact>
    Public Sub DeleteUser()
        Using app As New FormHelper()
            Dim f As Main_Window = app.Form
            app.ClickTab(1)
            app.ClickCell(f.gridUsers, 1, 0)
            app.Press(f.cmdDeleteUser)
            Assert.Equal(-1, FormHelper.Row(f.gridUsers, "Jane Doe"))
            ' Jane was the only user with zone links in this data, so the table must now be empty.
            Assert.Equal(0L, app.Scalar("SELECT COUNT(*) FROM rel_Users_to_Zones"))
            ' The tenant's billing contact becomes an empty string, not Null, once the user who
            ' held the role is deleted.
            Assert.Equal("", app.Scalar("SELECT rBillingContact FROM tbl_Tenant WHERE fPK = '15000000000000000001'"))
        End Using
    End Sub

    ''' <summary>
    ''' Find by name or login and by zone, with Next, and their messages.
    ''' </summary>
    <Fact>
    Public Sub FindUsers()
        ' Joe Doer matches both "doe" and zone 101, so each search finds two users and Next has a
        ' second one to move to.
        Using app As New FormHelper(True, FormHelper.Sample & "
INSERT INTO tbl_User (fPK, fFirstName, fLastName, fFullName, fPassword, rTenant, fLogin, fPhoneNumber) VALUES ('14000000000000000002', 'Joe', 'Doer', 'Joe Doer', 'pw123456', '15000000000000000001', 'jdoer', '');
INSERT INTO rel_Users_to_Zones (rUser, rZone) VALUES ('14000000000000000002', '20000000000000000001');")
            Dim f As Main_Window = app.Form
            app.ClickTab(1)
            f.txtSearchUser.Text = ""
            app.Press(f.cmdFindUser)
            Assert.Equal("Enter a partial user name or login to search for", app.LastShown())
            f.txtSearchUser.Text = "doe"
            app.Press(f.cmdFindUser)
            Dim first As String = f.txtFirstName.Text
            app.Press(f.cmdNextUser)
            ' The two names are sorted before comparing, because the test does not fix which of
            ' the two users is found first.
            Assert.Equal({"Jane", "Joe"}, {first, f.txtFirstName.Text}.OrderBy(Function(s) s).ToArray())
            f.txtSearchUser.Text = "nobody"
            app.Press(f.cmdFindUser)
            Assert.Equal("No users found", app.LastShown())
            ' The zone number goes into the masked box through CtlText.
            f.mskinpFindByZone.CtlText = "101"
            app.Press(f.cmdFindUserByZone)
            first = f.txtFirstName.Text
            app.Press(f.cmdNextUserByZone)
            Assert.Equal({"Jane", "Joe"}, {first, f.txtFirstName.Text}.OrderBy(Function(s) s).ToArray())
            f.mskinpFindByZone.CtlText = "555"
            app.Press(f.cmdFindUserByZone)
            ' Zone 555 does not exist, while zone 102 exists but no user is linked to it, so the
            ' two searches give different messages.
            Assert.Equal("Could not find zone number 555", app.LastShown())
            f.mskinpFindByZone.CtlText = "102"
            app.Press(f.cmdFindUserByZone)
            Assert.Equal("No users have access to override zone number 102", app.LastShown())
        End Using
    End Sub
End Class
