' Loads zone records into the zone grid and the zone edit controls of the main window.
' ReadZones_FromDB runs one joined query sorted by zone number and folds its one-record-per-tenant
' results into one grid row per zone. It also stores each grid row's zone key in ZoneGridPKs,
' which ShowZone later reads by grid row to query a single zone and fill the edit controls.
' InitZoneData sizes the grid columns, lines up the edit controls above them through
' setDimensions, writes the title row and seeds the object-type combo, whose item order ShowZone
' relies on when it selects by index. The two IsBlank helpers check input fields and warn the
' user.
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Math
Imports AxMSFlexGridLib
Imports MSFlexGridLib

Imports SydaVel.Utility

Partial Friend Class Main_Window
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rebuilds gridZones from the database, one row per zone, and keeps ZoneGridPKs aligned so
    ''' that entry n holds the zone key for grid row n. If SelectedZoneNumber is among the zones,
    ''' its row becomes the current row afterwards.
    ''' </summary>
    Public Sub ReadZones_FromDB(ByVal SelectedZoneNumber As Integer)
        Dim iZoneNumber As Integer
        Dim rs_Zones As Recordset
        Dim iCount As Short
        Dim sIPAddress As String
        Dim iSelectedRow As Integer
        Dim sSql As String
        Dim sTenants As String
        Dim sZoneRow As String
        Dim sFlags As String
        Dim sInstance As String

        ' -1 means the requested zone was not found, and the Finally block then leaves the title
        ' row current.
        iSelectedRow = -1

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Try
            ' Turning Redraw off avoids a repaint for every added row and every shaded cell.
            ' SkipClickEvent is held True during the rebuild. Both are restored in Finally, so an
            ' exception cannot leave them set.
            gridZones.Redraw = False
            SkipClickEvent = True

            'pull the zones out of the database, including the description, OPC device, device address, rate etc.

            sSql = "SELECT tbl_Zone.fPK AS ZonePK, tbl_Zone.fOPCTagName as OPCTag, tbl_Zone.fName as ZoneName, " & _
                "tbl_Tenant.fName as TenantName, tbl_BillingRate.fName as RateName, " & _
                "tbl_BillingRate.fRate, tbl_BillingUnits.fName as BillingUnits, " & _
                "fZoneNumber, fDeviceAddress, fInstanceNumber, fObjectCode, fAttribute, fEtherlink_Address, fBACnet, fBACnetDeviceCode, " & _
                "tbl_BACnetDevices.fName as DevName " & _
                "FROM ((((tbl_Zone LEFT JOIN rel_Tenants_to_Zones  " & _
                "ON rel_Tenants_to_Zones.rZone = tbl_Zone.fPK) " & _
                "LEFT JOIN tbl_Tenant ON rel_Tenants_to_Zones.rTenant = tbl_Tenant.fPK) " & _
                "LEFT JOIN tbl_BillingRate ON tbl_Zone.rRate = tbl_BillingRate.fPK) " & _
                "LEFT JOIN tbl_BACnetDevices ON tbl_Zone.fBACnetDeviceCode = tbl_BACnetDevices.fCode) " & _
                "LEFT JOIN tbl_BillingUnits ON tbl_BillingRate.rUnits = tbl_BillingUnits.fPK " & _
                "WHERE tbl_Zone.fDeleted = " & CStr(ActiveDeletedVal) & _
                " ORDER BY fZoneNumber ASC"


            ' The LEFT JOIN to tenants returns one record per tenant of a zone, or a single record
            ' with a null TenantName for a zone with no tenant. The ORDER BY keeps each zone's
            ' records adjacent, which the grouping below depends on.
            rs_Zones = activeConn.Execute(sSql)

            ' iCount is the grid row being filled. It starts at 1 because row 0 is the fixed title
            ' row.
            iCount = 1
            sTenants = ""
            sZoneRow = ""

            If Not rs_Zones.EOF Then

                rs_Zones.MoveFirst()

                ' Seeding with the first zone number lets the first record's tenant pass the
                ' equality test in the tenant branch.
                iZoneNumber = rs_Zones.Fields("fZoneNumber").Value

                Do While Not rs_Zones.EOF

                    ' Grows the row count so that row iCount exists before RowData is written to
                    ' it.
                    If iCount >= gridZones.Rows Then gridZones.Rows = iCount + 1

                    'make sure query results are sorted by zone number, ascending.  Then when a new
                    'zone number is encountered the tenants from the previous zone can be dumped into
                    'gridZones along with the other column data

                    gridZones.set_RowData(iCount, rs_Zones.Fields("fZoneNumber").Value)

                    ' The array is sized one past iCount so ShowZone can index any filled row, and
                    ' Preserve keeps the keys of earlier rows. Every record of the same zone
                    ' writes the same slot again.
                    ReDim Preserve ZoneGridPKs(iCount + 1)

                    ZoneGridPKs(iCount) = rs_Zones.Fields("ZonePK").Value

                    'note: this was causing a problem, because IPAddress could be Null.

                    If IsDBNull(rs_Zones.Fields("fEtherlink_Address").Value) Then
                        sIPAddress = ""
                    Else
                        sIPAddress = rs_Zones.Fields("fEtherlink_Address").Value
                    End If


                    ' The shading loop below matches the flag column against BACNET_TEXT_FLAG.
                    sFlags = " "

                    sInstance = CStr(rs_Zones.Fields("fInstanceNumber").Value)

                    'Instance# doesn't appear when isBACnet = True.


                    If rs_Zones.Fields("fBACnet").Value <> 0 Then
                        'zone is a BACnet device.

                        sFlags = BACNET_TEXT_FLAG

                        'if the zone is an ASIC1 Device then there will be no instance number
                        'inserted into the zone string.

                        If isASIC1Device(rs_Zones.Fields("fBACnetDeviceCode").Value) Then
                            ' An empty instance leaves the instance column blank for this row.
                            sInstance = ""
                        End If

                    End If


                    ' A single space, not an empty string, is shown when no device name joins.
                    Dim sDeviceName As String = " "

                    If Not IsDBNull(rs_Zones.Fields("DevName").Value) Then
                        sDeviceName = rs_Zones.Fields("DevName").Value

                    End If

                    ' A null tenant name comes only from a zone with no tenant link, so the
                    ' tenants column shows n/a.
                    If IsDBNull(rs_Zones.Fields("TenantName").Value) Then
                        sZoneRow = rs_Zones.Fields("fZoneNumber").Value & vbTab & _
                            rs_Zones.Fields("ZoneName").Value & vbTab & _
                            rs_Zones.Fields("OPCTag").Value & vbTab & _
                            CStr(rs_Zones.Fields("fDeviceAddress").Value) & vbTab & _
                            sInstance & vbTab & _
                            CStr(rs_Zones.Fields("fObjectCode").Value) & vbTab & _
                            CStr(rs_Zones.Fields("fAttribute").Value) & vbTab & _
                            rs_Zones.Fields("RateName").Value & vbTab & _
                            rs_Zones.Fields("fRate").Value & " " & _
                            rs_Zones.Fields("BillingUnits").Value & vbTab & _
                            "n/a" & _
                            vbTab & sFlags & vbTab & sDeviceName


                    Else
                        ' Here iZoneNumber equals this record's zone, either from the seed or from
                        ' the reset made when the zone changed, so each tenant name is appended.
                        ' Example: zone 5 with tenants A then B gives "A", then "A, B".
                        If rs_Zones.Fields("fZoneNumber").Value = iZoneNumber Then
                            If sTenants = "" Then
                                sTenants = rs_Zones.Fields("TenantName").Value
                            Else
                                sTenants = sTenants & ", " & rs_Zones.Fields("TenantName").Value
                            End If
                        End If

                        ' The row string is rebuilt on every record of the zone, so only the
                        ' string from the zone's last record, which carries the full tenant list,
                        ' is added to the grid.
                        sZoneRow = rs_Zones.Fields("fZoneNumber").Value & vbTab & _
                            rs_Zones.Fields("ZoneName").Value & vbTab & _
                            rs_Zones.Fields("OPCTag").Value & vbTab & _
                            CStr(rs_Zones.Fields("fDeviceAddress").Value) & vbTab & _
                            sInstance & vbTab & _
                            CStr(rs_Zones.Fields("fObjectCode").Value) & vbTab & _
                            CStr(rs_Zones.Fields("fAttribute").Value) & vbTab & _
                            rs_Zones.Fields("RateName").Value & vbTab & _
                            rs_Zones.Fields("fRate").Value & " " & _
                            rs_Zones.Fields("BillingUnits").Value & vbTab & _
                            sTenants & vbTab & _
                            sFlags & vbTab & _
                            sDeviceName

                    End If

                    iZoneNumber = rs_Zones.Fields("fZoneNumber").Value

                    ' After MoveNext, the zone just processed is compared with the next record to
                    ' detect the end of a group.
                    rs_Zones.MoveNext()

                    'if this zone was the selected zone on the zone tree view then select this row
                    If iZoneNumber = SelectedZoneNumber Then

                        ' This is recorded before iCount can advance, so it names the row that
                        ' this zone's string is added at.
                        iSelectedRow = iCount

                    End If

                    ' This is checked after MoveNext so the final zone's row is flushed, since
                    ' that zone never meets a following zone number.
                    If rs_Zones.EOF Then
                        'last row in recordset has been reached, create last row of the grid

                        gridZones.AddItem(sZoneRow, iCount)

                    Else
                        ' Trace for the records zone 1 tenant A, zone 1 tenant B, zone 2 with no
                        ' tenant: the change to zone 2 adds "1…A, B" at row 1 and moves to row 2.
                        ' Zone 2 then takes the n/a branch and is added at row 2 at EOF, so Rows
                        ' ends as 3.
                        If iZoneNumber <> rs_Zones.Fields("fZoneNumber").Value Then
                            'zone number change, pump the data row in the grid

                            gridZones.AddItem(sZoneRow, iCount)

                            iCount += 1
                            sTenants = ""
                            ' Set to the next record's zone so that its tenant passes the equality
                            ' test in the tenant branch.
                            iZoneNumber = rs_Zones.Fields("fZoneNumber").Value

                        End If

                    End If

                Loop


            End If

            ' Trims the grid to the title row plus the filled rows, dropping rows pushed down by
            ' AddItem or left over from an earlier, larger fill. With no zones, iCount stays 1,
            ' which leaves the title row and one data row.
            gridZones.Rows = iCount + 1  'add one to account for the fixed row.

            If iSelectedRow > -1 Then
                gridZones.Row = iSelectedRow
            End If

            rs_Zones.Close()

            'shade the row if it is a BACnet Object.

            Dim iTempFillStyle As FillStyleSettings = gridZones.FillStyle
            Dim iCounter As Integer

            ' Scans every row, the title row included. A row is shaded only when its flag column
            ' holds BACNET_TEXT_FLAG, which sFlags carries for BACnet zones.
            For iCounter = 0 To gridZones.Rows - 1

                If gridZones.get_TextMatrix(iCounter, ZoneGridColumns.BACnetFlagColumn) = BACNET_TEXT_FLAG Then

                    Try

                        With gridZones

                            ' flexFillRepeat makes CellBackColor apply to the whole range from
                            ' Row/Col to RowSel/ColSel, which here is every non-fixed column of
                            ' the row. Moving Row here is why the current row is set again in
                            ' Finally.
                            .FillStyle = FillStyleSettings.flexFillRepeat
                            .Row = iCounter
                            .Col = .FixedCols
                            .RowSel = iCounter
                            .ColSel = .Cols - 1

                            .CellBackColor = Color.FromArgb(245, 255, 250)
                        End With

                    Catch ex As Exception

                    End Try
                End If
            Next

            ' Puts back the fill style that was in force before shading, so later cell formatting
            ' is not spread over a range.
            gridZones.FillStyle = iTempFillStyle

            PopulateBillingRatePulldown()


        Catch ex As Exception
            ' Errors are shown and swallowed, so callers get no exception and the grid keeps
            ' whatever rows were already added.
            MsgBox(ex.Message)
        Finally

            gridZones.Redraw = True
            SkipClickEvent = False
            ' Closed on success already; this close is for the error path.
            Try
                rs_Zones.Close()
            Catch
            End Try

            If gridZones.Rows > 0 Then

                ' The zone asked for stays the current row; otherwise the header is.
                gridZones.Row = If(iSelectedRow > -1, iSelectedRow, 0)

            End If

        End Try

        ' Reached on both paths, because the Catch handles any exception.
        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Sizes the zone grid columns as fractions of 90% of the primary screen width and lines the
    ''' edit controls up above those columns from left to right. It also sets column alignments and
    ''' titles, and resets the object-type and device combos.
    ''' </summary>
    Public Sub InitZoneData()
        ' The Integer assignment rounds the result; for example, a 1920-pixel screen gives 1728.
        Dim iFormWidth As Integer = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width * 0.9
        Dim iMainLabelWidth, iMainLabelHeight, iTempLeftPos As Integer

        Using g As Graphics = Me.CreateGraphics   'being explicit on this call to CreateGraphics method cited on msdn...

            ' Twips per pixel, that is 1440 twips per inch divided by pixels per inch: 96 DPI
            ' gives 15 and 120 DPI gives 12. These variables hold ratios, not sizes.
            iMainLabelWidth = 1440 / g.DpiX
            iMainLabelHeight = 1440 / g.DpiY

        End Using

        'set up iTempLeftPos now to equal the initial left coordinate of mskinpZoneNumber.
        'this value will be adjusted going forward in the calls to setDimensions to set
        'subsequent control positions based off of the first.

        iTempLeftPos = mskinpZoneNumber.Left

        ' Each call adds the control's width to iTempLeftPos, so the order of the calls is the
        ' left-to-right order of the controls. The fractions over all twelve columns add up to
        ' 0.89.
        setDimensions(gridZones, mskinpZoneNumber, ZoneGridColumns.ZoneColumn, 0.04, iFormWidth, iMainLabelWidth, iTempLeftPos, True)
        setDimensions(gridZones, txtZoneName, ZoneGridColumns.ZoneNameColumn, 0.14, iFormWidth, iMainLabelWidth, iTempLeftPos, True)
        setDimensions(gridZones, txtOPCTagName, ZoneGridColumns.OPCColumn, 0.06, iFormWidth, iMainLabelWidth, iTempLeftPos, True)
        setDimensions(gridZones, mskinpOPCDeviceAddress, ZoneGridColumns.DeviceColumn, 0.04, iFormWidth, iMainLabelWidth, iTempLeftPos, True)
        setDimensions(gridZones, mskInstanceNumber, ZoneGridColumns.InstanceNumberColumn, 0.04, iFormWidth, iMainLabelWidth, iTempLeftPos, True)
        setDimensions(gridZones, comboObjectType, ZoneGridColumns.TypeColumn, 0.05, iFormWidth, iMainLabelWidth, iTempLeftPos, True)
        setDimensions(gridZones, comboAttribute, ZoneGridColumns.AttributeColumn, 0.08, iFormWidth, iMainLabelWidth, iTempLeftPos, True)
        setDimensions(gridZones, comboRate, ZoneGridColumns.RateColumn, 0.08, iFormWidth, iMainLabelWidth, iTempLeftPos, True)
        setDimensions(gridZones, lblBillingRate, ZoneGridColumns.UnitsColumn, 0.07, iFormWidth, iMainLabelWidth, iTempLeftPos, True)
        setDimensions(gridZones, lblZoneTenantName, ZoneGridColumns.TenantColumn, 0.14, iFormWidth, iMainLabelWidth, iTempLeftPos, True)


        ' isBACnet gets no column. It sits 20 pixels past the tenant label's right edge and does
        ' not move iTempLeftPos.
        isBACnet.Left = iTempLeftPos + 20

        ' Leaves a 6-pixel gap before the last control.
        iTempLeftPos += 6

        ' BACDevType is dimensioned twice. The first call sets the flag column and advances
        ' iTempLeftPos by its width, and the second sets the device column and moves the combo
        ' there, so the control ends up over the device column.
        setDimensions(gridZones, BACDevType, ZoneGridColumns.BACnetFlagColumn, 0.04, iFormWidth, iMainLabelWidth, iTempLeftPos, True)
        setDimensions(gridZones, BACDevType, ZoneGridColumns.BACnetDeviceColumn, 0.11, iFormWidth, iMainLabelWidth, iTempLeftPos, True)

        ' In MSFlexGrid alignment values, 7 is right-center and 4 is center-center, so of the
        ' columns set here only the BACnet flag column is centered.
        gridZones.set_ColAlignment(ZoneGridColumns.ZoneColumn, 7)
        gridZones.set_ColAlignment(ZoneGridColumns.ZoneNameColumn, 7)
        gridZones.set_ColAlignment(ZoneGridColumns.OPCColumn, 7)
        gridZones.set_ColAlignment(ZoneGridColumns.TenantColumn, 7)
        gridZones.set_ColAlignment(ZoneGridColumns.DeviceColumn, 7)
        gridZones.set_ColAlignment(ZoneGridColumns.RateColumn, 7)
        gridZones.set_ColAlignment(ZoneGridColumns.UnitsColumn, 7)
        gridZones.set_ColAlignment(ZoneGridColumns.InstanceNumberColumn, 7)
        gridZones.set_ColAlignment(ZoneGridColumns.BACnetFlagColumn, 4)
        gridZones.set_ColAlignment(ZoneGridColumns.BACnetDeviceColumn, 7)

        ' Titles go in TITLE_ROW, while ReadZones_FromDB fills data rows starting at row 1.
        gridZones.set_TextMatrix(TITLE_ROW, ZoneGridColumns.ZoneColumn, "Zone #")
        gridZones.set_TextMatrix(TITLE_ROW, ZoneGridColumns.ZoneNameColumn, "Name")
        gridZones.set_TextMatrix(TITLE_ROW, ZoneGridColumns.OPCColumn, "OPC Device")
        gridZones.set_TextMatrix(TITLE_ROW, ZoneGridColumns.TenantColumn, "Tenant Name")
        gridZones.set_TextMatrix(TITLE_ROW, ZoneGridColumns.DeviceColumn, "Address")
        gridZones.set_TextMatrix(TITLE_ROW, ZoneGridColumns.RateColumn, "Rate")
        gridZones.set_TextMatrix(TITLE_ROW, ZoneGridColumns.TypeColumn, "Type")
        gridZones.set_TextMatrix(TITLE_ROW, ZoneGridColumns.AttributeColumn, "Attribute")
        gridZones.set_TextMatrix(TITLE_ROW, ZoneGridColumns.UnitsColumn, "Units")
        gridZones.set_TextMatrix(TITLE_ROW, ZoneGridColumns.InstanceNumberColumn, "Inst#")
        gridZones.set_TextMatrix(TITLE_ROW, ZoneGridColumns.BACnetFlagColumn, "BACnet?")
        gridZones.set_TextMatrix(TITLE_ROW, ZoneGridColumns.BACnetDeviceColumn, "BACnet device")

        ' Item order matters, because ShowZone selects these items by CAL_INDEX and TIM_INDEX.
        comboObjectType.Items.Clear()
        comboObjectType.Items.Add(CAL_OBJECT)
        comboObjectType.Items.Add(TIM_OBJECT)

        fillBACnetDeviceCombo(NO_ATTRIBUTE)

        txtZoneName.Text = ""

    End Sub

    ''' <summary>
    ''' Sets column iCol to dPercent of iAvailWidth, converted from pixels to twips. When
    ''' bPositionControl is True, it also sizes thisControl to the same width in pixels, places it
    ''' at newLeftPos and advances newLeftPos by that width for the next control.
    ''' </summary>
    Public Sub setDimensions(ByVal thisGrid As AxMSFlexGrid, _
                             ByRef thisControl As Control, _
                             ByVal iCol As Integer, _
                             ByVal dPercent As Double, _
                             ByVal iAvailWidth As Integer, _
                             ByVal mTwipsPerPixel As Double, _
                             ByRef newLeftPos As Integer, _
                             ByVal bPositionControl As Boolean)


        Dim iWidth As Integer

        ' Example: 0.14 * 15 * 1728 = 3628.8, rounded to 3629 twips.
        iWidth = Round(dPercent * mTwipsPerPixel * iAvailWidth)

        With thisGrid
            .set_ColWidth(iCol, iWidth)
        End With

        If bPositionControl Then
            ' Converts back to pixels: 3629 / 15 = 241.9, stored as 242 in the Integer Width.
            thisControl.Width = iWidth / mTwipsPerPixel
            thisControl.Left = newLeftPos

            ' Uses Width as read back from the control, so the next left position matches where
            ' this control actually ends.
            newLeftPos += thisControl.Width

        End If

    End Sub

    ''' <summary>
    ''' Loads one zone into the edit controls. iRow is a gridZones row index that is resolved to a
    ''' key through ZoneGridPKs, so ReadZones_FromDB must already have filled that row's entry.
    ''' </summary>
    Public Sub ShowZone(ByVal iRow As Short)

        Dim sSQL As String
        Dim rsDetails As Recordset

        ' The key is quoted as text, with any embedded quotes doubled. The tenant join can return
        ' several records, but only the first one is read, so the tenant label shows a single
        ' name.
        sSQL = "SELECT tbl_Zone.fName as ZoneName, fOPCTagName, " & _
               "tbl_Tenant.fName as TenantName, " & _
               "fDeviceAddress, fInstanceNumber, fZoneNumber, rRate, fAttribute, fObjectCode, fEtherlink_Address, " & _
               "fBACnet, fBACnetDeviceCode, tbl_BACnetDevices.fName as DevName " & _
               "FROM ((tbl_Zone LEFT JOIN rel_Tenants_to_Zones ON rel_Tenants_to_Zones.rZone = tbl_Zone.fPK) " & _
               "LEFT JOIN tbl_Tenant ON rel_Tenants_to_Zones.rTenant = tbl_Tenant.fPK) " & _
               "LEFT JOIN tbl_BACnetDevices ON tbl_Zone.fBACnetDeviceCode = tbl_BACnetDevices.fCode  " & _
               "WHERE tbl_Zone.fPK = '" & Replace(ZoneGridPKs(iRow), "'", "''") & "'"


        rsDetails = activeConn.Execute(sSQL)

        ' When nothing matches, the controls, the buttons and gbShowingExistingZone are left as
        ' they were, and the recordset is still closed.
        If Not rsDetails.EOF Then

            rsDetails.MoveFirst()

            ' A null fBACnet counts as not BACnet.
            If IsDBNull(rsDetails.Fields("fBACnet").Value) Then
                isBACnet.Checked = False
            Else
                isBACnet.Checked = (rsDetails.Fields("fBACnet").Value <> 0S)
            End If

            'need to put it into here to prevent the ClipText function of the mask from firing

            mskinpZoneNumber.Mask = ""
            mskinpZoneNumber.CtlText = rsDetails.Fields("fZoneNumber").Value
            ' The five # placeholders limit the field to five digits.
            mskinpZoneNumber.Mask = "#####"
            mskinpZoneNumber.SelText = rsDetails.Fields("fZoneNumber").Value

            If IsDBNull(rsDetails.Fields("TenantName").Value) Then
                lblZoneTenantName.Text = "n/a"
            Else
                lblZoneTenantName.Text = rsDetails.Fields("TenantName").Value
            End If


            txtZoneName.Text = rsDetails.Fields("ZoneName").Value

            'if zone is a BACnet zone, then this textbox is disabled.
            txtOPCTagName.Text = If(isBACnet.Checked, "", rsDetails.Fields("fOPCTagName").Value)

            mskinpOPCDeviceAddress.Mask = ""
            mskinpOPCDeviceAddress.CtlText = rsDetails.Fields("fDeviceAddress").Value
            ' Seven digit placeholders for the device address.
            mskinpOPCDeviceAddress.Mask = "#######"
            mskinpOPCDeviceAddress.SelText = rsDetails.Fields("fDeviceAddress").Value

            ' The mask is cleared first, so either branch below can write the instance text
            ' without mask checks.
            mskInstanceNumber.Mask = ""

            Dim bFoundASIC1Device As Boolean = False

            ' For an ASIC1 BACnet device, the instance field stays empty and unmasked, and the
            ' object type and attribute combos are not reloaded.
            If isBACnet.Checked Then

                If Not IsDBNull(Utility.isASIC1Device(rsDetails.Fields("fBACnetDeviceCode").Value)) Then
                    If Utility.isASIC1Device(rsDetails.Fields("fBACnetDeviceCode").Value) Then
                        'Instance# doesn't mean anything on a BACnet device, so hide it.

                        comboAttribute.SelectedIndex = NONE_SELECTED

                        mskInstanceNumber.CtlText = ""
                        mskInstanceNumber.Mask = ""
                        mskInstanceNumber.SelText = ""

                        bFoundASIC1Device = True

                    End If
                End If
            End If

            ' Every other zone, BACnet or not, shows its instance number limited to three digits
            ' and gets its object type from fObjectCode.
            If Not bFoundASIC1Device Then

                mskInstanceNumber.CtlText = rsDetails.Fields("fInstanceNumber").Value
                mskInstanceNumber.Mask = "###"
                mskInstanceNumber.SelText = rsDetails.Fields("fInstanceNumber").Value

                ' Any code other than the two known object codes selects no type, and the
                ' attribute combo is still filled, keyed by NONE_SELECTED.
                Select Case rsDetails.Fields("fObjectCode").Value

                    Case CAL_OBJECT
                        comboObjectType.SelectedIndex = CAL_INDEX
                        'fill the combobox with the attributes for counters
                        fillAttributesCombo(CStr(CAL_INDEX), rsDetails.Fields("fAttribute").Value)

                    Case TIM_OBJECT
                        comboObjectType.SelectedIndex = TIM_INDEX
                        'fill the combobox with the attributes for summers
                        fillAttributesCombo(CStr(TIM_INDEX), rsDetails.Fields("fAttribute").Value)

                    Case Else
                        comboObjectType.SelectedIndex = NONE_SELECTED
                        'fill the combobox with the attributes for etherlink devices
                        fillAttributesCombo(CStr(NONE_SELECTED), rsDetails.Fields("fAttribute").Value)

                End Select

            End If

            If Not IsDBNull(rsDetails.Fields("fBACnetDeviceCode").Value) Then
                ' The device code is used directly as the combo index, so the combo's item order
                ' must follow the device codes. A null code selects the first item.
                BACDevType.SelectedIndex = rsDetails.Fields("fBACnetDeviceCode").Value
            Else
                BACDevType.SelectedIndex = 0
            End If

            'if the device was found in the grid then enable the update and clear button 

            cmdUpdateZone.Enabled = True
            cmdDeleteZone.Enabled = True

            ShowZoneRate(rsDetails.Fields("rRate").Value)

            If IsDBNull(rsDetails.Fields("fEtherlink_Address").Value) Then
                txtIPAddress.Text = ""
            Else
                txtIPAddress.Text = rsDetails.Fields("fEtherlink_Address").Value
            End If

            ' Set only when a zone record was found.
            gbShowingExistingZone = True

        End If

        rsDetails.Close()
    End Sub

    ''' <summary>
    ''' Returns True and warns the user, naming sContext, when the box is empty or holds only
    ''' spaces. Trim removes spaces only, not tabs.
    ''' </summary>
    Private Function IsBlankTextBox(ByRef aControl As TextBox, ByVal sContext As String) As Boolean

        If Trim(aControl.Text) = "" Then

            MsgBox("Please provide a non-blank value for " & sContext)

            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' The same check for a masked edit box. ClipText leaves out mask literals and unfilled
    ''' placeholders, so a field showing only its template counts as blank.
    ''' </summary>
    Private Function IsBlankMaskedEdit(ByRef aControl As AxMSMask.AxMaskEdBox, ByVal sContext As String) As Boolean

        If Trim(aControl.ClipText) = "" Then
            MsgBox("Please provide a non-blank value for " & sContext)
            Return True

        Else
            Return False

        End If

    End Function

End Class
