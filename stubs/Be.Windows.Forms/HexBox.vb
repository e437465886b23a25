' Stand-in written for MKVDisplay: a small working replacement for the Be.Windows.Forms hex box
' library, which no package registry here serves. It holds only the members MKVDisplay uses.
Imports System.Text

Namespace Be.Windows.Forms

    ''' <summary>
    ''' Shows a byte provider 16 bytes to a line: offset column, hex column and text column. A click
    ''' or the arrow keys move the caret; hex digits type over the byte at the caret, and at the end
    ''' of a DynamicByteProvider add a byte, which Backspace and Delete remove again.
    ''' </summary>
    Public Class HexBox
        Inherits Control

        Private Const BytesPerLine As Integer = 16

        Private ReadOnly vScrollBar As New VScrollBar()
        Private _byteProvider As IByteProvider
        Private _selectionStart As Long
        Private _selectionLength As Long
        Private _currentFindingPosition As Long
        Private findAborted As Boolean
        ' True once the first digit of the byte at the caret is typed; the next one completes it.
        Private highNibbleTyped As Boolean
        Private _vScrollBarVisible As Boolean
        Private charWidth As Integer
        Private lineHeight As Integer

        ''' <summary>
        ''' Unlike the library, setting these three properties repaints nothing and raises no change
        ''' event. The new value only shows at the next paint.
        ''' </summary>
        Public Property ColumnInfoVisible As Boolean
        Public Property LineInfoVisible As Boolean
        Public Property StringViewVisible As Boolean
        ''' <summary>
        ''' Fills the selection in the text column; the hex column uses the system highlight.
        ''' </summary>
        Public Property ShadowSelectionColor As Color = Color.FromArgb(100, 60, 188, 255)
        ''' <summary>
        ''' Kept for the designer: this box always shows 16 bytes a line, without group gaps.
        ''' </summary>
        Public Property GroupSize As Integer
        ''' <summary>
        ''' Unlike the library, this flag is never read. Lines always hold 16 bytes here, while the
        ''' library lets a false value fit the count of bytes per line to the control's width.
        ''' </summary>
        Public Property UseFixedBytesPerLine As Boolean

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            DoubleBuffered = True
            BackColor = SystemColors.Window
            vScrollBar.Dock = DockStyle.Right
            vScrollBar.Visible = False
            AddHandler vScrollBar.ValueChanged, Sub() Invalidate()
            Controls.Add(vScrollBar)
            MeasureFont()
        End Sub

        Public Property VScrollBarVisible As Boolean
            Get
                Return _vScrollBarVisible
            End Get
            Set(ByVal value As Boolean)
                _vScrollBarVisible = value
                vScrollBar.Visible = value
            End Set
        End Property

        Public Property ByteProvider As IByteProvider
            Get
                Return _byteProvider
            End Get
            Set(ByVal value As IByteProvider)
                _byteProvider = value
                _selectionStart = 0
                _selectionLength = 0
                highNibbleTyped = False
                UpdateScrollBar()
                vScrollBar.Value = 0
                Invalidate()
            End Set
        End Property

        Public Property SelectionStart As Long
            Get
                Return _selectionStart
            End Get
            Set(ByVal value As Long)
                _selectionStart = value
                highNibbleTyped = False
                Invalidate()
            End Set
        End Property

        Public Property SelectionLength As Long
            Get
                Return _selectionLength
            End Get
            Set(ByVal value As Long)
                _selectionLength = value
                Invalidate()
            End Set
        End Property

        Public ReadOnly Property CurrentFindingPosition As Long
            Get
                Return _currentFindingPosition
            End Get
        End Property

        ''' <summary>
        ''' The width that shows a whole line, scroll bar included.
        ''' </summary>
        Public ReadOnly Property RequiredWidth As Integer
            Get
                Return If(StringViewVisible, TextX(BytesPerLine), HexX(BytesPerLine)) + charWidth + vScrollBar.Width
            End Get
        End Property

        Public Overloads Sub [Select](ByVal start As Long, ByVal length As Long)
            _selectionStart = start
            _selectionLength = length
            highNibbleTyped = False
            ScrollByteIntoView(start)
            Invalidate()
        End Sub

        Public Sub ScrollByteIntoView(ByVal index As Long)
            Dim line As Long = index \ BytesPerLine
            Dim top As Long = vScrollBar.Value

            UpdateScrollBar()
            If line < top Then
                top = line
            ElseIf line >= top + VisibleLines() Then
                top = line - VisibleLines() + 1
            End If
            ScrollTo(top)
        End Sub

        ''' <summary>
        ''' Searches from the end of the selection. A match is selected and its position returned;
        ''' -1 means not found and -2 that AbortFind was called while the search ran.
        ''' </summary>
        Public Function Find(ByVal options As FindOptions) As Long
            Dim lower, upper As Byte()

            If options.Type = FindType.Hex Then
                lower = options.Hex
                upper = options.Hex
            ElseIf options.MatchCase Then
                lower = Encoding.ASCII.GetBytes(options.Text)
                upper = lower
            Else
                lower = Encoding.ASCII.GetBytes(options.Text.ToLowerInvariant())
                upper = Encoding.ASCII.GetBytes(options.Text.ToUpperInvariant())
            End If

            findAborted = False
            For pos As Long = _selectionStart + _selectionLength To _byteProvider.Length - lower.Length
                _currentFindingPosition = pos
                If pos Mod 4096 = 0 Then
                    Application.DoEvents()
                    If findAborted Then Return -2
                End If
                Dim i As Integer = 0
                Do While i < lower.Length
                    Dim b As Byte = _byteProvider.ReadByte(pos + i)
                    If b <> lower(i) AndAlso b <> upper(i) Then Exit Do
                    i += 1
                Loop
                If i = lower.Length Then
                    [Select](pos, lower.Length)
                    Return pos
                End If
            Next
            Return -1
        End Function

        Public Sub AbortFind()
            findAborted = True
        End Sub

        Private Sub MeasureFont()
            Dim size As Size = TextRenderer.MeasureText("0123456789ABCDEF", Font, Size.Empty, TextFormatFlags.NoPadding)
            charWidth = size.Width \ 16 + 1
            lineHeight = size.Height + 2
        End Sub

        Private Function HexX(ByVal column As Integer) As Integer
            Return If(LineInfoVisible, 10 * charWidth, charWidth \ 2) + column * 3 * charWidth
        End Function

        Private Function TextX(ByVal column As Integer) As Integer
            Return HexX(BytesPerLine) + charWidth + column * charWidth
        End Function

        Private Function FirstLineY() As Integer
            Return If(ColumnInfoVisible, lineHeight, 0)
        End Function

        Private Function VisibleLines() As Integer
            Return Math.Max(1, (ClientSize.Height - FirstLineY()) \ lineHeight)
        End Function

        Private Sub UpdateScrollBar()
            Dim length As Long = If(_byteProvider Is Nothing, 0, _byteProvider.Length)
            vScrollBar.Maximum = CInt(Math.Max(0, length \ BytesPerLine))
            vScrollBar.LargeChange = VisibleLines()
        End Sub

        ''' <summary>
        ''' Makes line the top line, or the nearest line that leaves no room below the last.
        ''' </summary>
        Private Sub ScrollTo(ByVal line As Long)
            vScrollBar.Value = CInt(Math.Max(0, Math.Min(line, vScrollBar.Maximum - VisibleLines() + 1)))
        End Sub

        Private Sub MoveCaret(ByVal index As Long)
            ' Only a growing provider takes the caret past its last byte, where typing adds one.
            Dim last As Long = _byteProvider.Length - If(TypeOf _byteProvider Is DynamicByteProvider, 0, 1)
            [Select](Math.Max(0, Math.Min(index, last)), 0)
        End Sub

        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            MyBase.OnFontChanged(e)
            MeasureFont()
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            UpdateScrollBar()
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            MyBase.OnLostFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            ScrollTo(vScrollBar.Value - e.Delta \ 40)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            If _byteProvider Is Nothing Then Return

            Dim column As Integer
            If StringViewVisible AndAlso e.X >= TextX(0) Then
                column = (e.X - TextX(0)) \ charWidth
            Else
                column = (e.X - HexX(0)) \ (3 * charWidth)
            End If
            column = Math.Max(0, Math.Min(column, BytesPerLine - 1))
            Dim line As Long = vScrollBar.Value + Math.Max(0, (e.Y - FirstLineY()) \ lineHeight)
            MoveCaret(line * BytesPerLine + column)
        End Sub

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Select Case keyData
                Case Keys.Left, Keys.Right, Keys.Up, Keys.Down
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        ''' <summary>
        ''' Only the four arrows, Backspace and Delete are handled. The library also moves by page
        ''' and to line ends with Page Up, Page Down, Home and End, and extends the selection with
        ''' Shift.
        ''' </summary>
        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If _byteProvider Is Nothing Then Return

            Select Case e.KeyCode
                Case Keys.Left
                    MoveCaret(_selectionStart - 1)
                Case Keys.Right
                    MoveCaret(_selectionStart + 1)
                Case Keys.Up
                    MoveCaret(_selectionStart - BytesPerLine)
                Case Keys.Down
                    MoveCaret(_selectionStart + BytesPerLine)
                Case Keys.Back
                    If TypeOf _byteProvider Is DynamicByteProvider AndAlso _selectionStart > 0 Then
                        _byteProvider.DeleteBytes(_selectionStart - 1, 1)
                        MoveCaret(_selectionStart - 1)
                    End If
                Case Keys.Delete
                    If TypeOf _byteProvider Is DynamicByteProvider AndAlso _selectionStart < _byteProvider.Length Then
                        _byteProvider.DeleteBytes(_selectionStart, 1)
                        MoveCaret(_selectionStart)
                    End If
            End Select
        End Sub

        ''' <summary>
        ''' Only hex digits are taken here, even after a click in the text column. The library also
        ''' lets characters be typed in the text column, and in insert mode it inserts bytes instead
        ''' of typing over them.
        ''' </summary>
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            Dim digit As Integer = "0123456789ABCDEF".IndexOf(Char.ToUpperInvariant(e.KeyChar))
            If _byteProvider Is Nothing OrElse digit = -1 Then Return

            Dim pos As Long = _selectionStart
            If pos = _byteProvider.Length Then
                If Not TypeOf _byteProvider Is DynamicByteProvider Then Return
                _byteProvider.InsertBytes(pos, New Byte() {0})
            End If

            Dim old As Byte = _byteProvider.ReadByte(pos)
            If highNibbleTyped Then
                _byteProvider.WriteByte(pos, CByte((old And &HF0) Or digit))
                MoveCaret(pos + 1)
            Else
                _byteProvider.WriteByte(pos, CByte((digit << 4) Or (old And &HF)))
                [Select](pos, 0)
                highNibbleTyped = True
            End If
            e.Handled = True
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Dim fore As Color = If(Enabled, ForeColor, SystemColors.GrayText)

            g.Clear(If(Enabled, BackColor, SystemColors.Control))
            ControlPaint.DrawBorder3D(g, ClientRectangle, Border3DStyle.Sunken)
            If ColumnInfoVisible Then
                For column As Integer = 0 To BytesPerLine - 1
                    DrawCell(g, column.ToString("X2"), HexX(column), 0, SystemColors.GrayText)
                Next
            End If
            If _byteProvider Is Nothing Then Return

            Dim length As Long = _byteProvider.Length
            For row As Integer = 0 To VisibleLines()
                Dim lineStart As Long = CLng(vScrollBar.Value + row) * BytesPerLine
                Dim y As Integer = FirstLineY() + row * lineHeight
                If lineStart > length Then Exit For
                If LineInfoVisible AndAlso lineStart < length Then DrawCell(g, lineStart.ToString("X8"), 0, y, SystemColors.GrayText)

                For column As Integer = 0 To BytesPerLine - 1
                    Dim index As Long = lineStart + column
                    If index = _selectionStart AndAlso _selectionLength = 0 AndAlso Focused Then
                        ' the caret: a bar under the byte that typing changes
                        g.FillRectangle(SystemBrushes.Highlight, HexX(column), y + lineHeight - 2, 2 * charWidth, 2)
                    End If
                    If index >= length Then Exit For

                    Dim b As Byte = _byteProvider.ReadByte(index)
                    Dim selected As Boolean = index >= _selectionStart AndAlso index < _selectionStart + _selectionLength
                    If selected Then
                        g.FillRectangle(SystemBrushes.Highlight, HexX(column), y, 3 * charWidth, lineHeight)
                    End If
                    DrawCell(g, b.ToString("X2"), HexX(column), y, If(selected, SystemColors.HighlightText, fore))
                    If StringViewVisible Then
                        If selected Then
                            Using brush As New SolidBrush(ShadowSelectionColor)
                                g.FillRectangle(brush, TextX(column), y, charWidth, lineHeight)
                            End Using
                        End If
                        DrawCell(g, If(b >= 32 AndAlso b < 127, ChrW(b).ToString(), "."), TextX(column), y, fore)
                    End If
                Next
            Next
        End Sub

        Private Sub DrawCell(ByVal g As Graphics, ByVal s As String, ByVal x As Integer, ByVal y As Integer, ByVal color As Color)
            TextRenderer.DrawText(g, s, Font, New Point(x, y + 1), color, TextFormatFlags.NoPadding)
        End Sub

    End Class

End Namespace
