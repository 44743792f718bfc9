Imports System
Imports System.IO
Imports Microsoft
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports System.Collections
Imports System.Diagnostics
Imports System.ComponentModel
Imports Microsoft.Win32
Public Class MainForm

#Region " Class Constants "

    ''' <summary>
    ''' Byte multiples used by DisplayableFileSize. c_OneMB is 1,048,576, which puts its two
    ''' thresholds at 9,216 bytes and 9,437,184 bytes.
    ''' </summary>
    Private Const c_OneK As Integer = 1024
    Private Const c_OneMB As Integer = c_OneK * c_OneK
    ''' <summary>
    ''' Dialog filter with three entries. FilterIndex counts from 1, so a c_FileFilterIndex of 2
    ''' preselects the XML entry in both the save dialog and the open dialog.
    ''' </summary>
    Private Const c_FileFilter As String = "WZCat files (*.wzc)|*.wzc|XML files (*.xml)|*.xml|All files (*.*)|*.* "
    Private Const c_FileFilterIndex As Integer = 2
    ''' <summary>
    ''' Top-level key under Registry.CurrentUser. MainForm_Load prefixes the program key with it, so
    ''' that SaveRegistryValue can open the same key directly from Registry.CurrentUser.
    ''' </summary>
    Private Const c_Software As String = "Software"

#End Region

#Region " Class Variables "

    ''' <summary>
    ''' Settings shared through the shared properties below. MainForm_Load fills them from the
    ''' registry, and each property setter writes its change back to the registry at once.
    ''' </summary>
    Private Shared m_sRegistryKey As String
    Private Shared m_sExplorerExe As String
    Private Shared m_sWinZipExe As String
    Private Shared m_sFileExtensions As String
    Private Shared m_DuplicateColor As Color
    Private Shared m_CancelButtonColor As Color
    Private Shared m_bLogExceptions As Boolean
    Private Shared m_MruFiles As MruList
    Private Shared m_MruSearches As MruList
    ''' <summary>
    ''' Stays False until tpZipFiles has been entered once, so the first Enter at startup leaves the
    ''' welcome text in the status bar.
    ''' </summary>
    Private m_bTabsStarted As Boolean = False
    Private m_dblVersion As Double
    Private m_sVersion As String
    Private m_sProgramName As String
    Private m_sCompanyName As String
    Private m_sExeDir As String
    Private m_sDefaultFolder As String
    ''' <summary>
    ''' Set by the cancel button. MapDirectory and ShowAllInformation poll it between files, entries
    ''' and folders, and ShowAllLock clears it before each run.
    ''' </summary>
    Private m_bCancel As Boolean
    Private Shared m_sUserDir As String
    Private Shared m_bLogSignatures As Boolean
    ''' <summary>
    ''' The cancel button exists only between ShowAllLock and ShowAllUnlock. m_Cntrl records the
    ''' container it was added to, so the unlock removes it from that same container.
    ''' </summary>
    Private m_btnCancel As Button
    Private m_Cntrl As Control
    Private m_ZipData As ZipData
    ''' <summary>
    ''' The four arrays below are indexed by column and must each hold m_lvZipFilesColumns entries,
    ''' because lvZipFiles_Create reads all of them in one loop. The type characters are handed
    ''' unchanged to ListViewItemComparer.
    ''' </summary>
    Private m_lvZipFilesColumns As Integer = 5
    Private m_lvZipFilesColumnNames() As String = {"FileName", "Size", "Modified", "Files", "Path"}
    Private m_lvZipFilesColumnTypes() As Char = {"S"c, "2"c, "9"c, "I"c, "S"c}
    Private m_lvZipFilesColumnWidth() As Integer = {150, 90, 140, 50, 200}
    Private m_lvZipFilesColumnAlign() As HorizontalAlignment = {HorizontalAlignment.Left, HorizontalAlignment.Right, HorizontalAlignment.Left, HorizontalAlignment.Right, HorizontalAlignment.Left}
    ''' <summary>
    ''' Current sort state of lvZipFiles. The sort column is an index into the arrays above. Column
    ''' clicks and ShowAllUnlock rebuild or restore the sorter from these two fields.
    ''' </summary>
    Private m_lvZipFilesSortAscending As Boolean = True
    Private m_lvZipFilesSortColumn As Integer = 0
    ''' <summary>
    ''' Holds the list's sorter while ShowAllLock has it detached, and ShowAllUnlock gives it back.
    ''' </summary>
    Private m_lvZipFilesIComparer As IComparer

    ''' <summary>
    ''' Same layout scheme for lvZippedFiles, one row per entry inside an archive, so each array
    ''' here has seven entries.
    ''' </summary>
    Private m_lvZippedFilesColumns As Integer = 7
    Private m_lvZippedFilesColumnNames() As String = {"FileName", "Size", "Modified", "Made By", "Extract", "Method", "Path"}
    Private m_lvZippedFilesColumnTypes() As Char = {"S"c, "2"c, "9"c, "F"c, "F"c, "S"c, "S"c}
    Private m_lvZippedFilesColumnWidth() As Integer = {150, 90, 140, 60, 60, 60, 100}
    Private m_lvZippedFilesColumnAlign() As HorizontalAlignment = {HorizontalAlignment.Left, HorizontalAlignment.Right, HorizontalAlignment.Left, HorizontalAlignment.Right, HorizontalAlignment.Right, HorizontalAlignment.Right, HorizontalAlignment.Left}
    Private m_lvZippedFilesSortAscending As Boolean = True
    Private m_lvZippedFilesSortColumn As Integer = 0
    Private m_lvZippedFilesIComparer As IComparer

    ''' <summary>
    ''' Same scheme for lvZippedFileTree, which lists the archives holding the name chosen in
    ''' tvZippedFiles. It has no Modified column, so each array has six entries.
    ''' </summary>
    Private m_lvZippedFileTreeColumns As Integer = 6
    Private m_lvZippedFileTreeColumnNames() As String = {"FileName", "Size", "Made By", "Extract", "Method", "Path"}
    Private m_lvZippedFileTreeColumnTypes() As Char = {"S"c, "2"c, "F"c, "F"c, "S"c, "S"c}
    Private m_lvZippedFileTreeColumnWidth() As Integer = {100, 90, 60, 60, 60, 150}
    Private m_lvZippedFileTreeColumnAlign() As HorizontalAlignment = {HorizontalAlignment.Left, HorizontalAlignment.Right, HorizontalAlignment.Right, HorizontalAlignment.Right, HorizontalAlignment.Right, HorizontalAlignment.Left}
    Private m_lvZippedFileTreeSortAscending As Boolean = True
    Private m_lvZippedFileTreeSortColumn As Integer = 0
    Private m_lvZippedFileTreeIComparer As IComparer

#End Region

#Region " Properties "

    ''' <summary>
    ''' Per-user data folder built in MainForm_Load. It ends with a separator, for example
    ''' Personal\C\P\ for company C and product P.
    ''' </summary>
    Public Shared ReadOnly Property UserDirectory() As String
        Get
            Return m_sUserDir
        End Get
    End Property

    ''' <summary>
    ''' True only when the program was started with the -ls argument.
    ''' </summary>
    Public Shared ReadOnly Property LogSignatures() As Boolean
        Get
            Return m_bLogSignatures
        End Get
    End Property

    Public Shared ReadOnly Property MruFiles() As MruList
        Get
            Return m_MruFiles
        End Get
    End Property

    Public Shared ReadOnly Property MruSearches() As MruList
        Get
            Return m_MruSearches
        End Get
    End Property

    ''' <summary>
    ''' The setter keeps the shared field and the registry value in step. The getter never reads the
    ''' registry, only the field loaded at startup.
    ''' </summary>
    Public Shared Property ExplorerExecutable() As String
        Get
            Return m_sExplorerExe
        End Get
        Set(ByVal value As String)
            m_sExplorerExe = value
            SaveRegistryValue(My.Resources.RegExplorer, value)
        End Set
    End Property

    Public Shared Property WinZipExecutable() As String
        Get
            Return m_sWinZipExe
        End Get
        Set(ByVal value As String)
            m_sWinZipExe = value
            SaveRegistryValue(My.Resources.RegWinZip, value)
        End Set
    End Property

    ''' <summary>
    ''' The patterns that a search looks for, separated by ";".
    ''' </summary>
    Public Shared Property FileExtensions() As String
        Get
            Return m_sFileExtensions
        End Get
        Set(ByVal value As String)
            m_sFileExtensions = value
            SaveRegistryValue("FileExtensions", value)
        End Set
    End Property

    ''' <summary>
    ''' The colour is stored as its ARGB integer, and MainForm_Load turns it back with
    ''' Color.FromArgb, so a round trip keeps the alpha channel as well.
    ''' </summary>
    Public Shared Property DuplicateColor() As Color
        Get
            Return m_DuplicateColor
        End Get
        Set(ByVal value As Color)
            m_DuplicateColor = value
            SaveRegistryValue("DuplicateColor", value.ToArgb)
        End Set
    End Property

    Public Shared Property CancelButtonColor() As Color
        Get
            Return m_CancelButtonColor
        End Get
        Set(ByVal value As Color)
            m_CancelButtonColor = value
            SaveRegistryValue("CancelButtonColor", value.ToArgb)
        End Set
    End Property

    ''' <summary>
    ''' Whether an unknown signature is appended to Exceptions.log.
    ''' </summary>
    Public Shared Property LogExceptions() As Boolean
        Get
            Return m_bLogExceptions
        End Get
        Set(ByVal value As Boolean)
            m_bLogExceptions = value
            SaveRegistryValue("LogExceptions", value)
        End Set
    End Property

    ''' <summary>
    ''' Writes one setting under the program's key, which MainForm_Load opens and reads back.
    ''' </summary>
    Friend Shared Sub SaveRegistryValue(ByVal sName As String, ByVal oValue As Object)
        ' CreateSubKey opens the key, or creates it if it is absent. m_sRegistryKey already
        ' includes the Software\ prefix, which MainForm_Load adds, so this relies on Load having
        ' run first.
        Dim keyApplication As RegistryKey = Registry.CurrentUser.CreateSubKey(m_sRegistryKey)
        keyApplication.SetValue(sName, oValue)
        keyApplication.Close()
    End Sub

#End Region

#Region " Events "

    ''' <summary>
    ''' The node level picks the view. Level 0 is the searched folder, level 1 an archive, and level
    ''' 2 an entry whose Tag holds its sequence number. Only an entry opens the detail panel; any
    ''' other level brings back the intro box.
    ''' </summary>
    Private Sub tvZipFiles_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvZipFiles.AfterSelect
        Dim tv As TreeView
        Dim tn As TreeNode
        Dim nLevel As Integer

        tv = CType(sender, TreeView)
        If IsNothing(tv) Then
            Exit Sub
        End If

        tn = e.Node
        If IsNothing(tn) Then
            Exit Sub
        End If

        nLevel = tn.Level
        If 2 = nLevel Then
            Dim nTag As Integer
            nTag = CInt(tn.Tag)
            ShowMasterZippedFile(nTag)
        Else
            gbMasterZipped.Visible = False
            gbIntro.Visible = True
        End If
    End Sub

#End Region

#Region " Class Methods "

    ''' <summary>
    ''' Rebuilds lvZipFiles from the column arrays. Clear removes the columns as well as the items;
    ''' then each column is added, and only the current sort column gets an arrow image: 0 for
    ''' ascending, 1 for descending.
    ''' </summary>
    Private Sub lvZipFiles_Create()
        lvZipFiles.Clear()

        lvZipFiles.View = View.Details
        lvZipFiles.Visible = True
        lvZipFiles.Enabled = True
        lvZipFiles.FullRowSelect = True
        lvZipFiles.AllowColumnReorder = False
        lvZipFiles.MultiSelect = False
        lvZipFiles.HideSelection = False

        ' Make dummy image list for column headers
        Dim imgList As New ImageList
        imgList.ImageSize = New Size(8, 7)
        imgList.Images.Add(My.Resources.ArrowColUp)
        imgList.Images.Add(My.Resources.ArrowColDown)
        lvZipFiles.SmallImageList = imgList

        Dim colHdr As ColumnHeader
        Dim i As Integer
        For i = 0 To m_lvZipFilesColumns - 1
            colHdr = lvZipFiles.Columns.Add(m_lvZipFilesColumnNames(i), m_lvZipFilesColumnWidth(i), m_lvZipFilesColumnAlign(i))
            If i = m_lvZipFilesSortColumn Then
                If m_lvZipFilesSortAscending Then
                    colHdr.ImageIndex = 0
                Else
                    colHdr.ImageIndex = 1
                End If
            End If
        Next

        ' Assigning a new sorter makes the list sort itself at once, using the stored column and
        ' direction.
        lvZipFiles.ListViewItemSorter = New ListViewItemComparer(m_lvZipFilesSortColumn, m_lvZipFilesColumnTypes, m_lvZipFilesSortAscending)

    End Sub

    ''' <summary>
    ''' Same construction as lvZipFiles_Create, applied to the entries list and with grid lines
    ''' added.
    ''' </summary>
    Private Sub lvZippedFiles_Create()
        lvZippedFiles.Clear()

        lvZippedFiles.View = View.Details
        lvZippedFiles.Visible = True
        lvZippedFiles.Enabled = True
        lvZippedFiles.FullRowSelect = True
        lvZippedFiles.AllowColumnReorder = False
        lvZippedFiles.MultiSelect = False
        lvZippedFiles.HideSelection = False
        lvZippedFiles.GridLines = True

        ' Make dummy image list for column headers
        Dim imgList As New ImageList
        imgList.ImageSize = New Size(8, 7)
        imgList.Images.Add(My.Resources.ArrowColUp)
        imgList.Images.Add(My.Resources.ArrowColDown)
        lvZippedFiles.SmallImageList = imgList

        Dim colHdr As ColumnHeader
        Dim i As Integer
        For i = 0 To m_lvZippedFilesColumns - 1
            colHdr = lvZippedFiles.Columns.Add(m_lvZippedFilesColumnNames(i), m_lvZippedFilesColumnWidth(i), m_lvZippedFilesColumnAlign(i))
            If i = m_lvZippedFilesSortColumn Then
                If m_lvZippedFilesSortAscending Then
                    colHdr.ImageIndex = 0
                Else
                    colHdr.ImageIndex = 1
                End If
            End If
        Next

        lvZippedFiles.ListViewItemSorter = New ListViewItemComparer(m_lvZippedFilesSortColumn, m_lvZippedFilesColumnTypes, m_lvZippedFilesSortAscending)

    End Sub

    ''' <summary>
    ''' Same construction, applied to the list of archives that hold one entry name.
    ''' </summary>
    Private Sub lvZippedFileTree_Create()
        lvZippedFileTree.Clear()

        lvZippedFileTree.View = View.Details
        lvZippedFileTree.Visible = True
        lvZippedFileTree.Enabled = True
        lvZippedFileTree.FullRowSelect = True
        lvZippedFileTree.AllowColumnReorder = False
        lvZippedFileTree.MultiSelect = False
        lvZippedFileTree.HideSelection = False

        ' Make dummy image list for column headers
        Dim imgList As New ImageList
        imgList.ImageSize = New Size(8, 7)
        imgList.Images.Add(My.Resources.ArrowColUp)
        imgList.Images.Add(My.Resources.ArrowColDown)
        lvZippedFileTree.SmallImageList = imgList

        Dim colHdr As ColumnHeader
        Dim i As Integer
        For i = 0 To m_lvZippedFileTreeColumns - 1
            colHdr = lvZippedFileTree.Columns.Add(m_lvZippedFileTreeColumnNames(i), m_lvZippedFileTreeColumnWidth(i), m_lvZippedFileTreeColumnAlign(i))
            If i = m_lvZippedFileTreeSortColumn Then
                If m_lvZippedFileTreeSortAscending Then
                    colHdr.ImageIndex = 0
                Else
                    colHdr.ImageIndex = 1
                End If
            End If
        Next

        lvZippedFileTree.ListViewItemSorter = New ListViewItemComparer(m_lvZippedFileTreeSortColumn, m_lvZippedFileTreeColumnTypes, m_lvZippedFileTreeSortAscending)

    End Sub

    ''' <summary>
    ''' Clicking the sorted column flips its direction. Clicking another column keeps the current
    ''' direction: for example, with Size sorted descending, a click on FileName sorts names
    ''' descending.
    ''' </summary>
    Private Sub lvZipFiles_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvZipFiles.ColumnClick
        If m_lvZipFilesSortColumn = e.Column Then
            m_lvZipFilesSortAscending = Not m_lvZipFilesSortAscending
        End If
        m_lvZipFilesSortColumn = e.Column

        Dim i As Integer
        For i = 0 To lvZipFiles.Columns.Count - 1
            ' Every arrow is cleared first, so only the clicked column shows one.
            lvZipFiles.Columns(i).ImageIndex = -1
            If i = e.Column Then
                If m_lvZipFilesSortAscending Then
                    lvZipFiles.Columns(i).ImageIndex = 0
                Else
                    lvZipFiles.Columns(i).ImageIndex = 1
                End If
            End If
        Next

        ' A fresh comparer replaces the old one, and the assignment re-sorts the items.
        lvZipFiles.ListViewItemSorter = New ListViewItemComparer(m_lvZipFilesSortColumn, m_lvZipFilesColumnTypes, m_lvZipFilesSortAscending)
    End Sub

    Private Sub lvZippedFiles_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvZippedFiles.ColumnClick
        If m_lvZippedFilesSortColumn = e.Column Then
            m_lvZippedFilesSortAscending = Not m_lvZippedFilesSortAscending
        End If
        m_lvZippedFilesSortColumn = e.Column

        Dim i As Integer
        For i = 0 To lvZippedFiles.Columns.Count - 1
            lvZippedFiles.Columns(i).ImageIndex = -1
            If i = e.Column Then
                If m_lvZippedFilesSortAscending Then
                    lvZippedFiles.Columns(i).ImageIndex = 0
                Else
                    lvZippedFiles.Columns(i).ImageIndex = 1
                End If
            End If
        Next

        lvZippedFiles.ListViewItemSorter = New ListViewItemComparer(m_lvZippedFilesSortColumn, m_lvZippedFilesColumnTypes, m_lvZippedFilesSortAscending)
    End Sub

    Private Sub lvZippedFileTree_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvZippedFileTree.ColumnClick
        If m_lvZippedFileTreeSortColumn = e.Column Then
            m_lvZippedFileTreeSortAscending = Not m_lvZippedFileTreeSortAscending
        End If
        m_lvZippedFileTreeSortColumn = e.Column

        Dim i As Integer
        For i = 0 To lvZippedFileTree.Columns.Count - 1
            lvZippedFileTree.Columns(i).ImageIndex = -1
            If i = e.Column Then
                If m_lvZippedFileTreeSortAscending Then
                    lvZippedFileTree.Columns(i).ImageIndex = 0
                Else
                    lvZippedFileTree.Columns(i).ImageIndex = 1
                End If
            End If
        Next

        lvZippedFileTree.ListViewItemSorter = New ListViewItemComparer(m_lvZippedFileTreeSortColumn, m_lvZippedFileTreeColumnTypes, m_lvZippedFileTreeSortAscending)
    End Sub

    ''' <summary>
    ''' This also fires on deselection, when the count is 0. With MultiSelect off, the first
    ''' selected item is the only one, and its Tag is the entry sequence number set when the row was
    ''' added.
    ''' </summary>
    Private Sub lvZippedFiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvZippedFiles.SelectedIndexChanged
        Dim List As ListView = CType(sender, ListView)
        If 0 = List.SelectedItems.Count Then
            Exit Sub
        End If
        Dim ListItemCollection As System.Windows.Forms.ListView.SelectedListViewItemCollection = List.SelectedItems

        Dim ListItem As ListViewItem = ListItemCollection.Item(0)
        Dim nTag As Integer
        nTag = CInt(ListItem.Tag)
        ShowMasterZippedFile(nTag)
    End Sub

    Private Sub lvZippedFileTree_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvZippedFileTree.SelectedIndexChanged
        Dim List As ListView = CType(sender, ListView)
        If 0 = List.SelectedItems.Count Then
            Exit Sub
        End If
        Dim ListItemCollection As System.Windows.Forms.ListView.SelectedListViewItemCollection = List.SelectedItems

        Dim ListItem As ListViewItem = ListItemCollection.Item(0)
        Dim nTag As Integer
        nTag = CInt(ListItem.Tag)
        ShowMasterZippedFile(nTag)
    End Sub

    ''' <summary>
    ''' Keeps one of the two group boxes in the right-hand panel showing: the intro box for the
    ''' archive tabs, and the entry detail box for the entry tabs.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Dim tabControl As TabControl = CType(sender, TabControl)

        If tabControl.SelectedTab.Equals(tpZipFiles) Then
            gbMasterZipped.Visible = False
            gbIntro.Visible = True
            ' Mono leaves a list's column header under its items when they changed while it was hidden; a relayout lifts it
            lvZipFiles.AutoResizeColumns(ColumnHeaderAutoResizeStyle.None)
        ElseIf tabControl.SelectedTab.Equals(tpZipFileTree) Then
            gbMasterZipped.Visible = False
            gbIntro.Visible = True
        ElseIf tabControl.SelectedTab.Equals(tpZippedFiles) Then
            gbIntro.Visible = False
            gbMasterZipped.Visible = True
            lvZippedFiles.AutoResizeColumns(ColumnHeaderAutoResizeStyle.None)
        ElseIf tabControl.SelectedTab.Equals(tpZippedFileTree) Then
            gbIntro.Visible = False
            gbMasterZipped.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Shared by lvZippedFiles and lvZippedFileTree; SourceControl tells which list opened it.
    ''' Cancel starts as True, so the menu stays shut on every early return or exception, and only a
    ''' fully resolved entry and archive clear it.
    ''' </summary>
    Private Sub cmsZippedFiles_Opening(ByVal sender As Object, ByVal e As CancelEventArgs) Handles cmsZippedFiles.Opening
        Try
            Dim ContextMenu As ContextMenuStrip = CType(sender, ContextMenuStrip)
            e.Cancel = True


            Dim List As ListView = CType(ContextMenu.SourceControl, ListView)
            If 0 = List.SelectedItems.Count Then
                Exit Sub
            End If
            Dim ListItemCollection As System.Windows.Forms.ListView.SelectedListViewItemCollection = List.SelectedItems

            Dim ListItem As ListViewItem = ListItemCollection.Item(0)
            Dim nTag As Integer
            nTag = CInt(ListItem.Tag)

            Dim ZippedFile As ZippedFile = m_ZipData.ZippedFile_Find(nTag)
            If ZippedFile Is Nothing Then
                e.Cancel = True
                Exit Sub
            End If
            Dim ZipFile As ZipFile = m_ZipData.ZipFile_Find(ZippedFile.ZipFileID)
            If ZipFile Is Nothing Then
                e.Cancel = True
                Exit Sub
            End If

            ' Each item carries its target in Tag: the archive's folder for the folder item, and
            ' folder plus separator plus name for the open item. The two click handlers read these
            ' values back.
            tsmiZippedFolder.Text = String.Format(My.Resources.OpenFolder, ZipFile.Path)
            tsmiZippedFolder.Tag = ZipFile.Path
            tsmiZippedOpen.Text = String.Format(My.Resources.OpenZipFile, ZipFile.Name)
            tsmiZippedOpen.Tag = ZipFile.Path & System.IO.Path.DirectorySeparatorChar & ZipFile.Name
            e.Cancel = False
        Catch ex As Exception
            Windows.Forms.MessageBox.Show(ex.Message, m_sProgramName)
        End Try
    End Sub


    Private Sub tsmiZippedFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiZippedFolder.Click
        Dim tsmi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

        Try
            ' The path is wrapped in double quotes so that a path containing spaces reaches the
            ' program as one argument.
            Dim sysArgument As String = """" & tsmi.Tag.ToString & """"
            Diagnostics.Process.Start(m_sExplorerExe, sysArgument)
            Application.DoEvents()
        Catch ex As Exception
            Windows.Forms.MessageBox.Show(ex.Message, m_sProgramName)
        End Try

    End Sub


    ''' <summary>
    ''' Opens the archive path stored in Tag with the program named in m_sWinZipExe, quoting it as
    ''' the folder item does.
    ''' </summary>
    Private Sub tsmiZippedOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiZippedOpen.Click
        Dim tsmi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

        Try
            Dim sysArgument As String = """" & tsmi.Tag.ToString & """"
            Diagnostics.Process.Start(m_sWinZipExe, sysArgument)
            Application.DoEvents()
        Catch ex As Exception
            Windows.Forms.MessageBox.Show(ex.Message, m_sProgramName)
        End Try

    End Sub

    ''' <summary>
    ''' Writes the date and time into status item 1; item 0 holds the progress and welcome text.
    ''' Timer1 calls this on each tick.
    ''' </summary>
    Private Sub GetPanelTime()
        Dim Panel As ToolStripItem = ssStatus.Items(1)
        Panel.Text = Today.ToShortDateString() & "  " & TimeOfDay.ToLongTimeString
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        GetPanelTime()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Close runs the form's closing events, and then End stops the process at once.
        Me.Close()
        End
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        Dim dlg As New About
        dlg.ShowDialog(Me)
        dlg.Dispose()
        dlg = Nothing

    End Sub

    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        Dim dlg As New Options
        dlg.ShowDialog(Me)
        dlg.Dispose()
        dlg = Nothing

    End Sub

    ''' <summary>
    ''' Starts a new search rooted at the user's Personal folder, without showing a folder dialog.
    ''' </summary>
    Private Sub NewToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click
        Dim startingDir As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)

        Me.SetupZipLists(startingDir)

    End Sub

    ''' <summary>
    ''' Runs a full search: lock the views, clear the three lists and the archive tree, start an
    ''' empty ZipData with SearchPath recorded, reset both sequence counters, walk the folder, build
    ''' the by-name tree, then unlock. ShowZippedFilesTree must come after MapDirectory, because it
    ''' reads the entries MapDirectory stored.
    ''' </summary>
    Private Sub SetupZipLists(ByVal dir As String)
        Me.ShowAllLock()

        Me.lvZipFiles.Items.Clear()
        Me.lvZippedFiles.Items.Clear()
        Me.lvZippedFileTree.Items.Clear()

        tvZipFiles.Nodes.Clear()
        Dim rootNode As TreeNode = tvZipFiles.Nodes.Add(dir)

        If Not (Me.m_ZipData Is Nothing) Then
            Me.m_ZipData = Nothing
        End If

        Me.m_ZipData = New ZipData
        Me.m_ZipData.ZipInfo_Item("SearchPath") = dir

        ' Both resets run before MapDirectory creates any ZipFile or ZippedFile, whose
        ' SequenceNumber values become the item and node tags.
        ZipFile.ResetSequence()
        ZippedFile.ResetSequence()

        Me.MapDirectory(dir, rootNode)
        Me.ShowZippedFilesTree()
        rootNode.Expand()

        Me.ShowAllUnlock()
    End Sub

    ''' <summary>
    ''' Recursive walk: first the matching files in dir, then each subfolder. Every archive, however
    ''' deep, is added under the same node tn, so the archive tree stays flat below its root.
    ''' </summary>
    Private Sub MapDirectory(ByVal dir As String, ByVal tn As TreeNode)
        '-----------------------------
        ' Process current directory
        '-----------------------------
        Application.DoEvents()
        Try
            Dim FS As Microsoft.VisualBasic.MyServices.FileSystemProxy

            FS = My.Computer.FileSystem

            ' The ";"-separated patterns are passed as separate wildcards, so "*.zip;*.jar" finds
            ' files matching either one. The search is top level only, because subfolders are
            ' handled by the recursion below.
            For Each filepath As String In FS.GetFiles(dir, FileIO.SearchOption.SearchTopLevelOnly, m_sFileExtensions.Split(";"c))
                If Me.m_bCancel Then
                    Exit For
                End If

                Dim file As String = Path.GetFileName(filepath)

                Me.ssStatus.Items(0).Text = "Processing: " & file
                Application.DoEvents()

                Dim fi As New System.IO.FileInfo(filepath)
                Dim lvTopItem As ListViewItem = Nothing
                Dim lvSubItem As ListViewItem.ListViewSubItem
                Try
                    ' The archive's row is added before the archive is read, so its size and date
                    ' are filled in first. If reading fails, the catch removes the row again.
                    lvTopItem = Me.lvZipFiles.Items.Add(file)
                    lvSubItem = lvTopItem.SubItems.Add(DisplayableFileSize(fi.Length))
                    lvSubItem.Tag = fi.Length
                    lvSubItem = lvTopItem.SubItems.Add(fi.LastWriteTime.ToString(My.Resources.FmtDates))
                    lvSubItem.Tag = fi.LastWriteTime

                    ' The archive is read here. Its ZipFile sequence number tags the row, and its
                    ' tree node shows the full path followed by the entry count.
                    Dim et As New ExtractZipFile(filepath)
                    Dim zf As ZipFile = et.ZipFile
                    lvTopItem.Tag = zf.SequenceNumber
                    Dim ndTop As TreeNode = tn.Nodes.Add(filepath & et.ZippedFiles.Count.ToString(My.Resources.FmtNumericsWithParen))

                    ' Each entry goes to three places: a child node of the archive, a row in
                    ' lvZippedFiles, and m_ZipData. All three carry the same sequence number that
                    ' the selection handlers look up.
                    For Each zp As ZippedFile In et.ZippedFiles
                        Application.DoEvents()
                        ' A cancel here leaves only the entry loop. The archive row is still
                        ' completed and the archive is still added, holding the entries read so
                        ' far.
                        If Me.m_bCancel Then
                            Exit For
                        End If
                        Dim ndZippedFile As TreeNode = ndTop.Nodes.Add(zp.Name & zp.UnCompressedSize.ToString(My.Resources.FmtNumericsWithParen))
                        ndZippedFile.Tag = zp.SequenceNumber

                        Dim lvZippedFile As ListViewItem
                        Dim lvZippedSubItem As ListViewItem.ListViewSubItem

                        lvZippedFile = Me.lvZippedFiles.Items.Add(zp.Name)
                        lvZippedFile.Tag = zp.SequenceNumber

                        lvZippedSubItem = lvZippedFile.SubItems.Add(zp.UnCompressedSize.ToString(My.Resources.FmtNumerics))
                        lvZippedSubItem.Tag = zp.UnCompressedSize
                        lvZippedSubItem = lvZippedFile.SubItems.Add(zp.Modified.ToString)
                        lvZippedSubItem.Tag = zp.Modified
                        lvZippedSubItem = lvZippedFile.SubItems.Add(zp.VersionMadeByFmt)
                        lvZippedSubItem = lvZippedFile.SubItems.Add(zp.VersionToExtractFmt)
                        lvZippedSubItem = lvZippedFile.SubItems.Add(zp.CompressionMethodFmt)
                        lvZippedSubItem = lvZippedFile.SubItems.Add(zp.Path)

                        Me.m_ZipData.ZippedFile_Add(zp)
                    Next
                    ' The Files and Path columns are added last, after the entries, which matches
                    ' the column order set in lvZipFiles_Create.
                    lvSubItem = lvTopItem.SubItems.Add(et.ZippedFiles.Count.ToString(My.Resources.FmtNumerics))
                    lvSubItem = lvTopItem.SubItems.Add(fi.DirectoryName)

                    ' The archive is added to m_ZipData only after all of its entries, and only if
                    ' nothing above threw.
                    Me.m_ZipData.ZipFile_Add(zf)
                Catch ex As System.Exception
                    ' An archive that cannot be read is left out, and the search goes on.
                    If lvTopItem IsNot Nothing Then lvTopItem.Remove()
                    MessageBox.Show(ex.Message)
                End Try
            Next

            '-----------------------------
            ' Process subdirectories
            '-----------------------------
            For Each subdir As String In FS.GetDirectories(dir)
                If Me.m_bCancel Then
                    Exit For
                End If

                Me.ssStatus.Items(0).Text = "Searching: " & subdir
                Application.DoEvents()
                ' The recursion passes the same node, so subfolders add no tree level. An
                ' exception inside a subfolder is caught in that call, and this loop moves on to
                ' the next subfolder.
                MapDirectory(subdir, tn)
            Next

            FS = Nothing

        Catch ex As UnauthorizedAccessException
            ' Do nothing
        Catch ex As System.Exception
            ' Any other failure ends the walk of this folder only, after the message is shown. A
            ' calling level carries on with its next subfolder.
            MessageBox.Show(ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Startup sequence: build the user folder, load the settings from the registry, read the
    ''' command line, lay out the panels and build the three lists. The settings must be loaded
    ''' before any property setter or SaveRegistryValue call.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.m_bTabsStarted = False

        Me.Icon = My.Resources.Zipper
        ' Both folder paths get a trailing separator, so that names can be appended to them
        ' directly.
        m_sExeDir = System.Environment.CurrentDirectory
        If Not (m_sExeDir.EndsWith(Path.DirectorySeparatorChar)) Then
            m_sExeDir += Path.DirectorySeparatorChar
        End If
        m_sUserDir = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
        If Not (m_sUserDir.EndsWith(Path.DirectorySeparatorChar)) Then
            m_sUserDir += Path.DirectorySeparatorChar
        End If
        m_sDefaultFolder = m_sUserDir
        m_bCancel = False
        m_sCompanyName = My.Application.Info.CompanyName
        m_sProgramName = My.Application.Info.ProductName
        m_sVersion = My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString
        m_dblVersion = CDbl(m_sVersion)

        AboutToolStripMenuItem.Text = String.Format("&About {0}", My.Application.Info.Title)

        My.User.InitializeWithWindowsUser()
        Dim sWelcome As String = "Welcome " & My.User.Name & " on " & My.Computer.Name
        ssStatus.Items(0).Text = sWelcome
        ' The data folder is built in two levels, company and then product, creating each one if
        ' it is missing. For example, Personal\ becomes Personal\C\ and then Personal\C\P\.
        m_sUserDir = m_sUserDir & m_sCompanyName & Path.DirectorySeparatorChar
        If Not (System.IO.Directory.Exists(m_sUserDir)) Then
            System.IO.Directory.CreateDirectory(m_sUserDir)
        End If
        m_sUserDir = m_sUserDir & m_sProgramName & Path.DirectorySeparatorChar
        If Not (System.IO.Directory.Exists(m_sUserDir)) Then
            System.IO.Directory.CreateDirectory(m_sUserDir)
        End If


        Dim keySoftware As RegistryKey = Registry.CurrentUser.OpenSubKey(c_Software, True)
        ' The key is first relative to Software, for example C\P, for CreateSubKey on keySoftware.
        ' It is then prefixed to Software\C\P, so that SaveRegistryValue can open it from
        ' Registry.CurrentUser.
        m_sRegistryKey = m_sCompanyName & "\" & m_sProgramName
        Dim keyApplication As RegistryKey = keySoftware.CreateSubKey(m_sRegistryKey)
        m_sRegistryKey = c_Software & "\" & m_sRegistryKey

        ' Each setting falls back to a default when its value is missing: "*.zip" for the
        ' patterns, Cyan and Plum for the colours, True for exception logging, and 10 for each MRU
        ' list size.
        m_sExplorerExe = keyApplication.GetValue(My.Resources.RegExplorer, My.Resources.RegExplorerDefault).ToString
        m_sWinZipExe = keyApplication.GetValue(My.Resources.RegWinZip, My.Resources.RegWinZipDefault).ToString
        m_sFileExtensions = keyApplication.GetValue("FileExtensions", "*.zip").ToString
        m_DuplicateColor = Color.FromArgb(CInt(keyApplication.GetValue("DuplicateColor", Color.Cyan.ToArgb)))
        m_CancelButtonColor = Color.FromArgb(CInt(keyApplication.GetValue("CancelButtonColor", Color.Plum.ToArgb)))
        m_bLogExceptions = CBool(keyApplication.GetValue("LogExceptions", True))
        m_MruFiles = New MruList("MruFiles", CInt(keyApplication.GetValue("MruFiles", 10)))
        m_MruSearches = New MruList("MruSearches", CInt(keyApplication.GetValue("MruSearches", 10)))
        keyApplication.Close()
        keySoftware.Close()

        GetPanelTime()

        m_bLogSignatures = False
        ' Any argument equal to -ls turns signature logging on; all other arguments are ignored.
        For Each sArg As String In My.Application.CommandLineArgs
            If sArg = "-ls" Then
                m_bLogSignatures = True
            End If
        Next

        ' Both group boxes take the same spot: 4 pixels in from each side, and the panel's height
        ' minus 4. The handlers show one and hide the other.
        Me.gbMasterZipped.Location = New Point(4, 0)
        Me.gbMasterZipped.Width = Me.splitMaster.Size.Width - (Me.gbMasterZipped.Location.X * 2)
        Me.gbMasterZipped.Height = Me.splitMaster.Panel2.Height - Me.gbMasterZipped.Location.X
        Me.gbMasterZipped.Visible = False

        Me.gbIntro.Location = New Point(4, 0)
        Me.gbIntro.Width = Me.splitMaster.Size.Width - (Me.gbIntro.Location.X * 2)
        Me.gbIntro.Height = Me.splitMaster.Panel2.Height - Me.gbIntro.Location.X
        Me.gbIntro.Text = m_sProgramName
        Me.lblIntroMsg.Text = "Welcome to " & m_sProgramName & " Version " & m_sVersion & Chr(13) & Chr(10) & "This program is still in ALPHA development and testing." & Chr(13) & Chr(10) & "Use of this program is at your own risk. Future ALPHA/BETA releases may function differently."
        Me.gbIntro.Visible = True

        Me.lvZipFiles_Create()
        Me.lvZippedFiles_Create()
        Me.lvZippedFileTree_Create()

        tvZipFiles.HideSelection = False
        tvZippedFiles.HideSelection = False


        ' An empty ZipData lets Save, the selection handlers and the context menu run before any
        ' search has been made.
        Me.m_ZipData = New ZipData

        lvZippedFiles.ContextMenuStrip = cmsZippedFiles
        lvZippedFileTree.ContextMenuStrip = cmsZippedFiles
    End Sub

    ''' <summary>
    ''' The chosen folder is remembered, so the next dialog starts there.
    ''' </summary>
    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        'Determine path to search
        Dim FolderDialog As New FolderBrowserDialog
        Dim DialogResult As Windows.Forms.DialogResult

        FolderDialog.SelectedPath = Me.m_sDefaultFolder
        DialogResult = FolderDialog.ShowDialog(Me)
        If Not (DialogResult = Windows.Forms.DialogResult.OK) Then
            Exit Sub
        End If

        Me.m_sDefaultFolder = FolderDialog.SelectedPath
        SetupZipLists(FolderDialog.SelectedPath)
    End Sub

    ''' <summary>
    ''' Wired up by AddHandler in ShowAllLock rather than by Handles. It only sets the flag; the
    ''' running loop sees it at its next check after DoEvents.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.m_bCancel = True
        MessageBox.Show(My.Resources.UserCancelled, Me.m_sProgramName)
    End Sub

    ''' <summary>
    ''' Saves only when m_ZipData reports changes. The dialog starts in the user's data folder with
    ''' the XML filter preselected, and it asks before overwriting a file.
    ''' </summary>
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        If Me.m_ZipData.IsDirty Then
            Dim sfd As New SaveFileDialog

            sfd.InitialDirectory = m_sUserDir
            sfd.Filter = c_FileFilter
            sfd.FilterIndex = c_FileFilterIndex
            sfd.CheckPathExists = True
            sfd.RestoreDirectory = True
            sfd.OverwritePrompt = True
            If Windows.Forms.DialogResult.OK = sfd.ShowDialog Then
                Me.m_ZipData.Save(sfd.FileName)
            End If
        Else
            MessageBox.Show("Nothing to save", Me.m_sProgramName)
        End If
    End Sub

    ''' <summary>
    ''' This loads a saved file: a new ZipData is built from the chosen file, and every view is
    ''' redrawn from it.
    ''' </summary>
    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        Dim ofd As New OpenFileDialog

        ofd.InitialDirectory = m_sUserDir
        ofd.Filter = c_FileFilter
        ofd.FilterIndex = c_FileFilterIndex
        ofd.CheckFileExists = True
        ofd.RestoreDirectory = True
        If Windows.Forms.DialogResult.OK = ofd.ShowDialog Then
            If Not (Me.m_ZipData Is Nothing) Then
                Me.m_ZipData = Nothing
            End If

            Me.m_ZipData = New ZipData(ofd.FileName)
            Me.ShowAllInformation()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the archive list, the entry list and both trees from m_ZipData instead of from
    ''' disk. The work sits inside a lock whose Finally unlocks even after an error or an early
    ''' exit.
    ''' </summary>
    Private Sub ShowAllInformation()

        Try
            Me.ShowAllLock()

            Me.lvZipFiles.Items.Clear()
            Me.lvZippedFiles.Items.Clear()

            Me.tvZipFiles.Nodes.Clear()
            Me.ShowZippedFilesTree()

            If Me.m_ZipData Is Nothing Then
                Exit Sub
            End If

            ' The root node shows the SearchPath that was stored when the data was first
            ' collected.
            Dim rootNode As TreeNode = Me.tvZipFiles.Nodes.Add(Me.m_ZipData.ZipInfo_Item("SearchPath").ToString())

            For Each ppDR As DataRow In Me.m_ZipData.ZipFiles.Rows
                Application.DoEvents()
                If Me.m_bCancel Then
                    Exit For
                End If

                Dim ZipFile As New ZipFile(ppDR)
                Dim lvZipFile As ListViewItem = Me.lvZipFiles.Items.Add(ZipFile.Name)
                lvZipFile.Tag = ZipFile.SequenceNumber

                Dim ndZipFile As TreeNode = rootNode.Nodes.Add(ZipFile.Path & System.IO.Path.DirectorySeparatorChar & ZipFile.Name)
                ndZipFile.Tag = ZipFile.SequenceNumber

                Dim ppSI As ListViewItem.ListViewSubItem
                ppSI = lvZipFile.SubItems.Add(Me.DisplayableFileSize(ZipFile.Size))
                ppSI.Tag = ZipFile.Size
                ppSI = lvZipFile.SubItems.Add(ZipFile.DLM.ToString)
                ppSI.Tag = ZipFile.DLM

                ' Entries are counted as they are added. The count is then written into the Files
                ' column and appended to the archive node's text, which is only possible once the
                ' loop has finished.
                Dim nZippedFiles As Integer = 0
                For Each ziDR As DataRow In Me.m_ZipData.ZipFile_ZippedFiles(ZipFile.SequenceNumber)
                    Application.DoEvents()
                    If Me.m_bCancel Then
                        Exit For
                    End If

                    Dim ZippedFile As New ZippedFile(ziDR)

                    nZippedFiles += 1
                    Dim ndZippedFile As TreeNode = ndZipFile.Nodes.Add(ZippedFile.Name & ZippedFile.UnCompressedSize.ToString(My.Resources.FmtNumericsWithParen))
                    ndZippedFile.Tag = ZippedFile.SequenceNumber

                    Dim lvZippedFile As ListViewItem
                    lvZippedFile = Me.lvZippedFiles.Items.Add(ZippedFile.Name)
                    lvZippedFile.Tag = ZippedFile.SequenceNumber

                    Dim ppSubItem As ListViewItem.ListViewSubItem
                    ppSubItem = lvZippedFile.SubItems.Add(ZippedFile.UnCompressedSize.ToString(My.Resources.FmtNumerics))
                    ppSubItem.Tag = ZippedFile.UnCompressedSize
                    ppSubItem = lvZippedFile.SubItems.Add(ZippedFile.Modified.ToString)
                    ppSubItem.Tag = ZippedFile.Modified
                    ppSubItem = lvZippedFile.SubItems.Add(ZippedFile.VersionMadeByFmt)
                    ppSubItem = lvZippedFile.SubItems.Add(ZippedFile.VersionToExtractFmt)
                    ppSubItem = lvZippedFile.SubItems.Add(ZippedFile.CompressionMethodFmt)
                    ppSubItem = lvZippedFile.SubItems.Add(ZippedFile.Path)
                Next

                ppSI = lvZipFile.SubItems.Add(nZippedFiles.ToString(My.Resources.FmtNumerics))
                ndZipFile.Text &= nZippedFiles.ToString(My.Resources.FmtNumericsWithParen)
                ppSI = lvZipFile.SubItems.Add(ZipFile.Path)
            Next
            rootNode.Expand()

        Catch px As Exception
            MessageBox.Show(px.Message, Me.m_sProgramName)

        Finally
            Me.ShowAllUnlock()

        End Try

    End Sub

    ''' <summary>
    ''' Prepares a long run: clears the cancel flag, shows a wait cursor and a cancel button, hides
    ''' the two main lists, suspends drawing, and detaches their sorters so that adding items does
    ''' not re-sort each time. ShowAllUnlock undoes each step and must follow this call.
    ''' </summary>
    Private Sub ShowAllLock()
        Me.m_bCancel = False
        Me.Cursor = Cursors.WaitCursor
        Me.m_btnCancel = New Button
        Me.m_btnCancel.Name = "btnCancel"
        Me.m_btnCancel.Text = "&Cancel Current Process"
        Me.m_btnCancel.AutoSize = True
        Me.m_btnCancel.Location = New System.Drawing.Point(0, 0)
        Me.m_btnCancel.BackColor = m_CancelButtonColor
        AddHandler Me.m_btnCancel.Click, AddressOf btnCancel_Click

        ' The button goes on the selected tab page. If that page has child controls, it goes on
        ' the first child instead, or on tvZippedFiles when the entry-tree tab is selected.
        Me.m_Cntrl = TabControl1.SelectedTab
        If 0 < Me.m_Cntrl.Controls.Count Then
            If Me.m_Cntrl.Equals(Me.tpZippedFileTree) Then
                Me.m_Cntrl = Me.tvZippedFiles
            Else
                Me.m_Cntrl = Me.m_Cntrl.Controls(0)
            End If
        End If
        ' Mono paints and hit-tests a list held by BeginUpdate from its old layout and throws: the lists are hidden
        ' until ShowAllUnlock, so the cancel button goes in front on the tab page of a list
        If TypeOf Me.m_Cntrl Is ListView Then Me.m_Cntrl = Me.m_Cntrl.Parent
        Me.m_Cntrl.Controls.Add(Me.m_btnCancel)
        Me.m_btnCancel.BringToFront()
        Me.lvZipFiles.Hide()
        Me.lvZippedFiles.Hide()

        ' Sorting is set to None and the sorter is removed, with the comparer kept in a field for
        ' ShowAllUnlock. lvZippedFileTree is left as it is.
        Me.lvZipFiles.BeginUpdate()
        Me.lvZippedFiles.BeginUpdate()
        Me.tvZipFiles.BeginUpdate()
        Me.lvZipFiles.Sorting = Windows.Forms.SortOrder.None
        Me.m_lvZipFilesIComparer = Me.lvZipFiles.ListViewItemSorter
        Me.lvZipFiles.ListViewItemSorter = Nothing
        Me.lvZippedFiles.Sorting = Windows.Forms.SortOrder.None
        Me.m_lvZippedFilesIComparer = Me.lvZippedFiles.ListViewItemSorter
        Me.lvZippedFiles.ListViewItemSorter = Nothing
    End Sub

    ''' <summary>
    ''' Reverses ShowAllLock: removes and disposes the button from m_Cntrl, restores the cursor, and
    ''' shows the archive count. It then puts each sorter back with the stored direction, which
    ''' sorts the items, and resumes drawing.
    ''' </summary>
    Private Sub ShowAllUnlock()
        Me.m_Cntrl.Controls.Remove(Me.m_btnCancel)
        Me.m_btnCancel.Hide()
        Me.m_btnCancel.Dispose()

        Me.Cursor = Cursors.Default

        Me.ssStatus.Items(0).Text = String.Format(My.Resources.ZipFilesFound, Me.lvZipFiles.Items.Count)
        Application.DoEvents()
        If Me.m_lvZipFilesSortAscending Then
            Me.lvZipFiles.Sorting = Windows.Forms.SortOrder.Ascending
        Else
            Me.lvZipFiles.Sorting = Windows.Forms.SortOrder.Descending
        End If
        Me.lvZipFiles.ListViewItemSorter = Me.m_lvZipFilesIComparer
        Application.DoEvents()

        If Me.m_lvZippedFilesSortAscending Then
            Me.lvZippedFiles.Sorting = Windows.Forms.SortOrder.Ascending
        Else
            Me.lvZippedFiles.Sorting = Windows.Forms.SortOrder.Descending
        End If
        Me.lvZippedFiles.ListViewItemSorter = Me.m_lvZippedFilesIComparer

        Application.DoEvents()
        Me.lvZipFiles.EndUpdate()
        Me.lvZippedFiles.EndUpdate()
        Me.tvZipFiles.EndUpdate()
        ' Shown again, with their column headers lifted as on a tab change
        Me.lvZipFiles.Show()
        Me.lvZippedFiles.Show()
        Me.lvZipFiles.AutoResizeColumns(ColumnHeaderAutoResizeStyle.None)
        Me.lvZippedFiles.AutoResizeColumns(ColumnHeaderAutoResizeStyle.None)
    End Sub

    ''' <summary>
    ''' Builds the by-name tree. The sorted view places equal names next to each other, so one node
    ''' is made per name, compared case-insensitively, and a node that gets a second row takes the
    ''' duplicate colour. For example, a.txt, A.TXT and b.txt give a coloured a.txt node and a plain
    ''' b.txt node.
    ''' </summary>
    Private Sub ShowZippedFilesTree()
        Me.tvZippedFiles.BeginUpdate()
        Me.tvZippedFiles.Nodes.Clear()

        ' The archive list is cleared too, because its rows belonged to a node that has just been
        ' removed.
        Me.lvZippedFileTree.Items.Clear()

        Dim rootNode As TreeNode = Me.tvZippedFiles.Nodes.Add("Zipped Files")
        Dim ndCurLvl1 As TreeNode = Nothing

        Dim dvZippedFile As DataView = Me.m_ZipData.ZippedFile_Sorted
        Dim sCurLvl1 As String = String.Empty

        Dim ppDRV As DataRowView
        For Each ppDRV In dvZippedFile
            If Not (sCurLvl1.ToLower = ppDRV.Item("FileName").ToString.ToLower) Then
                sCurLvl1 = ppDRV.Item("FileName").ToString
                ndCurLvl1 = rootNode.Nodes.Add(sCurLvl1)
            Else
                ndCurLvl1.BackColor = m_DuplicateColor
            End If
        Next
        dvZippedFile.Dispose()

        rootNode.Expand()
        Me.tvZippedFiles.EndUpdate()
    End Sub

    ''' <summary>
    ''' Lists every archive holding an entry whose name matches the selected node's text, one row
    ''' per matching entry. Each row is tagged with the entry's sequence number for
    ''' ShowMasterZippedFile.
    ''' </summary>
    Private Sub tvZippedFiles_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvZippedFiles.AfterSelect
        Dim tree As TreeView = CType(sender, TreeView)

        Dim tnode As TreeNode = tree.SelectedNode
        Me.lvZippedFileTree.Items.Clear()
        Dim dv As DataView = Me.m_ZipData.ZippedFile_Find(tnode.Text)
        Dim drv As DataRowView
        For Each drv In dv
            Dim zf As New ZippedFile(drv)
            Dim zip As ZipFile = Me.m_ZipData.ZipFile_Find(zf.ZipFileID)
            If zip Is Nothing Then
                Throw New Exception("Unknown Zipfile")
            End If
            Dim lvFile As ListViewItem = Me.lvZippedFileTree.Items.Add(zip.Name)
            lvFile.Tag = zf.SequenceNumber

            Dim lvSub As ListViewItem.ListViewSubItem

            lvSub = lvFile.SubItems.Add(zf.UnCompressedSize.ToString(My.Resources.FmtNumerics))
            lvSub.Tag = zf.UnCompressedSize
            lvSub = lvFile.SubItems.Add(zf.VersionMadeByFmt)
            lvSub = lvFile.SubItems.Add(zf.VersionToExtractFmt)
            lvSub = lvFile.SubItems.Add(zf.CompressionMethodFmt)
            lvSub = lvFile.SubItems.Add(zip.Path)
        Next
        dv.Dispose()
    End Sub

    ''' <summary>
    ''' On the first Enter the welcome message stays; after that, entering the tab shows the archive
    ''' count.
    ''' </summary>
    Private Sub tpZipFiles_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tpZipFiles.Enter
        If Not (Me.m_bTabsStarted) Then
            Me.m_bTabsStarted = True
        Else
            Me.ssStatus.Items(0).Text = String.Format(My.Resources.ZipFilesFound, Me.lvZipFiles.Items.Count)
        End If
    End Sub

    Private Sub tpZippedFiles_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tpZippedFiles.Enter
        Me.ssStatus.Items(0).Text = String.Format(My.Resources.ZippedFilesFound, Me.lvZippedFiles.Items.Count)
    End Sub

    ''' <summary>
    ''' Fills the detail panel for one entry. If either the entry or its archive is not found, the
    ''' panel is left as it was.
    ''' </summary>
    Private Sub ShowMasterZippedFile(ByVal ZippedSeq As Integer)
        Dim zf As ZippedFile
        Dim zp As ZipFile
        zf = Me.m_ZipData.ZippedFile_Find(ZippedSeq)


        If Not (zf Is Nothing) Then
            zp = Me.m_ZipData.ZipFile_Find(zf.ZipFileID)
            If Not (zp Is Nothing) Then
                Me.gbIntro.Visible = False
                Me.gbMasterZipped.Visible = True
                Dim nCompressed As Long = zf.CompressedSize
                Dim nUnCompressed As Long = zf.UnCompressedSize
                ' The ratio is the space saved. For example, 300 compressed out of 1,000 gives 1 -
                ' 0.3 = 0.7, shown by p0 as about 70 percent. A zero size skips the division, so
                ' 0/0 cannot produce NaN. An entry that grew, such as 1,200 out of 1,000, is
                ' clamped from -0.2 to 0.
                Dim dblRatio As Double = 0
                If 0 < nUnCompressed Then
                    dblRatio = 1 - (nCompressed / nUnCompressed)
                End If
                If 0 > dblRatio Then
                    dblRatio = 0.0
                End If

                Me.gbMasterZipped.Text = zp.Path & System.IO.Path.DirectorySeparatorChar & zp.Name
                Me.lblMZFileName.Text = zf.Path & zf.Name
                Me.lblMZModified.Text = zf.Modified.ToString
                Me.lblMZMade.Text = zf.VersionMadeByFmt
                Me.lblMZExtract.Text = zf.VersionToExtractFmt
                Me.lblMZSize.Text = nUnCompressed.ToString(My.Resources.FmtNumerics)
                Me.lblMZCompressed.Text = nCompressed.ToString(My.Resources.FmtNumerics)
                Me.lblMZRatio.Text = String.Format("{0:p0}", dblRatio)
                Me.lblMZMethod.Text = zf.CompressionMethodFmt
                Me.lblMZComment.Text = zf.Comment
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows plain bytes up to 9K, whole K up to 9M, and whole M above that. The division gives a
    ''' Double, which CType rounds to the nearest Long. For example, 9,216 stays in bytes because
    ''' the test is strictly greater, 10,000 gives 9.77 and so 10K, and 20,000,000 gives 19.07 and
    ''' so 19M.
    ''' </summary>
    Private Function DisplayableFileSize(ByVal nLength As Long) As String
        Dim sLength As String = String.Empty

        If nLength > c_OneMB * 9 Then
            sLength = CType(nLength / c_OneMB, Long).ToString(My.Resources.FmtNumerics) & "M"
        ElseIf nLength > c_OneK * 9 Then
            sLength = CType(nLength / c_OneK, Long).ToString(My.Resources.FmtNumerics) & "K"
        Else
            sLength = nLength.ToString(My.Resources.FmtNumerics)
        End If

        Return sLength
    End Function

#End Region
End Class
