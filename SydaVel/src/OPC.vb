Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Holds one OPC Automation server connection shared by the methods below. The one-item arrays are
''' used only at index 1, because the automation calls count items from 1.
''' </summary>
Public Class OPC

    Private Server As OPCAutomation.OPCServer
    Private ItemIDs(1) As String                                               'must start at "1"
    Private accessPaths(1) As String
    Private ClientHandles(1) As Integer                                        'must start at "1"
    Private DataTypes(1) As Short
    Private Int32Values(1) As Integer
    Private Values(1) As Object
    Private serverHandles As System.Array
    Private Errors As System.Array
    ''' <summary>
    ''' Each write and each read-back is tried at most three times.
    ''' </summary>
    Private Const OPC_WRITE_RETRY_COUNT As Short = 3
    Private Const OPC_READ_RETRY_COUNT As Short = 3

    ''' <summary>
    ''' Sleep blocks the calling thread. After connecting, the pauses in one override request can
    ''' add up to about 7 seconds.
    ''' </summary>
    Public Declare Sub Sleep Lib "kernel32.dll" (ByVal dwDelay As Int32)

    ''' <summary>
    ''' Returns True when the controller point ends up holding at least RequestedTime, or one less
    ''' after a write. If the first read already shows that, nothing is written. Otherwise the value
    ''' is written and then read back.
    ''' </summary>
    Public Function SendOverrideRequest_to_ControlSystem(ByVal OPCDevice As String, _
            ByVal OPCAddress As Short, ByVal InstanceNum As Short, ByVal RequestedTime As Integer, _
            ByVal ObjectType As String, ByVal ObjectAttribute As String) As Boolean

        'NOTE: this OPC Write code has been rewritten to handle the strange .NET invocation
        'of COM collections.  The TYPE member does not seem to be implemented (Nonexistent Entry Point)
        'so this code uses AddItems instead of Add

        Dim sOPCValue As Object
        Dim iFailureCounter As Integer
        Dim iGroup As OPCAutomation.OPCGroup
        Dim iGroups As OPCAutomation.OPCGroups
        Dim iItems As OPCAutomation.OPCItems
        Dim iReturn As Boolean
        iFailureCounter = 0

        Try
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

            'Create an instance of the LinkOPC server then create a new OPC group.
            If getOPCServer(Server) Then
                iGroups = Server.OPCGroups

                iGroup = iGroups.Add("AfterHours")

                iGroup.UpdateRate = 1000
                iGroup.IsActive = True
                iGroup.IsSubscribed = iGroup.IsActive
                iItems = iGroup.OPCItems

                'Add an item to the LinkOPC group so we can read it back.
                ItemIDs(1) = OPCDevice & ".@" _
                             & CStr(OPCAddress) & "." & ObjectType & "." & ObjectAttribute & "#" & CStr(InstanceNum)
                Int32Values(1) = RequestedTime
                Values(1) = Int32Values(1)      'write an Int
                DataTypes(1) = CShort(vbInteger)
                ClientHandles(1) = 1
                accessPaths(1) = ""    'blank to appease VB .NET 2003
                ' serverHandles and Errors are filled here and reused by SyncWrite and Remove.
                iItems.AddItems(1, ItemIDs, ClientHandles, serverHandles, Errors, DataTypes, accessPaths)
                Sleep(250)  'sometimes this item is not defined
                Dim ValueHandle As Short = CShort(ClientHandles(1))
                Dim FetchCounter As Integer = 0

                ' A nonzero Errors(1) from AddItems means the server did not add the item, so no
                ' write is tried.
                If Errors(1) = 0 Then
                    'read it back
                    Do While FetchCounter < 2
                        ' Up to two reads are made while the value is empty. A value at or above
                        ' RequestedTime ends the request as successful with no write, and a lower
                        ' value goes on to the write.
                        iItems.Item(1).Read(ValueHandle, sOPCValue)
                        Sleep(1000)  'sometimes this item is not defined

                        If IsNothing(sOPCValue) Then
                            FetchCounter += 1
                        ElseIf sOPCValue >= RequestedTime Then
                            SendOverrideRequest_to_ControlSystem = True
                            iReturn = True
                            Exit Function
                        Else
                            Exit Do
                        End If
                    Loop

                    Do While Not iReturn And iFailureCounter < OPC_WRITE_RETRY_COUNT
                        iGroup.SyncWrite(1, serverHandles, Values, Errors)

                        'If Percent Change is set to 0, a successfull write is always triggered.
                        If Errors(1) = 0 Then
                            iReturn = True
                        Else
                            ' The two error codes below end the retries at once, while other
                            ' errors wait 500 ms and retry.
                            iFailureCounter += 1

                            'if server item is not defined then get the heck outta here...
                            If Errors(1) = -2147467259 Or Errors(1) = OPCAutomation.OPCErrors.OPC_E_INVALIDITEMID Then
                                iFailureCounter = OPC_WRITE_RETRY_COUNT
                            Else
                                Sleep(500)
                            End If

                            ' The error is shown only once, after the last attempt.
                            If iFailureCounter = OPC_WRITE_RETRY_COUNT Then printOPC_Error()
                        End If
                    Loop

                Else
                    printOPC_Error()
                End If

                ValueHandle = CShort(ClientHandles(1))
                FetchCounter = 0
                ' The read-back runs only after a successful write.
                Do While FetchCounter < OPC_READ_RETRY_COUNT And iReturn
                    iItems.Item(1).Read(ValueHandle, sOPCValue)
                    FetchCounter += 1
                    If IsNothing(sOPCValue) Then
                        Sleep(1000)  'sometimes this item is not defined
                    Else
                        ' One below the requested value is still accepted. For 120, a read of 119
                        ' passes, while 118 fails and is read again.
                        If sOPCValue < RequestedTime - 1 Then
                            ' File number 1 must already be open for PrintLine.
                            PrintLine(1, "Write= FALSE (" & CStr(RequestedTime) & "), read value = " & sOPCValue)
                            SendOverrideRequest_to_ControlSystem = False
                            Sleep(1000)
                        Else
                            SendOverrideRequest_to_ControlSystem = True
                            Exit Do
                        End If
                    End If
                Loop

                'Remove the item that was just added to the group earlier.
                iItems.Remove(1, serverHandles, Errors)
                Sleep(150)

                'Remove the groups from the LinkOPC server
                CType(Server, OPCAutomation.IOPCAutoServer).OPCGroups.RemoveAll()
            Else
                SendOverrideRequest_to_ControlSystem = False
            End If

        Catch ex As Exception
            SendOverrideRequest_to_ControlSystem = False
            PrintLine(1, ex.Message)
            PrintLine(1, ex.ToString)
            PrintLine(1, ex.StackTrace)
        Finally

            Try
                ' The group goes on every way out, also the early return above and an error, so
                ' the next request can add it again under the same name.
                If Server IsNot Nothing Then CType(Server, OPCAutomation.IOPCAutoServer).OPCGroups.RemoveAll()
            Catch ex As Exception
                PrintLine(1, ex.Message)
                PrintLine(1, ex.ToString)
                PrintLine(1, ex.StackTrace)
            End Try

        End Try

    End Function

    'Create an instance of the LinkOPC server.
    Private Function getOPCServer(ByRef thisServer As OPCAutomation.OPCServer) As Boolean

        ' Reuses the server when its start time checks out, and otherwise connects a new one.
        ' Returns True only after a check passes, with at most two new connections per call.
        ' Exceptions are shown in a message box and give False.
        Dim connectionAttempts As Integer = 1

        Try
            getOPCServer = False
            Do While connectionAttempts < 3
                If Not OPCServer_isAvailable(thisServer) Then           'test to see if the OPC server was terminated
                    connectionAttempts += 1
                    ' A server object that failed the check is let go before a new one is made.
                    If thisServer IsNot Nothing Then
                        Try
                            thisServer.Disconnect()
                            Marshal.ReleaseComObject(thisServer)
                        Catch
                        End Try
                    End If
                    thisServer = New OPCAutomation.OPCServerClass
                    CType(thisServer, OPCAutomation.IOPCAutoServer).Connect("ASIControls.LinkOPC.1", "")
                    Sleep(1000)
                    CType(thisServer, OPCAutomation.IOPCAutoServer).OPCGroups.DefaultGroupUpdateRate = 1000
                Else
                    getOPCServer = True
                    Exit Do
                End If
            Loop

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & vbCrLf & ex.ToString & vbCrLf & vbCrLf & ex.StackTrace)
        Finally
            ' This also ends the wait cursor set by SendOverrideRequest_to_ControlSystem.
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        End Try

    End Function

    Private Sub printOPC_Error()
        If Errors(1) = OPCAutomation.OPCErrors.OPC_E_INVALIDITEMID Then
            MsgBox(DateTime.Now.TimeOfDay.ToString & " OPC failure, error = OPC_E_INVALIDITEMID: the item ID does not conform to the server's syntax.")
        Else
            MsgBox(DateTime.Now.TimeOfDay.ToString & " OPC failure, error =" & Errors(1))
        End If
        MsgBox(ItemIDs(1).ToString & ", " & ClientHandles(1).ToString & ", " & serverHandles(1).ToString & _
            ", " & Errors(1).ToString & ", " & DataTypes(1).ToString & ", " & accessPaths(1).ToString)
    End Sub

    ''' <summary>
    ''' True only for an existing server whose StartTime is before the current UTC time. Any
    ''' exception while reading it is logged and gives False.
    ''' </summary>
    Public Function OPCServer_isAvailable(ByRef thisServer As OPCAutomation.OPCServer) As Boolean

        Try

            OPCServer_isAvailable = False
            If Not IsNothing(thisServer) Then
                If thisServer.StartTime < Date.UtcNow Then  'the server life-time seems to be in UTC.
                    OPCServer_isAvailable = True
                End If
            End If

        Catch ex As Exception
            PrintLine(1, ex.Message)
            PrintLine(1, ex.ToString)
            PrintLine(1, ex.StackTrace)
        End Try

    End Function

    ''' <summary>
    ''' Checks that a controller point exists by adding it to a temporary group. thisTag receives
    ''' the built item ID once a server is available. The shared server is always disconnected and
    ''' released at the end, so the next call connects again.
    ''' </summary>
    Friend Function VerifyOPCTag(ByRef thisTag As String, ByRef OPCDevice As String, ByRef OPCAddress As Short, ByRef InstanceNum As Short, ObjectType As String, ObjectAttribute As String) As Boolean

        Dim thisGroup As OPCAutomation.OPCGroup
        Dim thisGroups As OPCAutomation.OPCGroups
        Dim thisItems As OPCAutomation.OPCItems
        Dim ItemIDs(1) As String
        Dim accessPaths(1) As String
        Dim ClientHandles(1) As Integer
        Dim DataTypes(1) As Short
        Dim Int32Values(1) As Integer
        Dim Values(1) As Object
        Dim itemServerHandles As System.Array
        Dim Errors As System.Array

        Try

            VerifyOPCTag = False
            If getOPCServer(Server) Then

                thisGroups = Server.OPCGroups
                thisGroup = thisGroups.Add("ZDValidate")
                thisGroup.UpdateRate = 1000
                thisGroup.IsActive = True
                thisGroup.IsSubscribed = thisGroup.IsActive
                thisItems = thisGroup.OPCItems

                'Add an item to the LinkOPC group so we can read it back.
                ItemIDs(1) = OPCDevice & ".@" & CStr(OPCAddress) & "." & ObjectType & "." & ObjectAttribute & "#" & CStr(InstanceNum)
                thisTag = ItemIDs(1)
                Int32Values(1) = 0
                Values(1) = Int32Values(1)      'write an Int
                DataTypes(1) = CShort(vbInteger)
                ClientHandles(1) = 1            'make the client handle unique for every item in group
                accessPaths(1) = ""             'to appease VB .NET 2003 bug.
                thisItems.AddItems(1, ItemIDs, ClientHandles, itemServerHandles, Errors, DataTypes, accessPaths)

                If Errors(1) = 0 Then
                    VerifyOPCTag = True
                    ' The item is removed only when it was added.
                    thisItems.Remove(1, itemServerHandles, Errors)
                End If

                CType(Server, OPCAutomation.IOPCAutoServer).OPCGroups.RemoveAll()
            Else
                VerifyOPCTag = False
            End If


        Catch ex As Exception
            VerifyOPCTag = False
            ' The handles and errors are Nothing when the error came before AddItems.
            MsgBox(ex.Message & vbCrLf & vbCrLf & ItemIDs(1) & ", " & ClientHandles(1) & ", " & If(itemServerHandles Is Nothing, "", itemServerHandles(1)) & _
                ", " & If(Errors Is Nothing, "", Errors(1)) & ", " & DataTypes(1) & ", " & accessPaths(1))
        Finally
            Try
                ' When these steps succeed, Server ends as Nothing, so the next getOPCServer call
                ' makes a new connection. Failures here are ignored.
                Server.Disconnect()
                Marshal.ReleaseComObject(Server)
                Sleep(200)
                Server = Nothing
            Catch ex As Exception

            End Try

        End Try

    End Function

End Class
