''' <summary>
''' Drives Form1 as Sub Main creates it: its menus, toolbar and editor events. The tests of one class
''' run one after another, as Windows Forms wants one thread.
''' </summary>
Public Class Form1Tests
	''' <summary>
	''' Form1 appends this suffix to every window title; the tests expect the file path or the
	''' untitled marker in front of it, with "*" just before it while the document is modified.
	''' </summary>
	Private Const Title As String = " - サンプルエディター"

	''' <summary>
	''' Calls a protected On... method, so the control raises its event as it would for the user.
	''' </summary>
	Private Shared Sub Raise(ByVal target As Object, ByVal name As String, ByVal e As EventArgs)
		' GetMethod with Instance and NonPublic also finds protected methods inherited from base
		' classes, so On... methods of Control and of the menu and toolbar types are reachable by
		' name; a wrong name leaves Nothing and Invoke throws.
		target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, New Object() {e})
	End Sub

	Private Shared Sub Drop(ByVal f As Form1, ByVal data As DataObject)
		' The drop goes through OnDragDrop, so whatever handles the editor's DragDrop event sees
		' it as a user's drop, with no key state at point (0, 0).
		Raise(f.alpTextBox1, "OnDragDrop", New DragEventArgs(data, 0, 0, 0, DragDropEffects.All, DragDropEffects.All))
	End Sub

	''' <summary>
	''' Writes text to a new file and drops it on the editor.
	''' </summary>
	Private Shared Function Open(ByVal f As Form1, ByVal text As String) As String
		' GetTempFileName creates an empty file with a unique name, so each call loads a different
		' path and the title changes with it.
		Dim path As String = IO.Path.GetTempFileName()
		File.WriteAllText(path, text)
		Drop(f, New DataObject(DataFormats.FileDrop, New String() {path}))
		Return path
	End Function

	''' <summary>
	''' Saves through File > Save and returns what was written.
	''' </summary>
	Private Shared Function Saved(ByVal f As Form1) As String
		' Saved reads back from FileName, so the document must already have a path: each test
		' opens a file through Open before saving.
		f.mnuFileSave.PerformClick()
		Return File.ReadAllText(f.alpTextBox1.FileName)
	End Function

	''' <summary>
	''' Only the two selection points are set and the caret stays where it was; Edit and Copy order
	''' the points through SelectionMin and SelectionMax, so the end may come before the start.
	''' </summary>
	Private Shared Sub SelectText(ByVal f As Form1, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
		f.alpTextBox1.SelectionStart = New Point(x1, y1)
		f.alpTextBox1.SelectionEnd = New Point(x2, y2)
	End Sub

	''' <summary>
	''' A modifier in keyData such as Keys.Shift makes e.Shift true, so the caret move extends the
	''' selection instead of clearing it.
	''' </summary>
	Private Shared Sub PressKey(ByVal f As Form1, ByVal keyData As Keys)
		Raise(f.alpTextBox1, "OnKeyDown", New KeyEventArgs(keyData))
	End Sub

	''' <summary>
	''' A vbCr in text becomes a CR LF line break through Edit; other control characters except tab
	''' insert nothing.
	''' </summary>
	Private Shared Sub TypeText(ByVal f As Form1, ByVal text As String)
		For Each c As Char In text
			Raise(f.alpTextBox1, "OnKeyPress", New KeyPressEventArgs(c))
		Next
	End Sub

	''' <summary>
	''' Draws the editor to a bitmap and counts the pixels of a colour in a rectangle of it.
	''' </summary>
	Private Shared Function CountColor(ByVal f As Form1, ByVal c As Color, ByVal area As Rectangle) As Integer
		Dim n As Integer = 0
		Using bmp As New Bitmap(f.alpTextBox1.Width, f.alpTextBox1.Height)
			' DrawToBitmap runs the control's own OnPaint, so the count reflects exactly what the
			' editor paints; the area must lie inside the control, or GetPixel throws.
			f.alpTextBox1.DrawToBitmap(bmp, New Rectangle(Point.Empty, bmp.Size))
			For x As Integer = area.Left To area.Right - 1
				For y As Integer = area.Top To area.Bottom - 1
					' ToArgb is compared rather than the Color values, since a named colour and a
					' pixel read back with the same ARGB are not equal as Color structures.
					If bmp.GetPixel(x, y).ToArgb() = c.ToArgb() Then
						n += 1
					End If
				Next
			Next
		End Using
		Return n
	End Function

	Private Shared Function CountColor(ByVal f As Form1, ByVal c As Color) As Integer
		Return CountColor(f, c, New Rectangle(Point.Empty, f.alpTextBox1.Size))
	End Function

	''' <summary>
	''' Closes each modal dialog that opens from now on with the next of the results, as a user's
	''' click would.
	''' </summary>
	Private Shared Sub Answer(ByVal f As Form1, ByVal ParamArray results As DialogResult())
		Dim answered As Integer = 0
		' A Windows Forms Timer ticks on the UI thread, and the dialog's modal message loop keeps
		' dispatching those ticks, so the handler can close a dialog that blocks the click that
		' opened it.
		Dim t As New Timer With {.Interval = 200}
		AddHandler t.Tick, Sub()
			For Each dlg As Form In Application.OpenForms
				' Each tick answers at most one dialog, so dialogs opened one after another get
				' the results in order; setting DialogResult on a modal form closes it.
				If dlg IsNot f AndAlso dlg.Visible AndAlso dlg.Modal AndAlso answered < results.Length Then
					dlg.DialogResult = results(answered)
					answered += 1
					Exit For
				End If
			Next
			' Once every result has been used, the timer is disposed so that it closes no later
			' dialog.
			If answered = results.Length Then
				t.Dispose()
			End If
		End Sub
		t.Start()
	End Sub

	#Region "Files"
	<Fact>
	Public Sub Start_ShowsUntitledTitle()
		Using f As New Form1
			Assert.Equal("[無題]" & Title, f.Text)
		End Using
	End Sub

	<Fact>
	Public Sub DroppedFile_LoadsAndFailedOrOtherDropsKeepIt()
		Using f As New Form1
			Dim path As String = Open(f, "abc")
			Assert.Equal(path & Title, f.Text)

			' Neither the missing file nor the text-only drop changes the title, and the save that
			' follows still writes "abc".
			Drop(f, New DataObject(DataFormats.FileDrop, New String() {path & ".missing"}))
			Drop(f, New DataObject(DataFormats.Text, "not a file"))
			Assert.Equal(path & Title, f.Text)
			Assert.Equal("abc", Saved(f))
		End Using
	End Sub

	<Fact>
	Public Sub FileSave_WritesEditedDocumentBack()
		Using f As New Form1
			Dim path As String = Open(f, "abc" & vbCrLf & "def")
			' The selection runs from (2,0) to (1,1), so the cut removes "c", the line break and
			' "d": "abc" and "def" become "abef".
			SelectText(f, 2, 0, 1, 1)
			f.mnuCut.PerformClick()
			Assert.Equal(path & "*" & Title, f.Text)

			Assert.Equal("abef", Saved(f))
			Assert.Equal(path & Title, f.Text)
		End Using
	End Sub

	<Fact>
	Public Sub FileSave_FailedWriteKeepsModifiedTitle()
		Using f As New Form1
			Dim path As String = Open(f, "abc")
			' The file is replaced by a directory of the same name, so the write throws; SaveFile
			' then returns False and keeps Modified, and the "*" stays.
			TypeText(f, "x")
			File.Delete(path)
			Directory.CreateDirectory(path)

			f.mnuFileSave.PerformClick()
			Assert.Equal(path & "*" & Title, f.Text)
		End Using
	End Sub

	<Fact>
	Public Sub FileNew_OnUnmodifiedDocumentEmptiesIt()
		Using f As New Form1
			Open(f, "abc")
			SelectText(f, 0, 0, 1, 0)
			f.mnuCut.PerformClick()
			Saved(f)
			' SaveFile clears Modified but not the undo stack, so Undo is still enabled; NewFile
			' goes through SetDocument, which clears both stacks.
			Assert.True(f.tbUndo.Enabled)

			f.mnuFileNew.PerformClick()
			Assert.Equal("[無題]" & Title, f.Text)
			Assert.False(f.tbUndo.Enabled)
		End Using
	End Sub

	<Fact>
	Public Sub FileOpen_SavedAndThenCancelledShowsSavedTitle()
		Using f As New Form1
			Dim path As String = Open(f, "abc")
			TypeText(f, "x")
			f.Show()
			' The first result answers the prompt to save the typed change, the second cancels the
			' open dialog that follows, so the saved "xabc" stays loaded.
			Answer(f, DialogResult.Yes, DialogResult.Cancel)
			f.mnuFileOpen.PerformClick()
			Assert.Equal("xabc", File.ReadAllText(path))
			Assert.Equal(path & Title, f.Text)
		End Using
	End Sub
	#End Region

	#Region "Edit menu and toolbar"
	<Fact>
	Public Sub EditMenu_UndoRedo()
		Using f As New Form1
			Open(f, "abc")
			SelectText(f, 0, 0, 1, 0)
			f.mnuCut.PerformClick()
			' Raising OnPopup runs the menu's Popup handling, which the tests rely on to set the
			' items' Enabled state before they check it.
			Raise(f.mnuEdit, "OnPopup", EventArgs.Empty)
			Assert.True(f.mnuUndo.Enabled)
			Assert.False(f.mnuRedo.Enabled)

			f.mnuUndo.PerformClick()
			Assert.Equal("abc", Saved(f))
			Raise(f.mnuEdit, "OnPopup", EventArgs.Empty)
			Assert.True(f.mnuRedo.Enabled)

			f.mnuRedo.PerformClick()
			Assert.Equal("bc", Saved(f))

			' A new edit after an undo clears redo.
			f.mnuUndo.PerformClick()
			TypeText(f, "x")
			Raise(f.mnuEdit, "OnPopup", EventArgs.Empty)
			Assert.False(f.mnuRedo.Enabled)
			Assert.Equal("axbc", Saved(f))
		End Using
	End Sub

	<Fact>
	Public Sub EditMenu_CopyAndPaste()
		Using f As New Form1
			Open(f, "hello world")
			Raise(f.mnuEdit, "OnPopup", EventArgs.Empty)
			' A freshly loaded document puts both selection points at (0,0), so CanCopy is False.
			Assert.False(f.mnuCut.Enabled)
			Assert.False(f.mnuCopy.Enabled)

			SelectText(f, 0, 0, 5, 0)
			Raise(f.mnuEdit, "OnPopup", EventArgs.Empty)
			Assert.True(f.mnuCut.Enabled)
			Assert.True(f.mnuCopy.Enabled)
			f.mnuCopy.PerformClick()
			Assert.Equal("hello", Clipboard.GetText())

			SelectText(f, 6, 0, 11, 0)
			Raise(f.mnuEdit, "OnPopup", EventArgs.Empty)
			Assert.True(f.mnuPaste.Enabled)
			' The paste replaces the selected "world", columns 6 to 11, with the copied "hello".
			f.mnuPaste.PerformClick()
			Assert.Equal("hello hello", Saved(f))
		End Using
	End Sub

	<Fact>
	Public Sub ToolBarButton_ReachesMenuHandler()
		Using f As New Form1
			Open(f, "abc")
			SelectText(f, 0, 0, 3, 0)
			Raise(f.toolBar1, "OnButtonClick", New ToolBarButtonClickEventArgs(f.tbCut))
			Assert.Equal("", Saved(f))
		End Using
	End Sub
	#End Region

	#Region "Paint"
	<Fact>
	Public Sub Paint_KeywordsAnyCaseCommentsAndStrings()
		Using f As New Form1
			' A large font gives strokes wide enough to carry pixels of exactly the colour
			' counted.
			f.alpTextBox1.TextFont = New Font(FontFamily.GenericMonospace, 24.0!)
			For Each word As String In New String() {"dim", "Dim", "DIM"}
				Open(f, "x " & word)
				Assert.True(CountColor(f, f.alpTextBox1.KeywordColor) > 0, word)
			Next

			Open(f, "Dimension")
			Assert.Equal(0, CountColor(f, f.alpTextBox1.KeywordColor))

			Open(f, "x ' note")
			Assert.True(CountColor(f, f.alpTextBox1.CommentColor) > 0)

			' A comment marker inside a string starts no comment.
			Open(f, """a ' b""")
			Assert.Equal(0, CountColor(f, f.alpTextBox1.CommentColor))
			Assert.True(CountColor(f, f.alpTextBox1.StringColor) > 0)
		End Using
	End Sub

	<Fact>
	Public Sub Paint_RulerAndLineNumbersFollowOptionsMenu()
		Using f As New Form1
			f.alpTextBox1.TextFont = New Font(FontFamily.GenericMonospace, 24.0!)
			Open(f, "abc")
			Dim topRow As New Rectangle(0, 0, f.alpTextBox1.Width, 1)
			Dim rulerColor As Color = f.alpTextBox1.RulerColor
			Dim lineNoColor As Color = f.alpTextBox1.LineNoColor

			' With the ruler on, row 0 lies in the ruler band, which is filled across the whole
			' width; with it off, row 0 belongs to the text area.
			Assert.True(CountColor(f, rulerColor, topRow) > f.alpTextBox1.Width \ 2)
			f.mnuRuler.PerformClick()
			Assert.Equal(0, CountColor(f, rulerColor, topRow))
			f.mnuRuler.PerformClick()
			Assert.True(CountColor(f, rulerColor, topRow) > f.alpTextBox1.Width \ 2)

			Assert.True(CountColor(f, lineNoColor) > 0)
			f.mnuLineNo.PerformClick()
			Assert.Equal(0, CountColor(f, lineNoColor))
			f.mnuLineNo.PerformClick()
			Assert.True(CountColor(f, lineNoColor) > 0)
		End Using
	End Sub
	#End Region

	#Region "Keyboard"
	<Fact>
	Public Sub Typing_MarksTitleMovesStatusAndSaves()
		Using f As New Form1
			Dim path As String = Open(f, "")
			TypeText(f, "Hi" & vbCr & "yo")
			Assert.Equal(path & "*" & Title, f.Text)
			' The caret ends at column 2 of the second line, and the status bar shows it one-based
			' as line:column.
			Assert.Equal("2:3", f.statusBar1.Text)
			Assert.Equal("Hi" & vbCrLf & "yo", Saved(f))
		End Using
	End Sub

	<Fact>
	Public Sub ShiftArrowSelection_CutRemovesExactlyIt()
		Using f As New Form1
			Open(f, "abcdef" & vbCrLf & "gh")
			PressKey(f, Keys.Right)
			PressKey(f, Keys.Right Or Keys.Shift)
			PressKey(f, Keys.Right Or Keys.Shift)
			f.mnuCut.PerformClick()
			Assert.Equal("adef" & vbCrLf & "gh", Saved(f))

			' An arrow without Shift clears the selection, so Cut has nothing to remove.
			PressKey(f, Keys.Down Or Keys.Shift)
			PressKey(f, Keys.Left)
			f.mnuCut.PerformClick()
			Assert.Equal("adef" & vbCrLf & "gh", Saved(f))
		End Using
	End Sub

	<Fact>
	Public Sub Backspace_AtLineStartJoinsLineAbove()
		Using f As New Form1
			Open(f, "ab" & vbCrLf & "cd")
			PressKey(f, Keys.Down)
			' Down moves the caret from (0,0) to (0,1); Back selects back to (2,0) and deletes the
			' line break, leaving the caret at (2,0), shown as "1:3".
			PressKey(f, Keys.Back)
			Assert.Equal("1:3", f.statusBar1.Text)
			Assert.Equal("abcd", Saved(f))
		End Using
	End Sub
	#End Region
End Class
