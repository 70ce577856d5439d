Partial Class Form1
	Inherits System.Windows.Forms.Form
	Friend WithEvents mainMenu1 As MainMenu
	Friend WithEvents mnuFile As MenuItem
	Friend WithEvents mnuFileNew As MenuItem
	Friend WithEvents mnuEdit As MenuItem
	Friend WithEvents mnuView As MenuItem
	Friend WithEvents mnuFont As MenuItem
	Friend WithEvents mnuColor As MenuItem
	Friend WithEvents mnuBackcolor As MenuItem
	Friend WithEvents mnuKeywordColor As MenuItem
	Friend WithEvents mnuSelectionColor As MenuItem
	Friend WithEvents mnuSelectionBackColor As MenuItem
	Friend WithEvents mnuRulerColor As MenuItem
	Friend WithEvents mnuLineNoColor As MenuItem
	Friend WithEvents mnuLineNoBackColor As MenuItem
	Friend WithEvents mnuRuler As MenuItem
	Friend WithEvents mnuLineNo As MenuItem
	Friend WithEvents mnuOption As MenuItem
	Friend WithEvents menuItem1 As MenuItem
	Friend WithEvents menuItem2 As MenuItem
	Friend WithEvents menuItem3 As MenuItem
	Friend WithEvents mnuTabSize As MenuItem
	Friend WithEvents menuItem4 As MenuItem
	Friend WithEvents mnuTabSize4 As MenuItem
	Friend WithEvents mnuTabSize8 As MenuItem
	Friend WithEvents mnuFileOpen As MenuItem
	Friend WithEvents mnuTabMark As MenuItem
	Friend WithEvents mnuNewLineMark As MenuItem
	Friend WithEvents mnuUndo As MenuItem
	Friend WithEvents mnuRedo As MenuItem
	Friend WithEvents menuItem5 As MenuItem
	Friend WithEvents mnuCut As MenuItem
	Friend WithEvents mnuCopy As MenuItem
	Friend WithEvents mnuPaste As MenuItem
	Friend WithEvents menuItem6 As MenuItem
	Friend WithEvents mnuFileSave As MenuItem
	Friend WithEvents mnuFileSaveAs As MenuItem
	Friend WithEvents toolBar1 As ToolBar
	Friend WithEvents statusBar1 As StatusBar
	Friend WithEvents alpTextBox1 As Alapon.Controls.TextBox.AlpTextBox
	Friend WithEvents imageList1 As ImageList
	Friend WithEvents tbFileNew As ToolBarButton
	Friend WithEvents tbFileOpen As ToolBarButton
	Friend WithEvents tbFileSave As ToolBarButton
	Friend WithEvents tbCut As ToolBarButton
	Friend WithEvents tbCopy As ToolBarButton
	Friend WithEvents tbPaste As ToolBarButton
	Friend WithEvents tbSep1 As ToolBarButton
	Friend WithEvents tbSep2 As ToolBarButton
	Friend WithEvents tbUndo As ToolBarButton
	Friend WithEvents tbRedo As ToolBarButton
	Friend WithEvents mnuCommentColor As MenuItem
	Friend WithEvents mnuCurrentLineColor As MenuItem
	Friend WithEvents menuItem7 As MenuItem
	Private components As System.ComponentModel.IContainer

	''' <summary>
	''' 使用されているリソースにクリーンアップを実行します。
	''' </summary>
	''' <exclude />
	Protected Overrides Overloads Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components) Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub


	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
		Me.mainMenu1 = New System.Windows.Forms.MainMenu
		Me.mnuFile = New System.Windows.Forms.MenuItem
		Me.mnuFileNew = New System.Windows.Forms.MenuItem
		Me.mnuFileOpen = New System.Windows.Forms.MenuItem
		Me.menuItem6 = New System.Windows.Forms.MenuItem
		Me.mnuFileSave = New System.Windows.Forms.MenuItem
		Me.mnuFileSaveAs = New System.Windows.Forms.MenuItem
		Me.mnuEdit = New System.Windows.Forms.MenuItem
		Me.mnuUndo = New System.Windows.Forms.MenuItem
		Me.mnuRedo = New System.Windows.Forms.MenuItem
		Me.menuItem5 = New System.Windows.Forms.MenuItem
		Me.mnuCut = New System.Windows.Forms.MenuItem
		Me.mnuCopy = New System.Windows.Forms.MenuItem
		Me.mnuPaste = New System.Windows.Forms.MenuItem
		Me.mnuView = New System.Windows.Forms.MenuItem
		Me.mnuFont = New System.Windows.Forms.MenuItem
		Me.menuItem1 = New System.Windows.Forms.MenuItem
		Me.mnuColor = New System.Windows.Forms.MenuItem
		Me.mnuBackcolor = New System.Windows.Forms.MenuItem
		Me.mnuKeywordColor = New System.Windows.Forms.MenuItem
		Me.menuItem2 = New System.Windows.Forms.MenuItem
		Me.mnuSelectionColor = New System.Windows.Forms.MenuItem
		Me.mnuSelectionBackColor = New System.Windows.Forms.MenuItem
		Me.menuItem3 = New System.Windows.Forms.MenuItem
		Me.mnuCommentColor = New System.Windows.Forms.MenuItem
		Me.mnuCurrentLineColor = New System.Windows.Forms.MenuItem
		Me.menuItem7 = New System.Windows.Forms.MenuItem
		Me.mnuRulerColor = New System.Windows.Forms.MenuItem
		Me.mnuLineNoColor = New System.Windows.Forms.MenuItem
		Me.mnuLineNoBackColor = New System.Windows.Forms.MenuItem
		Me.mnuOption = New System.Windows.Forms.MenuItem
		Me.mnuTabSize = New System.Windows.Forms.MenuItem
		Me.mnuTabSize4 = New System.Windows.Forms.MenuItem
		Me.mnuTabSize8 = New System.Windows.Forms.MenuItem
		Me.menuItem4 = New System.Windows.Forms.MenuItem
		Me.mnuRuler = New System.Windows.Forms.MenuItem
		Me.mnuLineNo = New System.Windows.Forms.MenuItem
		Me.mnuTabMark = New System.Windows.Forms.MenuItem
		Me.mnuNewLineMark = New System.Windows.Forms.MenuItem
		Me.toolBar1 = New System.Windows.Forms.ToolBar
		Me.tbFileNew = New System.Windows.Forms.ToolBarButton
		Me.tbFileOpen = New System.Windows.Forms.ToolBarButton
		Me.tbFileSave = New System.Windows.Forms.ToolBarButton
		Me.tbSep1 = New System.Windows.Forms.ToolBarButton
		Me.tbCut = New System.Windows.Forms.ToolBarButton
		Me.tbCopy = New System.Windows.Forms.ToolBarButton
		Me.tbPaste = New System.Windows.Forms.ToolBarButton
		Me.tbSep2 = New System.Windows.Forms.ToolBarButton
		Me.tbUndo = New System.Windows.Forms.ToolBarButton
		Me.tbRedo = New System.Windows.Forms.ToolBarButton
		Me.imageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.statusBar1 = New System.Windows.Forms.StatusBar
		Me.alpTextBox1 = New Alapon.Controls.TextBox.AlpTextBox
		Me.SuspendLayout()
		' 
		' mainMenu1
		' 
		Me.mainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuEdit, Me.mnuView, Me.mnuOption})
		' 
		' mnuFile
		' 
		Me.mnuFile.Index = 0
		Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileNew, Me.mnuFileOpen, Me.menuItem6, Me.mnuFileSave, Me.mnuFileSaveAs})
		Me.mnuFile.Text = "ファイル(&F)"
		' 
		' mnuFileNew
		' 
		Me.mnuFileNew.Index = 0
		Me.mnuFileNew.Text = "新規作成(&N)"
		' 
		' mnuFileOpen
		' 
		Me.mnuFileOpen.Index = 1
		Me.mnuFileOpen.Text = "開く(&O)"
		' 
		' menuItem6
		' 
		Me.menuItem6.Index = 2
		Me.menuItem6.Text = "-"
		' 
		' mnuFileSave
		' 
		Me.mnuFileSave.Index = 3
		Me.mnuFileSave.Text = "上書き保存(&S)"
		' 
		' mnuFileSaveAs
		' 
		Me.mnuFileSaveAs.Index = 4
		Me.mnuFileSaveAs.Text = "名前を付けて保存(&A)"
		' 
		' mnuEdit
		' 
		Me.mnuEdit.Index = 1
		Me.mnuEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuUndo, Me.mnuRedo, Me.menuItem5, Me.mnuCut, Me.mnuCopy, Me.mnuPaste})
		Me.mnuEdit.Text = "編集(&E)"
		' 
		' mnuUndo
		' 
		Me.mnuUndo.Index = 0
		Me.mnuUndo.Text = "元に戻す(&U)"
		' 
		' mnuRedo
		' 
		Me.mnuRedo.Index = 1
		Me.mnuRedo.Text = "やり直し(&R)"
		' 
		' menuItem5
		' 
		Me.menuItem5.Index = 2
		Me.menuItem5.Text = "-"
		' 
		' mnuCut
		' 
		Me.mnuCut.Index = 3
		Me.mnuCut.Text = "切り取り(&T)"
		' 
		' mnuCopy
		' 
		Me.mnuCopy.Index = 4
		Me.mnuCopy.Text = "コピー(&C)"
		' 
		' mnuPaste
		' 
		Me.mnuPaste.Index = 5
		Me.mnuPaste.Text = "貼り付け(&P)"
		' 
		' mnuView
		' 
		Me.mnuView.Index = 2
		Me.mnuView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFont, Me.menuItem1, Me.mnuColor, Me.mnuBackcolor, Me.mnuKeywordColor, Me.menuItem2, Me.mnuSelectionColor, Me.mnuSelectionBackColor, Me.menuItem3, Me.mnuCommentColor, Me.mnuCurrentLineColor, Me.menuItem7, Me.mnuRulerColor, Me.mnuLineNoColor, Me.mnuLineNoBackColor})
		Me.mnuView.Text = "表示(&V)"
		' 
		' mnuFont
		' 
		Me.mnuFont.Index = 0
		Me.mnuFont.Text = "フォント(&F)"
		' 
		' menuItem1
		' 
		Me.menuItem1.Index = 1
		Me.menuItem1.Text = "-"
		' 
		' mnuColor
		' 
		Me.mnuColor.Index = 2
		Me.mnuColor.Text = "文字色(&C)"
		' 
		' mnuBackcolor
		' 
		Me.mnuBackcolor.Index = 3
		Me.mnuBackcolor.Text = "背景色(&B)"
		' 
		' mnuKeywordColor
		' 
		Me.mnuKeywordColor.Index = 4
		Me.mnuKeywordColor.Text = "キーワード色(&K)"
		' 
		' menuItem2
		' 
		Me.menuItem2.Index = 5
		Me.menuItem2.Text = "-"
		' 
		' mnuSelectionColor
		' 
		Me.mnuSelectionColor.Index = 6
		Me.mnuSelectionColor.Text = "選択文字色(&S)"
		' 
		' mnuSelectionBackColor
		' 
		Me.mnuSelectionBackColor.Index = 7
		Me.mnuSelectionBackColor.Text = "選択背景色(&H)"
		' 
		' menuItem3
		' 
		Me.menuItem3.Index = 8
		Me.menuItem3.Text = "-"
		' 
		' mnuCommentColor
		' 
		Me.mnuCommentColor.Index = 9
		Me.mnuCommentColor.Text = "コメント色(&M)"
		' 
		' mnuCurrentLineColor
		' 
		Me.mnuCurrentLineColor.Index = 10
		Me.mnuCurrentLineColor.Text = "現在行の色(&G)"
		' 
		' menuItem7
		' 
		Me.menuItem7.Index = 11
		Me.menuItem7.Text = "-"
		' 
		' mnuRulerColor
		' 
		Me.mnuRulerColor.Index = 12
		Me.mnuRulerColor.Text = "ルーラー色(&R)"
		' 
		' mnuLineNoColor
		' 
		Me.mnuLineNoColor.Index = 13
		Me.mnuLineNoColor.Text = "行番号色(&L)"
		' 
		' mnuLineNoBackColor
		' 
		Me.mnuLineNoBackColor.Index = 14
		Me.mnuLineNoBackColor.Text = "行番号背景色(&U)"
		' 
		' mnuOption
		' 
		Me.mnuOption.Index = 3
		Me.mnuOption.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuTabSize, Me.menuItem4, Me.mnuRuler, Me.mnuLineNo, Me.mnuTabMark, Me.mnuNewLineMark})
		Me.mnuOption.Text = "オプション(&O)"
		' 
		' mnuTabSize
		' 
		Me.mnuTabSize.Index = 0
		Me.mnuTabSize.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuTabSize4, Me.mnuTabSize8})
		Me.mnuTabSize.Text = "タブ文字数(&T)"
		' 
		' mnuTabSize4
		' 
		Me.mnuTabSize4.Checked = True
		Me.mnuTabSize4.Index = 0
		Me.mnuTabSize4.RadioCheck = True
		Me.mnuTabSize4.Text = "4"
		' 
		' mnuTabSize8
		' 
		Me.mnuTabSize8.Index = 1
		Me.mnuTabSize8.RadioCheck = True
		Me.mnuTabSize8.Text = "8"
		' 
		' menuItem4
		' 
		Me.menuItem4.Index = 1
		Me.menuItem4.Text = "-"
		' 
		' mnuRuler
		' 
		Me.mnuRuler.Checked = True
		Me.mnuRuler.Index = 2
		Me.mnuRuler.Text = "ルーラー表示"
		' 
		' mnuLineNo
		' 
		Me.mnuLineNo.Checked = True
		Me.mnuLineNo.Index = 3
		Me.mnuLineNo.Text = "行番号表示"
		' 
		' mnuTabMark
		' 
		Me.mnuTabMark.Checked = True
		Me.mnuTabMark.Index = 4
		Me.mnuTabMark.Text = "タブマーク表示"
		' 
		' mnuNewLineMark
		' 
		Me.mnuNewLineMark.Checked = True
		Me.mnuNewLineMark.Index = 5
		Me.mnuNewLineMark.Text = "改行マーク表示"
		' 
		' toolBar1
		' 
		Me.toolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
		Me.toolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbFileNew, Me.tbFileOpen, Me.tbFileSave, Me.tbSep1, Me.tbCut, Me.tbCopy, Me.tbPaste, Me.tbSep2, Me.tbUndo, Me.tbRedo})
		Me.toolBar1.DropDownArrows = True
		Me.toolBar1.ImageList = Me.imageList1
		Me.toolBar1.Location = New System.Drawing.Point(0, 0)
		Me.toolBar1.Name = "toolBar1"
		Me.toolBar1.ShowToolTips = True
		Me.toolBar1.Size = New System.Drawing.Size(600, 28)
		Me.toolBar1.TabIndex = 0
		' 
		' tbFileNew
		' 
		Me.tbFileNew.ImageIndex = 0
		Me.tbFileNew.ToolTipText = "新規作成"
		' 
		' tbFileOpen
		' 
		Me.tbFileOpen.ImageIndex = 1
		Me.tbFileOpen.ToolTipText = "ファイルを開く"
		' 
		' tbFileSave
		' 
		Me.tbFileSave.ImageIndex = 2
		Me.tbFileSave.ToolTipText = "上書き保存"
		' 
		' tbSep1
		' 
		Me.tbSep1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
		' 
		' tbCut
		' 
		Me.tbCut.ImageIndex = 3
		Me.tbCut.ToolTipText = "切り取り"
		' 
		' tbCopy
		' 
		Me.tbCopy.ImageIndex = 4
		Me.tbCopy.ToolTipText = "コピー"
		' 
		' tbPaste
		' 
		Me.tbPaste.ImageIndex = 5
		Me.tbPaste.ToolTipText = "貼り付け"
		' 
		' tbSep2
		' 
		Me.tbSep2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
		' 
		' tbUndo
		' 
		Me.tbUndo.ImageIndex = 6
		Me.tbUndo.ToolTipText = "元に戻す"
		' 
		' tbRedo
		' 
		Me.tbRedo.ImageIndex = 7
		Me.tbRedo.ToolTipText = "やり直し"
		' 
		' imageList1
		' 
		Me.imageList1.ImageSize = New System.Drawing.Size(16, 16)
		Me.imageList1.ImageStream = (CType(resources.GetObject("imageList1.ImageStream"), System.Windows.Forms.ImageListStreamer))
		Me.imageList1.TransparentColor = System.Drawing.Color.Silver
		' 
		' statusBar1
		' 
		Me.statusBar1.Location = New System.Drawing.Point(0, 499)
		Me.statusBar1.Name = "statusBar1"
		Me.statusBar1.Size = New System.Drawing.Size(600, 22)
		Me.statusBar1.TabIndex = 1
		Me.statusBar1.Text = "statusBar1"
		' 
		' alpTextBox1
		' 
		Me.alpTextBox1.AllowDrop = True
		Me.alpTextBox1.CommentColor = System.Drawing.Color.CornflowerBlue
		Me.alpTextBox1.CurrentLineColor = System.Drawing.Color.MistyRose
		Me.alpTextBox1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.alpTextBox1.HtmlAttributeColor = System.Drawing.Color.Red
		Me.alpTextBox1.HtmlAttributeValueColor = System.Drawing.Color.Green
		Me.alpTextBox1.HtmlCommentColor = System.Drawing.Color.CornflowerBlue
		Me.alpTextBox1.HtmlElementColor = System.Drawing.Color.Blue
		Me.alpTextBox1.HtmlMode = False
		Me.alpTextBox1.HtmlSelectionBackColor = System.Drawing.Color.Blue
		Me.alpTextBox1.HtmlSelectionColor = System.Drawing.Color.White
		Me.alpTextBox1.HtmlStringColor = System.Drawing.Color.LightSeaGreen
		Me.alpTextBox1.HtmlTagColor = System.Drawing.Color.Orange
		Me.alpTextBox1.HtmlTextBackColor = System.Drawing.Color.White
		Me.alpTextBox1.HtmlTextColor = System.Drawing.Color.Black
		Me.alpTextBox1.KeywordColor = System.Drawing.Color.HotPink
		Me.alpTextBox1.KeywordMatchCase = True
		Me.alpTextBox1.LineNo = True
		Me.alpTextBox1.LineNoBackColor = System.Drawing.Color.White
		Me.alpTextBox1.LineNoColor = System.Drawing.Color.Blue
		Me.alpTextBox1.Location = New System.Drawing.Point(0, 28)
		Me.alpTextBox1.Name = "alpTextBox1"
		Me.alpTextBox1.ReadOnly = False
		Me.alpTextBox1.Ruler = True
		Me.alpTextBox1.RulerColor = System.Drawing.SystemColors.Control
		Me.alpTextBox1.SelectionBackColor = System.Drawing.Color.Blue
		Me.alpTextBox1.SelectionColor = System.Drawing.Color.White
		Me.alpTextBox1.SelectionEnd = New System.Drawing.Point(0, 0)
		Me.alpTextBox1.SelectionStart = New System.Drawing.Point(0, 0)
		Me.alpTextBox1.ShowNewLineMark = True
		Me.alpTextBox1.ShowTabMark = True
		Me.alpTextBox1.Size = New System.Drawing.Size(600, 471)
		Me.alpTextBox1.StringColor = System.Drawing.Color.LightSeaGreen
		Me.alpTextBox1.TabIndex = 2
		Me.alpTextBox1.TabSize = 4
		Me.alpTextBox1.TextBackColor = System.Drawing.Color.White
		Me.alpTextBox1.TextColor = System.Drawing.Color.Black
		Me.alpTextBox1.TextFont = New System.Drawing.Font("ＭＳ ゴシック", 10.0!)
		' 
		' Form1
		' 
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
		Me.ClientSize = New System.Drawing.Size(600, 521)
		Me.Controls.Add(Me.alpTextBox1)
		Me.Controls.Add(Me.statusBar1)
		Me.Controls.Add(Me.toolBar1)
		Me.Menu = Me.mainMenu1
		Me.Name = "Form1"
		Me.Text = "Form1"
		Me.ResumeLayout(False)

	End Sub
End Class
