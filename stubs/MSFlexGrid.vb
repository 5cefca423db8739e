' Stand-in for the VB6 MSFlexGrid ActiveX control (AxMSFlexGridLib / MSFlexGridLib), which does not
' run here: a Windows Forms grid of text cells with the members the form calls. Fixed rows and
' columns are headers; a mouse drag selects a block of cells, and the events fire as the ActiveX
' control fires them.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace MSFlexGridLib
    Public Enum FillStyleSettings
        flexFillSingle = 0
        flexFillRepeat = 1
    End Enum

    Public Enum AlignmentSettings
        flexAlignRightCenter = 7
    End Enum
End Namespace

Namespace AxMSFlexGridLib

    ''' <summary>
    ''' The cells, and the get_/set_ accessors the form calls by name beside the TextMatrix property.
    ''' </summary>
    Public Class FlexGridCells
        Inherits Control
        Protected ReadOnly Cells As New List(Of String())
        Protected ReadOnly Colors As New List(Of Color())

        Public Function get_TextMatrix(ByVal row As Integer, ByVal col As Integer) As String
            Return Cells(row)(col)
        End Function

        Public Sub set_TextMatrix(ByVal row As Integer, ByVal col As Integer, ByVal value As String)
            Cells(row)(col) = value
            Invalidate()
        End Sub
    End Class

    Public Class AxMSFlexGrid
        Inherits FlexGridCells
        Implements ISupportInitialize

        Public Event ClickEvent As EventHandler
        Public Event SelChange As EventHandler
        Public Event EnterCell As EventHandler

        ''' <summary>
        ''' OcxState is only stored and never applied, whereas AxHost applies a set OcxState to the
        ''' control.
        ''' </summary>
        Public OcxState As AxHost.State
        Public FillStyle As MSFlexGridLib.FillStyleSettings
        Public FixedRows As Integer = 1
        Public FixedCols As Integer = 1
        Private ColCount As Integer = 2
        Private CurrentRow, CurrentCol, SelRow, SelCol As Integer
        Private ReadOnly Widths As New Dictionary(Of Integer, Integer)
        Private ReadOnly Alignments As New Dictionary(Of Integer, Integer)
        Private ReadOnly RowValues As New Dictionary(Of Integer, Integer)
        Private ReadOnly ScrollBar As New VScrollBar With {.Dock = DockStyle.Right}
        Private RedrawOn As Boolean = True
        Private Dragging As Boolean
        Private Const RowHeight As Integer = 20
        Private Const DefaultWidth As Integer = 64

        Public Sub New()
            DoubleBuffered = True
            Controls.Add(ScrollBar)
            AddHandler ScrollBar.ValueChanged, Sub() Invalidate()
            Rows = 2
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Property Rows As Integer
            Get
                Return Cells.Count
            End Get
            Set(ByVal value As Integer)
                While Cells.Count > value
                    Cells.RemoveAt(Cells.Count - 1)
                    Colors.RemoveAt(Colors.Count - 1)
                End While
                While Cells.Count < value
                    InsertRow(Cells.Count)
                End While
                CurrentRow = Math.Min(CurrentRow, Math.Max(value - 1, 0))
                SelRow = Math.Min(SelRow, Math.Max(value - 1, 0))
                Changed()
            End Set
        End Property

        Public Property Cols As Integer
            Get
                Return ColCount
            End Get
            Set(ByVal value As Integer)
                ColCount = value
                For i As Integer = 0 To Cells.Count - 1
                    Dim r() As String = Cells(i), c() As Color = Colors(i)
                    ReDim Preserve r(value - 1), c(value - 1)
                    Cells(i) = r
                    Colors(i) = c
                    For j As Integer = 0 To value - 1
                        If r(j) Is Nothing Then r(j) = ""
                    Next
                Next
                Changed()
            End Set
        End Property

        Public Property Row As Integer
            Get
                Return CurrentRow
            End Get
            Set(ByVal value As Integer)
                MoveTo(value, CurrentCol, False)
            End Set
        End Property

        Public Property Col As Integer
            Get
                Return CurrentCol
            End Get
            Set(ByVal value As Integer)
                MoveTo(CurrentRow, value, False)
            End Set
        End Property

        Public Property RowSel As Integer
            Get
                Return SelRow
            End Get
            Set(ByVal value As Integer)
                ExtendTo(value, SelCol, False)
            End Set
        End Property

        Public Property ColSel As Integer
            Get
                Return SelCol
            End Get
            Set(ByVal value As Integer)
                ExtendTo(SelRow, value, False)
            End Set
        End Property

        Public Shadows Property TextMatrix(ByVal row As Integer, ByVal col As Integer) As String
            Get
                Return get_TextMatrix(row, col)
            End Get
            Set(ByVal value As String)
                set_TextMatrix(row, col, value)
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                Return Cells(CurrentRow)(CurrentCol)
            End Get
            Set(ByVal value As String)
                set_TextMatrix(CurrentRow, CurrentCol, value)
            End Set
        End Property

        ''' <summary>
        ''' With flexFillRepeat the colour fills the block from Row, Col to RowSel, ColSel;
        ''' otherwise the current cell.
        ''' </summary>
        Public WriteOnly Property CellBackColor As Color
            Set(ByVal value As Color)
                ' CellBackColor can only be set in this stub, whereas the ActiveX control's
                ' CellBackColor also reads back the current cell's colour.
                Dim repeat As Boolean = FillStyle = MSFlexGridLib.FillStyleSettings.flexFillRepeat
                For r As Integer = Math.Min(CurrentRow, If(repeat, SelRow, CurrentRow)) To Math.Max(CurrentRow, If(repeat, SelRow, CurrentRow))
                    For c As Integer = Math.Min(CurrentCol, If(repeat, SelCol, CurrentCol)) To Math.Max(CurrentCol, If(repeat, SelCol, CurrentCol))
                        Colors(r)(c) = value
                    Next
                Next
                Invalidate()
            End Set
        End Property

        Public Property TopRow As Integer
            Get
                Return FixedRows + ScrollBar.Value
            End Get
            Set(ByVal value As Integer)
                ScrollBar.Value = Math.Max(0, Math.Min(value - FixedRows, ScrollBar.Maximum))
            End Set
        End Property

        Public Property Redraw As Boolean
            Get
                Return RedrawOn
            End Get
            Set(ByVal value As Boolean)
                RedrawOn = value
                If value Then Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Inserts a row at index (at the end without one), its cells from the tab-separated text.
        ''' </summary>
        Public Sub AddItem(ByVal item As String, Optional ByVal index As Object = Nothing)
            Dim at As Integer = If(index Is Nothing, Cells.Count, CInt(index))
            InsertRow(at)
            Dim parts() As String = item.Split(ControlChars.Tab)
            For c As Integer = 0 To Math.Min(parts.Length, ColCount) - 1
                Cells(at)(c) = parts(c)
            Next
            Changed()
        End Sub

        Public Sub RemoveItem(ByVal index As Integer)
            Cells.RemoveAt(index)
            Colors.RemoveAt(index)
            If CurrentRow >= Cells.Count Then CurrentRow = Cells.Count - 1
            If SelRow >= Cells.Count Then SelRow = Cells.Count - 1
            Changed()
        End Sub

        Public Sub set_ColWidth(ByVal col As Integer, ByVal twips As Integer)
            ' Twips become pixels at a fixed 15 twips per pixel, whereas the control converts by
            ' the screen's actual twips per pixel.
            Widths(col) = twips \ 15
            Invalidate()
        End Sub

        Public Sub set_ColAlignment(ByVal col As Integer, ByVal alignment As Integer)
            ' Drawing honours only alignment 4 (centre); any other value, flexAlignRightCenter
            ' included, draws left-aligned, whereas the control aligns by every setting.
            Alignments(col) = alignment
        End Sub

        Public Sub set_RowData(ByVal row As Integer, ByVal value As Integer)
            RowValues(row) = value
        End Sub

        Private Sub InsertRow(ByVal at As Integer)
            Dim r(ColCount - 1) As String
            For j As Integer = 0 To ColCount - 1
                r(j) = ""
            Next
            Cells.Insert(at, r)
            Dim c(ColCount - 1) As Color
            Colors.Insert(at, c)
        End Sub

        ''' <summary>
        ''' EnterCell fires whenever the current cell changes; SelChange only for the mouse.
        ''' </summary>
        Private Sub MoveTo(ByVal row As Integer, ByVal col As Integer, ByVal byMouse As Boolean)
            Dim moved As Boolean = row <> CurrentRow OrElse col <> CurrentCol
            CurrentRow = row
            CurrentCol = col
            SelRow = row
            SelCol = col
            Invalidate()
            If moved Then RaiseEvent EnterCell(Me, EventArgs.Empty)
            If byMouse Then RaiseEvent SelChange(Me, EventArgs.Empty)
        End Sub

        Private Sub ExtendTo(ByVal row As Integer, ByVal col As Integer, ByVal byMouse As Boolean)
            SelRow = row
            SelCol = col
            Invalidate()
            If byMouse Then RaiseEvent SelChange(Me, EventArgs.Empty)
        End Sub

        Private Sub Changed()
            ScrollBar.Maximum = Math.Max(0, Cells.Count - FixedRows - 1)
            If RedrawOn Then Invalidate()
        End Sub

        Private Function ColumnWidth(ByVal col As Integer) As Integer
            Return If(Widths.ContainsKey(col), Widths(col), DefaultWidth)
        End Function

        ''' <summary>
        ''' The fixed rows, then the rows from TopRow down.
        ''' </summary>
        Private Function VisibleRows() As List(Of Integer)
            Dim list As New List(Of Integer)
            For r As Integer = 0 To Math.Min(FixedRows, Cells.Count) - 1
                list.Add(r)
            Next
            For r As Integer = TopRow To Cells.Count - 1
                list.Add(r)
            Next
            Return list
        End Function

        Private Function CellAt(ByVal p As Point, ByRef row As Integer, ByRef col As Integer) As Boolean
            Dim visible As List(Of Integer) = VisibleRows()
            Dim i As Integer = p.Y \ RowHeight
            If i >= visible.Count OrElse visible(i) < FixedRows Then Return False
            row = visible(i)
            Dim x As Integer = 0
            For c As Integer = 0 To ColCount - 1
                x += ColumnWidth(c)
                If p.X < x Then
                    col = Math.Max(c, FixedCols)
                    Return True
                End If
            Next
            Return False
        End Function

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Dim r, c As Integer
            Dragging = CellAt(e.Location, r, c)
            If Dragging Then MoveTo(r, c, True)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim r, c As Integer
            If Dragging AndAlso CellAt(e.Location, r, c) AndAlso (r <> SelRow OrElse c <> SelCol) Then ExtendTo(r, c, True)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            ' Click fires here only when the press began on a non-fixed cell, whereas the control
            ' fires Click for a click anywhere on it, fixed cells included.
            If Dragging Then RaiseEvent ClickEvent(Me, EventArgs.Empty)
            Dragging = False
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            TopRow -= Math.Sign(e.Delta) * 3
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            If Not RedrawOn Then Return
            Dim g As Graphics = e.Graphics
            g.Clear(Color.White)
            Dim y As Integer = 0
            For Each r As Integer In VisibleRows()
                Dim x As Integer = 0
                For c As Integer = 0 To ColCount - 1
                    Dim w As Integer = ColumnWidth(c)
                    Dim box As New Rectangle(x, y, w, RowHeight)
                    Dim selected As Boolean = r >= Math.Min(CurrentRow, SelRow) AndAlso r <= Math.Max(CurrentRow, SelRow) AndAlso c >= Math.Min(CurrentCol, SelCol) AndAlso c <= Math.Max(CurrentCol, SelCol)
                    If r < FixedRows OrElse c < FixedCols Then
                        g.FillRectangle(SystemBrushes.Control, box)
                    ElseIf selected Then
                        g.FillRectangle(SystemBrushes.Highlight, box)
                    ElseIf Not Colors(r)(c).IsEmpty Then
                        Using b As New SolidBrush(Colors(r)(c))
                            g.FillRectangle(b, box)
                        End Using
                    End If
                    g.DrawRectangle(Pens.LightGray, box)
                    Dim flags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis
                    If Alignments.ContainsKey(c) AndAlso Alignments(c) = 4 Then flags = flags Or TextFormatFlags.HorizontalCenter
                    TextRenderer.DrawText(g, Cells(r)(c), Font, box, If(selected AndAlso r >= FixedRows, SystemColors.HighlightText, ForeColor), flags)
                    x += w
                Next
                y += RowHeight
                If y > Height Then Exit For
            Next
        End Sub
    End Class
End Namespace
