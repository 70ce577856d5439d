''' <summary>
''' Hosts a syntax-highlighting editor control in a window and connects the menus, toolbar buttons,
''' drag-and-drop and form closing to it. The constructor registers Visual Basic keywords and the
''' apostrophe comment marker with the control. Text and caret events keep the undo/redo buttons,
''' the status bar and the title in step with the control. Every action that would replace or close
''' the current document (new, open, drop, close) first calls AskSaveFile, which may prompt and then
''' save through SaveFile or SaveFileAs. SetTitle is called again after each load or save attempt,
''' so the title shows the control's file name and Modified flag.
''' </summary>
Public Class Form1
	''' <summary>
	''' Shared application name. SetTitle puts it at the end of the window title, and the save
	''' prompt uses it as its caption.
	''' </summary>
	Private Shared title As String = "サンプルエディター"

	''' <summary>
	''' アプリケーションのメイン エントリ ポイントです。
	''' </summary>
	<STAThread()> _
	Public Shared Sub Main()
		' Runs the message loop on a new form. The STAThread attribute is required because the
		' common dialogs and clipboard operations reached from the menus need a single-threaded
		' apartment.
		Application.Run(New Form1)
	End Sub

	Public Sub New()
		MyBase.New()

		'
		' Windows フォーム デザイナ サポートに必要です。
		'
		InitializeComponent()

		' Builds the initial title from the control's file name and modified state before any file
		' has been opened.
		SetTitle()

		'initialize undo/redo button state
		tbUndo.Enabled = alpTextBox1.CanUndo
		' The toolbar undo/redo buttons are otherwise refreshed only on TextChanged, so they are
		' set here from the control's starting state.
		tbRedo.Enabled = alpTextBox1.CanRedo

		' Every keyword is given in upper case. The KeywordMatchCase setting at the end of the
		' constructor decides whether lower- or mixed-case text in the editor matches them. REM is
		' registered as a keyword, not as a comment marker.
		alpTextBox1.AddKeyword("ADDHANDLER")
		alpTextBox1.AddKeyword("ADDRESSOF")
		alpTextBox1.AddKeyword("ALIAS")
		alpTextBox1.AddKeyword("AND")
		alpTextBox1.AddKeyword("ANDALSO")
		alpTextBox1.AddKeyword("ANSI")
		alpTextBox1.AddKeyword("AS")
		alpTextBox1.AddKeyword("ASSEMBLY")
		alpTextBox1.AddKeyword("AUTO")
		alpTextBox1.AddKeyword("BOOLEAN")
		alpTextBox1.AddKeyword("BYREF")
		alpTextBox1.AddKeyword("BYTE")
		alpTextBox1.AddKeyword("BYVAL")
		alpTextBox1.AddKeyword("CALL")
		alpTextBox1.AddKeyword("CASE")
		alpTextBox1.AddKeyword("CATCH")
		alpTextBox1.AddKeyword("CBOOL")
		alpTextBox1.AddKeyword("CBYTE")
		alpTextBox1.AddKeyword("CCHAR")
		alpTextBox1.AddKeyword("CDATE")
		alpTextBox1.AddKeyword("CDBL")
		alpTextBox1.AddKeyword("CDEC")
		alpTextBox1.AddKeyword("CHAR")
		alpTextBox1.AddKeyword("CINT")
		alpTextBox1.AddKeyword("CLASS")
		alpTextBox1.AddKeyword("CLNG")
		alpTextBox1.AddKeyword("COBJ")
		alpTextBox1.AddKeyword("CONST")
		alpTextBox1.AddKeyword("CSHORT")
		alpTextBox1.AddKeyword("CSNG")
		alpTextBox1.AddKeyword("CSTR")
		alpTextBox1.AddKeyword("CTYPE")
		alpTextBox1.AddKeyword("DATE")
		alpTextBox1.AddKeyword("DECIMAL")
		alpTextBox1.AddKeyword("DECLARE")
		alpTextBox1.AddKeyword("DEFAULT")
		alpTextBox1.AddKeyword("DELEGATE")
		alpTextBox1.AddKeyword("DIM")
		alpTextBox1.AddKeyword("DIRECTCAST")
		alpTextBox1.AddKeyword("DO")
		alpTextBox1.AddKeyword("DOUBLE")
		alpTextBox1.AddKeyword("EACH")
		alpTextBox1.AddKeyword("ELSE")
		alpTextBox1.AddKeyword("ELSEIF")
		alpTextBox1.AddKeyword("END")
		alpTextBox1.AddKeyword("ENUM")
		alpTextBox1.AddKeyword("ERASE")
		alpTextBox1.AddKeyword("ERROR")
		alpTextBox1.AddKeyword("EVENT")
		alpTextBox1.AddKeyword("EXIT")
		alpTextBox1.AddKeyword("FALSE")
		alpTextBox1.AddKeyword("FINALLY")
		alpTextBox1.AddKeyword("FOR")
		alpTextBox1.AddKeyword("FRIEND")
		alpTextBox1.AddKeyword("FUNCTION")
		alpTextBox1.AddKeyword("GET")
		alpTextBox1.AddKeyword("GETTYPE")
		alpTextBox1.AddKeyword("GOTO")
		alpTextBox1.AddKeyword("HANDLES")
		alpTextBox1.AddKeyword("IF")
		alpTextBox1.AddKeyword("IMPLEMENTS")
		alpTextBox1.AddKeyword("IMPORTS")
		alpTextBox1.AddKeyword("IN")
		alpTextBox1.AddKeyword("INHERITS")
		alpTextBox1.AddKeyword("INTEGER")
		alpTextBox1.AddKeyword("INTERFACE")
		alpTextBox1.AddKeyword("IS")
		alpTextBox1.AddKeyword("LET")
		alpTextBox1.AddKeyword("LIB")
		alpTextBox1.AddKeyword("LIKE")
		alpTextBox1.AddKeyword("LONG")
		alpTextBox1.AddKeyword("LOOP")
		alpTextBox1.AddKeyword("ME")
		alpTextBox1.AddKeyword("MOD")
		alpTextBox1.AddKeyword("MODULE")
		alpTextBox1.AddKeyword("MUSTINHERIT")
		alpTextBox1.AddKeyword("MUSTOVERRIDE")
		alpTextBox1.AddKeyword("MYBASE")
		alpTextBox1.AddKeyword("MYCLASS")
		alpTextBox1.AddKeyword("NAMESPACE")
		alpTextBox1.AddKeyword("NEW")
		alpTextBox1.AddKeyword("NEXT")
		alpTextBox1.AddKeyword("NOT")
		alpTextBox1.AddKeyword("NOTHING")
		alpTextBox1.AddKeyword("NOTINHERITABLE")
		alpTextBox1.AddKeyword("NOTOVERRIDABLE")
		alpTextBox1.AddKeyword("OBJECT")
		alpTextBox1.AddKeyword("ON")
		alpTextBox1.AddKeyword("OPTION")
		alpTextBox1.AddKeyword("OPTIONAL")
		alpTextBox1.AddKeyword("OR")
		alpTextBox1.AddKeyword("ORELSE")
		alpTextBox1.AddKeyword("OVERLOADS")
		alpTextBox1.AddKeyword("OVERRIDABLE")
		alpTextBox1.AddKeyword("OVERRIDES")
		alpTextBox1.AddKeyword("PARAMARRAY")
		alpTextBox1.AddKeyword("PRESERVE")
		alpTextBox1.AddKeyword("PRIVATE")
		alpTextBox1.AddKeyword("PROPERTY")
		alpTextBox1.AddKeyword("PROTECTED")
		alpTextBox1.AddKeyword("PUBLIC")
		alpTextBox1.AddKeyword("RAISEEVENT")
		alpTextBox1.AddKeyword("READONLY")
		alpTextBox1.AddKeyword("REDIM")
		alpTextBox1.AddKeyword("REM")
		alpTextBox1.AddKeyword("REMOVEHANDLER")
		alpTextBox1.AddKeyword("RESUME")
		alpTextBox1.AddKeyword("RETURN")
		alpTextBox1.AddKeyword("SELECT")
		alpTextBox1.AddKeyword("SET")
		alpTextBox1.AddKeyword("SHADOWS")
		alpTextBox1.AddKeyword("SHARED")
		alpTextBox1.AddKeyword("SHORT")
		alpTextBox1.AddKeyword("SINGLE")
		alpTextBox1.AddKeyword("STATIC")
		alpTextBox1.AddKeyword("STEP")
		alpTextBox1.AddKeyword("STOP")
		alpTextBox1.AddKeyword("STRING")
		alpTextBox1.AddKeyword("STRUCTURE")
		alpTextBox1.AddKeyword("SUB")
		alpTextBox1.AddKeyword("SYNCLOCK")
		alpTextBox1.AddKeyword("THEN")
		alpTextBox1.AddKeyword("THROW")
		alpTextBox1.AddKeyword("TO")
		alpTextBox1.AddKeyword("TRUE")
		alpTextBox1.AddKeyword("TRY")
		alpTextBox1.AddKeyword("TYPEOF")
		alpTextBox1.AddKeyword("UNICODE")
		alpTextBox1.AddKeyword("UNTIL")
		alpTextBox1.AddKeyword("VARIANT")
		alpTextBox1.AddKeyword("WHEN")
		alpTextBox1.AddKeyword("WHILE")
		alpTextBox1.AddKeyword("WITH")
		alpTextBox1.AddKeyword("WITHEVENTS")
		alpTextBox1.AddKeyword("WRITEONLY")
		alpTextBox1.AddKeyword("XOR")
		' Registers the apostrophe as the line-comment marker, so text after it is drawn in
		' CommentColor.
		alpTextBox1.AddLineComment("'")
		alpTextBox1.KeywordMatchCase = False
	End Sub

	#Region "Drag and Drop"
	''' <summary>
	''' Accepts every drop effect, so any dragged data can be dropped. The DragDrop handler then
	''' checks whether the data is a file list.
	''' </summary>
	Private Sub alpTextBox1_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles alpTextBox1.DragEnter
		e.Effect = DragDropEffects.All
	End Sub 

	Private Sub alpTextBox1_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles alpTextBox1.DragDrop
		' If the user cancels the save prompt, or a requested save fails, the drop is abandoned
		' and the current document stays open.
		If Not AskSaveFile() Then
			Return
		End If

		If e.Data.GetDataPresent(DataFormats.FileDrop) Then
			Dim fileLists As String() = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())
			' Only the first dropped path is opened, and any others are ignored. The title is
			' refreshed only when LoadFile reports success, so a failed load keeps the old title.
			If alpTextBox1.LoadFile(fileLists(0)) Then
				SetTitle()
			End If
		End If
	End Sub
	#End Region

	#Region "Font and Color"
	Private Sub mnuFont_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFont.Click
		' The dialog starts with the current font, and FixedPitchOnly limits the list to
		' monospaced fonts. The control changes only when the user presses OK.
		Dim dlg As New FontDialog
		dlg.Font = alpTextBox1.TextFont
		dlg.FixedPitchOnly = True

		If dlg.ShowDialog() <> DialogResult.OK Then
			Return
		End If

		alpTextBox1.TextFont = dlg.Font
	End Sub

	Private Sub alpTextBox1_CaretMoved(ByVal sender As Object, ByVal e As EventArgs) Handles alpTextBox1.CaretMoved
		' Shows line:column, adding one to each CurrentPoint coordinate. For example, Y = 0 and X
		' = 4 display as "1:5".
		statusBar1.Text = CStr(alpTextBox1.CurrentPoint.Y + 1) & ":" & CStr(alpTextBox1.CurrentPoint.X + 1)
	End Sub

	Private Sub alpTextBox1_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles alpTextBox1.TextChanged
		' Each edit can change the undo and redo history, so both buttons are recalculated on
		' every text change.
		tbUndo.Enabled = alpTextBox1.CanUndo
		tbRedo.Enabled = alpTextBox1.CanRedo

		' The title is rebuilt here only while the text is modified. The callers that save or load
		' call SetTitle themselves to clear the marker.
		If alpTextBox1.Modified Then
			SetTitle()
		End If
	End Sub

	Private Sub mnuColor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuColor.Click
		' Every color handler follows one pattern: start the dialog with the current color, return
		' on any result other than OK, and otherwise assign the chosen color to the control.
		Dim dlg As New ColorDialog()
		dlg.Color = alpTextBox1.TextColor

		If dlg.ShowDialog() <> DialogResult.OK Then
			Return
		End If

		alpTextBox1.TextColor = dlg.Color
	End Sub

	Private Sub mnuBackcolor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuBackcolor.Click
		Dim dlg As New ColorDialog()
		dlg.Color = alpTextBox1.TextBackColor

		If dlg.ShowDialog() <> DialogResult.OK Then
			Return
		End If

		alpTextBox1.TextBackColor = dlg.Color
	End Sub

	Private Sub mnuKeywordColor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuKeywordColor.Click
		Dim dlg As New ColorDialog()
		dlg.Color = alpTextBox1.KeywordColor

		If dlg.ShowDialog() <> DialogResult.OK Then
			Return
		End If

		alpTextBox1.KeywordColor = dlg.Color
	End Sub

	Private Sub mnuSelectionColor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSelectionColor.Click
		Dim dlg As New ColorDialog()
		dlg.Color = alpTextBox1.SelectionColor

		If dlg.ShowDialog() <> DialogResult.OK Then
			Return
		End If

		alpTextBox1.SelectionColor = dlg.Color
	End Sub

	Private Sub mnuSelectionBackColor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSelectionBackColor.Click
		Dim dlg As New ColorDialog()
		dlg.Color = alpTextBox1.SelectionBackColor

		If dlg.ShowDialog() <> DialogResult.OK Then
			Return
		End If

		alpTextBox1.SelectionBackColor = dlg.Color
	End Sub

	Private Sub mnuRulerColor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRulerColor.Click
		Dim dlg As New ColorDialog()
		dlg.Color = alpTextBox1.RulerColor

		If dlg.ShowDialog() <> DialogResult.OK Then
			Return
		End If

		alpTextBox1.RulerColor = dlg.Color

	End Sub

	Private Sub mnuLineNoColor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuLineNoColor.Click
		Dim dlg As New ColorDialog()
		dlg.Color = alpTextBox1.LineNoColor

		If dlg.ShowDialog() <> DialogResult.OK Then
			Return
		End If

		alpTextBox1.LineNoColor = dlg.Color
	End Sub

	Private Sub mnuLineNoBackColor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuLineNoBackColor.Click
		Dim dlg As New ColorDialog()
		dlg.Color = alpTextBox1.LineNoBackColor

		If dlg.ShowDialog() <> DialogResult.OK Then
			Return
		End If

		alpTextBox1.LineNoBackColor = dlg.Color

	End Sub

	Private Sub mnuCommentColor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCommentColor.Click
		Dim dlg As New ColorDialog()
		dlg.Color = alpTextBox1.CommentColor

		If dlg.ShowDialog() <> DialogResult.OK Then
			Return
		End If

		alpTextBox1.CommentColor = dlg.Color

	End Sub

	Private Sub mnuCurrentLineColor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCurrentLineColor.Click
		Dim dlg As New ColorDialog()
		dlg.Color = alpTextBox1.CurrentLineColor

		If dlg.ShowDialog() <> DialogResult.OK Then
			Return
		End If

		alpTextBox1.CurrentLineColor = dlg.Color
	End Sub

	#End Region

	#Region "Options"
	Private Sub mnuRuler_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRuler.Click
		' Flips the menu check first and then copies it to the control, so the menu's check state
		' decides the ruler setting.
		mnuRuler.Checked = Not mnuRuler.Checked
		alpTextBox1.Ruler = mnuRuler.Checked
	End Sub

	Private Sub mnuLineNo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuLineNo.Click
		mnuLineNo.Checked = Not mnuLineNo.Checked
		alpTextBox1.LineNo = mnuLineNo.Checked
	End Sub

	Private Sub mnuTabSize4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuTabSize4.Click
		' The two tab-size items act as a pair of radio choices, and after either click only the
		' chosen one is checked.
		alpTextBox1.TabSize = 4
		mnuTabSize4.Checked = True
		mnuTabSize8.Checked = False
	End Sub

	Private Sub mnuTabSize8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuTabSize8.Click
		alpTextBox1.TabSize = 8
		mnuTabSize4.Checked = False
		mnuTabSize8.Checked = True
	End Sub

	Private Sub mnuTabMark_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuTabMark.Click
		' Uses the same toggle pattern as the ruler: the menu check state is copied to the
		' control.
		mnuTabMark.Checked = Not mnuTabMark.Checked
		alpTextBox1.ShowTabMark = mnuTabMark.Checked
	End Sub

	Private Sub mnuNewLineMark_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuNewLineMark.Click
		mnuNewLineMark.Checked = Not mnuNewLineMark.Checked
		alpTextBox1.ShowNewLineMark = mnuNewLineMark.Checked
	End Sub

	#End Region

	#Region "Edit"
	''' <summary>
	''' Recalculates the item states from the control each time the Edit menu opens, so no event
	''' tracking is needed for these items.
	''' </summary>
	Private Sub mnuEdit_Popup(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEdit.Popup
		'undo/redo
		If alpTextBox1.CanUndo Then
			mnuUndo.Enabled = True
		Else
			mnuUndo.Enabled = False
		End If
		If alpTextBox1.CanRedo Then
			mnuRedo.Enabled = True
		Else
			mnuRedo.Enabled = False
		End If

		' Cut and Copy are both enabled from CanCopy.
		If alpTextBox1.CanCopy Then
			mnuCut.Enabled = True
		Else
			mnuCut.Enabled = False
		End If

		If alpTextBox1.CanCopy Then
			mnuCopy.Enabled = True
		Else
			mnuCopy.Enabled = False
		End If

		If alpTextBox1.CanPaste Then
			mnuPaste.Enabled = True
		Else
			mnuPaste.Enabled = False
		End If
	End Sub

	Private Sub mnuUndo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuUndo.Click
		alpTextBox1.Undo()
	End Sub

	Private Sub mnuRedo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRedo.Click
		alpTextBox1.Redo()
	End Sub

	Private Sub mnuCut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCut.Click
		alpTextBox1.Cut()
	End Sub

	Private Sub mnuCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCopy.Click
		alpTextBox1.Copy()
	End Sub

	Private Sub mnuPaste_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPaste.Click
		alpTextBox1.Paste()
	End Sub

	#End Region

	#Region "File"

	Private Sub mnuFileNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFileNew.Click
		' Clears the document only after AskSaveFile allows it.
		If Not AskSaveFile() Then
			Return
		End If

		alpTextBox1.NewFile()
		SetTitle()
	End Sub

	Private Sub mnuFileOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFileOpen.Click

		If Not AskSaveFile() Then
			Return
		End If

		Dim dlg As New OpenFileDialog()
		dlg.DefaultExt = "txt"
		' The filter is made of display-text and pattern pairs separated by "|": first text files,
		' then all files. DefaultExt supplies "txt" when the user types a name without an
		' extension.
		dlg.Filter = "テキストファイル|*.txt|すべてのファイル|*.*"
		If dlg.ShowDialog() <> DialogResult.OK Then
			Return
		End If

		' Like the drop handler, this updates the title only when loading succeeds.
		If alpTextBox1.LoadFile(dlg.FileName) Then
			SetTitle()
		End If
	End Sub


	Private Sub mnuFileSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFileSave.Click
		' The Boolean result is ignored, and the title is rebuilt whether or not the save
		' happened.
		SaveFile()
		SetTitle()
	End Sub

	Private Sub mnuFileSaveAs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFileSaveAs.Click
		SaveFileAs()
		SetTitle()
	End Sub

	#End Region

	''' <summary>
	''' Builds "name + marker + application name". For example, an unsaved, modified document gives
	''' "[無題]* - " followed by title, and a saved file gives its name, " - ", then title.
	''' </summary>
	Private Sub SetTitle()
		Dim strModify As String
		Dim strFileName As String
		If alpTextBox1.Modified Then
			strModify = "* - "
		Else
			strModify = " - "
		End If

		' A file name of Nothing means the document has not been loaded from or saved to a file.
		' SaveFile uses the same test to choose Save As.
		If alpTextBox1.FileName Is Nothing Then
			strFileName = "[無題]"
		Else
			strFileName = alpTextBox1.FileName
		End If

		Me.Text = strFileName & strModify & title

	End Sub

	#Region "Save and ask save"
	''' <summary>
	''' Returns True when the caller may go on and discard the current text. Unmodified text returns
	''' True without asking. No returns True, and Cancel returns False. Yes returns the result of
	''' SaveFile, so cancelling the Save As dialog also returns False and the pending action is
	''' abandoned.
	''' </summary>
	Private Function AskSaveFile() As Boolean
		If Not (alpTextBox1.Modified) Then
			Return True
		End If

		' Closing a Yes/No/Cancel message box with its close button returns Cancel, so that is
		' treated as Cancel too.
		Dim r As DialogResult = MessageBox.Show(Me, "文書の変更を保存しますか？", title, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
		If r = DialogResult.No Then
			Return True
		ElseIf r = DialogResult.Cancel Then
			Return False
		Else
			Dim saved As Boolean = SaveFile()
			' The title is refreshed after the save attempt, because a Save As may have given the
			' document a new file name.
			SetTitle()
			Return saved
		End If

	End Function

	''' <summary>
	''' An untitled document goes through the Save As dialog. Otherwise the control saves to its
	''' current file name.
	''' </summary>
	Private Function SaveFile() As Boolean
		If alpTextBox1.FileName Is Nothing Then
			Return SaveFileAs()
		End If

		Return alpTextBox1.SaveFile()
	End Function

	Private Function SaveFileAs() As Boolean
		Dim dlg As New SaveFileDialog
		dlg.DefaultExt = "txt"
		dlg.Filter = "テキストファイル|*.txt|すべてのファイル|*.*"

		' Returns False when the user cancels the dialog. A failed write also returns False below,
		' so callers cannot tell the two cases apart.
		If dlg.ShowDialog() <> DialogResult.OK Then
			Return False
		End If

		If alpTextBox1.SaveFile(dlg.FileName) Then
			Return True
		End If

		Return False
	End Function

	#End Region

	#Region "ToolBar Events"
	Private Sub toolBar1_ButtonClick(ByVal sender As Object, ByVal e As ToolBarButtonClickEventArgs) Handles toolBar1.ButtonClick
		' Each toolbar button is matched by reference and sent to the menu handler for the same
		' action, so both share one code path. Passing Nothing is fine because those handlers do
		' not read sender or e.
		If e.Button.Equals(tbFileNew) Then
			mnuFileNew_Click(Nothing, Nothing)
		ElseIf e.Button.Equals(tbFileOpen) Then
			mnuFileOpen_Click(Nothing, Nothing)
		ElseIf e.Button.Equals(tbFileSave) Then
			mnuFileSave_Click(Nothing, Nothing)
		ElseIf e.Button.Equals(tbCut) Then
			mnuCut_Click(Nothing, Nothing)
		ElseIf e.Button.Equals(tbCopy) Then
			mnuCopy_Click(Nothing, Nothing)
		ElseIf e.Button.Equals(tbPaste) Then
			mnuPaste_Click(Nothing, Nothing)
		ElseIf e.Button.Equals(tbUndo) Then
			mnuUndo_Click(Nothing, Nothing)
		ElseIf e.Button.Equals(tbRedo) Then
			mnuRedo_Click(Nothing, Nothing)
		End If
	End Sub
	#End Region

	Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		' Setting Cancel keeps the form open when the user cancels the prompt or when the
		' requested save does not complete.
		If Not AskSaveFile() Then
			e.Cancel = True
		End If

	End Sub
End Class 
