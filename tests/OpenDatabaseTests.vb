Imports System.IO

Public Class OpenDatabaseTests
    ''' <summary>
    ''' S2: the seed database opens on the default path and its tenant is listed.
    ''' </summary>
    <Fact>
    Public Sub OpensSeedDatabase()
        Using app As New FormHelper(True, "")
            Assert.Equal("OK", app.OpenResult)
            Assert.Equal("Building Management", app.Form.gridTenants.TextMatrix(1, 0))
        End Using
    End Sub

    ''' <summary>
    ''' S3: a database older than 2.8f asks to upgrade; No loads nothing and answers "Prelim".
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
        End Using
    End Sub
End Class
