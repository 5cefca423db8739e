Imports SydaVel

Public Class OPCTests
    ''' <summary>
    ''' Verify on the Zones tab gives the well-formed item ID as valid, twice in a run; an empty
    ''' field gives its own prompt.
    ''' </summary>
    <Fact>
    Public Sub VerifyTagFromZonesTab()
        Using app As New FormHelper()
            Dim f As Main_Window = app.Form
            f.mskinpZoneNumber.CtlText = "101"
            f.txtOPCTagName.Text = "ASI"
            f.mskinpOPCDeviceAddress.CtlText = "12"
            f.mskInstanceNumber.CtlText = "3"
            f.comboObjectType.SelectedIndex = 1
            app.Raise(f.comboObjectType, "OnSelectionChangeCommitted", EventArgs.Empty)
            f.comboAttribute.SelectedIndex = 0
            app.Press(f.btnVerifyTag)
            Assert.StartsWith("The OPC configuration for zone #101 [ASI.@12.TIM.TimeRemaining#3] is valid.", app.LastShown())
            app.Press(f.btnVerifyTag)
            Assert.Equal(app.Shown(0), app.LastShown())
            f.txtOPCTagName.Text = ""
            app.Press(f.btnVerifyTag)
            Assert.Equal("Please enter the OPC tag name", app.LastShown())
        End Using
    End Sub

    ''' <summary>
    ''' A lower point is written and read back; a point at or above the request is left as it is,
    ''' and the next request on the same connection still goes through; a malformed item ID fails.
    ''' </summary>
    <Fact>
    Public Sub OverrideRequest()
        Using app As New FormHelper(False)
            Dim points As Dictionary(Of String, Integer) = CType(GetType(OPCAutomation.OPCServerClass).GetField("Points", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing), Dictionary(Of String, Integer))
            Dim proxy As New OPC()
            Assert.True(proxy.SendOverrideRequest_to_ControlSystem("ASI", 14, 2, 120, "TIM", "TimeRemaining"))
            Assert.Equal(120, points("ASI.@14.TIM.TimeRemaining#2"))
            Assert.True(proxy.SendOverrideRequest_to_ControlSystem("ASI", 14, 2, 60, "TIM", "TimeRemaining"))
            Assert.Equal(120, points("ASI.@14.TIM.TimeRemaining#2"))
            Assert.True(proxy.SendOverrideRequest_to_ControlSystem("ASI", 14, 2, 200, "TIM", "TimeRemaining"))
            Assert.Equal(200, points("ASI.@14.TIM.TimeRemaining#2"))
            Assert.False(proxy.SendOverrideRequest_to_ControlSystem("ASI", 14, 2, 60, "", "TimeRemaining"))
            Assert.Contains(app.Shown, Function(s) s.Contains("OPC_E_INVALIDITEMID"))
        End Using
    End Sub
End Class
