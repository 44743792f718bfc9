<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintPreviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UndoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RedoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CustomizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.IndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ssStatus = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.splitMaster = New System.Windows.Forms.SplitContainer
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tpZipFiles = New System.Windows.Forms.TabPage
        Me.lvZipFiles = New System.Windows.Forms.ListView
        Me.tpZipFileTree = New System.Windows.Forms.TabPage
        Me.tvZipFiles = New System.Windows.Forms.TreeView
        Me.tpZippedFiles = New System.Windows.Forms.TabPage
        Me.lvZippedFiles = New System.Windows.Forms.ListView
        Me.tpZippedFileTree = New System.Windows.Forms.TabPage
        Me.splitZippedFileTree = New System.Windows.Forms.SplitContainer
        Me.tvZippedFiles = New System.Windows.Forms.TreeView
        Me.lvZippedFileTree = New System.Windows.Forms.ListView
        Me.gbIntro = New System.Windows.Forms.GroupBox
        Me.lblIntroMsg = New System.Windows.Forms.Label
        Me.gbMasterZipped = New System.Windows.Forms.GroupBox
        Me.lblMZExtract = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblMZMade = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblMZMethod = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblMZRatio = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblMZCompressed = New System.Windows.Forms.Label
        Me.lblMZComment = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblMZSize = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblMZModified = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblMZFileName = New System.Windows.Forms.Label
        Me.cmsZippedFiles = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiZippedFolder = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiZippedOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.ssStatus.SuspendLayout()
        Me.splitMaster.Panel1.SuspendLayout()
        Me.splitMaster.Panel2.SuspendLayout()
        Me.splitMaster.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tpZipFiles.SuspendLayout()
        Me.tpZipFileTree.SuspendLayout()
        Me.tpZippedFiles.SuspendLayout()
        Me.tpZippedFileTree.SuspendLayout()
        Me.splitZippedFileTree.Panel1.SuspendLayout()
        Me.splitZippedFileTree.Panel2.SuspendLayout()
        Me.splitZippedFileTree.SuspendLayout()
        Me.gbIntro.SuspendLayout()
        Me.gbMasterZipped.SuspendLayout()
        Me.cmsZippedFiles.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(709, 24)
        Me.MenuStrip1.TabIndex = 3
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.OpenToolStripMenuItem, Me.toolStripSeparator, Me.SaveToolStripMenuItem, Me.SaveAsToolStripMenuItem, Me.toolStripSeparator1, Me.PrintToolStripMenuItem, Me.PrintPreviewToolStripMenuItem, Me.toolStripSeparator2, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Image = CType(resources.GetObject("NewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NewToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.NewToolStripMenuItem.Text = "&New"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Image = CType(resources.GetObject("OpenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.OpenToolStripMenuItem.Text = "&Open"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(148, 6)
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Image = CType(resources.GetObject("SaveToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SaveToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.SaveToolStripMenuItem.Text = "&Save"
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        Me.SaveAsToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.SaveAsToolStripMenuItem.Text = "Save &As"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(148, 6)
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.Image = CType(resources.GetObject("PrintToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.PrintToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.PrintToolStripMenuItem.Text = "&Print"
        '
        'PrintPreviewToolStripMenuItem
        '
        Me.PrintPreviewToolStripMenuItem.Image = CType(resources.GetObject("PrintPreviewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintPreviewToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintPreviewToolStripMenuItem.Name = "PrintPreviewToolStripMenuItem"
        Me.PrintPreviewToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.PrintPreviewToolStripMenuItem.Text = "Print Pre&view"
        '
        'toolStripSeparator2
        '
        Me.toolStripSeparator2.Name = "toolStripSeparator2"
        Me.toolStripSeparator2.Size = New System.Drawing.Size(148, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoToolStripMenuItem, Me.RedoToolStripMenuItem, Me.toolStripSeparator3, Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.toolStripSeparator4, Me.SelectAllToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.EditToolStripMenuItem.Text = "&Edit"
        '
        'UndoToolStripMenuItem
        '
        Me.UndoToolStripMenuItem.Name = "UndoToolStripMenuItem"
        Me.UndoToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.UndoToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.UndoToolStripMenuItem.Text = "&Undo"
        '
        'RedoToolStripMenuItem
        '
        Me.RedoToolStripMenuItem.Name = "RedoToolStripMenuItem"
        Me.RedoToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.RedoToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.RedoToolStripMenuItem.Text = "&Redo"
        '
        'toolStripSeparator3
        '
        Me.toolStripSeparator3.Name = "toolStripSeparator3"
        Me.toolStripSeparator3.Size = New System.Drawing.Size(147, 6)
        '
        'CutToolStripMenuItem
        '
        Me.CutToolStripMenuItem.Image = CType(resources.GetObject("CutToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CutToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        Me.CutToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.CutToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.CutToolStripMenuItem.Text = "Cu&t"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Image = CType(resources.GetObject("CopyToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CopyToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.CopyToolStripMenuItem.Text = "&Copy"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Image = CType(resources.GetObject("PasteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PasteToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.PasteToolStripMenuItem.Text = "&Paste"
        '
        'toolStripSeparator4
        '
        Me.toolStripSeparator4.Name = "toolStripSeparator4"
        Me.toolStripSeparator4.Size = New System.Drawing.Size(147, 6)
        '
        'SelectAllToolStripMenuItem
        '
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        Me.SelectAllToolStripMenuItem.Size = New System.Drawing.Size(150, 22)
        Me.SelectAllToolStripMenuItem.Text = "Select &All"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CustomizeToolStripMenuItem, Me.OptionsToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.ToolsToolStripMenuItem.Text = "&Tools"
        '
        'CustomizeToolStripMenuItem
        '
        Me.CustomizeToolStripMenuItem.Name = "CustomizeToolStripMenuItem"
        Me.CustomizeToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.CustomizeToolStripMenuItem.Text = "&Customize"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.OptionsToolStripMenuItem.Text = "&Options"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContentsToolStripMenuItem, Me.IndexToolStripMenuItem, Me.SearchToolStripMenuItem, Me.toolStripSeparator5, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'ContentsToolStripMenuItem
        '
        Me.ContentsToolStripMenuItem.Name = "ContentsToolStripMenuItem"
        Me.ContentsToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.ContentsToolStripMenuItem.Text = "&Contents"
        '
        'IndexToolStripMenuItem
        '
        Me.IndexToolStripMenuItem.Name = "IndexToolStripMenuItem"
        Me.IndexToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.IndexToolStripMenuItem.Text = "&Index"
        '
        'SearchToolStripMenuItem
        '
        Me.SearchToolStripMenuItem.Name = "SearchToolStripMenuItem"
        Me.SearchToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.SearchToolStripMenuItem.Text = "&Search"
        '
        'toolStripSeparator5
        '
        Me.toolStripSeparator5.Name = "toolStripSeparator5"
        Me.toolStripSeparator5.Size = New System.Drawing.Size(126, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.AboutToolStripMenuItem.Text = "&About..."
        '
        'ssStatus
        '
        Me.ssStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2})
        Me.ssStatus.Location = New System.Drawing.Point(0, 530)
        Me.ssStatus.Name = "ssStatus"
        Me.ssStatus.Size = New System.Drawing.Size(709, 22)
        Me.ssStatus.TabIndex = 4
        Me.ssStatus.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(583, 17)
        Me.ToolStripStatusLabel1.Spring = True
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(111, 17)
        Me.ToolStripStatusLabel2.Text = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'splitMaster
        '
        Me.splitMaster.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.splitMaster.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.splitMaster.Location = New System.Drawing.Point(0, 25)
        Me.splitMaster.Margin = New System.Windows.Forms.Padding(0)
        Me.splitMaster.Name = "splitMaster"
        Me.splitMaster.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitMaster.Panel1
        '
        Me.splitMaster.Panel1.Controls.Add(Me.TabControl1)
        '
        'splitMaster.Panel2
        '
        Me.splitMaster.Panel2.Controls.Add(Me.gbIntro)
        Me.splitMaster.Panel2.Controls.Add(Me.gbMasterZipped)
        Me.splitMaster.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.splitMaster.Size = New System.Drawing.Size(709, 502)
        Me.splitMaster.SplitterDistance = 413
        Me.splitMaster.SplitterWidth = 2
        Me.splitMaster.TabIndex = 5
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.tpZipFiles)
        Me.TabControl1.Controls.Add(Me.tpZipFileTree)
        Me.TabControl1.Controls.Add(Me.tpZippedFiles)
        Me.TabControl1.Controls.Add(Me.tpZippedFileTree)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(709, 411)
        Me.TabControl1.TabIndex = 3
        '
        'tpZipFiles
        '
        Me.tpZipFiles.Controls.Add(Me.lvZipFiles)
        Me.tpZipFiles.Location = New System.Drawing.Point(4, 22)
        Me.tpZipFiles.Margin = New System.Windows.Forms.Padding(0)
        Me.tpZipFiles.Name = "tpZipFiles"
        Me.tpZipFiles.Padding = New System.Windows.Forms.Padding(3)
        Me.tpZipFiles.Size = New System.Drawing.Size(701, 385)
        Me.tpZipFiles.TabIndex = 2
        Me.tpZipFiles.Text = "Zip Files"
        Me.tpZipFiles.UseVisualStyleBackColor = True
        '
        'lvZipFiles
        '
        Me.lvZipFiles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvZipFiles.Location = New System.Drawing.Point(0, 0)
        Me.lvZipFiles.Margin = New System.Windows.Forms.Padding(1)
        Me.lvZipFiles.Name = "lvZipFiles"
        Me.lvZipFiles.Size = New System.Drawing.Size(705, 384)
        Me.lvZipFiles.TabIndex = 0
        Me.lvZipFiles.UseCompatibleStateImageBehavior = False
        '
        'tpZipFileTree
        '
        Me.tpZipFileTree.Controls.Add(Me.tvZipFiles)
        Me.tpZipFileTree.Location = New System.Drawing.Point(4, 22)
        Me.tpZipFileTree.Margin = New System.Windows.Forms.Padding(0)
        Me.tpZipFileTree.Name = "tpZipFileTree"
        Me.tpZipFileTree.Padding = New System.Windows.Forms.Padding(3)
        Me.tpZipFileTree.Size = New System.Drawing.Size(701, 385)
        Me.tpZipFileTree.TabIndex = 0
        Me.tpZipFileTree.Text = "Zip File Tree"
        Me.tpZipFileTree.UseVisualStyleBackColor = True
        '
        'tvZipFiles
        '
        Me.tvZipFiles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvZipFiles.Location = New System.Drawing.Point(0, 0)
        Me.tvZipFiles.Margin = New System.Windows.Forms.Padding(1)
        Me.tvZipFiles.Name = "tvZipFiles"
        Me.tvZipFiles.Size = New System.Drawing.Size(705, 384)
        Me.tvZipFiles.TabIndex = 0
        '
        'tpZippedFiles
        '
        Me.tpZippedFiles.Controls.Add(Me.lvZippedFiles)
        Me.tpZippedFiles.Location = New System.Drawing.Point(4, 22)
        Me.tpZippedFiles.Margin = New System.Windows.Forms.Padding(0)
        Me.tpZippedFiles.Name = "tpZippedFiles"
        Me.tpZippedFiles.Padding = New System.Windows.Forms.Padding(3)
        Me.tpZippedFiles.Size = New System.Drawing.Size(701, 385)
        Me.tpZippedFiles.TabIndex = 1
        Me.tpZippedFiles.Text = "Zipped Files"
        Me.tpZippedFiles.UseVisualStyleBackColor = True
        '
        'lvZippedFiles
        '
        Me.lvZippedFiles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvZippedFiles.Location = New System.Drawing.Point(0, 0)
        Me.lvZippedFiles.Margin = New System.Windows.Forms.Padding(1)
        Me.lvZippedFiles.Name = "lvZippedFiles"
        Me.lvZippedFiles.Size = New System.Drawing.Size(705, 384)
        Me.lvZippedFiles.TabIndex = 0
        Me.lvZippedFiles.UseCompatibleStateImageBehavior = False
        '
        'tpZippedFileTree
        '
        Me.tpZippedFileTree.Controls.Add(Me.splitZippedFileTree)
        Me.tpZippedFileTree.Location = New System.Drawing.Point(4, 22)
        Me.tpZippedFileTree.Margin = New System.Windows.Forms.Padding(0)
        Me.tpZippedFileTree.Name = "tpZippedFileTree"
        Me.tpZippedFileTree.Padding = New System.Windows.Forms.Padding(3)
        Me.tpZippedFileTree.Size = New System.Drawing.Size(701, 385)
        Me.tpZippedFileTree.TabIndex = 3
        Me.tpZippedFileTree.Text = "Zipped File Tree"
        Me.tpZippedFileTree.UseVisualStyleBackColor = True
        '
        'splitZippedFileTree
        '
        Me.splitZippedFileTree.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.splitZippedFileTree.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.splitZippedFileTree.Location = New System.Drawing.Point(0, 0)
        Me.splitZippedFileTree.Margin = New System.Windows.Forms.Padding(0)
        Me.splitZippedFileTree.Name = "splitZippedFileTree"
        '
        'splitZippedFileTree.Panel1
        '
        Me.splitZippedFileTree.Panel1.Controls.Add(Me.tvZippedFiles)
        Me.splitZippedFileTree.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'splitZippedFileTree.Panel2
        '
        Me.splitZippedFileTree.Panel2.Controls.Add(Me.lvZippedFileTree)
        Me.splitZippedFileTree.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.splitZippedFileTree.Size = New System.Drawing.Size(705, 384)
        Me.splitZippedFileTree.SplitterDistance = 154
        Me.splitZippedFileTree.SplitterWidth = 2
        Me.splitZippedFileTree.TabIndex = 0
        '
        'tvZippedFiles
        '
        Me.tvZippedFiles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvZippedFiles.Location = New System.Drawing.Point(0, 0)
        Me.tvZippedFiles.Margin = New System.Windows.Forms.Padding(1)
        Me.tvZippedFiles.Name = "tvZippedFiles"
        Me.tvZippedFiles.Size = New System.Drawing.Size(154, 382)
        Me.tvZippedFiles.TabIndex = 0
        '
        'lvZippedFileTree
        '
        Me.lvZippedFileTree.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvZippedFileTree.Location = New System.Drawing.Point(0, 0)
        Me.lvZippedFileTree.Margin = New System.Windows.Forms.Padding(1)
        Me.lvZippedFileTree.Name = "lvZippedFileTree"
        Me.lvZippedFileTree.Size = New System.Drawing.Size(548, 382)
        Me.lvZippedFileTree.TabIndex = 0
        Me.lvZippedFileTree.UseCompatibleStateImageBehavior = False
        '
        'gbIntro
        '
        Me.gbIntro.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbIntro.Controls.Add(Me.lblIntroMsg)
        Me.gbIntro.Location = New System.Drawing.Point(177, 2)
        Me.gbIntro.Margin = New System.Windows.Forms.Padding(0)
        Me.gbIntro.Name = "gbIntro"
        Me.gbIntro.Padding = New System.Windows.Forms.Padding(0)
        Me.gbIntro.Size = New System.Drawing.Size(146, 82)
        Me.gbIntro.TabIndex = 1
        Me.gbIntro.TabStop = False
        Me.gbIntro.Text = "WZCat"
        '
        'lblIntroMsg
        '
        Me.lblIntroMsg.AutoSize = True
        Me.lblIntroMsg.Location = New System.Drawing.Point(3, 16)
        Me.lblIntroMsg.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblIntroMsg.Name = "lblIntroMsg"
        Me.lblIntroMsg.Size = New System.Drawing.Size(24, 13)
        Me.lblIntroMsg.TabIndex = 0
        Me.lblIntroMsg.Text = "n/a"
        '
        'gbMasterZipped
        '
        Me.gbMasterZipped.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbMasterZipped.Controls.Add(Me.lblMZExtract)
        Me.gbMasterZipped.Controls.Add(Me.Label9)
        Me.gbMasterZipped.Controls.Add(Me.lblMZMade)
        Me.gbMasterZipped.Controls.Add(Me.Label8)
        Me.gbMasterZipped.Controls.Add(Me.lblMZMethod)
        Me.gbMasterZipped.Controls.Add(Me.Label7)
        Me.gbMasterZipped.Controls.Add(Me.lblMZRatio)
        Me.gbMasterZipped.Controls.Add(Me.Label6)
        Me.gbMasterZipped.Controls.Add(Me.lblMZCompressed)
        Me.gbMasterZipped.Controls.Add(Me.lblMZComment)
        Me.gbMasterZipped.Controls.Add(Me.Label5)
        Me.gbMasterZipped.Controls.Add(Me.Label4)
        Me.gbMasterZipped.Controls.Add(Me.lblMZSize)
        Me.gbMasterZipped.Controls.Add(Me.Label3)
        Me.gbMasterZipped.Controls.Add(Me.lblMZModified)
        Me.gbMasterZipped.Controls.Add(Me.Label2)
        Me.gbMasterZipped.Controls.Add(Me.Label1)
        Me.gbMasterZipped.Controls.Add(Me.lblMZFileName)
        Me.gbMasterZipped.Location = New System.Drawing.Point(4, 2)
        Me.gbMasterZipped.Margin = New System.Windows.Forms.Padding(0)
        Me.gbMasterZipped.Name = "gbMasterZipped"
        Me.gbMasterZipped.Padding = New System.Windows.Forms.Padding(0)
        Me.gbMasterZipped.Size = New System.Drawing.Size(167, 82)
        Me.gbMasterZipped.TabIndex = 0
        Me.gbMasterZipped.TabStop = False
        Me.gbMasterZipped.Text = "Zipped File"
        '
        'lblMZExtract
        '
        Me.lblMZExtract.AutoSize = True
        Me.lblMZExtract.Location = New System.Drawing.Point(523, 32)
        Me.lblMZExtract.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lblMZExtract.Name = "lblMZExtract"
        Me.lblMZExtract.Size = New System.Drawing.Size(24, 13)
        Me.lblMZExtract.TabIndex = 18
        Me.lblMZExtract.Text = "n/a"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(474, 32)
        Me.Label9.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(43, 13)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Extract:"
        '
        'lblMZMade
        '
        Me.lblMZMade.AutoSize = True
        Me.lblMZMade.Location = New System.Drawing.Point(376, 32)
        Me.lblMZMade.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lblMZMade.Name = "lblMZMade"
        Me.lblMZMade.Size = New System.Drawing.Size(24, 13)
        Me.lblMZMade.TabIndex = 16
        Me.lblMZMade.Text = "n/a"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(336, 32)
        Me.Label8.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(37, 13)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Made:"
        '
        'lblMZMethod
        '
        Me.lblMZMethod.AutoSize = True
        Me.lblMZMethod.Location = New System.Drawing.Point(523, 48)
        Me.lblMZMethod.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lblMZMethod.Name = "lblMZMethod"
        Me.lblMZMethod.Size = New System.Drawing.Size(24, 13)
        Me.lblMZMethod.TabIndex = 14
        Me.lblMZMethod.Text = "n/a"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(474, 48)
        Me.Label7.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(46, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Method:"
        '
        'lblMZRatio
        '
        Me.lblMZRatio.AutoSize = True
        Me.lblMZRatio.Location = New System.Drawing.Point(376, 48)
        Me.lblMZRatio.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lblMZRatio.Name = "lblMZRatio"
        Me.lblMZRatio.Size = New System.Drawing.Size(24, 13)
        Me.lblMZRatio.TabIndex = 12
        Me.lblMZRatio.Text = "n/a"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(336, 48)
        Me.Label6.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Ratio:"
        '
        'lblMZCompressed
        '
        Me.lblMZCompressed.AutoSize = True
        Me.lblMZCompressed.Location = New System.Drawing.Point(236, 48)
        Me.lblMZCompressed.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lblMZCompressed.Name = "lblMZCompressed"
        Me.lblMZCompressed.Size = New System.Drawing.Size(24, 13)
        Me.lblMZCompressed.TabIndex = 10
        Me.lblMZCompressed.Text = "n/a"
        '
        'lblMZComment
        '
        Me.lblMZComment.AutoSize = True
        Me.lblMZComment.Location = New System.Drawing.Point(65, 64)
        Me.lblMZComment.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lblMZComment.Name = "lblMZComment"
        Me.lblMZComment.Size = New System.Drawing.Size(24, 13)
        Me.lblMZComment.TabIndex = 9
        Me.lblMZComment.Text = "n/a"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 64)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(54, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Comment:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(165, 48)
        Me.Label4.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Compressed:"
        '
        'lblMZSize
        '
        Me.lblMZSize.AutoSize = True
        Me.lblMZSize.Location = New System.Drawing.Point(65, 48)
        Me.lblMZSize.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lblMZSize.Name = "lblMZSize"
        Me.lblMZSize.Size = New System.Drawing.Size(24, 13)
        Me.lblMZSize.TabIndex = 6
        Me.lblMZSize.Text = "n/a"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 48)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Size:"
        '
        'lblMZModified
        '
        Me.lblMZModified.AutoSize = True
        Me.lblMZModified.Location = New System.Drawing.Point(65, 32)
        Me.lblMZModified.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lblMZModified.Name = "lblMZModified"
        Me.lblMZModified.Size = New System.Drawing.Size(24, 13)
        Me.lblMZModified.TabIndex = 4
        Me.lblMZModified.Text = "n/a"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 32)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Modified:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Name:"
        '
        'lblMZFileName
        '
        Me.lblMZFileName.AutoSize = True
        Me.lblMZFileName.Location = New System.Drawing.Point(65, 16)
        Me.lblMZFileName.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lblMZFileName.Name = "lblMZFileName"
        Me.lblMZFileName.Size = New System.Drawing.Size(24, 13)
        Me.lblMZFileName.TabIndex = 1
        Me.lblMZFileName.Text = "n/a"
        '
        'cmsZippedFiles
        '
        Me.cmsZippedFiles.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiZippedFolder, Me.tsmiZippedOpen})
        Me.cmsZippedFiles.Name = "ContextMenuStrip1"
        Me.cmsZippedFiles.Size = New System.Drawing.Size(182, 48)
        '
        'tsmiZippedFolder
        '
        Me.tsmiZippedFolder.Name = "tsmiZippedFolder"
        Me.tsmiZippedFolder.Size = New System.Drawing.Size(181, 22)
        Me.tsmiZippedFolder.Text = "tsmiZippedFolder"
        '
        'tsmiZippedOpen
        '
        Me.tsmiZippedOpen.Name = "tsmiZippedOpen"
        Me.tsmiZippedOpen.Size = New System.Drawing.Size(181, 22)
        Me.tsmiZippedOpen.Text = "ToolStripMenuItem2"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(709, 552)
        Me.Controls.Add(Me.splitMaster)
        Me.Controls.Add(Me.ssStatus)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "WZCat"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ssStatus.ResumeLayout(False)
        Me.ssStatus.PerformLayout()
        Me.splitMaster.Panel1.ResumeLayout(False)
        Me.splitMaster.Panel2.ResumeLayout(False)
        Me.splitMaster.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.tpZipFiles.ResumeLayout(False)
        Me.tpZipFileTree.ResumeLayout(False)
        Me.tpZippedFiles.ResumeLayout(False)
        Me.tpZippedFileTree.ResumeLayout(False)
        Me.splitZippedFileTree.Panel1.ResumeLayout(False)
        Me.splitZippedFileTree.Panel2.ResumeLayout(False)
        Me.splitZippedFileTree.ResumeLayout(False)
        Me.gbIntro.ResumeLayout(False)
        Me.gbIntro.PerformLayout()
        Me.gbMasterZipped.ResumeLayout(False)
        Me.gbMasterZipped.PerformLayout()
        Me.cmsZippedFiles.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintPreviewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UndoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RedoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SelectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CustomizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IndexToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SearchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ssStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents splitMaster As System.Windows.Forms.SplitContainer
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tpZipFiles As System.Windows.Forms.TabPage
    Friend WithEvents lvZipFiles As System.Windows.Forms.ListView
    Friend WithEvents tpZipFileTree As System.Windows.Forms.TabPage
    Friend WithEvents tvZipFiles As System.Windows.Forms.TreeView
    Friend WithEvents tpZippedFiles As System.Windows.Forms.TabPage
    Friend WithEvents lvZippedFiles As System.Windows.Forms.ListView
    Friend WithEvents tpZippedFileTree As System.Windows.Forms.TabPage
    Friend WithEvents splitZippedFileTree As System.Windows.Forms.SplitContainer
    Friend WithEvents tvZippedFiles As System.Windows.Forms.TreeView
    Friend WithEvents lvZippedFileTree As System.Windows.Forms.ListView
    Friend WithEvents gbMasterZipped As System.Windows.Forms.GroupBox
    Friend WithEvents lblMZFileName As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblMZModified As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblMZSize As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblMZRatio As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblMZCompressed As System.Windows.Forms.Label
    Friend WithEvents lblMZComment As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblMZMethod As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblMZExtract As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblMZMade As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents gbIntro As System.Windows.Forms.GroupBox
    Friend WithEvents lblIntroMsg As System.Windows.Forms.Label
    Friend WithEvents cmsZippedFiles As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiZippedFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiZippedOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

End Class
