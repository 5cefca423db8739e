' Stand-in for Microsoft.VisualBasic.Compatibility.VB6 (the VB6 compatibility library, which Mono
' lacks at run time): the item text and item data calls the form makes on its lists and combos.
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms

Namespace Microsoft.VisualBasic.Compatibility.VB6
    Public Module Support
        Private ReadOnly ItemData As New ConditionalWeakTable(Of Control, Dictionary(Of Integer, Integer))

        ''' <summary>
        ''' As VB6's List(-1), no item (index -1) gives "".
        ''' </summary>
        Public Function GetItemString(ByVal list As Control, ByVal index As Integer) As String
            If index < 0 Then Return ""
            Dim items As IList = If(TypeOf list Is ComboBox, CType(CType(list, ComboBox).Items, IList), CType(list, ListBox).Items)
            Return items(index).ToString()
        End Function

        Public Function GetItemData(ByVal list As Control, ByVal index As Integer) As Integer
            Dim value As Integer
            ItemData.GetOrCreateValue(list).TryGetValue(index, value)
            Return value
        End Function

        Public Sub SetItemData(ByVal list As Control, ByVal index As Integer, ByVal value As Integer)
            ItemData.GetOrCreateValue(list)(index) = value
        End Sub
    End Module
End Namespace
