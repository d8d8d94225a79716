Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.StatusBar = New System.Windows.Forms.StatusStrip()
        Me.totArticles = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Words = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.treeArticles = New System.Windows.Forms.TreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.txtContent = New System.Windows.Forms.WebBrowser()
        Me.txtHTML = New ICSharpCode.TextEditor.TextEditorControl()
        Me.cmdFile = New System.Windows.Forms.ToolStripDropDownButton()
        Me.cmdNewArticle = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdDeleteArticle = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdRenameArticle = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdResetArticle = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdRefreshArticles = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutoSaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdCloseApp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdHideTree = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdCut = New System.Windows.Forms.ToolStripButton()
        Me.cmdCopy = New System.Windows.Forms.ToolStripButton()
        Me.cmdPaste = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdBold = New System.Windows.Forms.ToolStripButton()
        Me.cmdItalic = New System.Windows.Forms.ToolStripButton()
        Me.cmdStrikeThrough = New System.Windows.Forms.ToolStripButton()
        Me.cmdSubScript = New System.Windows.Forms.ToolStripButton()
        Me.cmdSuperScript = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdAlignLeft = New System.Windows.Forms.ToolStripButton()
        Me.cmdAlignCenter = New System.Windows.Forms.ToolStripButton()
        Me.cmdAlignRight = New System.Windows.Forms.ToolStripButton()
        Me.cmdIndentLeft = New System.Windows.Forms.ToolStripButton()
        Me.cmdIndentRight = New System.Windows.Forms.ToolStripButton()
        Me.cmdBlockQuote = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ShowHTML = New System.Windows.Forms.ToolStripLabel()
        Me.cmdFormat = New System.Windows.Forms.ToolStripSplitButton()
        Me.H1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.H2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.H3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.H4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.H5ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.H6ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DivToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddressToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveFormattingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.NoLanguageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ASPNETToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CCLIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CSSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HTMLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.JavaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.JavaScriptToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MASMASMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MSILToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MIDLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PHPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SQLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VBNETToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VbScriptToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.XMLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdForm = New System.Windows.Forms.ToolStripSplitButton()
        Me.CheckBoxToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileUpLoadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HiddenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasswordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RadioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubmitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmdSaveArticle = New System.Windows.Forms.ToolStripButton()
        Me.cmdUndo = New System.Windows.Forms.ToolStripButton()
        Me.cmdRedo = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdSelectAll = New System.Windows.Forms.ToolStripButton()
        Me.cmdUnderline = New System.Windows.Forms.ToolStripButton()
        Me.cmdFont = New System.Windows.Forms.ToolStripButton()
        Me.cmdChangeColor = New System.Windows.Forms.ToolStripButton()
        Me.cmdFullJustify = New System.Windows.Forms.ToolStripButton()
        Me.cmdInsertPara = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdCreateLink = New System.Windows.Forms.ToolStripButton()
        Me.cmdRemoveLink = New System.Windows.Forms.ToolStripButton()
        Me.cmdInsertHR = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdOrderedList = New System.Windows.Forms.ToolStripButton()
        Me.cmdList = New System.Windows.Forms.ToolStripButton()
        Me.cmdInsertImage = New System.Windows.Forms.ToolStripSplitButton()
        Me.InsertImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BorderAroundToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Make600pxToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdPrintPreview = New System.Windows.Forms.ToolStripButton()
        Me.cmdProperties = New System.Windows.Forms.ToolStripButton()
        Me.cmdPageSetup = New System.Windows.Forms.ToolStripButton()
        Me.cmdPrint = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.cboVoices = New System.Windows.Forms.ToolStripComboBox()
        Me.cmdTextAloud = New System.Windows.Forms.ToolStripButton()
        Me.cmdStopSpeaking = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.cmdAddAnchor = New System.Windows.Forms.ToolStripButton()
        Me.ButtonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FieldSetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InputButtonToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InputImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DropDownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectListBixToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextAreaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveBookMarkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenLocationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenWithBrowserToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FixLinksToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PublishToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusBar.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusBar
        '
        Me.StatusBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.totArticles, Me.Words, Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel3, Me.ToolStripStatusLabel2})
        Me.StatusBar.Location = New System.Drawing.Point(0, 542)
        Me.StatusBar.Name = "StatusBar"
        Me.StatusBar.Padding = New System.Windows.Forms.Padding(1, 0, 16, 0)
        Me.StatusBar.Size = New System.Drawing.Size(1289, 22)
        Me.StatusBar.TabIndex = 0
        Me.StatusBar.Text = "StatusStrip1"
        '
        'totArticles
        '
        Me.totArticles.Name = "totArticles"
        Me.totArticles.Size = New System.Drawing.Size(46, 17)
        Me.totArticles.Text = "Articles"
        '
        'Words
        '
        Me.Words.Name = "Words"
        Me.Words.Size = New System.Drawing.Size(41, 17)
        Me.Words.Text = "Words"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(62, 17)
        Me.ToolStripStatusLabel1.Text = "Last Saved"
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(27, 17)
        Me.ToolStripStatusLabel3.Text = "Size"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(53, 17)
        Me.ToolStripStatusLabel2.Text = "Location"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.treeArticles)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1289, 517)
        Me.SplitContainer1.SplitterDistance = 428
        Me.SplitContainer1.SplitterWidth = 1
        Me.SplitContainer1.TabIndex = 2
        '
        'treeArticles
        '
        Me.treeArticles.AllowDrop = True
        Me.treeArticles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treeArticles.HideSelection = False
        Me.treeArticles.ImageKey = "page"
        Me.treeArticles.ImageList = Me.ImageList1
        Me.treeArticles.LabelEdit = True
        Me.treeArticles.Location = New System.Drawing.Point(0, 0)
        Me.treeArticles.Name = "treeArticles"
        Me.treeArticles.SelectedImageIndex = 29
        Me.treeArticles.ShowNodeToolTips = True
        Me.treeArticles.Size = New System.Drawing.Size(424, 513)
        Me.treeArticles.StateImageList = Me.ImageList1
        Me.treeArticles.TabIndex = 0
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "attach")
        Me.ImageList1.Images.SetKeyName(1, "clipboard")
        Me.ImageList1.Images.SetKeyName(2, "colors")
        Me.ImageList1.Images.SetKeyName(3, "uppercase")
        Me.ImageList1.Images.SetKeyName(4, "underline")
        Me.ImageList1.Images.SetKeyName(5, "addtable")
        Me.ImageList1.Images.SetKeyName(6, "centre")
        Me.ImageList1.Images.SetKeyName(7, "justify")
        Me.ImageList1.Images.SetKeyName(8, "left")
        Me.ImageList1.Images.SetKeyName(9, "right")
        Me.ImageList1.Images.SetKeyName(10, "allcaps")
        Me.ImageList1.Images.SetKeyName(11, "bullets")
        Me.ImageList1.Images.SetKeyName(12, "bold")
        Me.ImageList1.Images.SetKeyName(13, "numbers")
        Me.ImageList1.Images.SetKeyName(14, "off")
        Me.ImageList1.Images.SetKeyName(15, "save")
        Me.ImageList1.Images.SetKeyName(16, "article")
        Me.ImageList1.Images.SetKeyName(17, "h1")
        Me.ImageList1.Images.SetKeyName(18, "indentright")
        Me.ImageList1.Images.SetKeyName(19, "h2")
        Me.ImageList1.Images.SetKeyName(20, "h3")
        Me.ImageList1.Images.SetKeyName(21, "h4")
        Me.ImageList1.Images.SetKeyName(22, "h6")
        Me.ImageList1.Images.SetKeyName(23, "h5")
        Me.ImageList1.Images.SetKeyName(24, "indentleft")
        Me.ImageList1.Images.SetKeyName(25, "italic")
        Me.ImageList1.Images.SetKeyName(26, "cut")
        Me.ImageList1.Images.SetKeyName(27, "copy")
        Me.ImageList1.Images.SetKeyName(28, "paste")
        Me.ImageList1.Images.SetKeyName(29, "page")
        Me.ImageList1.Images.SetKeyName(30, "camera")
        Me.ImageList1.Images.SetKeyName(31, "link")
        Me.ImageList1.Images.SetKeyName(32, "brokenlink")
        Me.ImageList1.Images.SetKeyName(33, "zip")
        Me.ImageList1.Images.SetKeyName(34, "articles")
        '
        'SplitContainer2
        '
        Me.SplitContainer2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.txtContent)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.txtHTML)
        Me.SplitContainer2.Size = New System.Drawing.Size(860, 517)
        Me.SplitContainer2.SplitterDistance = 496
        Me.SplitContainer2.SplitterWidth = 1
        Me.SplitContainer2.TabIndex = 0
        '
        'txtContent
        '
        Me.txtContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtContent.Location = New System.Drawing.Point(0, 0)
        Me.txtContent.MinimumSize = New System.Drawing.Size(20, 20)
        Me.txtContent.Name = "txtContent"
        Me.txtContent.Size = New System.Drawing.Size(492, 513)
        Me.txtContent.TabIndex = 1
        '
        'txtHTML
        '
        Me.txtHTML.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtHTML.IndentStyle = ICSharpCode.TextEditor.Document.IndentStyle.Auto
        Me.txtHTML.IsReadOnly = False
        Me.txtHTML.Location = New System.Drawing.Point(0, 0)
        Me.txtHTML.Name = "txtHTML"
        Me.txtHTML.ShowSpaces = True
        Me.txtHTML.ShowVRuler = False
        Me.txtHTML.Size = New System.Drawing.Size(359, 513)
        Me.txtHTML.TabIndex = 0
        '
        'cmdFile
        '
        Me.cmdFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdNewArticle, Me.OpenLocationToolStripMenuItem, Me.OpenWithBrowserToolStripMenuItem, Me.cmdDeleteArticle, Me.cmdRenameArticle, Me.cmdResetArticle, Me.SaveAsToolStripMenuItem, Me.PublishToolStripMenuItem, Me.ToolStripSeparator3, Me.cmdRefreshArticles, Me.AutoSaveToolStripMenuItem, Me.ToolStripSeparator12, Me.cmdCloseApp})
        Me.cmdFile.Image = CType(resources.GetObject("cmdFile.Image"), System.Drawing.Image)
        Me.cmdFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdFile.Name = "cmdFile"
        Me.cmdFile.Size = New System.Drawing.Size(54, 22)
        Me.cmdFile.Text = "File"
        Me.cmdFile.ToolTipText = "Manage articles"
        '
        'cmdNewArticle
        '
        Me.cmdNewArticle.Image = CType(resources.GetObject("cmdNewArticle.Image"), System.Drawing.Image)
        Me.cmdNewArticle.Name = "cmdNewArticle"
        Me.cmdNewArticle.Size = New System.Drawing.Size(124, 22)
        Me.cmdNewArticle.Text = "New"
        '
        'cmdDeleteArticle
        '
        Me.cmdDeleteArticle.Image = CType(resources.GetObject("cmdDeleteArticle.Image"), System.Drawing.Image)
        Me.cmdDeleteArticle.Name = "cmdDeleteArticle"
        Me.cmdDeleteArticle.Size = New System.Drawing.Size(124, 22)
        Me.cmdDeleteArticle.Text = "Delete"
        '
        'cmdRenameArticle
        '
        Me.cmdRenameArticle.Image = CType(resources.GetObject("cmdRenameArticle.Image"), System.Drawing.Image)
        Me.cmdRenameArticle.Name = "cmdRenameArticle"
        Me.cmdRenameArticle.Size = New System.Drawing.Size(124, 22)
        Me.cmdRenameArticle.Text = "Rename"
        '
        'cmdResetArticle
        '
        Me.cmdResetArticle.Image = CType(resources.GetObject("cmdResetArticle.Image"), System.Drawing.Image)
        Me.cmdResetArticle.Name = "cmdResetArticle"
        Me.cmdResetArticle.Size = New System.Drawing.Size(124, 22)
        Me.cmdResetArticle.Text = "Reset"
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.Image = CType(resources.GetObject("SaveAsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        Me.SaveAsToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.SaveAsToolStripMenuItem.Text = "Save As"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(121, 6)
        '
        'cmdRefreshArticles
        '
        Me.cmdRefreshArticles.Image = CType(resources.GetObject("cmdRefreshArticles.Image"), System.Drawing.Image)
        Me.cmdRefreshArticles.Name = "cmdRefreshArticles"
        Me.cmdRefreshArticles.Size = New System.Drawing.Size(124, 22)
        Me.cmdRefreshArticles.Text = "Refresh"
        '
        'AutoSaveToolStripMenuItem
        '
        Me.AutoSaveToolStripMenuItem.Image = CType(resources.GetObject("AutoSaveToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AutoSaveToolStripMenuItem.Name = "AutoSaveToolStripMenuItem"
        Me.AutoSaveToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.AutoSaveToolStripMenuItem.Text = "AutoSave"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(121, 6)
        '
        'cmdCloseApp
        '
        Me.cmdCloseApp.Image = CType(resources.GetObject("cmdCloseApp.Image"), System.Drawing.Image)
        Me.cmdCloseApp.Name = "cmdCloseApp"
        Me.cmdCloseApp.Size = New System.Drawing.Size(124, 22)
        Me.cmdCloseApp.Text = "Close"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'cmdHideTree
        '
        Me.cmdHideTree.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdHideTree.Image = CType(resources.GetObject("cmdHideTree.Image"), System.Drawing.Image)
        Me.cmdHideTree.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdHideTree.Name = "cmdHideTree"
        Me.cmdHideTree.Size = New System.Drawing.Size(23, 22)
        Me.cmdHideTree.Text = "ToggleTree"
        Me.cmdHideTree.ToolTipText = "Toggle Tree"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'cmdCut
        '
        Me.cmdCut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdCut.Image = CType(resources.GetObject("cmdCut.Image"), System.Drawing.Image)
        Me.cmdCut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdCut.Name = "cmdCut"
        Me.cmdCut.Size = New System.Drawing.Size(23, 22)
        Me.cmdCut.Text = "Cut"
        '
        'cmdCopy
        '
        Me.cmdCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdCopy.Image = CType(resources.GetObject("cmdCopy.Image"), System.Drawing.Image)
        Me.cmdCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdCopy.Name = "cmdCopy"
        Me.cmdCopy.Size = New System.Drawing.Size(23, 22)
        Me.cmdCopy.Text = "Copy"
        Me.cmdCopy.ToolTipText = "Copy"
        '
        'cmdPaste
        '
        Me.cmdPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdPaste.Image = CType(resources.GetObject("cmdPaste.Image"), System.Drawing.Image)
        Me.cmdPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdPaste.Name = "cmdPaste"
        Me.cmdPaste.Size = New System.Drawing.Size(23, 22)
        Me.cmdPaste.Text = "Paste"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'cmdBold
        '
        Me.cmdBold.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdBold.Image = CType(resources.GetObject("cmdBold.Image"), System.Drawing.Image)
        Me.cmdBold.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdBold.Name = "cmdBold"
        Me.cmdBold.Size = New System.Drawing.Size(23, 22)
        Me.cmdBold.Text = "ToolStripButton1"
        Me.cmdBold.ToolTipText = "Bold"
        '
        'cmdItalic
        '
        Me.cmdItalic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdItalic.Image = CType(resources.GetObject("cmdItalic.Image"), System.Drawing.Image)
        Me.cmdItalic.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdItalic.Name = "cmdItalic"
        Me.cmdItalic.Size = New System.Drawing.Size(23, 22)
        Me.cmdItalic.Text = "ToolStripButton2"
        Me.cmdItalic.ToolTipText = "Italic"
        '
        'cmdStrikeThrough
        '
        Me.cmdStrikeThrough.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdStrikeThrough.Image = CType(resources.GetObject("cmdStrikeThrough.Image"), System.Drawing.Image)
        Me.cmdStrikeThrough.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdStrikeThrough.Name = "cmdStrikeThrough"
        Me.cmdStrikeThrough.Size = New System.Drawing.Size(23, 22)
        Me.cmdStrikeThrough.Text = "ToolStripButton3"
        Me.cmdStrikeThrough.ToolTipText = "Strike-Through"
        '
        'cmdSubScript
        '
        Me.cmdSubScript.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdSubScript.Image = CType(resources.GetObject("cmdSubScript.Image"), System.Drawing.Image)
        Me.cmdSubScript.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdSubScript.Name = "cmdSubScript"
        Me.cmdSubScript.Size = New System.Drawing.Size(23, 22)
        Me.cmdSubScript.Text = "ToolStripButton1"
        Me.cmdSubScript.ToolTipText = "Subscript"
        '
        'cmdSuperScript
        '
        Me.cmdSuperScript.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdSuperScript.Image = CType(resources.GetObject("cmdSuperScript.Image"), System.Drawing.Image)
        Me.cmdSuperScript.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdSuperScript.Name = "cmdSuperScript"
        Me.cmdSuperScript.Size = New System.Drawing.Size(23, 22)
        Me.cmdSuperScript.Text = "ToolStripButton2"
        Me.cmdSuperScript.ToolTipText = "Super Script"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'cmdAlignLeft
        '
        Me.cmdAlignLeft.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdAlignLeft.Image = CType(resources.GetObject("cmdAlignLeft.Image"), System.Drawing.Image)
        Me.cmdAlignLeft.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdAlignLeft.Name = "cmdAlignLeft"
        Me.cmdAlignLeft.Size = New System.Drawing.Size(23, 22)
        Me.cmdAlignLeft.Text = "ToolStripButton1"
        Me.cmdAlignLeft.ToolTipText = "Align Left"
        '
        'cmdAlignCenter
        '
        Me.cmdAlignCenter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdAlignCenter.Image = CType(resources.GetObject("cmdAlignCenter.Image"), System.Drawing.Image)
        Me.cmdAlignCenter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdAlignCenter.Name = "cmdAlignCenter"
        Me.cmdAlignCenter.Size = New System.Drawing.Size(23, 22)
        Me.cmdAlignCenter.Text = "ToolStripButton2"
        Me.cmdAlignCenter.ToolTipText = "Center Align"
        '
        'cmdAlignRight
        '
        Me.cmdAlignRight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdAlignRight.Image = CType(resources.GetObject("cmdAlignRight.Image"), System.Drawing.Image)
        Me.cmdAlignRight.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdAlignRight.Name = "cmdAlignRight"
        Me.cmdAlignRight.Size = New System.Drawing.Size(23, 22)
        Me.cmdAlignRight.Text = "ToolStripButton3"
        Me.cmdAlignRight.ToolTipText = "Align Right"
        '
        'cmdIndentLeft
        '
        Me.cmdIndentLeft.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdIndentLeft.Image = CType(resources.GetObject("cmdIndentLeft.Image"), System.Drawing.Image)
        Me.cmdIndentLeft.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdIndentLeft.Name = "cmdIndentLeft"
        Me.cmdIndentLeft.Size = New System.Drawing.Size(23, 22)
        Me.cmdIndentLeft.Text = "ToolStripButton4"
        Me.cmdIndentLeft.ToolTipText = "Decrease Indent"
        '
        'cmdIndentRight
        '
        Me.cmdIndentRight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdIndentRight.Image = CType(resources.GetObject("cmdIndentRight.Image"), System.Drawing.Image)
        Me.cmdIndentRight.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdIndentRight.Name = "cmdIndentRight"
        Me.cmdIndentRight.Size = New System.Drawing.Size(23, 22)
        Me.cmdIndentRight.Text = "ToolStripButton5"
        Me.cmdIndentRight.ToolTipText = "Increase Indent"
        '
        'cmdBlockQuote
        '
        Me.cmdBlockQuote.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdBlockQuote.Image = CType(resources.GetObject("cmdBlockQuote.Image"), System.Drawing.Image)
        Me.cmdBlockQuote.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdBlockQuote.Name = "cmdBlockQuote"
        Me.cmdBlockQuote.Size = New System.Drawing.Size(23, 22)
        Me.cmdBlockQuote.Text = "ToolStripButton6"
        Me.cmdBlockQuote.ToolTipText = "Block Quote"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdFile, Me.ToolStripSeparator1, Me.cmdHideTree, Me.ShowHTML, Me.ToolStripSeparator4, Me.cmdFormat, Me.ToolStripDropDownButton1, Me.cmdForm, Me.cmdSaveArticle, Me.ToolStripSeparator6, Me.cmdUndo, Me.cmdRedo, Me.ToolStripSeparator8, Me.cmdCut, Me.cmdCopy, Me.cmdPaste, Me.cmdSelectAll, Me.ToolStripSeparator2, Me.cmdBold, Me.cmdItalic, Me.cmdUnderline, Me.cmdStrikeThrough, Me.cmdSubScript, Me.cmdSuperScript, Me.cmdFont, Me.cmdChangeColor, Me.cmdAddAnchor, Me.ToolStripSeparator5, Me.cmdAlignLeft, Me.cmdAlignCenter, Me.cmdAlignRight, Me.cmdFullJustify, Me.cmdIndentLeft, Me.cmdIndentRight, Me.cmdBlockQuote, Me.cmdInsertPara, Me.ToolStripSeparator7, Me.cmdCreateLink, Me.cmdRemoveLink, Me.cmdInsertHR, Me.ToolStripSeparator9, Me.cmdOrderedList, Me.cmdList, Me.cmdInsertImage, Me.ToolStripSeparator14, Me.cmdPrintPreview, Me.cmdProperties, Me.cmdPageSetup, Me.cmdPrint, Me.ToolStripSeparator11, Me.cboVoices, Me.cmdTextAloud, Me.cmdStopSpeaking, Me.ToolStripSeparator10})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1289, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ShowHTML
        '
        Me.ShowHTML.Name = "ShowHTML"
        Me.ShowHTML.Size = New System.Drawing.Size(40, 22)
        Me.ShowHTML.Text = "HTML"
        Me.ShowHTML.ToolTipText = "Toogle HTML"
        '
        'cmdFormat
        '
        Me.cmdFormat.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdFormat.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.H1ToolStripMenuItem, Me.H2ToolStripMenuItem, Me.H3ToolStripMenuItem, Me.H4ToolStripMenuItem, Me.H5ToolStripMenuItem, Me.H6ToolStripMenuItem, Me.DivToolStripMenuItem, Me.CodeToolStripMenuItem, Me.AddressToolStripMenuItem, Me.RemoveFormattingToolStripMenuItem, Me.RemoveBookMarkToolStripMenuItem})
        Me.cmdFormat.Image = CType(resources.GetObject("cmdFormat.Image"), System.Drawing.Image)
        Me.cmdFormat.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdFormat.Name = "cmdFormat"
        Me.cmdFormat.Size = New System.Drawing.Size(32, 22)
        Me.cmdFormat.Text = "ToolStripButton1"
        Me.cmdFormat.ToolTipText = "Format"
        '
        'H1ToolStripMenuItem
        '
        Me.H1ToolStripMenuItem.Image = CType(resources.GetObject("H1ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.H1ToolStripMenuItem.Name = "H1ToolStripMenuItem"
        Me.H1ToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.H1ToolStripMenuItem.Text = "H1"
        '
        'H2ToolStripMenuItem
        '
        Me.H2ToolStripMenuItem.Image = CType(resources.GetObject("H2ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.H2ToolStripMenuItem.Name = "H2ToolStripMenuItem"
        Me.H2ToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.H2ToolStripMenuItem.Text = "H2"
        '
        'H3ToolStripMenuItem
        '
        Me.H3ToolStripMenuItem.Image = CType(resources.GetObject("H3ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.H3ToolStripMenuItem.Name = "H3ToolStripMenuItem"
        Me.H3ToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.H3ToolStripMenuItem.Text = "H3"
        '
        'H4ToolStripMenuItem
        '
        Me.H4ToolStripMenuItem.Image = CType(resources.GetObject("H4ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.H4ToolStripMenuItem.Name = "H4ToolStripMenuItem"
        Me.H4ToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.H4ToolStripMenuItem.Text = "H4"
        '
        'H5ToolStripMenuItem
        '
        Me.H5ToolStripMenuItem.Image = CType(resources.GetObject("H5ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.H5ToolStripMenuItem.Name = "H5ToolStripMenuItem"
        Me.H5ToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.H5ToolStripMenuItem.Text = "H5"
        '
        'H6ToolStripMenuItem
        '
        Me.H6ToolStripMenuItem.Image = CType(resources.GetObject("H6ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.H6ToolStripMenuItem.Name = "H6ToolStripMenuItem"
        Me.H6ToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.H6ToolStripMenuItem.Text = "H6"
        '
        'DivToolStripMenuItem
        '
        Me.DivToolStripMenuItem.Image = CType(resources.GetObject("DivToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DivToolStripMenuItem.Name = "DivToolStripMenuItem"
        Me.DivToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.DivToolStripMenuItem.Text = "Div"
        '
        'AddressToolStripMenuItem
        '
        Me.AddressToolStripMenuItem.Image = CType(resources.GetObject("AddressToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AddressToolStripMenuItem.Name = "AddressToolStripMenuItem"
        Me.AddressToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.AddressToolStripMenuItem.Text = "Address"
        '
        'RemoveFormattingToolStripMenuItem
        '
        Me.RemoveFormattingToolStripMenuItem.Image = CType(resources.GetObject("RemoveFormattingToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RemoveFormattingToolStripMenuItem.Name = "RemoveFormattingToolStripMenuItem"
        Me.RemoveFormattingToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.RemoveFormattingToolStripMenuItem.Text = "Remove Formatting"
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NoLanguageToolStripMenuItem, Me.ASPNETToolStripMenuItem, Me.CToolStripMenuItem, Me.CToolStripMenuItem1, Me.CCLIToolStripMenuItem, Me.CSSToolStripMenuItem, Me.FToolStripMenuItem, Me.HTMLToolStripMenuItem, Me.JavaToolStripMenuItem, Me.JavaScriptToolStripMenuItem, Me.MASMASMToolStripMenuItem, Me.MSILToolStripMenuItem, Me.MIDLToolStripMenuItem, Me.PHPToolStripMenuItem, Me.SQLToolStripMenuItem, Me.VBNETToolStripMenuItem, Me.VbScriptToolStripMenuItem, Me.XMLToolStripMenuItem})
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(29, 22)
        Me.ToolStripDropDownButton1.Text = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.ToolTipText = "Format"
        '
        'NoLanguageToolStripMenuItem
        '
        Me.NoLanguageToolStripMenuItem.Name = "NoLanguageToolStripMenuItem"
        Me.NoLanguageToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.NoLanguageToolStripMenuItem.Text = "No Language"
        '
        'ASPNETToolStripMenuItem
        '
        Me.ASPNETToolStripMenuItem.Name = "ASPNETToolStripMenuItem"
        Me.ASPNETToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.ASPNETToolStripMenuItem.Text = "ASP.NET"
        '
        'CToolStripMenuItem
        '
        Me.CToolStripMenuItem.Name = "CToolStripMenuItem"
        Me.CToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.CToolStripMenuItem.Text = "C#"
        '
        'CToolStripMenuItem1
        '
        Me.CToolStripMenuItem1.Name = "CToolStripMenuItem1"
        Me.CToolStripMenuItem1.Size = New System.Drawing.Size(145, 22)
        Me.CToolStripMenuItem1.Text = "C++"
        '
        'CCLIToolStripMenuItem
        '
        Me.CCLIToolStripMenuItem.Name = "CCLIToolStripMenuItem"
        Me.CCLIToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.CCLIToolStripMenuItem.Text = "C++/CLI"
        '
        'CSSToolStripMenuItem
        '
        Me.CSSToolStripMenuItem.Name = "CSSToolStripMenuItem"
        Me.CSSToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.CSSToolStripMenuItem.Text = "CSS"
        '
        'FToolStripMenuItem
        '
        Me.FToolStripMenuItem.Name = "FToolStripMenuItem"
        Me.FToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.FToolStripMenuItem.Text = "F#"
        '
        'HTMLToolStripMenuItem
        '
        Me.HTMLToolStripMenuItem.Name = "HTMLToolStripMenuItem"
        Me.HTMLToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.HTMLToolStripMenuItem.Text = "HTML"
        '
        'JavaToolStripMenuItem
        '
        Me.JavaToolStripMenuItem.Name = "JavaToolStripMenuItem"
        Me.JavaToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.JavaToolStripMenuItem.Text = "Java"
        '
        'JavaScriptToolStripMenuItem
        '
        Me.JavaScriptToolStripMenuItem.Name = "JavaScriptToolStripMenuItem"
        Me.JavaScriptToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.JavaScriptToolStripMenuItem.Text = "JavaScript"
        '
        'MASMASMToolStripMenuItem
        '
        Me.MASMASMToolStripMenuItem.Name = "MASMASMToolStripMenuItem"
        Me.MASMASMToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.MASMASMToolStripMenuItem.Text = "MASM/ASM"
        '
        'MSILToolStripMenuItem
        '
        Me.MSILToolStripMenuItem.Name = "MSILToolStripMenuItem"
        Me.MSILToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.MSILToolStripMenuItem.Text = "MSIL"
        '
        'MIDLToolStripMenuItem
        '
        Me.MIDLToolStripMenuItem.Name = "MIDLToolStripMenuItem"
        Me.MIDLToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.MIDLToolStripMenuItem.Text = "MIDL"
        '
        'PHPToolStripMenuItem
        '
        Me.PHPToolStripMenuItem.Name = "PHPToolStripMenuItem"
        Me.PHPToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.PHPToolStripMenuItem.Text = "PHP"
        '
        'SQLToolStripMenuItem
        '
        Me.SQLToolStripMenuItem.Name = "SQLToolStripMenuItem"
        Me.SQLToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.SQLToolStripMenuItem.Text = "SQL"
        '
        'VBNETToolStripMenuItem
        '
        Me.VBNETToolStripMenuItem.Name = "VBNETToolStripMenuItem"
        Me.VBNETToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.VBNETToolStripMenuItem.Text = "VB.NET"
        '
        'VbScriptToolStripMenuItem
        '
        Me.VbScriptToolStripMenuItem.Name = "VbScriptToolStripMenuItem"
        Me.VbScriptToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.VbScriptToolStripMenuItem.Text = "VbScript"
        '
        'XMLToolStripMenuItem
        '
        Me.XMLToolStripMenuItem.Name = "XMLToolStripMenuItem"
        Me.XMLToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.XMLToolStripMenuItem.Text = "XML"
        '
        'cmdForm
        '
        Me.cmdForm.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdForm.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CheckBoxToolStripMenuItem, Me.FileUpLoadToolStripMenuItem, Me.HiddenToolStripMenuItem, Me.PasswordToolStripMenuItem, Me.RadioToolStripMenuItem, Me.ResetToolStripMenuItem, Me.SubmitToolStripMenuItem, Me.TextToolStripMenuItem, Me.ButtonToolStripMenuItem, Me.FieldSetToolStripMenuItem, Me.InputButtonToolStripMenuItem, Me.InputImageToolStripMenuItem, Me.DropDownToolStripMenuItem, Me.SelectListBixToolStripMenuItem, Me.TextAreaToolStripMenuItem})
        Me.cmdForm.Image = CType(resources.GetObject("cmdForm.Image"), System.Drawing.Image)
        Me.cmdForm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdForm.Name = "cmdForm"
        Me.cmdForm.Size = New System.Drawing.Size(32, 22)
        Me.cmdForm.Text = "ToolStripButton1"
        Me.cmdForm.ToolTipText = "Insert Form Controls"
        '
        'CheckBoxToolStripMenuItem
        '
        Me.CheckBoxToolStripMenuItem.Name = "CheckBoxToolStripMenuItem"
        Me.CheckBoxToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.CheckBoxToolStripMenuItem.Text = "Check Box"
        '
        'FileUpLoadToolStripMenuItem
        '
        Me.FileUpLoadToolStripMenuItem.Name = "FileUpLoadToolStripMenuItem"
        Me.FileUpLoadToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.FileUpLoadToolStripMenuItem.Text = "File UpLoad"
        '
        'HiddenToolStripMenuItem
        '
        Me.HiddenToolStripMenuItem.Name = "HiddenToolStripMenuItem"
        Me.HiddenToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.HiddenToolStripMenuItem.Text = "Hidden"
        '
        'PasswordToolStripMenuItem
        '
        Me.PasswordToolStripMenuItem.Name = "PasswordToolStripMenuItem"
        Me.PasswordToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.PasswordToolStripMenuItem.Text = "Password"
        '
        'RadioToolStripMenuItem
        '
        Me.RadioToolStripMenuItem.Name = "RadioToolStripMenuItem"
        Me.RadioToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.RadioToolStripMenuItem.Text = "Radio"
        '
        'ResetToolStripMenuItem
        '
        Me.ResetToolStripMenuItem.Name = "ResetToolStripMenuItem"
        Me.ResetToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.ResetToolStripMenuItem.Text = "Reset"
        '
        'SubmitToolStripMenuItem
        '
        Me.SubmitToolStripMenuItem.Name = "SubmitToolStripMenuItem"
        Me.SubmitToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.SubmitToolStripMenuItem.Text = "Submit"
        '
        'TextToolStripMenuItem
        '
        Me.TextToolStripMenuItem.Name = "TextToolStripMenuItem"
        Me.TextToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.TextToolStripMenuItem.Text = "Text"
        '
        'cmdSaveArticle
        '
        Me.cmdSaveArticle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdSaveArticle.Image = CType(resources.GetObject("cmdSaveArticle.Image"), System.Drawing.Image)
        Me.cmdSaveArticle.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdSaveArticle.Name = "cmdSaveArticle"
        Me.cmdSaveArticle.Size = New System.Drawing.Size(23, 22)
        Me.cmdSaveArticle.Text = "ToolStripButton1"
        Me.cmdSaveArticle.ToolTipText = "Save Article"
        '
        'cmdUndo
        '
        Me.cmdUndo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdUndo.Image = CType(resources.GetObject("cmdUndo.Image"), System.Drawing.Image)
        Me.cmdUndo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdUndo.Name = "cmdUndo"
        Me.cmdUndo.Size = New System.Drawing.Size(23, 22)
        Me.cmdUndo.Text = "ToolStripButton1"
        Me.cmdUndo.ToolTipText = "Undo"
        '
        'cmdRedo
        '
        Me.cmdRedo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdRedo.Image = CType(resources.GetObject("cmdRedo.Image"), System.Drawing.Image)
        Me.cmdRedo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdRedo.Name = "cmdRedo"
        Me.cmdRedo.Size = New System.Drawing.Size(23, 22)
        Me.cmdRedo.Text = "ToolStripButton2"
        Me.cmdRedo.ToolTipText = "Redo"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'cmdSelectAll
        '
        Me.cmdSelectAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdSelectAll.Image = CType(resources.GetObject("cmdSelectAll.Image"), System.Drawing.Image)
        Me.cmdSelectAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdSelectAll.Name = "cmdSelectAll"
        Me.cmdSelectAll.Size = New System.Drawing.Size(23, 22)
        Me.cmdSelectAll.Text = "ToolStripButton1"
        Me.cmdSelectAll.ToolTipText = "Select All"
        '
        'cmdUnderline
        '
        Me.cmdUnderline.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdUnderline.Image = CType(resources.GetObject("cmdUnderline.Image"), System.Drawing.Image)
        Me.cmdUnderline.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdUnderline.Name = "cmdUnderline"
        Me.cmdUnderline.Size = New System.Drawing.Size(23, 22)
        Me.cmdUnderline.Text = "ToolStripButton1"
        Me.cmdUnderline.ToolTipText = "Underline"
        '
        'cmdFont
        '
        Me.cmdFont.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdFont.Image = CType(resources.GetObject("cmdFont.Image"), System.Drawing.Image)
        Me.cmdFont.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdFont.Name = "cmdFont"
        Me.cmdFont.Size = New System.Drawing.Size(23, 22)
        Me.cmdFont.Text = "ToolStripButton1"
        Me.cmdFont.ToolTipText = "Change Font"
        '
        'cmdChangeColor
        '
        Me.cmdChangeColor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdChangeColor.Image = CType(resources.GetObject("cmdChangeColor.Image"), System.Drawing.Image)
        Me.cmdChangeColor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdChangeColor.Name = "cmdChangeColor"
        Me.cmdChangeColor.Size = New System.Drawing.Size(23, 22)
        Me.cmdChangeColor.Text = "ToolStripButton2"
        Me.cmdChangeColor.ToolTipText = "Fore Color"
        '
        'cmdFullJustify
        '
        Me.cmdFullJustify.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdFullJustify.Image = CType(resources.GetObject("cmdFullJustify.Image"), System.Drawing.Image)
        Me.cmdFullJustify.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdFullJustify.Name = "cmdFullJustify"
        Me.cmdFullJustify.Size = New System.Drawing.Size(23, 22)
        Me.cmdFullJustify.Text = "ToolStripButton1"
        Me.cmdFullJustify.ToolTipText = "Full Justify"
        '
        'cmdInsertPara
        '
        Me.cmdInsertPara.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdInsertPara.Image = CType(resources.GetObject("cmdInsertPara.Image"), System.Drawing.Image)
        Me.cmdInsertPara.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdInsertPara.Name = "cmdInsertPara"
        Me.cmdInsertPara.Size = New System.Drawing.Size(23, 22)
        Me.cmdInsertPara.Text = "ToolStripButton1"
        Me.cmdInsertPara.ToolTipText = "Insert Paragraph"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'cmdCreateLink
        '
        Me.cmdCreateLink.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdCreateLink.Image = CType(resources.GetObject("cmdCreateLink.Image"), System.Drawing.Image)
        Me.cmdCreateLink.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdCreateLink.Name = "cmdCreateLink"
        Me.cmdCreateLink.Size = New System.Drawing.Size(23, 22)
        Me.cmdCreateLink.Text = "ToolStripButton1"
        Me.cmdCreateLink.ToolTipText = "Create Link"
        '
        'cmdRemoveLink
        '
        Me.cmdRemoveLink.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdRemoveLink.Image = CType(resources.GetObject("cmdRemoveLink.Image"), System.Drawing.Image)
        Me.cmdRemoveLink.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdRemoveLink.Name = "cmdRemoveLink"
        Me.cmdRemoveLink.Size = New System.Drawing.Size(23, 22)
        Me.cmdRemoveLink.Text = "ToolStripButton2"
        Me.cmdRemoveLink.ToolTipText = "Remove Link"
        '
        'cmdInsertHR
        '
        Me.cmdInsertHR.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdInsertHR.Image = CType(resources.GetObject("cmdInsertHR.Image"), System.Drawing.Image)
        Me.cmdInsertHR.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdInsertHR.Name = "cmdInsertHR"
        Me.cmdInsertHR.Size = New System.Drawing.Size(23, 22)
        Me.cmdInsertHR.Text = "ToolStripButton1"
        Me.cmdInsertHR.ToolTipText = "Horizontal Rule"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 25)
        '
        'cmdOrderedList
        '
        Me.cmdOrderedList.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdOrderedList.Image = CType(resources.GetObject("cmdOrderedList.Image"), System.Drawing.Image)
        Me.cmdOrderedList.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdOrderedList.Name = "cmdOrderedList"
        Me.cmdOrderedList.Size = New System.Drawing.Size(23, 22)
        Me.cmdOrderedList.Text = "ToolStripButton1"
        Me.cmdOrderedList.ToolTipText = "Ordered List"
        '
        'cmdList
        '
        Me.cmdList.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdList.Image = CType(resources.GetObject("cmdList.Image"), System.Drawing.Image)
        Me.cmdList.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdList.Name = "cmdList"
        Me.cmdList.Size = New System.Drawing.Size(23, 22)
        Me.cmdList.Text = "ToolStripButton2"
        Me.cmdList.ToolTipText = "List"
        '
        'cmdInsertImage
        '
        Me.cmdInsertImage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdInsertImage.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InsertImageToolStripMenuItem, Me.BorderAroundToolStripMenuItem, Me.Make600pxToolStripMenuItem, Me.FixLinksToolStripMenuItem})
        Me.cmdInsertImage.Image = CType(resources.GetObject("cmdInsertImage.Image"), System.Drawing.Image)
        Me.cmdInsertImage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdInsertImage.Name = "cmdInsertImage"
        Me.cmdInsertImage.Size = New System.Drawing.Size(32, 22)
        Me.cmdInsertImage.Text = "ToolStripButton1"
        Me.cmdInsertImage.ToolTipText = "Insert Image"
        '
        'InsertImageToolStripMenuItem
        '
        Me.InsertImageToolStripMenuItem.Image = CType(resources.GetObject("InsertImageToolStripMenuItem.Image"), System.Drawing.Image)
        Me.InsertImageToolStripMenuItem.Name = "InsertImageToolStripMenuItem"
        Me.InsertImageToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.InsertImageToolStripMenuItem.Text = "Insert Image"
        '
        'BorderAroundToolStripMenuItem
        '
        Me.BorderAroundToolStripMenuItem.Image = CType(resources.GetObject("BorderAroundToolStripMenuItem.Image"), System.Drawing.Image)
        Me.BorderAroundToolStripMenuItem.Name = "BorderAroundToolStripMenuItem"
        Me.BorderAroundToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.BorderAroundToolStripMenuItem.Text = "Border Around"
        '
        'Make600pxToolStripMenuItem
        '
        Me.Make600pxToolStripMenuItem.Image = CType(resources.GetObject("Make600pxToolStripMenuItem.Image"), System.Drawing.Image)
        Me.Make600pxToolStripMenuItem.Name = "Make600pxToolStripMenuItem"
        Me.Make600pxToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.Make600pxToolStripMenuItem.Text = "Make Width 600px"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(6, 25)
        '
        'cmdPrintPreview
        '
        Me.cmdPrintPreview.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdPrintPreview.Image = CType(resources.GetObject("cmdPrintPreview.Image"), System.Drawing.Image)
        Me.cmdPrintPreview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdPrintPreview.Name = "cmdPrintPreview"
        Me.cmdPrintPreview.Size = New System.Drawing.Size(23, 22)
        Me.cmdPrintPreview.Text = "ToolStripButton1"
        Me.cmdPrintPreview.ToolTipText = "Print Preview"
        '
        'cmdProperties
        '
        Me.cmdProperties.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdProperties.Image = CType(resources.GetObject("cmdProperties.Image"), System.Drawing.Image)
        Me.cmdProperties.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdProperties.Name = "cmdProperties"
        Me.cmdProperties.Size = New System.Drawing.Size(23, 22)
        Me.cmdProperties.Text = "ToolStripButton1"
        Me.cmdProperties.ToolTipText = "Properties"
        '
        'cmdPageSetup
        '
        Me.cmdPageSetup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdPageSetup.Image = CType(resources.GetObject("cmdPageSetup.Image"), System.Drawing.Image)
        Me.cmdPageSetup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdPageSetup.Name = "cmdPageSetup"
        Me.cmdPageSetup.Size = New System.Drawing.Size(23, 22)
        Me.cmdPageSetup.Text = "ToolStripButton1"
        Me.cmdPageSetup.ToolTipText = "Page Setup"
        '
        'cmdPrint
        '
        Me.cmdPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(23, 22)
        Me.cmdPrint.Text = "ToolStripButton1"
        Me.cmdPrint.ToolTipText = "Print"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 25)
        '
        'cboVoices
        '
        Me.cboVoices.Name = "cboVoices"
        Me.cboVoices.Size = New System.Drawing.Size(121, 25)
        '
        'cmdTextAloud
        '
        Me.cmdTextAloud.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdTextAloud.Image = CType(resources.GetObject("cmdTextAloud.Image"), System.Drawing.Image)
        Me.cmdTextAloud.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdTextAloud.Name = "cmdTextAloud"
        Me.cmdTextAloud.Size = New System.Drawing.Size(23, 22)
        Me.cmdTextAloud.Text = "ToolStripButton1"
        Me.cmdTextAloud.ToolTipText = "Article Aloud"
        '
        'cmdStopSpeaking
        '
        Me.cmdStopSpeaking.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdStopSpeaking.Image = CType(resources.GetObject("cmdStopSpeaking.Image"), System.Drawing.Image)
        Me.cmdStopSpeaking.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdStopSpeaking.Name = "cmdStopSpeaking"
        Me.cmdStopSpeaking.Size = New System.Drawing.Size(23, 22)
        Me.cmdStopSpeaking.Text = "ToolStripButton1"
        Me.cmdStopSpeaking.ToolTipText = "Stop / Resume Speaking"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 25)
        '
        'Timer1
        '
        Me.Timer1.Interval = 60000
        '
        'cmdAddAnchor
        '
        Me.cmdAddAnchor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.cmdAddAnchor.Image = CType(resources.GetObject("cmdAddAnchor.Image"), System.Drawing.Image)
        Me.cmdAddAnchor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdAddAnchor.Name = "cmdAddAnchor"
        Me.cmdAddAnchor.Size = New System.Drawing.Size(23, 22)
        Me.cmdAddAnchor.Text = "ToolStripButton1"
        Me.cmdAddAnchor.ToolTipText = "Create Bookmark"
        '
        'ButtonToolStripMenuItem
        '
        Me.ButtonToolStripMenuItem.Name = "ButtonToolStripMenuItem"
        Me.ButtonToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ButtonToolStripMenuItem.Text = "Button"
        '
        'FieldSetToolStripMenuItem
        '
        Me.FieldSetToolStripMenuItem.Name = "FieldSetToolStripMenuItem"
        Me.FieldSetToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.FieldSetToolStripMenuItem.Text = "Field Set"
        '
        'InputButtonToolStripMenuItem
        '
        Me.InputButtonToolStripMenuItem.Name = "InputButtonToolStripMenuItem"
        Me.InputButtonToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.InputButtonToolStripMenuItem.Text = "Input Button"
        '
        'InputImageToolStripMenuItem
        '
        Me.InputImageToolStripMenuItem.Name = "InputImageToolStripMenuItem"
        Me.InputImageToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.InputImageToolStripMenuItem.Text = "Input Image"
        '
        'DropDownToolStripMenuItem
        '
        Me.DropDownToolStripMenuItem.Name = "DropDownToolStripMenuItem"
        Me.DropDownToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.DropDownToolStripMenuItem.Text = "DropDown"
        '
        'SelectListBixToolStripMenuItem
        '
        Me.SelectListBixToolStripMenuItem.Name = "SelectListBixToolStripMenuItem"
        Me.SelectListBixToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.SelectListBixToolStripMenuItem.Text = "Select ListBox"
        '
        'TextAreaToolStripMenuItem
        '
        Me.TextAreaToolStripMenuItem.Name = "TextAreaToolStripMenuItem"
        Me.TextAreaToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.TextAreaToolStripMenuItem.Text = "Text Area"
        '
        'CodeToolStripMenuItem
        '
        Me.CodeToolStripMenuItem.Image = CType(resources.GetObject("CodeToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CodeToolStripMenuItem.Name = "CodeToolStripMenuItem"
        Me.CodeToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.CodeToolStripMenuItem.Text = "Code"
        '
        'RemoveBookMarkToolStripMenuItem
        '
        Me.RemoveBookMarkToolStripMenuItem.Image = CType(resources.GetObject("RemoveBookMarkToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RemoveBookMarkToolStripMenuItem.Name = "RemoveBookMarkToolStripMenuItem"
        Me.RemoveBookMarkToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.RemoveBookMarkToolStripMenuItem.Text = "Remove BookMark"
        '
        'OpenLocationToolStripMenuItem
        '
        Me.OpenLocationToolStripMenuItem.Image = CType(resources.GetObject("OpenLocationToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenLocationToolStripMenuItem.Name = "OpenLocationToolStripMenuItem"
        Me.OpenLocationToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.OpenLocationToolStripMenuItem.Text = "Open Location"
        '
        'OpenWithBrowserToolStripMenuItem
        '
        Me.OpenWithBrowserToolStripMenuItem.Image = CType(resources.GetObject("OpenWithBrowserToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenWithBrowserToolStripMenuItem.Name = "OpenWithBrowserToolStripMenuItem"
        Me.OpenWithBrowserToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.OpenWithBrowserToolStripMenuItem.Text = "Open With Browser"
        '
        'FixLinksToolStripMenuItem
        '
        Me.FixLinksToolStripMenuItem.Image = CType(resources.GetObject("FixLinksToolStripMenuItem.Image"), System.Drawing.Image)
        Me.FixLinksToolStripMenuItem.Name = "FixLinksToolStripMenuItem"
        Me.FixLinksToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.FixLinksToolStripMenuItem.Text = "Fix Image Links"
        '
        'PublishToolStripMenuItem
        '
        Me.PublishToolStripMenuItem.Image = CType(resources.GetObject("PublishToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PublishToolStripMenuItem.Name = "PublishToolStripMenuItem"
        Me.PublishToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.PublishToolStripMenuItem.Text = "Publish"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1289, 564)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.StatusBar)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CodeProject.Show"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.StatusBar.ResumeLayout(False)
        Me.StatusBar.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
