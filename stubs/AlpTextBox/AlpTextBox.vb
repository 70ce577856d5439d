''' <summary>
''' Stand-in for the maker's editor control, which can't be had: a small working replacement with
''' only the members that SampTextBox's Form1 uses. The document is a list of lines, laid out in
''' fixed cells, with undo and redo, the clipboard, keyword, comment and string colours, a ruler,
''' line numbers, a caret and scroll bars.
''' </summary>
Public Class AlpTextBox
	Inherits Control

	''' <summary>
	''' Raised after each change of CurrentPoint.
	''' </summary>
	Public Event CaretMoved As EventHandler

	''' <summary>
	''' One undo step: the text Removed at Start and the text Inserted in its place.
	''' </summary>
	Private Class EditStep
		Public Start As Point
		Public Removed As String
		Public Inserted As String
	End Class

	Private lines As New List(Of String)(New String() {""})
	Private undoSteps As New Stack(Of EditStep)
	Private redoSteps As New Stack(Of EditStep)
	Private keywords As New List(Of String)
	Private lineComments As New List(Of String)
	Private _currentPoint As Point
	Private _selectionStart As Point
	Private _selectionEnd As Point
	Private _fileName As String = Nothing
	Private _modified As Boolean
	Private WithEvents vScroll As New VScrollBar
	Private WithEvents hScroll As New HScrollBar
	Private showV As Boolean
	Private showH As Boolean
	Private cellWidth As Integer
	Private lineHeight As Integer

	Private _textFont As Font = New Font(FontFamily.GenericMonospace, 10.0!)
	Private _textColor As Color = Color.Black
	Private _textBackColor As Color = Color.White
	Private _keywordColor As Color
	Private _selectionColor As Color
	Private _selectionBackColor As Color
	Private _rulerColor As Color
	Private _lineNoColor As Color
	Private _lineNoBackColor As Color
	Private _commentColor As Color
	Private _currentLineColor As Color
	Private _stringColor As Color
	Private _keywordMatchCase As Boolean
	Private _ruler As Boolean
	Private _lineNo As Boolean
	Private _tabSize As Integer = 4
	Private _showTabMark As Boolean
	Private _showNewLineMark As Boolean

	Public Sub New()
		MyBase.New()
		SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
		vScroll.Dock = DockStyle.Right
		hScroll.Dock = DockStyle.Bottom
		Controls.Add(vScroll)
		Controls.Add(hScroll)
		Cursor = Cursors.IBeam
		ViewChanged()
	End Sub

	#Region "Document"
	Public ReadOnly Property FileName() As String
		Get
			Return _fileName
		End Get
	End Property

	Public ReadOnly Property Modified() As Boolean
		Get
			Return _modified
		End Get
	End Property

	''' <summary>
	''' The caret, zero-based: X is the column and Y the line.
	''' </summary>
	Public ReadOnly Property CurrentPoint() As Point
		Get
			Return _currentPoint
		End Get
	End Property

	Public Property SelectionStart() As Point
		Get
			Return _selectionStart
		End Get
		Set(ByVal value As Point)
			_selectionStart = value
			Invalidate()
		End Set
	End Property

	Public Property SelectionEnd() As Point
		Get
			Return _selectionEnd
		End Get
		Set(ByVal value As Point)
			_selectionEnd = value
			Invalidate()
		End Set
	End Property

	Public Property [ReadOnly] As Boolean

	Public Sub NewFile()
		_fileName = Nothing
		SetDocument("")
	End Sub

	''' <summary>
	''' Returns False, leaving the document and FileName as they were, when the file can't be read.
	''' </summary>
	Public Function LoadFile(ByVal path As String) As Boolean
		Dim text As String
		Try
			text = File.ReadAllText(path, Encoding.Default)
		Catch ex As Exception
			Return False
		End Try

		_fileName = path
		SetDocument(text)
		Return True
	End Function

	Public Function SaveFile() As Boolean
		Return SaveFile(_fileName)
	End Function

	''' <summary>
	''' Returns False, leaving FileName and Modified as they were, when the write fails.
	''' </summary>
	Public Function SaveFile(ByVal path As String) As Boolean
		Try
			File.WriteAllBytes(path, Encoding.Default.GetBytes(String.Join(vbCrLf, lines)))
		Catch ex As Exception
			Return False
		End Try

		_fileName = path
		_modified = False
		Return True
	End Function

	Private Sub SetDocument(ByVal text As String)
		lines.Clear()
		lines.AddRange(SplitLines(text))
		undoSteps.Clear()
		redoSteps.Clear()
		_modified = False
		UpdateScrollBars()
		MoveCaret(Point.Empty, False)
		OnTextChanged(EventArgs.Empty)
	End Sub

	Private Shared Function SplitLines(ByVal text As String) As String()
		Return text.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(ControlChars.Lf)
	End Function

	''' <summary>
	''' Returns the text between two points, p1 before p2, with lines joined by CR LF.
	''' </summary>
	Private Function GetText(ByVal p1 As Point, ByVal p2 As Point) As String
		Dim joined As String = String.Join(vbCrLf, lines.GetRange(p1.Y, p2.Y - p1.Y + 1))
		Return joined.Substring(p1.X, joined.Length - p1.X - (lines(p2.Y).Length - p2.X))
	End Function

	''' <summary>
	''' Returns where text ends when it is inserted at start.
	''' </summary>
	Private Shared Function EndOf(ByVal start As Point, ByVal text As String) As Point
		Dim parts As String() = SplitLines(text)
		If parts.Length = 1 Then
			Return New Point(start.X + text.Length, start.Y)
		End If
		Return New Point(parts(parts.Length - 1).Length, start.Y + parts.Length - 1)
	End Function

	Private Shared Function Before(ByVal a As Point, ByVal b As Point) As Boolean
		Return a.Y < b.Y OrElse (a.Y = b.Y AndAlso a.X < b.X)
	End Function

	Private Function SelectionMin() As Point
		Return If(Before(_selectionEnd, _selectionStart), _selectionEnd, _selectionStart)
	End Function

	Private Function SelectionMax() As Point
		Return If(Before(_selectionEnd, _selectionStart), _selectionStart, _selectionEnd)
	End Function
	#End Region

	#Region "Edit, undo and clipboard"
	''' <summary>
	''' Replaces the selection with text as one undo step. A new edit clears redo.
	''' </summary>
	Private Sub Edit(ByVal text As String)
		If [ReadOnly] OrElse (text = "" AndAlso Not CanCopy) Then
			Return
		End If

		Dim s As New EditStep
		s.Start = SelectionMin()
		s.Removed = GetText(s.Start, SelectionMax())
		s.Inserted = text
		undoSteps.Push(s)
		redoSteps.Clear()
		Apply(s.Start, SelectionMax(), text)
	End Sub

	''' <summary>
	''' Puts text in place of p1 to p2 and the caret at its end.
	''' </summary>
	Private Sub Apply(ByVal p1 As Point, ByVal p2 As Point, ByVal text As String)
		Dim parts As String() = SplitLines(lines(p1.Y).Substring(0, p1.X) & text & lines(p2.Y).Substring(p2.X))
		lines.RemoveRange(p1.Y, p2.Y - p1.Y + 1)
		lines.InsertRange(p1.Y, parts)
		_modified = True
		UpdateScrollBars()
		MoveCaret(EndOf(p1, text), False)
		OnTextChanged(EventArgs.Empty)
	End Sub

	Public ReadOnly Property CanUndo() As Boolean
		Get
			Return undoSteps.Count > 0
		End Get
	End Property

	Public ReadOnly Property CanRedo() As Boolean
		Get
			Return redoSteps.Count > 0
		End Get
	End Property

	Public ReadOnly Property CanCopy() As Boolean
		Get
			Return _selectionStart <> _selectionEnd
		End Get
	End Property

	Public ReadOnly Property CanPaste() As Boolean
		Get
			Return Clipboard.ContainsText()
		End Get
	End Property

	Public Sub Undo()
		If [ReadOnly] OrElse Not CanUndo Then
			Return
		End If

		Dim s As EditStep = undoSteps.Pop()
		redoSteps.Push(s)
		Apply(s.Start, EndOf(s.Start, s.Inserted), s.Removed)
	End Sub

	Public Sub Redo()
		If [ReadOnly] OrElse Not CanRedo Then
			Return
		End If

		Dim s As EditStep = redoSteps.Pop()
		undoSteps.Push(s)
		Apply(s.Start, EndOf(s.Start, s.Removed), s.Inserted)
	End Sub

	Public Sub Copy()
		If CanCopy Then
			Clipboard.SetText(GetText(SelectionMin(), SelectionMax()))
		End If
	End Sub

	Public Sub Cut()
		Copy()
		Edit("")
	End Sub

	Public Sub Paste()
		If CanPaste Then
			Edit(Clipboard.GetText())
		End If
	End Sub
	#End Region

	#Region "Keywords and view"
	Public Sub AddKeyword(ByVal keyword As String)
		keywords.Add(keyword)
		Invalidate()
	End Sub

	Public Sub AddLineComment(ByVal mark As String)
		lineComments.Add(mark)
		Invalidate()
	End Sub

	' HTML colouring is only kept: the designer sets HtmlMode False and nothing turns it on.
	Public Property HtmlMode As Boolean
	Public Property HtmlAttributeColor As Color
	Public Property HtmlAttributeValueColor As Color
	Public Property HtmlCommentColor As Color
	Public Property HtmlElementColor As Color
	Public Property HtmlSelectionBackColor As Color
	Public Property HtmlSelectionColor As Color
	Public Property HtmlStringColor As Color
	Public Property HtmlTagColor As Color
	Public Property HtmlTextBackColor As Color
	Public Property HtmlTextColor As Color

	Public Property KeywordMatchCase() As Boolean
		Get
			Return _keywordMatchCase
		End Get
		Set(ByVal value As Boolean)
			_keywordMatchCase = value
			Invalidate()
		End Set
	End Property

	Public Property TextFont() As Font
		Get
			Return _textFont
		End Get
		Set(ByVal value As Font)
			_textFont = value
			ViewChanged()
		End Set
	End Property

	Public Property TabSize() As Integer
		Get
			Return _tabSize
		End Get
		Set(ByVal value As Integer)
			_tabSize = value
			ViewChanged()
		End Set
	End Property

	Public Property Ruler() As Boolean
		Get
			Return _ruler
		End Get
		Set(ByVal value As Boolean)
			_ruler = value
			ViewChanged()
		End Set
	End Property

	Public Property LineNo() As Boolean
		Get
			Return _lineNo
		End Get
		Set(ByVal value As Boolean)
			_lineNo = value
			ViewChanged()
		End Set
	End Property

	Public Property ShowTabMark() As Boolean
		Get
			Return _showTabMark
		End Get
		Set(ByVal value As Boolean)
			_showTabMark = value
			Invalidate()
		End Set
	End Property

	Public Property ShowNewLineMark() As Boolean
		Get
			Return _showNewLineMark
		End Get
		Set(ByVal value As Boolean)
			_showNewLineMark = value
			Invalidate()
		End Set
	End Property

	Public Property TextColor() As Color
		Get
			Return _textColor
		End Get
		Set(ByVal value As Color)
			_textColor = value
			Invalidate()
		End Set
	End Property

	Public Property TextBackColor() As Color
		Get
			Return _textBackColor
		End Get
		Set(ByVal value As Color)
			_textBackColor = value
			Invalidate()
		End Set
	End Property

	Public Property KeywordColor() As Color
		Get
			Return _keywordColor
		End Get
		Set(ByVal value As Color)
			_keywordColor = value
			Invalidate()
		End Set
	End Property

	Public Property CommentColor() As Color
		Get
			Return _commentColor
		End Get
		Set(ByVal value As Color)
			_commentColor = value
			Invalidate()
		End Set
	End Property

	Public Property StringColor() As Color
		Get
			Return _stringColor
		End Get
		Set(ByVal value As Color)
			_stringColor = value
			Invalidate()
		End Set
	End Property

	Public Property SelectionColor() As Color
		Get
			Return _selectionColor
		End Get
		Set(ByVal value As Color)
			_selectionColor = value
			Invalidate()
		End Set
	End Property

	Public Property SelectionBackColor() As Color
		Get
			Return _selectionBackColor
		End Get
		Set(ByVal value As Color)
			_selectionBackColor = value
			Invalidate()
		End Set
	End Property

	Public Property CurrentLineColor() As Color
		Get
			Return _currentLineColor
		End Get
		Set(ByVal value As Color)
			_currentLineColor = value
			Invalidate()
		End Set
	End Property

	Public Property RulerColor() As Color
		Get
			Return _rulerColor
		End Get
		Set(ByVal value As Color)
			_rulerColor = value
			Invalidate()
		End Set
	End Property

	Public Property LineNoColor() As Color
		Get
			Return _lineNoColor
		End Get
		Set(ByVal value As Color)
			_lineNoColor = value
			Invalidate()
		End Set
	End Property

	Public Property LineNoBackColor() As Color
		Get
			Return _lineNoBackColor
		End Get
		Set(ByVal value As Color)
			_lineNoBackColor = value
			Invalidate()
		End Set
	End Property

	''' <summary>
	''' Measures the cells from TextFont, lays out the scroll bars again and repaints. Only what
	''' moves the text calls it: colours and marks just repaint.
	''' </summary>
	Private Sub ViewChanged()
		Using bmp As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(bmp)
			cellWidth = Math.Max(1, CInt(Math.Ceiling(g.MeasureString("MMMMMMMMMM", _textFont, PointF.Empty, StringFormat.GenericTypographic).Width / 10)))
		End Using
		lineHeight = Math.Max(1, _textFont.Height)
		UpdateScrollBars()
		Invalidate()
	End Sub
	#End Region

	#Region "Layout"
	''' <summary>
	''' Returns how many cells c takes when it starts at cell: a tab reaches to the next multiple of
	''' TabSize, a full-width character takes two.
	''' </summary>
	Private Function CellsOf(ByVal c As Char, ByVal cell As Integer) As Integer
		If c = ControlChars.Tab Then
			Return _tabSize - cell Mod _tabSize
		ElseIf AscW(c) >= &H2E80 AndAlso Not (AscW(c) >= &HFF61 AndAlso AscW(c) <= &HFF9F) Then
			Return 2
		End If
		Return 1
	End Function

	''' <summary>
	''' Returns the cell where column x of a line starts.
	''' </summary>
	Private Function CellOf(ByVal line As Integer, ByVal x As Integer) As Integer
		Dim cell As Integer = 0
		For i As Integer = 0 To x - 1
			cell += CellsOf(lines(line)(i), cell)
		Next
		Return cell
	End Function

	''' <summary>
	''' Returns the column of a line nearest to a cell boundary; past the end, the line's length.
	''' </summary>
	Private Function ColumnAt(ByVal line As Integer, ByVal cell As Integer) As Integer
		Dim start As Integer = 0
		For i As Integer = 0 To lines(line).Length - 1
			Dim w As Integer = CellsOf(lines(line)(i), start)
			If 2 * cell < 2 * start + w Then
				Return i
			End If
			start += w
		Next
		Return lines(line).Length
	End Function

	Private Function TextLeft() As Integer
		Return If(_lineNo, (CStr(lines.Count).Length + 2) * cellWidth, 0)
	End Function

	Private Function TextTop() As Integer
		Return If(_ruler, Font.Height + 6, 0)
	End Function

	Private Function PageLines() As Integer
		Return Math.Max(1, (Height - TextTop() - If(showH, hScroll.Height, 0)) \ lineHeight)
	End Function

	Private Function PageCells() As Integer
		Return Math.Max(1, (Width - TextLeft() - If(showV, vScroll.Width, 0)) \ cellWidth)
	End Function

	''' <summary>
	''' Shows each scroll bar when the document is larger than the view, and sets its range.
	''' </summary>
	Private Sub UpdateScrollBars()
		Dim widest As Integer = 0
		For y As Integer = 0 To lines.Count - 1
			widest = Math.Max(widest, CellOf(y, lines(y).Length) + 1)
		Next

		' Each bar takes room from the other's view, so the first is looked at again.
		showH = False
		showV = lines.Count > PageLines()
		showH = widest > PageCells()
		showV = lines.Count > PageLines()
		vScroll.Visible = showV
		hScroll.Visible = showH
		SetBar(vScroll, lines.Count, PageLines())
		SetBar(hScroll, widest, PageCells())
	End Sub

	Private Shared Sub SetBar(ByVal bar As ScrollBar, ByVal total As Integer, ByVal page As Integer)
		Dim last As Integer = Math.Max(total - page, 0)
		bar.Value = Math.Min(bar.Value, last)
		bar.Maximum = last + page - 1
		bar.LargeChange = page
	End Sub

	Private Sub EnsureCaretVisible()
		If _currentPoint.Y < vScroll.Value Then
			vScroll.Value = _currentPoint.Y
		ElseIf _currentPoint.Y >= vScroll.Value + PageLines() Then
			vScroll.Value = _currentPoint.Y - PageLines() + 1
		End If

		Dim cell As Integer = CellOf(_currentPoint.Y, _currentPoint.X)
		If cell < hScroll.Value Then
			hScroll.Value = cell
		ElseIf cell >= hScroll.Value + PageCells() Then
			hScroll.Value = cell - PageCells() + 1
		End If
	End Sub

	Private Sub Scroll_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles vScroll.ValueChanged, hScroll.ValueChanged
		Invalidate()
	End Sub

	Protected Overrides Sub OnResize(ByVal e As EventArgs)
		MyBase.OnResize(e)
		UpdateScrollBars()
	End Sub
	#End Region

	#Region "Paint"
	''' <summary>
	''' Returns a colour index for each character of a line: 0 text, 1 keyword, 2 comment, 3 string.
	''' </summary>
	Private Function Kinds(ByVal s As String) As Integer()
		Dim k(s.Length) As Integer
		Dim match As StringComparison = If(_keywordMatchCase, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
		Dim i As Integer = 0
		Do While i < s.Length
			Dim j As Integer = i + 1
			Dim kind As Integer = 0
			If s(i) = """"c Then
				' A string runs to the next double quote, or to the end of the line.
				j = s.IndexOf(""""c, i + 1) + 1
				If j = 0 Then
					j = s.Length
				End If
				kind = 3
			ElseIf lineComments.Exists(Function(m) String.CompareOrdinal(s, i, m, 0, m.Length) = 0) Then
				j = s.Length
				kind = 2
			ElseIf Char.IsLetterOrDigit(s(i)) OrElse s(i) = "_"c Then
				Do While j < s.Length AndAlso (Char.IsLetterOrDigit(s(j)) OrElse s(j) = "_"c)
					j += 1
				Loop
				Dim word As String = s.Substring(i, j - i)
				If keywords.Exists(Function(w) String.Equals(w, word, match)) Then
					kind = 1
				End If
			End If

			For n As Integer = i To j - 1
				k(n) = kind
			Next
			i = j
		Loop
		Return k
	End Function

	Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
		Dim g As Graphics = e.Graphics
		Dim left As Integer = TextLeft()
		Dim top As Integer = TextTop()
		Dim colors As Color() = {_textColor, _keywordColor, _commentColor, _stringColor, _selectionColor}
		Dim brushes As SolidBrush() = Array.ConvertAll(colors, Function(c) New SolidBrush(c))
		Dim mark As New Pen(SystemColors.GrayText)
		Dim selectionBack As New SolidBrush(_selectionBackColor)
		Dim selMin As Point = SelectionMin()
		Dim selMax As Point = SelectionMax()
		g.Clear(_textBackColor)

		For y As Integer = vScroll.Value To Math.Min(lines.Count - 1, vScroll.Value + PageLines())
			Dim s As String = lines(y)
			Dim k As Integer() = Kinds(s)
			Dim py As Integer = top + (y - vScroll.Value) * lineHeight
			If y = _currentPoint.Y Then
				Using b As New SolidBrush(_currentLineColor)
					g.FillRectangle(b, left, py, Width, lineHeight)
				End Using
			End If

			Dim cell As Integer = 0
			For i As Integer = 0 To s.Length
				Dim px As Integer = left + (cell - hScroll.Value) * cellWidth
				Dim w As Integer = If(i < s.Length, CellsOf(s(i), cell), 1)
				Dim selected As Boolean = Not Before(New Point(i, y), selMin) AndAlso Before(New Point(i, y), selMax)
				If selected Then
					g.FillRectangle(selectionBack, px, py, w * cellWidth, lineHeight)
				End If

				If i = s.Length Then
					If _showNewLineMark Then
						g.DrawLines(mark, New Point() {New Point(px + cellWidth - 2, py + lineHeight \ 4), New Point(px + cellWidth - 2, py + lineHeight * 3 \ 4), New Point(px + 2, py + lineHeight * 3 \ 4), New Point(px + cellWidth \ 2, py + lineHeight \ 2)})
					End If
				ElseIf s(i) = ControlChars.Tab Then
					If _showTabMark Then
						g.DrawLines(mark, New Point() {New Point(px + 2, py + lineHeight \ 3), New Point(px + cellWidth - 2, py + lineHeight \ 2), New Point(px + 2, py + lineHeight * 2 \ 3)})
					End If
				ElseIf px >= left - w * cellWidth AndAlso px < Width Then
					g.DrawString(s(i), _textFont, brushes(If(selected, 4, k(i))), px, py, StringFormat.GenericTypographic)
				End If
				cell += w
			Next
		Next

		' The caret is a thin line at its cell while the control has the focus.
		If Focused Then
			Using b As New SolidBrush(_textColor)
				g.FillRectangle(b, left + (CellOf(_currentPoint.Y, _currentPoint.X) - hScroll.Value) * cellWidth, top + (_currentPoint.Y - vScroll.Value) * lineHeight, 2, lineHeight)
			End Using
		End If

		' Line numbers and the ruler are drawn last, over any text scrolled under them.
		If _lineNo Then
			Using b As New SolidBrush(_lineNoBackColor), f As New SolidBrush(_lineNoColor), sf As New StringFormat
				g.FillRectangle(b, 0, top, left, Height)
				sf.Alignment = StringAlignment.Far
				For y As Integer = vScroll.Value To Math.Min(lines.Count - 1, vScroll.Value + PageLines())
					g.DrawString(CStr(y + 1), _textFont, f, New RectangleF(0, top + (y - vScroll.Value) * lineHeight, left - cellWidth, lineHeight), sf)
				Next
			End Using
		End If

		If _ruler Then
			Using b As New SolidBrush(_rulerColor), f As New SolidBrush(ForeColor), p As New Pen(ForeColor)
				g.FillRectangle(b, 0, 0, Width, top)
				For c As Integer = hScroll.Value To hScroll.Value + PageCells()
					Dim px As Integer = left + (c - hScroll.Value) * cellWidth
					g.DrawLine(p, px, top - If(c Mod 10 = 0, 6, If(c Mod 5 = 0, 4, 2)), px, top - 1)
					If c Mod 10 = 0 Then
						g.DrawString(CStr(c), Font, f, px + 1, 1)
					End If
				Next
			End Using
		End If

		mark.Dispose()
		selectionBack.Dispose()
		For Each b As SolidBrush In brushes
			b.Dispose()
		Next
		MyBase.OnPaint(e)
	End Sub

	Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
		MyBase.OnGotFocus(e)
		Invalidate()
	End Sub

	Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
		MyBase.OnLostFocus(e)
		Invalidate()
	End Sub
	#End Region

	#Region "Keyboard and mouse"
	''' <summary>
	''' Moves the caret to p. With extend the selection reaches from its start to p; without it
	''' the selection is cleared.
	''' </summary>
	Private Sub MoveCaret(ByVal p As Point, ByVal extend As Boolean)
		If Not extend Then
			_selectionStart = p
		End If
		_selectionEnd = p
		Dim moved As Boolean = p <> _currentPoint
		_currentPoint = p
		EnsureCaretVisible()
		Invalidate()
		If moved Then
			RaiseEvent CaretMoved(Me, EventArgs.Empty)
		End If
	End Sub

	''' <summary>
	''' Returns the point one character before (dir -1) or after (dir 1) p, across line ends.
	''' </summary>
	Private Function Beside(ByVal p As Point, ByVal dir As Integer) As Point
		If dir < 0 AndAlso p.X > 0 Then
			Return New Point(p.X - 1, p.Y)
		ElseIf dir < 0 AndAlso p.Y > 0 Then
			Return New Point(lines(p.Y - 1).Length, p.Y - 1)
		ElseIf dir > 0 AndAlso p.X < lines(p.Y).Length Then
			Return New Point(p.X + 1, p.Y)
		ElseIf dir > 0 AndAlso p.Y < lines.Count - 1 Then
			Return New Point(0, p.Y + 1)
		End If
		Return p
	End Function

	''' <summary>
	''' Returns the point n lines below the caret (above when n is negative), in the same cell.
	''' </summary>
	Private Function LinesAway(ByVal n As Integer) As Point
		Dim y As Integer = Math.Max(0, Math.Min(lines.Count - 1, _currentPoint.Y + n))
		Return New Point(ColumnAt(y, CellOf(_currentPoint.Y, _currentPoint.X)), y)
	End Function

	Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
		Select Case keyData And Keys.KeyCode
			Case Keys.Tab, Keys.Left, Keys.Right, Keys.Up, Keys.Down
				Return True
		End Select
		Return MyBase.IsInputKey(keyData)
	End Function

	Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
		MyBase.OnKeyDown(e)
		Dim p As Point
		Select Case e.KeyCode
			Case Keys.Left
				p = Beside(_currentPoint, -1)
			Case Keys.Right
				p = Beside(_currentPoint, 1)
			Case Keys.Up
				p = LinesAway(-1)
			Case Keys.Down
				p = LinesAway(1)
			Case Keys.PageUp
				p = LinesAway(-PageLines())
			Case Keys.PageDown
				p = LinesAway(PageLines())
			Case Keys.Home
				p = New Point(0, _currentPoint.Y)
			Case Keys.End
				p = New Point(lines(_currentPoint.Y).Length, _currentPoint.Y)
			Case Keys.Back, Keys.Delete
				' Without a selection, the character before or after the caret is selected and deleted.
				If Not CanCopy AndAlso Not [ReadOnly] Then
					_selectionStart = Beside(_currentPoint, If(e.KeyCode = Keys.Back, -1, 1))
					_selectionEnd = _currentPoint
				End If
				Edit("")
				Return
			Case Else
				Return
		End Select
		MoveCaret(p, e.Shift)
		e.Handled = True
	End Sub

	Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
		MyBase.OnKeyPress(e)
		If e.KeyChar = ControlChars.Cr Then
			Edit(vbCrLf)
		ElseIf e.KeyChar = ControlChars.Tab OrElse Not Char.IsControl(e.KeyChar) Then
			Edit(e.KeyChar)
		End If
	End Sub

	''' <summary>
	''' Returns the document point at the cell under a mouse position.
	''' </summary>
	Private Function PointAt(ByVal pos As Point) As Point
		Dim y As Integer = Math.Max(0, Math.Min(lines.Count - 1, vScroll.Value + Math.Max(0, pos.Y - TextTop()) \ lineHeight))
		Dim cell As Integer = hScroll.Value + Math.Max(0, pos.X - TextLeft() + cellWidth \ 2) \ cellWidth
		Return New Point(ColumnAt(y, cell), y)
	End Function

	Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
		MyBase.OnMouseDown(e)
		Focus()
		If e.Button = MouseButtons.Left Then
			MoveCaret(PointAt(e.Location), False)
		End If
	End Sub

	Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
		MyBase.OnMouseMove(e)
		If e.Button = MouseButtons.Left Then
			MoveCaret(PointAt(e.Location), True)
		End If
	End Sub

	Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
		MyBase.OnMouseWheel(e)
		vScroll.Value = Math.Max(0, Math.Min(vScroll.Maximum - vScroll.LargeChange + 1, vScroll.Value - e.Delta \ 40))
	End Sub
	#End Region
End Class
