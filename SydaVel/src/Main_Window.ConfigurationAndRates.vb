' Loads configuration, contact and billing-rate data through the ADODB connection in activeConn
' into the form's controls and module-level fields, so the rest of the form can use those values
' without querying again. Each loader runs one SQL query, reads from the first row and closes the
' recordset when done. Pulldowns are filled alongside arrays of primary keys whose slots start at
' 1, so combo item i matches slot i + 1, while the rates grid's row i matches RateGridPKs slot i.
' A pulldown must be filled before anything selects from it by key, such as ShowZoneRate or the
' master-tenant lookup.
Option Strict Off
Option Explicit On

Imports System.IO
Imports ADODB

Partial Friend Class Main_Window
    Inherits System.Windows.Forms.Form


    'Variable to hold state, country, rate and tenant pk's 

    'variables to store config table fields so the
    'controls can work without the database

    Public Sub getContactInfo(ByRef sEmailAddress As String, ByRef sPhoneNumber As String, ByRef sWebURL As String)
        ' Returns the management email, phone and web address through the ByRef arguments, read
        ' from the first row of tbl_Configuration. Email and phone are reset to empty first, but
        ' sWebURL is not, so on an empty table or a null column it keeps whatever value the caller
        ' passed in.
        Dim thisRecordset As ADODB.Recordset
        Dim sSQL As String

        Try

            'Initialize things for the query
            sEmailAddress = ""
            sPhoneNumber = ""
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            sSQL = "SELECT fManagementEmail, fManagementPhone, fWebURL FROM tbl_Configuration"
            thisRecordset = activeConn.Execute(sSQL)

            ' Leaving here with Exit Sub still runs the Finally block, so the wait cursor is
            ' restored and the recordset is closed.
            If thisRecordset.EOF Then Exit Sub
            thisRecordset.MoveFirst()

            If Not IsDBNull(thisRecordset.Fields("fManagementPhone").Value) Then sPhoneNumber = CStr(thisRecordset.Fields("fManagementPhone").Value)

            If Not IsDBNull(thisRecordset.Fields("fManagementEmail").Value) Then sEmailAddress = CStr(thisRecordset.Fields("fManagementEmail").Value)

            If Not IsDBNull(thisRecordset.Fields("fWebURL").Value) Then sWebURL = CStr(thisRecordset.Fields("fWebURL").Value)
        Catch ex As Exception
            ' Any error is shown to the user and not rethrown, so callers get whatever values were
            ' set before the failure.
            MsgBox(ex.Message.ToString & vbCrLf & vbCrLf & If(ex.InnerException Is Nothing, "", ex.InnerException.ToString) & vbCrLf & vbCrLf &
                   ex.StackTrace.ToString)
        Finally
            Cursor.Current = System.Windows.Forms.Cursors.Default
            ' The inner Try swallows the error Close raises when the query failed and
            ' thisRecordset was never assigned.
            Try
                thisRecordset.Close()
            Catch
            End Try
        End Try

    End Sub

    Public Sub Read_DBMaint_Data_fromDB()


        Try
        Catch e As Exception
        End Try


    End Sub


    Public Sub ReadConfigurationData_fromDB()
        ' Fills the configuration tab from the single tbl_Configuration row and also caches URLs,
        ' phone, email and intro text in form fields. Both joins are LEFT joins, so the
        ' configuration row is returned even when it has no address or the address has no state.
        Dim setup_rs As ADODB.Recordset
        Dim sSQL As String
        

        Try
            'setup the comand object
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            'execute an SQL statement on that active connection
            sSQL = "SELECT tbl_Configuration.*, tbl_Address.*, tbl_State_Province_Country.* " &
                   "FROM (tbl_Configuration LEFT JOIN tbl_Address " &
                   " ON tbl_Configuration.rManagementCompanyAddress = tbl_Address.fPK) " &
                   " LEFT JOIN tbl_State_Province_Country ON tbl_Address.rState_Province = " &
                   " tbl_State_Province_Country.fPK "

            setup_rs = activeConn.Execute(sSQL)

            If setup_rs.EOF Then Exit Sub
            setup_rs.MoveFirst()

            'initialize the string for the masked field 
            Dim sPhoneNumCleanup As String
            ' Strips brackets, spaces and dashes so only the digits reach the masked box; for
            ' example "(555) 123-4567" becomes "5551234567".
            sPhoneNumCleanup = ""

            txtPropMgrName.Text = setup_rs.Fields("fManagementCompany").Value
            txtServiceProviderName.Text = setup_rs.Fields("fServiceProvider").Value
            sPhoneNumCleanup = setup_rs.Fields("fServiceProviderPhone").Value.ToString()  'clean up the fone number so it works with the masked control
            sPhoneNumCleanup = sPhoneNumCleanup.Replace("(", "")
            sPhoneNumCleanup = sPhoneNumCleanup.Replace(")", "")
            sPhoneNumCleanup = sPhoneNumCleanup.Replace(" ", "")
            sPhoneNumCleanup = sPhoneNumCleanup.Replace("-", "")
            mskServiceProviderPhone.Text = sPhoneNumCleanup

            txtDBVersion.Text = CStr(setup_rs.Fields("fDatabaseVersion").Value)

            'addresses
            If IsDBNull(setup_rs.Fields("rManagementCompanyAddress").Value) Then
                'no address, so we need to put in default values
            Else
                ' ManagementAddressPK is kept only when an address is linked, so it can be matched
                ' to tbl_Address.fPK later.
                ManagementAddressPK = setup_rs.Fields("rManagementCompanyAddress").Value
                If IsDBNull(setup_rs.Fields("fStreet").Value) Then
                    txtManagementAddress1.Text = ""

                Else
                    txtManagementAddress1.Text = setup_rs.Fields("fStreet").Value
                End If
                If IsDBNull(setup_rs.Fields("fStreet2").Value) Then
                    txtManagementAddress2.Text = ""

                Else
                    txtManagementAddress2.Text = setup_rs.Fields("fStreet2").Value
                End If
                If IsDBNull(setup_rs.Fields("fStreet3").Value) Then
                    txtManagementAddress3.Text = ""

                Else
                    txtManagementAddress3.Text = setup_rs.Fields("fStreet3").Value

                End If
                ' The third address line is loaded but kept hidden.
                txtManagementAddress3.Visible = False

                If IsDBNull(setup_rs.Fields("fCity").Value) Then
                    txtManagementCity.Text = ""
                Else
                    txtManagementCity.Text = setup_rs.Fields("fCity").Value
                End If

                If IsDBNull(setup_rs.Fields("fZip_PostalCode").Value) Then
                    txtManagementZipCode.Text = ""
                Else
                    txtManagementZipCode.Text = setup_rs.Fields("fZip_PostalCode").Value

                End If
                ' The state code from the joined state table is turned into a position in the
                ' state pulldown by FindComboIndex.
                cboManagementState.SelectedIndex = Me.FindComboIndex(cboManagementState, CStr(setup_rs.Fields("fStateCode2").Value))
                If IsDBNull(setup_rs.Fields("fCountryName").Value) Then
                    txtManagementCountry.Text = DEFAULT_COUNTRY
                Else
                    txtManagementCountry.Text = CStr(setup_rs.Fields("fCountryName").Value)

                End If

            End If

            'Web address
            If IsDBNull(setup_rs.Fields("fWebURL").Value) Then
                txtURL.Text = "http://"
                WebsiteURL = ""
            Else
                txtURL.Text = setup_rs.Fields("fWebURL").Value
                WebsiteURL = txtURL.Text
            End If
            If IsDBNull(setup_rs.Fields("fLocalURL").Value) Then
                txtLocalURL.Text = "http://"
                LocalURL = ""
            Else
                txtLocalURL.Text = setup_rs.Fields("fLocalURL").Value
                LocalURL = txtLocalURL.Text
            End If
            'Installation folder
            If IsDBNull(setup_rs.Fields("fInstallFolder").Value) Then
                txtInstallFolder.Text = ""

            Else
                txtInstallFolder.Text = setup_rs.Fields("fInstallFolder").Value
            End If

            'Session timeout
            If IsDBNull(setup_rs.Fields("fSessionTimeout").Value) Then
                ' A null timeout falls back to the third entry of the timeout list.
                cboSessionTimeout.SelectedIndex = 2
            Else

                ' CInt before CStr turns a stored numeric value into whole-number text, such as
                ' 20.0 into "20", so it can match the pulldown's text.
                cboSessionTimeout.SelectedIndex = FindComboIndex(cboSessionTimeout, CStr(CInt(setup_rs.Fields("fSessionTimeout").Value)))
            End If

            'Max Hours
            If IsDBNull(setup_rs.Fields("fMAXRequestHours").Value) Then
                cboMaxHours.SelectedItem = DEFAULT_MAX_HOURS
            Else
                ' The same whole-number conversion is used for each of the four request-limit
                ' pulldowns.
                cboMaxHours.SelectedIndex = FindComboIndex(cboMaxHours, CInt(setup_rs.Fields("fMAXRequestHours").Value).ToString())
            End If


            'Max Minutes
            If IsDBNull(setup_rs.Fields("fMAXRequestMinutes").Value) Then
                cboMaxMins.SelectedValue = DEFAULT_MAX_MINUTES
            Else
                cboMaxMins.SelectedIndex = FindComboIndex(cboMaxMins, CInt(setup_rs.Fields("fMAXRequestMinutes").Value).ToString())
            End If

            'Min Hours
            If IsDBNull(setup_rs.Fields("fMINRequestHours").Value) Then
                cboMinHours.SelectedValue = DEFAULT_MIN_HOURS
            Else
                cboMinHours.SelectedIndex = FindComboIndex(cboMinHours, CInt(setup_rs.Fields("fMINRequestHours").Value).ToString())
            End If


            'Min minutes
            If IsDBNull(setup_rs.Fields("fMINRequestMinutes").Value) Then
                cboMinMinutes.SelectedValue = DEFAULT_MIN_MINUTES
            Else
                cboMinMinutes.SelectedIndex = FindComboIndex(cboMinMinutes, CInt(setup_rs.Fields("fMINRequestMinutes").Value).ToString())
            End If


            'Set up the tenant pulldown 
            PopulateTenantPulldownList(comboMasterTenant)
            'Default tenant is the one running this program
            If IsDBNull(setup_rs.Fields("rMasterTenant").Value) Then

                ' NONE_SELECTED is used when no master tenant is configured.
                comboMasterTenant.SelectedIndex = NONE_SELECTED
            Else
                Dim sPK As String
                sPK = CStr(setup_rs.Fields("rMasterTenant").Value)
                ' PopulateTenantPulldownList must run first, because this lookup depends on
                ' TenantPKs lining up with the freshly filled pulldown.
                ShowSelectedTenant_byPK(sPK, comboMasterTenant)

            End If

            'text of the intro letter
            If System.IO.File.Exists("IntroLetter.txt") Then
                Dim theIntro As StreamReader
                ' The relative file name is resolved against the process's current directory, not
                ' the program's folder.
                theIntro = New StreamReader("IntroLetter.txt")
                WelcomeIntroText = theIntro.ReadToEnd
                theIntro.Close()
                txtUserIntroLetter.Text = WelcomeIntroText
            End If

            'Services contact info
            If IsDBNull(setup_rs.Fields("fManagementPhone").Value) Then
                edManagementPhone.Text = ""
                ManagementPhone = ""
            Else
                edManagementPhone.Text = CStr(setup_rs.Fields("fManagementPhone").Value)
                ManagementPhone = CStr(setup_rs.Fields("fManagementPhone").Value)
            End If
            If IsDBNull(setup_rs.Fields("fManagementEmail").Value) Then
                txtManagementEmail.Text = ""
                ManagementEmail = ""
            Else
                txtManagementEmail.Text = setup_rs.Fields("fManagementEmail").Value
                ManagementEmail = CStr(setup_rs.Fields("fManagementEmail").Value)
            End If

            'use new invoice calculator 
            If IsDBNull(setup_rs.Fields("fUseNewInvoiceCalculator").Value) Then

                chkUseNewInvoicing.Checked = False
            Else
                ' CBool turns the stored flag into the check box state; a null flag leaves the box
                ' unchecked.
                chkUseNewInvoicing.Checked = CBool(setup_rs.Fields("fUseNewInvoiceCalculator").Value)
            End If

        Catch ex As Exception
            MsgBox(ex.Message.ToString & vbCrLf & vbCrLf & If(ex.InnerException Is Nothing, "", ex.InnerException.ToString) & vbCrLf & vbCrLf & ex.StackTrace.ToString)
        Finally
            'Close the recordset
            Try
                setup_rs.Close()
            Catch ex As Exception
            End Try
            Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Fills the given combo with the names of tenants whose fDeleted is 0, sorted by name, and
    ''' rebuilds TenantPKs to match. Item i of the combo pairs with TenantPKs(i + 1); for example
    ''' the first name, at index 0, has its key in TenantPKs(1).
    ''' </summary>
    Public Sub PopulateTenantPulldownList(ByRef thisComboBox As ComboBox)
        'Populates the tenant pulldown list and gets the PK's
        'this way PK and combo box can be matched 
        Dim sSQL As String
        Dim thisCount As Short
        Dim setup_rs As ADODB.Recordset

        sSQL = "SELECT fName, fPK FROM tbl_Tenant WHERE fDeleted = " & 0 & " ORDER BY fName ASC"
        setup_rs = activeConn.Execute(sSQL)

        ' Slot 0 of TenantPKs is left unused; counting starts at 1.
        thisCount = 1

        thisComboBox.Items.Clear()
        If setup_rs.EOF Then
        Else
            setup_rs.MoveFirst()

            While setup_rs.EOF = False
                'populate the pulldown lists
                thisComboBox.Items.Add(setup_rs.Fields("fName").Value)
                'resize the array to hold the values that will be stored in the pulldown list
                ReDim Preserve TenantPKs(thisCount)
                ' Keys are trimmed text so they can be compared directly with the string key
                ' passed to the tenant lookup.
                TenantPKs(thisCount) = Trim(CStr(setup_rs.Fields("fPK").Value))
                setup_rs.MoveNext()
                thisCount = thisCount + 1
            End While

        End If
        setup_rs.Close()
    End Sub
    ''' <summary>
    ''' Empties a VBA-style Collection by removing its first member, at index 1, until none remain.
    ''' </summary>
    Private Sub ClearCollection(ByRef aColl As Collection)
        While (aColl.Count > 0)
            aColl.Remove(1)
        End While
    End Sub
    ''' <summary>
    ''' The mask is removed before the text is emptied and put back afterwards, so the box ends up
    ''' blank with the same mask as before.
    ''' </summary>
    Private Sub ClearMaskedInput(ByRef aMaskedInputBox As AxMSMask.AxMaskEdBox, ByRef theMask As String)
        aMaskedInputBox.Mask = ""
        aMaskedInputBox.CtlText = ""
        aMaskedInputBox.Mask = theMask
    End Sub

    ''' <summary>
    ''' Refills the rates grid with one row per billing rate that has matching units and control
    ''' type. Rows start at 1 below the title row, and RateGridPKs(n) holds the key of the rate
    ''' shown on grid row n.
    ''' </summary>
    Public Sub ReadRates_fromDB()
        'gets the list of billing rates and populates the main grid
        Dim setup_rs As ADODB.Recordset
        Dim sSQL As String
        Dim thisCount As Short
        Dim theLine As String

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        sSQL = "SELECT tbl_BillingRate.fPK AS RatePK, tbl_BillingUnits.fName as BillingUnits, " & _
               " tbl_ControlType.fName as ControlType, fRate as Rate, tbl_BillingRate.fName as RateName " & _
               " FROM (tbl_BillingRate INNER JOIN tbl_BillingUnits ON tbl_BillingRate.rUnits = tbl_BillingUnits.fPK) " & _
               " INNER JOIN tbl_ControlType ON tbl_BillingRate.rControlType = tbl_ControlType.fPK "
        setup_rs = activeConn.Execute(sSQL)

        thisCount = 1
        theLine = ""
        If setup_rs.EOF Then
        Else
            setup_rs.MoveFirst()


            While setup_rs.EOF = False
                'if we are about to run out of display slots on the grid
                If thisCount >= gridRates.Rows Then
                    gridRates.Rows = thisCount + 1
                End If
                'Populate the array of key values associated with the grid
                ReDim Preserve RateGridPKs(thisCount + 1)
                RateGridPKs(thisCount) = setup_rs.Fields("RatePK").Value

                theLine = setup_rs.Fields("RateName").Value & vbTab & setup_rs.Fields("Rate").Value & vbTab & _
                          setup_rs.Fields("BillingUnits").Value & vbTab & setup_rs.Fields("ControlType").Value
                ' The tab-separated line fills the name, rate, units and type columns of a new row
                ' inserted at thisCount; older rows are pushed down below it.
                gridRates.AddItem(theLine, thisCount)
                setup_rs.MoveNext()
                thisCount = thisCount + 1

            End While
        End If
        setup_rs.Close()
        ' This drops the spare rows left at the bottom, and every old row when there are no rates.
        gridRates.Rows = thisCount
        gridRates.Size = New System.Drawing.Size(600, 240)
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Fills comboRate with rate names sorted by name and rebuilds two matching arrays:
    ''' RateComboUnits holds the display text of rate and units, such as "12.5 Hours", and
    ''' RateComboPKs holds the key. Both use slot i + 1 for combo item i.
    ''' </summary>
    Public Sub PopulateBillingRatePulldown()
        'Populates the billing rate pulldown list and gets the PK's
        'this way PK and combo box can be matched 
        'Populates the billing rate pulldown with values and PK's
        Dim sSQL As String
        Dim thisCount As Short
        Dim setup_rs As ADODB.Recordset


        sSQL = "SELECT tbl_BillingRate.fPK as RatePK, tbl_BillingRate.fName as RateName, " & _
                " tbl_BillingRate.fRate, tbl_BillingUnits.fName as RateUnits " & _
                " FROM tbl_BillingRate INNER JOIN tbl_BillingUnits ON tbl_BillingRate.rUnits = tbl_BillingUnits.fPK " & _
                " ORDER BY tbl_BillingRate.fName ASC"
        setup_rs = activeConn.Execute(sSQL)

        thisCount = 1

        comboRate.Items.Clear()
        If setup_rs.EOF Then
        Else
            setup_rs.MoveFirst()

            While setup_rs.EOF = False
                'populate the pulldown lists
                comboRate.Items.Add(setup_rs.Fields("RateName").Value)
                'resize the array to hold the values that will be stored in the pulldown list
                ReDim Preserve RateComboUnits(thisCount)
                RateComboUnits(thisCount) = CStr(setup_rs.Fields("fRate").Value) & " " & setup_rs.Fields("RateUnits").Value
                'resize the array to hold the values that will be stored in the key list

                ReDim Preserve RateComboPKs(thisCount)
                RateComboPKs(thisCount) = CStr(setup_rs.Fields("RatePK").Value)

                setup_rs.MoveNext()
                thisCount = thisCount + 1
            End While

        End If
        setup_rs.Close()
    End Sub

    ''' <summary>
    ''' Selects the rate whose key matches thisRatePK in comboRate and shows its rate and units in
    ''' lblBillingRate. The search runs over slots 1 to the item count; for example a match in slot
    ''' 3 selects combo index 2. When no key matches, the selection and label are left unchanged.
    ''' </summary>
    Public Sub ShowZoneRate(ByRef thisRatePK As String)
        'find thie line it's on so it can be flagged
        Dim lineToSelect As Short
        Dim findLine As Short
        Dim numberOfLines As Short

        numberOfLines = comboRate.Items.Count

        For findLine = 1 To numberOfLines
            If RateComboPKs(findLine) = thisRatePK Then
                lineToSelect = findLine - 1
                comboRate.SelectedIndex = lineToSelect
                lblBillingRate.Text = RateComboUnits(findLine)
                Exit For
            End If
        Next findLine


    End Sub
    ''' <summary>
    ''' Sets up the rates grid's column widths, alignment and titles, then fills the units and
    ''' control-type pulldowns with parallel key arrays, so item i of comboRateUnits matches
    ''' RateUnitPKs(i + 1) and item i of comboRateType matches RateTypePKs(i + 1).
    ''' </summary>
    Public Sub InitRateData()
        Dim setup_rs As ADODB.Recordset
        Dim sSQL As String
        Dim thisCount As Short

        'Set column headings and column widths
        gridRates.set_ColWidth(RATES_NAME_COL, 3800)
        gridRates.set_ColWidth(RATES_RATE_COL, 1500)
        gridRates.set_ColWidth(RATES_UNITS_COL, 1200)
        gridRates.set_ColWidth(RATES_TYPE_COL, 4500)
        gridRates.set_ColAlignment(RATES_NAME_COL, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
        gridRates.set_ColAlignment(RATES_RATE_COL, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
        gridRates.set_ColAlignment(RATES_UNITS_COL, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
        gridRates.set_ColAlignment(RATES_TYPE_COL, MSFlexGridLib.AlignmentSettings.flexAlignRightCenter)
        gridRates.set_TextMatrix(TITLE_ROW, RATES_NAME_COL, "Name")
        gridRates.set_TextMatrix(TITLE_ROW, RATES_RATE_COL, "Billing Rate")
        gridRates.set_TextMatrix(TITLE_ROW, RATES_UNITS_COL, "Units")
        gridRates.set_TextMatrix(TITLE_ROW, RATES_TYPE_COL, "Type")
        'sort out the units (hours, minutes, days, shifts, etc)

        sSQL = "SELECT * FROM tbl_BillingUnits"
        setup_rs = activeConn.Execute(sSQL)
        RATE_MASK = "99.00"
        thisCount = 1

        If setup_rs.EOF Then
        Else
            setup_rs.MoveFirst()

            While setup_rs.EOF = False
                ReDim Preserve RateUnitPKs(thisCount)
                RateUnitPKs(thisCount) = CStr(setup_rs.Fields("fPK").Value)
                ' Units are appended without clearing the pulldown first, so each name lines up
                ' with the key stored in the same pass.
                comboRateUnits.Items.Add(setup_rs.Fields("fName").Value)
                setup_rs.MoveNext()
                thisCount = thisCount + 1
            End While


        End If
        setup_rs.Close()


        'control types (vol/money  based)

        sSQL = "SELECT * FROM tbl_ControlType"
        setup_rs = activeConn.Execute(sSQL)

        ' The counter is reset so the control-type keys also start at slot 1.
        thisCount = 1
        If setup_rs.EOF Then
        Else
            setup_rs.MoveFirst()


            While setup_rs.EOF = False
                ReDim Preserve RateTypePKs(thisCount)
                RateTypePKs(thisCount) = CStr(setup_rs.Fields("fPK").Value)
                comboRateType.Items.Add(setup_rs.Fields("fName").Value)
                setup_rs.MoveNext()
                thisCount = thisCount + 1
            End While

        End If
        setup_rs.Close()
    End Sub


End Class
