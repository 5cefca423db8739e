' Stand-in for the OPC Automation wrapper and the LinkOPC controller server it reaches, which
' commands building controllers and is not rebuilt here: it accepts items whose ID has the form
' "<device>.@<address>.<object>.<attribute>#<instance>" and keeps one integer value per item ID,
' 0 at first. Arrays are filled and read from index 1, as the COM calls do.
Imports System.Text.RegularExpressions

Namespace OPCAutomation
    Public Enum OPCErrors
        OPC_E_INVALIDITEMID = &HC0040008
    End Enum

    Public Interface IOPCAutoServer
        ReadOnly Property OPCGroups As OPCGroups
        ReadOnly Property StartTime As Date
        Sub Connect(ByVal ProgID As String, Optional ByVal Node As Object = Nothing)
        Sub Disconnect()
    End Interface

    Public Interface OPCServer
        Inherits IOPCAutoServer
    End Interface

    Public Class OPCServerClass
        Implements OPCServer
        Friend Shared ReadOnly Points As New Dictionary(Of String, Integer)
        Private Groups As OPCGroups
        Private Started As Date = Date.MaxValue

        Public Sub Connect(ByVal ProgID As String, Optional ByVal Node As Object = Nothing) Implements IOPCAutoServer.Connect
            If ProgID <> "ASIControls.LinkOPC.1" Then Throw New Runtime.InteropServices.COMException("Invalid class string", &H800401F3)
            Groups = New OPCGroups
            Started = Date.UtcNow.AddSeconds(-1)
        End Sub

        Public Sub Disconnect() Implements IOPCAutoServer.Disconnect
            Groups = Nothing
            Started = Date.MaxValue
        End Sub

        Public ReadOnly Property OPCGroups As OPCGroups Implements IOPCAutoServer.OPCGroups
            Get
                Return Groups
            End Get
        End Property

        Public ReadOnly Property StartTime As Date Implements IOPCAutoServer.StartTime
            Get
                Return Started
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A group name is taken until RemoveAll, as on the server.
    ''' </summary>
    Public Class OPCGroups
        Public DefaultGroupUpdateRate As Integer
        Private ReadOnly Names As New List(Of String)

        Public Function Add(ByVal Name As String) As OPCGroup
            If Names.Contains(Name) Then Throw New Runtime.InteropServices.COMException("OPC_E_DUPLICATENAME", &HC004000C)
            Names.Add(Name)
            Return New OPCGroup
        End Function

        Public Sub RemoveAll()
            Names.Clear()
        End Sub
    End Class

    Public Class OPCGroup
        Public UpdateRate As Integer
        Public IsActive As Boolean
        Public IsSubscribed As Boolean
        Public ReadOnly OPCItems As New OPCItems

        Public Sub SyncWrite(ByVal NumItems As Integer, ByRef ServerHandles As Array, ByRef Values As Array, ByRef Errors As Array)
            Dim result(NumItems) As Integer
            For i As Integer = 1 To NumItems
                OPCServerClass.Points(OPCItems.Item(ServerHandles(i)).ItemID) = CInt(Values(i))
            Next
            Errors = result
        End Sub
    End Class

    Public Class OPCItems
        Private ReadOnly Items As New List(Of OPCItem)

        ''' <summary>
        ''' Gives each well-formed item ID a server handle and error 0, and any other
        ''' OPC_E_INVALIDITEMID.
        ''' </summary>
        Public Sub AddItems(ByVal NumItems As Integer, ByRef ItemIDs As Array, ByRef ClientHandles As Array, ByRef ServerHandles As Array, ByRef Errors As Array, Optional ByVal RequestedDataTypes As Object = Nothing, Optional ByVal AccessPaths As Object = Nothing)
            Dim assigned(NumItems) As Integer, result(NumItems) As Integer
            For i As Integer = 1 To NumItems
                If Regex.IsMatch(CStr(ItemIDs(i)), "^[^.@#]+\.@\d+\.[^.#]+\.[^.#]+#\d+$") Then
                    Items.Add(New OPCItem With {.ItemID = ItemIDs(i)})
                    assigned(i) = Items.Count
                Else
                    result(i) = OPCErrors.OPC_E_INVALIDITEMID
                End If
            Next
            ServerHandles = assigned
            Errors = result
        End Sub

        Public Function Item(ByVal ItemSpecifier As Object) As OPCItem
            Return Items(CInt(ItemSpecifier) - 1)
        End Function

        ''' <summary>
        ''' Remove ignores the handles it is given and drops nothing, so the item stays in the list.
        ''' It only reports error 0 for each handle, whereas the Automation wrapper removes the
        ''' items it names.
        ''' </summary>
        Public Sub Remove(ByVal NumItems As Integer, ByRef ServerHandles As Array, ByRef Errors As Array)
            Dim result(NumItems) As Integer
            Errors = result
        End Sub
    End Class

    Public Class OPCItem
        Public ItemID As String

        ''' <summary>
        ''' Source is ignored here, so reads from cache and from device give the same stored value.
        ''' The Automation wrapper reads from either the cache or the device, as Source asks.
        ''' </summary>
        Public Sub Read(ByVal Source As Short, ByRef Value As Object)
            Dim stored As Integer
            OPCServerClass.Points.TryGetValue(ItemID, stored)
            Value = stored
        End Sub
    End Class
End Namespace
