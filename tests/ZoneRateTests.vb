Imports SydaVel

''' <summary>
''' Drives the zone tab (tab 2) and the rate tab (tab 4) of the main window through a FormHelper,
''' checking grid text, input controls, the last message shown and the database after each press.
''' The FillZone helper sets every zone input to one fixed set of values except the number, device
''' address and instance, so each CreateZone press changes just the value under test and trips the
''' next check in the order the form applies them. BACnet and ASI zones are told apart by the
''' isBACnet box, which decides the device-address limit; zone 101 is ASI and zone 102 is BACnet in
''' the data the helper opens. Rates are entered as separate dollar and cent text boxes and listed
''' with their units and type.
''' </summary>
Public Class ZoneRateTests
    ''' <summary>
    ''' Sets the name to "Annex", the tag to "ASI" and the first rate, and leaves txtIPAddress, the
    ''' object type and the BACnet box as they are, so CreateZone sets the IP address itself.
    ''' </summary>
    Private Shared Sub FillZone(ByVal f As Main_Window, ByVal number As String, ByVal device As String, ByVal instance As String)
        f.mskinpZoneNumber.CtlText = number
        f.txtZoneName.Text = "Annex"
        f.txtOPCTagName.Text = "ASI"
        f.mskinpOPCDeviceAddress.CtlText = device
        f.mskInstanceNumber.CtlText = instance
        f.comboRate.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The zone list with its BACnet row tinted and no device type chosen, and a click
    ''' showing a zone.
    ''' </summary>
    <Fact>
    Public Sub ListAndShowZone()
        Using app As New FormHelper()
            Dim f As Main_Window = app.Form
            app.ClickTab(2)
            Dim r As Integer = FormHelper.Row(f.gridZones, "101")
            ' The row lists number, name, tag, device address, instance, object code, attribute,
            ' rate name, rate with its units, and tenant; zone 102 has no tenant, so its last
            ' column reads "n/a".
            Assert.Equal({"101", "Lobby", "ASI", "12", "3", "TIM", "TimeRemaining", "Default", "0 $/hour", "Acme"}, Enumerable.Range(0, 10).Select(Function(c) f.gridZones.TextMatrix(r, c).Trim()).ToArray())
            Assert.Equal("n/a", f.gridZones.TextMatrix(FormHelper.Row(f.gridZones, "102"), 9).Trim())
            ' Before any zone is clicked, the device type stays at index 0.
            Assert.Equal(0, f.BACDevType.SelectedIndex)
            app.ClickCell(f.gridZones, r, 0)
            ' ClipText gives the masked box's text without its mask literals, so the zone number
            ' compares as plain digits.
            Assert.Equal("101", f.mskinpZoneNumber.ClipText)
            Assert.Equal("12", f.mskinpOPCDeviceAddress.ClipText)
            Assert.Equal("3", f.mskInstanceNumber.ClipText)
            Assert.Equal("Lobby", f.txtZoneName.Text)
            Assert.Equal("TIM", f.comboObjectType.Text)
            Assert.Equal("TimeRemaining", f.comboAttribute.Text)
            Assert.Equal("Default", f.comboRate.Text)
            Assert.True(f.cmdUpdateZone.Enabled)
            app.ClickCell(f.gridZones, FormHelper.Row(f.gridZones, "102"), 0)
            Assert.True(f.isBACnet.Checked)
        End Using
    End Sub

    ''' <summary>
    ''' The checks in the code's order, then the zone is added and listed.
    ''' </summary>
    <Fact>
    Public Sub CreateZone()
        Using app As New FormHelper()
            Dim f As Main_Window = app.Form
            app.ClickTab(2)
            app.Press(f.cmdClearZoneInputs)
            FillZone(f, "", "20", "5")
            app.Press(f.cmdAddZone)
            Assert.StartsWith("Please provide a non-blank value for", app.LastShown())
            ' Instance 600 is over the limit; the device addresses 0 and 60000 then fail the lower
            ' and upper bounds for an ASI zone, while 101 fails because it is already in use.
            FillZone(f, "200", "20", "600")
            app.Press(f.cmdAddZone)
            Assert.StartsWith("Timer Instance number is greater", app.LastShown())
            FillZone(f, "200", "0", "5")
            app.Press(f.cmdAddZone)
            Assert.StartsWith("Device address is less", app.LastShown())
            FillZone(f, "200", "60000", "5")
            app.Press(f.cmdAddZone)
            Assert.StartsWith("Device address is greater", app.LastShown())
            FillZone(f, "101", "20", "5")
            app.Press(f.cmdAddZone)
            Assert.Equal("Zone number 101 already exists, please select a new value", app.LastShown())
            FillZone(f, "200", "20", "5")
            f.txtIPAddress.Text = "300.1.2"
            app.Press(f.cmdAddZone)
            Assert.StartsWith("The value (300.1.2) is not a valid IP address", app.LastShown())
            f.txtIPAddress.Text = "10.0.0.300"
            app.Press(f.cmdAddZone)
            Assert.StartsWith("The value (10.0.0.300) is not a valid IP address", app.LastShown())
            f.txtIPAddress.Text = ""
            app.Press(f.cmdAddZone)
            Dim r As Integer = FormHelper.Row(f.gridZones, "200")
            Assert.Equal("Annex", f.gridZones.TextMatrix(r, 1).Trim())
        End Using
    End Sub

    ''' <summary>
    ''' Update writes the fields; a BACnet zone takes larger device addresses than an ASI one;
    ''' an empty device address is asked for.
    ''' </summary>
    <Fact>
    Public Sub UpdateZone()
        Using app As New FormHelper()
            Dim f As Main_Window = app.Form
            app.ClickTab(2)
            app.ClickCell(f.gridZones, FormHelper.Row(f.gridZones, "101"), 0)
            f.txtZoneName.Text = "Lobby East"
            f.mskinpOPCDeviceAddress.CtlText = ""
            app.Press(f.cmdUpdateZone)
            Assert.Equal("Please provide a non-blank value for Device Address", app.LastShown())
            ' 70000 is over the ASI limit for zone 101; the grid still shows "Lobby", so nothing
            ' is written when the check fails, not even the valid name change.
            f.mskinpOPCDeviceAddress.CtlText = "70000"
            app.Press(f.cmdUpdateZone)
            Assert.Equal("Lobby", f.gridZones.TextMatrix(FormHelper.Row(f.gridZones, "101"), 1).Trim())
            f.mskinpOPCDeviceAddress.CtlText = "40"
            app.Press(f.cmdUpdateZone)
            Dim r As Integer = FormHelper.Row(f.gridZones, "101")
            Assert.Equal("Lobby East", f.gridZones.TextMatrix(r, 1).Trim())
            Assert.Equal("40", f.gridZones.TextMatrix(r, 3).Trim())
            app.ClickCell(f.gridZones, FormHelper.Row(f.gridZones, "102"), 0)
            ' Zone 102 is BACnet, so the same 70000 that was refused for zone 101 is stored.
            f.mskinpOPCDeviceAddress.CtlText = "70000"
            app.Press(f.cmdUpdateZone)
            Assert.Equal(70000L, app.Scalar("SELECT fDeviceAddress FROM tbl_Zone WHERE fZoneNumber = 102"))
        End Using
    End Sub

    ''' <summary>
    ''' Delete takes the zone and its links out.
    ''' </summary>
    <Fact>
    Public Sub DeleteZone()
        Using app As New FormHelper()
            Dim f As Main_Window = app.Form
            app.ClickTab(2)
            app.ClickCell(f.gridZones, FormHelper.Row(f.gridZones, "101"), 0)
            app.Press(f.cmdDeleteZone)
            Assert.Equal(-1, FormHelper.Row(f.gridZones, "101"))
            ' Adding the three counts lets one assertion cover the zone row and both link tables;
            ' in this data zone 101 held every link.
            Assert.Equal(0L, app.Scalar("SELECT (SELECT COUNT(*) FROM rel_Users_to_Zones) + (SELECT COUNT(*) FROM rel_Tenants_to_Zones) + (SELECT COUNT(*) FROM tbl_Zone WHERE fZoneNumber = 101)"))
        End Using
    End Sub

    ''' <summary>
    ''' Object types give their attributes; the BACnet box and device type clear and set each other.
    ''' </summary>
    <Fact>
    Public Sub ObjectTypeAndBACnet()
        Using app As New FormHelper()
            Dim f As Main_Window = app.Form
            app.ClickTab(2)
            f.comboObjectType.SelectedIndex = 0
            ' Setting SelectedIndex from code does not raise SelectionChangeCommitted on a
            ' ComboBox, so the test raises it to reload the attribute list.
            app.Raise(f.comboObjectType, "OnSelectionChangeCommitted", EventArgs.Empty)
            Assert.Equal(4, f.comboAttribute.Items.Count)
            f.comboObjectType.SelectedIndex = 1
            app.Raise(f.comboObjectType, "OnSelectionChangeCommitted", EventArgs.Empty)
            Assert.Equal({"TimeRemaining"}, f.comboAttribute.Items.Cast(Of Object).Select(Function(i) i.ToString()).ToArray())
            f.txtOPCTagName.Text = "ASI"
            ' Checking the BACnet box clears the tag and the object type, unchecking it clears the
            ' device type, and choosing a device type checks the box again.
            f.isBACnet.Checked = True
            Assert.Equal("", f.txtOPCTagName.Text)
            Assert.Equal(-1, f.comboObjectType.SelectedIndex)
            f.isBACnet.Checked = False
            Assert.Equal("", f.BACDevType.Text.Trim())
            f.BACDevType.SelectedIndex = 2
            Assert.True(f.isBACnet.Checked)
        End Using
    End Sub

    ''' <summary>
    ''' The rate list, and a click showing a rate in dollars and cents.
    ''' </summary>
    <Fact>
    Public Sub ListAndShowRate()
        ' The keys given for units and type show as "$/hour" and "HVAC" in the grid.
        Using app As New FormHelper(True, "INSERT INTO tbl_BillingRate (fPK, fName, fRate, rUnits, rControlType) VALUES ('11000000000000000001', 'Evening', 12.05, '18A8A3F0B6554E83B1C3', '17B2EFAF6F854211BDD5');")
            Dim f As Main_Window = app.Form
            app.ClickTab(4)
            Dim r As Integer = FormHelper.Row(f.gridRates, "Evening")
            Assert.Equal("$/hour", f.gridRates.TextMatrix(r, 2).Trim())
            Assert.Equal("HVAC", f.gridRates.TextMatrix(r, 3).Trim())
            app.ClickCell(f.gridRates, r, 0)
            Assert.Equal("Evening", f.txtRateName.Text)
            ' 12.05 is split into "12" dollars and "05" cents, the cents kept at two digits.
            Assert.Equal("12", f.txtRateDollars.Text)
            Assert.Equal("05", f.txtRateCents.Text)
            Assert.Equal("$/hour", f.comboRateUnits.Text)
            Assert.Equal("HVAC", f.comboRateType.Text)
        End Using
    End Sub

    ''' <summary>
    ''' Add (units, type and a name new in any case required), update, and delete clearing
    ''' the zones' rate.
    ''' </summary>
    <Fact>
    Public Sub AddUpdateDeleteRate()
        Using app As New FormHelper()
            Dim f As Main_Window = app.Form
            app.ClickTab(4)
            app.Press(f.cmdClearRateInputs)
            f.txtRateName.Text = "Night"
            f.txtRateDollars.Text = "7"
            f.txtRateCents.Text = "50"
            f.comboRateUnits.SelectedIndex = -1
            app.Press(f.cmdAddRate)
            Assert.Equal("Please select the units for this rate, e.g. $/hour", app.LastShown())
            f.comboRateUnits.SelectedIndex = 0
            f.comboRateType.SelectedIndex = -1
            app.Press(f.cmdAddRate)
            Assert.Equal("Please select the type for this rate, e.g. HVAC + Lighting", app.LastShown())
            f.comboRateType.SelectedIndex = 0
            ' "DEFAULT" is refused against the existing "Default", so the duplicate check ignores
            ' case.
            f.txtRateName.Text = "DEFAULT"
            app.Press(f.cmdAddRate)
            Assert.Equal("Duplicate name not allowed", app.LastShown())
            f.txtRateName.Text = "Night"
            app.Press(f.cmdAddRate)
            Dim r As Integer = FormHelper.Row(f.gridRates, "Night")
            Assert.True(r > 0)
            app.ClickCell(f.gridRates, FormHelper.Row(f.gridRates, "Default"), 0)
            f.txtRateDollars.Text = "3"
            f.txtRateCents.Text = "25"
            app.Press(f.cmdUpdateRate)
            ' Three dollars and 25 cents are shown as "3.25" in column 1.
            Assert.Equal("3.25", f.gridRates.TextMatrix(FormHelper.Row(f.gridRates, "Default"), 1).Trim())
            app.ClickCell(f.gridRates, FormHelper.Row(f.gridRates, "Default"), 0)
            app.Press(f.cmdDeleteRate)
            Assert.Equal(-1, FormHelper.Row(f.gridRates, "Default"))
            ' Deleting the rate leaves every zone with an empty rRate, so no zone still points at
            ' the deleted rate.
            Assert.Equal(0L, app.Scalar("SELECT COUNT(*) FROM tbl_Zone WHERE rRate <> ''"))
        End Using
    End Sub
End Class
