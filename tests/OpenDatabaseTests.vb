Imports System.IO

Public Class OpenDatabaseTests
    ''' <summary>
    ''' The seed database opens on the default path and its tenant is listed.
    ''' </summary>
    <Fact>
    Public Sub OpensSeedDatabase()
        Using app As New FormHelper(True, "")
            Assert.Equal("OK", app.OpenResult)
            Assert.Equal("Building Management", app.Form.gridTenants.TextMatrix(1, 0))
        End Using
    End Sub

    ''' <summary>
    ''' A database older than 2.8f asks to upgrade; No loads nothing and answers "Prelim". A newer
    ''' one (2.10a) is not upgraded: the program says which version it found.
    ''' </summary>
    <Fact>
    Public Sub OlderDatabaseAsksToUpgrade()
        Using app As New FormHelper(False)
            Dim file As String = Path.Combine(app.Folder, "old.mdb")
            FormHelper.MakeDatabase(file, "UPDATE tbl_Configuration SET fDatabaseVersion = '2.8a';")
            app.Form.openFileDatabase.FileName = file
            app.Answer = DialogResult.No
            Assert.Equal("Prelim", app.CallPrivate("openDatabase"))
            Assert.Contains(app.Shown, Function(s) s.Contains("Upgrade to current version"))
            Assert.Equal("", app.Form.gridTenants.TextMatrix(1, 0))
            FormHelper.MakeDatabase(file & "2", "UPDATE tbl_Configuration SET fDatabaseVersion = '2.10a';")
            app.Form.openFileDatabase.FileName = file & "2"
            app.Shown.Clear()
            Assert.Equal("Problem", app.CallPrivate("openDatabase"))
            Assert.Equal({"This database is at version 2.10a - was expecting version = 2.8f"}, app.Shown)
        End Using
    End Sub

    ''' <summary>
    ''' When a step fails (here 2.5i, whose report table is already in the database), the
    ''' version of the last finished step is kept, the user is told, and the data still loads.
    ''' </summary>
    <Fact>
    Public Sub UpgradeStopsAtFailedStep()
        Using app As New FormHelper(False, "UPDATE tbl_Configuration SET fDatabaseVersion = '2.5i'; CREATE TABLE tbl_Reports (fPK varchar(20));")
            FormHelper.MakeDatabase(Path.Combine(app.Folder, "C:/IxvoLor/DB/Reports_Data.mdb"), "", "Reports_Data.sql")
            Assert.Equal("Problem", app.CallPrivate("openDatabase"))
            Assert.StartsWith("Upgrade was only partly successful. Database is currently at version : 2.5i", app.LastShown())
            Assert.Equal("2.5i", app.Scalar("SELECT fDatabaseVersion FROM tbl_Configuration"))
            Assert.Equal("Building Management", app.Form.gridTenants.TextMatrix(1, 0))
        End Using
    End Sub

    ''' <summary>
    ''' A 2.7k database, upgraded on Yes, reaches 2.8f with the columns and tables the steps add,
    ''' and the overrides since 2016 are copied with their start, end and zone name; it then loads.
    ''' </summary>
    <Fact>
    Public Sub UpgradesFrom27k()
        Dim columns As String = "(fPK varchar(20), rZone varchar(20), fStartDate DATETIME, fStartTime DATETIME, fEndDate DATETIME, fEndTime DATETIME, eventstart DATETIME, eventend DATETIME, name varchar(100), zone INTEGER)"
        Using app As New FormHelper(True, "
ALTER TABLE tbl_Configuration DROP COLUMN fLocalURL;
UPDATE tbl_Configuration SET fDatabaseVersion = '2.7k';
CREATE TABLE tbl_Reports (fPK varchar(20), fEnabled BIT);
INSERT INTO tbl_Reports VALUES ('30000000000000000016', -1);
CREATE TABLE tbl_Executed_Overrides " & columns & ";
CREATE TABLE tbl_Executed_Overrides_OLD " & columns & ";
INSERT INTO tbl_Zone (fPK, fZoneNumber, fName, fOPCTagName, fDeviceAddress, fInstanceNumber, rRate, fObjectCode, fAttribute, fEtherlink_Address)
  VALUES ('20000000000000000012', 12, 'Lobby', 'ASI', 12, 3, '', 'TIM', 'TimeRemaining', '');
INSERT INTO tbl_Executed_Overrides_OLD (fPK, rZone, fStartDate, fStartTime, fEndDate, fEndTime) VALUES
  ('40000000000000000001', '20000000000000000012', '2016-03-01 00:00:00', '1899-12-30 18:00:00', '2016-03-02 00:00:00', '1899-12-30 01:30:00'),
  ('40000000000000000002', '20000000000000000012', '2015-06-01 00:00:00', '1899-12-30 18:00:00', '2015-06-01 00:00:00', '1899-12-30 19:00:00');")
            Assert.Equal("OK", app.OpenResult)
            Assert.Equal("2.8f", app.Scalar("SELECT fDatabaseVersion FROM tbl_Configuration"))
            Assert.Equal({0L, 0L, 0L}, app.Query("SELECT (SELECT COUNT(*) FROM tbl_PasswordReset) + (SELECT COUNT(*) FROM tbl_Notifications), COUNT(fLocalURL), SUM(fEmailNotifications) FROM tbl_Configuration, tbl_User")(0))
            Assert.Equal({"40000000000000000001", "2016-03-01 18:00:00", "2016-03-02 01:30:00", "12 - Lobby", 12L}, app.Query("SELECT fPK, eventstart, eventend, name, zone FROM tbl_Executed_Overrides")(0))
            Assert.Equal(1, app.Query("SELECT * FROM tbl_Executed_Overrides").Count)
            Assert.Equal("Building Management", app.Form.gridTenants.TextMatrix(1, 0))
        End Using
    End Sub

    ''' <summary>
    ''' A database from before the version stamp (1.0.5), picked outside the default folder and
    ''' upgraded on Yes, goes through every step to 2.8f with no message after the question, the
    ''' report tables coming from Reports_Data.mdb into that file; a confirmation without a date and
    ''' a user without a password stay Null.
    ''' </summary>
    <Fact>
    Public Sub UpgradesFrom105()
        Using app As New FormHelper(False, File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "IxvoLor-1.0.5.sql")))
            FormHelper.MakeDatabase(Path.Combine(app.Folder, "C:/IxvoLor/DB/Reports_Data.mdb"), "", "Reports_Data.sql")
            Dim picked As String = Path.Combine(app.Folder, "picked.mdb")
            File.Move(app.DatabaseFile, picked)
            app.DatabaseFile = picked
            app.Form.openFileDatabase.FileName = picked
            Assert.Equal("OK", app.CallPrivate("openDatabase"))
            Assert.Equal({"The database structure is not current.  Upgrade to current version (2.8f) now?"}, app.Shown)
            Assert.Equal({"2.8f", "Harbor Point Properties"}, app.Query("SELECT fDatabaseVersion, fManagementCompany FROM tbl_Configuration")(0))
            Assert.Equal(4L, app.Scalar("SELECT fInstanceNumber FROM tbl_Zone WHERE fZoneNumber = 2"))
            Dim user() As Object = Assert.Single(app.Query("SELECT fLogin, fPassword FROM tbl_User WHERE fFirstName = 'Ann'"))
            Assert.Equal("ALee", user(0))
            Assert.Equal(1L, app.Scalar("SELECT COUNT(*) FROM tbl_User WHERE fLogin = 'alee'"))
            Assert.Equal("harbor42", New GetLicenseKey.IxvoLor_Licensing().decryptPassword(CStr(user(1))))
            Assert.Equal(DBNull.Value, app.Scalar("SELECT fPassword FROM tbl_User WHERE fFirstName = 'Bo'"))
            Assert.Equal({"40000000000000000001", "2016-03-01 18:00:00", "2 - Gym"}, Assert.Single(app.Query("SELECT fPK, eventstart, name FROM tbl_Executed_Overrides WHERE rActivity IS NULL")))
            Assert.Equal({"2016-03-01 00:00:00", "-"}, app.Query("SELECT COALESCE(fCallConfirmedDate, '-') FROM tbl_Executed_Overrides WHERE rActivity IS NOT NULL ORDER BY rActivity").Select(Function(r) r(0)).ToArray())
            app.ClickTab(2)
            Assert.Equal({"1", "2"}, {app.Form.gridZones.TextMatrix(1, 0), app.Form.gridZones.TextMatrix(2, 0)})
        End Using
    End Sub
End Class
