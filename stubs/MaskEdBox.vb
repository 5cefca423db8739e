' Stand-in for the VB6 Masked Edit ActiveX control (AxMSMask), which does not run here: a text box
' whose mask takes "#" for a digit, with the members the form calls. As in the ActiveX control,
' setting Mask clears the text.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace AxMSMask
    Public Class AxMaskEdBox
        Inherits TextBox
        Implements ISupportInitialize

        Public OcxState As AxHost.State
        Private MaskText As String = ""

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Property Mask As String
            Get
                Return MaskText
            End Get
            Set(ByVal value As String)
                MaskText = value
                Text = ""
            End Set
        End Property

        Public Property CtlText As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property

        ''' <summary>
        ''' The text without the mask's literals and prompts: the digits a "#" mask holds.
        ''' </summary>
        Public ReadOnly Property ClipText As String
            Get
                If MaskText = "" Then Return Text
                Return New String(Text.Where(AddressOf Char.IsDigit).ToArray())
            End Get
        End Property

        Public Property SelText As String
            Get
                Return SelectedText
            End Get
            Set(ByVal value As String)
                SelectedText = value
            End Set
        End Property

        Public Property SelStart As Integer
            Get
                Return SelectionStart
            End Get
            Set(ByVal value As Integer)
                SelectionStart = value
            End Set
        End Property

        Public Property SelLength As Integer
            Get
                Return SelectionLength
            End Get
            Set(ByVal value As Integer)
                SelectionLength = value
            End Set
        End Property

        ''' <summary>
        ''' Under a "#" mask only digits are typed, up to the mask's length.
        ''' </summary>
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            If MaskText <> "" AndAlso Not Char.IsControl(e.KeyChar) AndAlso (Not Char.IsDigit(e.KeyChar) OrElse TextLength - SelectionLength >= MaskText.Length) Then e.Handled = True
            MyBase.OnKeyPress(e)
        End Sub
    End Class
End Namespace
