Imports GetLicenseKey

Public Class LicensingTests
    ''' <summary>
    ''' Main_Window_Load's check refuses on a machine without License.dat.
    ''' </summary>
    <Fact>
    Public Sub StartRefusesWithoutLicence()
        Dim licenser As New IxvoLor_Licensing
        Dim status As String = "", interfaces As String = "", port As String = ""
        Dim phone As Boolean
        Assert.False(licenser.checkLicense(False, IxvoLor_Licensing.IdentifierType.CONFIGURE_INTERFACES, status, interfaces, False, port, phone))
        Assert.Equal("License.dat could not be found", status)
        Assert.False(licenser.isLicenseValid(IxvoLor_Licensing.MODULE_CONFIGURATOR_INDEX, status))
    End Sub

    ''' <summary>
    ''' A past date has expired; a future one and an empty one (a full licence) pass.
    ''' </summary>
    <Fact>
    Public Sub EvaluationPeriod()
        Dim licenser As New IxvoLor_Licensing
        Dim status As String = ""
        Assert.False(licenser.checkEvalPeriod(True, Date.Today.AddDays(-1).ToString("M/d/yyyy"), status))
        Assert.Equal("Evaluation period expired", status)
        Assert.True(licenser.checkEvalPeriod(True, Date.Today.AddDays(30).ToString("M/d/yyyy"), status))
        Assert.Equal("Evaluation license OK", status)
        Assert.True(licenser.checkEvalPeriod(True, "", status))
        Assert.Equal("Full-time license in place", status)
    End Sub

    ''' <summary>
    ''' A password survives the round trip; text that was never encrypted decrypts as "Invalid".
    ''' </summary>
    <Fact>
    Public Sub PasswordRoundTrip()
        Dim licenser As New IxvoLor_Licensing
        Dim secret As String = licenser.encryptPassword("4711pass")
        Assert.NotEqual("4711pass", secret)
        Assert.Equal("4711pass", New IxvoLor_Licensing().decryptPassword(secret))
        Assert.Equal("Invalid", licenser.decryptPassword("1234"))
    End Sub
End Class
