Imports System.Management

''' <summary>
''' Checks whether this machine holds a licence for a product module. It reads one encrypted line
''' from a licence file, decrypts it with the shared cTripleDES instance, and compares its
''' comma-separated fields with hardware identifiers read through WMI. LicenseStatus does the
''' parsing and returns a status string, which checkLicense and isLicenseValid turn into a Boolean
''' and a message. LicenseStatus also fills EvaluationDate, CustomerName, InstalledBy,
''' runningEvalLicense and LicensedModules, so a check must run before those fields are read. The
''' same cipher instance backs encryptPassword and decryptPassword.
''' </summary>
Public Class IxvoLor_Licensing
    ''' <summary>
    ''' Sized for Triple DES (24-byte key, 8-byte block) and handed to cTripleDES when the instance
    ''' is built, so every Encrypt and Decrypt call here uses them.
    ''' </summary>
    Private ReadOnly Key() As Byte = New Byte(23) {}
    Private ReadOnly IV() As Byte = New Byte(7) {}
    Dim DES As New cTripleDES(Key, IV)
    Private Structure HardDrive
        Dim serialNumber As String
        Dim Model As String
        Dim Type As String
    End Structure
    ''' <summary>
    ''' Set to the raw month/day/year text from the licence only when LicenseStatus returns "Eval
    ''' OK"; otherwise it keeps its previous value.
    ''' </summary>
    Public EvaluationDate As String = ""
    Public Const SILENT_MODE As Boolean = False
    Public Const VERBOSE_MODE As Boolean = True

    ''' <summary>
    ''' Module codes that Validate_Module looks for as substrings of the decrypted licence; the
    ''' _NAME constants word the refusal message and the _INDEX constants are the iModule values
    ''' that select each code.
    ''' </summary>
    Public Const MODULE_RUNTIME As String = "mRuntime"
    Public Const MODULE_CONFIGURATOR As String = "mConfigure"
    Public Const MODULE_INVOICER As String = "mInvoice"
    Public Const MODULE_WEB As String = "mWeb"

    Public CustomerName As String = ""
    Public InstalledBy As String = ""

    Public Const MODULE_RUNTIME_NAME As String = "IxvoLor Runtime Engine"
    Public Const MODULE_CONFIGURATOR_NAME As String = "IxvoLor Configuration Interface"
    Public Const MODULE_INVOICER_NAME As String = "IxvoLor Invoice Generator"
    Public Const MODULE_WEB_NAME As String = "IxvoLor Web Interface"

    Public Const MODULE_RUNTIME_INDEX As Integer = 1
    Public Const MODULE_CONFIGURATOR_INDEX As Integer = 2
    Public Const MODULE_INVOICER_INDEX As Integer = 3
    Public Const MODULE_WEB_UI_INDEX As Integer = 4

    ''' <summary>
    ''' Changed only when LicenseStatus gets far enough to test for the eval marker.
    ''' </summary>
    Public runningEvalLicense As Boolean = True
    ''' <summary>
    ''' Refilled through ByRef arguments by GetVolumeSerialNumber on each LicenseStatus call, then
    ''' compared with the licence's second to fourth fields.
    ''' </summary>
    Private sPC_MotherBoardKey As String = "" ' motherboard key
    Private sPC_WindowsKey As String = "" ' windows key
    Private sPC_MACaddress As String = "" ' MAC key
    Private hdCollection() As HardDrive
    Private LicensedModules As String = ""

    Public Enum IdentifierType
        ''' <summary>
        ''' The single member equals the configurator index, so passing it to the typed overload
        ''' checks the configurator module.
        ''' </summary>
        CONFIGURE_INTERFACES = MODULE_CONFIGURATOR_INDEX
    End Enum

    ''' <summary>
    ''' Returns "OK" for a full licence, "Eval OK" for a current evaluation, or a failure message;
    ''' callers compare against those exact strings. Any exception leaves the last message assigned,
    ''' initially the not-found text.
    ''' </summary>
    Friend Function LicenseStatus(ByVal iModule As Int16) As String

        Dim reader As System.IO.StreamReader
        Dim fileName As String = System.Reflection.Assembly.GetExecutingAssembly().Location
        fileName = fileName.Substring(0, fileName.LastIndexOf(System.IO.Path.DirectorySeparatorChar))

        Dim responseStr As String = "License.dat could not be found"

        Try
            reader = New System.IO.StreamReader("c:\\program files\\examplesoft\\ixvolor.net\\license.dat")

            Dim encrDataStr As String = reader.ReadLine()
            ' Drops the first and last characters before decrypting; an empty file or a line under
            ' two characters throws, and the caller gets the not-found message.
            encrDataStr = encrDataStr.Substring(1, encrDataStr.Length - 2)

            Dim dataStr As String = DES.Decrypt(encrDataStr)
            If dataStr = "Invalid" Then
                responseStr = "License is not valid, please contact your service provider"
                Exit Try
            End If

            ' One character is trimmed from each end, leaving a comma-separated record.
            dataStr = dataStr.Substring(1, dataStr.Length - 2)

            Dim sLicenseeName As String
            Dim sMotherBoardKey As String
            Dim sWindowsKey As String
            Dim sMACaddress As String
            Dim sPC_VolumeSerial As String
            Dim sDate As Date
            Dim idx
            Dim nextIdx
            Dim lenStr As Integer

            sPC_VolumeSerial = GetVolumeSerialNumber(sPC_MotherBoardKey, sPC_WindowsKey, sPC_MACaddress)

            ' Fields are sliced from just past one comma to the next: the C: volume serial, then
            ' motherboard serial, Windows serial and MAC. For "A,B,C,D,rest", idx ends at 7, the
            ' comma after D.
            idx = dataStr.IndexOf(",")
            sLicenseeName = dataStr.Substring(0, idx)

            lenStr = idx + 1
            idx = dataStr.IndexOf(",", lenStr)
            sMotherBoardKey = dataStr.Substring(lenStr, idx - lenStr)

            lenStr = idx + 1
            idx = dataStr.IndexOf(",", lenStr)
            sWindowsKey = dataStr.Substring(lenStr, idx - lenStr)

            lenStr = idx + 1
            idx = dataStr.IndexOf(",", lenStr)
            sMACaddress = dataStr.Substring(lenStr, idx - lenStr)

            ' The literal ",eval," anywhere in the record marks an evaluation licence, whose
            ' expiry is the text after the last comma.
            Dim evalidx As Object = dataStr.IndexOf(",eval,")
            If evalidx > -1 Then
                Dim lastIdx
                Dim allID() As String
                Dim sAllID As String
                lastIdx = dataStr.LastIndexOf(",") ' get the last one
                sAllID = dataStr.Substring(lastIdx + 1)
                allID = sAllID.Split("/")
                If allID.Length = 3 Then
                    ' Parts 0, 1 and 2 become month, day and year; non-numeric or out-of-range
                    ' parts throw into the Catch.
                    sDate = New Date(allID(2), allID(0), allID(1)) ' for date formatting
                Else
                    responseStr = "Invalid eval date format entered"
                End If
                ' Cutting here means Validate_Module and LicensedModules see only the text before
                ' the marker.
                dataStr = dataStr.Substring(0, evalidx)

                Dim strModuleName As String
                ' All four identifiers must match exactly; a mismatch rejects the licence before
                ' the date is looked at.
                If (sLicenseeName <> sPC_VolumeSerial) Or (sPC_MotherBoardKey <> sMotherBoardKey) Or (sWindowsKey <> sPC_WindowsKey) Or (sMACaddress <> sPC_MACaddress) Then
                    responseStr = "Evaluation license not valid"
                Else
                    ' The expiry day itself still passes.
                    If Now.ToShortDateString > sDate Then
                        responseStr = "Not in valid evaluation period"
                    Else
                        strModuleName = ""
                        If Validate_Module(iModule, dataStr, strModuleName) = True Then
                            responseStr = "Eval OK"
                            EvaluationDate = sAllID
                        Else
                            responseStr = "The license does not include access to the " & strModuleName
                        End If

                    End If
                End If
                runningEvalLicense = True

            Else
                ' A full licence skips the date test but needs the same four matches and the
                ' module code.
                runningEvalLicense = False
                If (sLicenseeName <> sPC_VolumeSerial) Or (sPC_MotherBoardKey <> sMotherBoardKey) Or (sWindowsKey <> sPC_WindowsKey) Or (sMACaddress <> sPC_MACaddress) Then
                    responseStr = "License not valid"
                Else
                    Dim strModuleName As String
                    strModuleName = ""
                    If Validate_Module(iModule, dataStr, strModuleName) = True Then
                        responseStr = "OK"
                    Else
                        responseStr = "The license does not include access to the " & strModuleName
                    End If
                End If
            End If

            ' Runs after a pass or a refusal, so LicensedModules and the customer fields are
            ' filled even when access is denied.
            LicensedModules = dataStr
            ' idx still points at the comma after the MAC field, so the next two fields are
            ' customer and installer. A backtick in them stands for a comma, which would otherwise
            ' split the field. If no comma follows, Substring throws and the status already chosen
            ' is returned.
            nextIdx = dataStr.IndexOf(",", idx + 1)
            CustomerName = dataStr.Substring(idx + 1, nextIdx - idx - 1)
            CustomerName = CustomerName.Trim.Replace("`", ",")

            idx = nextIdx
            nextIdx = dataStr.IndexOf(",", idx + 1)
            InstalledBy = dataStr.Substring(idx + 1, nextIdx - idx - 1)
            InstalledBy = InstalledBy.Trim.Replace("`", ",")

        Catch ex As Exception
            Exit Try
        Finally

            Try
                ' reader is Nothing when the file could not be opened; the inner Try absorbs that
                ' exception.
                reader.Close()
            Catch ex2 As Exception
            End Try

        End Try

        Return responseStr

    End Function

    ''' <summary>
    ''' Reports whether the selected module code occurs anywhere in licenseInfo and returns its
    ''' display name for the caller's message. For example, iModule 3 searches for "mInvoice". An
    ''' index outside 1 to 4 returns False and leaves sModuleName unchanged.
    ''' </summary>
    Private Function Validate_Module(iModule As Int16, licenseInfo As String, ByRef sModuleName As String) As Boolean
        Dim retStatus As Boolean
        Try
            retStatus = False
            Select Case iModule
                Case MODULE_WEB_UI_INDEX
                    retStatus = licenseInfo.IndexOf(MODULE_WEB) >= 0
                    sModuleName = MODULE_WEB_NAME
                Case MODULE_RUNTIME_INDEX
                    retStatus = licenseInfo.IndexOf(MODULE_RUNTIME) >= 0
                    sModuleName = MODULE_RUNTIME_NAME
                Case MODULE_CONFIGURATOR_INDEX
                    retStatus = licenseInfo.IndexOf(MODULE_CONFIGURATOR) >= 0
                    sModuleName = MODULE_CONFIGURATOR_NAME
                Case MODULE_INVOICER_INDEX
                    retStatus = licenseInfo.IndexOf(MODULE_INVOICER) >= 0
                    sModuleName = MODULE_INVOICER_NAME
            End Select
        Catch ex As Exception
            MsgBox("Unknown error in licensing module." & vbNewLine & ex.Message.ToString & vbNewLine & ex.InnerException.ToString & vbNewLine & ex.StackTrace.ToString)
        Finally

        End Try

        Return retStatus
    End Function
    ''' <summary>
    ''' Returns the C: volume serial and passes the motherboard serial, Windows serial and MAC back
    ''' through the ByRef arguments.
    ''' </summary>
    Public Function GetVolumeSerialNumber(ByRef MboardKey As String, ByRef WindowsKey As String, ByRef sMACaddress As String) As String
        Dim SerialNumber As String = ""
        Dim mo As ManagementObject
        Dim strQuery As String
        Dim mos As ManagementObjectSearcher

        Dim moc As ManagementObjectCollection
        Dim mods As ManagementObjectSearcher

        mos = New ManagementObjectSearcher("SELECT * FROM Win32_LogicalDisk WHERE Name = 'C:'")

        For Each mo In mos.Get
            SerialNumber = mo("VolumeSerialNumber")
            Exit For
        Next

        Dim motherBoardSearch As Object = New ManagementObjectSearcher _
            ("SELECT SerialNumber from Win32_BaseBoard")

        Dim intShader As Integer = 1

        ' Without Exit For, the last baseboard row wins; with no rows, MboardKey keeps the
        ' caller's value.
        For Each oReturn As ManagementObject In motherBoardSearch.Get()
            MboardKey = oReturn("SerialNumber")
        Next


        ' Obtains the serial number of current instance of the Windows OS
        ' (WMI Object Model - Win32_OperatingSystem Class)

        Dim winSearch As Object = New ManagementObjectSearcher _
          ("SELECT * from Win32_OperatingSystem ")

        For Each mo In winSearch.Get()
            Dim sMessage As String = ""
            WindowsKey = mo("SerialNumber").ToString
        Next

        Dim sMAC As String = ""

        strQuery = "SELECT * FROM Win32_NetworkAdapterConfiguration WHERE IPEnabled = True"

        mods = New ManagementObjectSearcher(strQuery)

        moc = mods.Get

        ' Only the first IP-enabled adapter is used, with colons removed.
        For Each mo In moc
            sMAC = mo("MacAddress").ToString().Replace(":", "")
            sMACaddress = sMAC
            Exit For
        Next

        ' With no IP-enabled adapter the MAC field must read "101" for the licence to match.
        If sMAC = "" Then
            sMACaddress = "101"
        End If

        Return SerialNumber
    End Function
    ''' <summary>
    ''' On failure strStatus gets the LicenseStatus text; on success it is written only when
    ''' bVerbose is True, otherwise it keeps the caller's value.
    ''' </summary>
    Public Function checkLicense(ByVal bVerbose As Boolean, ByVal iModule As Int16, ByRef strStatus As String) As Boolean
        Dim sOKstatus As Boolean
        Try
            sOKstatus = False
            Dim statStr As String = LicenseStatus(iModule)
            If statStr = "OK" Then
                sOKstatus = True
                If bVerbose = False Then
                    Exit Try
                End If
                strStatus = "Full-time license includes this module"

            ElseIf statStr = "Eval OK" Then
                sOKstatus = True
                If bVerbose = True Then
                    strStatus = "Evaluation license valid for today"
                End If

            Else
                strStatus = statStr
            End If

        Catch ex As Exception
            Exit Try
        Finally

        End Try

        Return sOKstatus

    End Function

    ''' <summary>
    ''' Checks the module's licence as the form above does; InterfaceList gets the licensed modules
    ''' only from a licence that passes.
    ''' </summary>
    Public Function checkLicense(ByVal bVerbose As Boolean, ByVal iType As IdentifierType, ByRef strStatus As String, ByRef InterfaceList As String, ByVal bCheckPhone As Boolean, ByRef DefaultTCPPort As String, ByRef TenantConfiguredForPhone As Boolean) As Boolean
        ' LicensedModules is filled by the LicenseStatus call inside this check, so it is read
        ' only after the check passes.
        If Not checkLicense(bVerbose, CShort(iType), strStatus) Then Return False
        InterfaceList = LicensedModules
        Return True
    End Function

    Public Function encryptPassword(ByVal sPassword As String) As String
        ' Shares the licence cipher instance, and so the same Key and IV.
        Return DES.Encrypt(sPassword)
    End Function

    Public Function decryptPassword(ByVal sPassword As String) As String
        Return DES.Decrypt(sPassword)
    End Function

    ''' <summary>
    ''' An empty sDate means a full-time licence. Otherwise it is parsed as month/day/year, like
    ''' EvaluationDate; a malformed date throws into the Catch and returns False without setting
    ''' strStatus.
    ''' </summary>
    Public Function checkEvalPeriod(ByVal bVerbose As Boolean, ByVal sDate As String, ByRef strStatus As String) As Boolean

        Dim sOKstatus As Boolean
        Try
            sOKstatus = False
            If sDate <> "" Then
                Dim allID() As String = sDate.Split("/")
                Dim sExpirationDate As New Date(allID(2), allID(0), allID(1))
                ' Only an expiry strictly before today fails, so the expiry day still counts.
                If sExpirationDate < Date.Now.ToShortDateString Then
                    strStatus = "Evaluation period expired"
                    Exit Try
                End If
                sOKstatus = True
                If bVerbose = True Then
                    strStatus = "Evaluation license OK"
                End If

            Else
                sOKstatus = True
                If bVerbose = True Then
                    strStatus = "Full-time license in place"
                End If
            End If

        Catch ex As Exception
            Exit Try
        Finally

        End Try

        Return sOKstatus

    End Function
    ''' <summary>
    ''' strStatus is cleared first, so a passing check leaves it empty; assigning to the function
    ''' name supplies the return value.
    ''' </summary>
    Public Function isLicenseValid(ByVal iModule As Int16, ByRef strStatus As String) As Boolean
        Try
            strStatus = ""
            isLicenseValid = False
            Dim statStr As String
            statStr = LicenseStatus(iModule)
            Select Case statStr
                Case "OK", "Eval OK"
                    isLicenseValid = True
                Case Else
                    strStatus = statStr
            End Select

        Catch ex As Exception
            Exit Try
        End Try

    End Function

End Class
