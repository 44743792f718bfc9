''' <summary>
''' Options dialog: on load it copies the current settings from MainForm into its text boxes, check
''' box and two working colour fields, and on closing it writes back to MainForm only the values
''' that differ. A dirty flag records edits and decides whether closing writes anything. Done,
''' Cancel and closing the window all end in FormClosing; Cancel clears the flag first, so nothing
''' is written. A tree on the left picks which of two group boxes is shown on the right.
''' </summary>
Public Class Options

    ''' <summary>
    ''' Set by text, check box and colour edits. Cleared at the end of Load and by Cancel. While it
    ''' is False, FormClosing returns without writing anything.
    ''' </summary>
    Private m_bChanges As Boolean

    ''' <summary>
    ''' These values go into the Tag of each tree node, and AfterSelect reads them back to choose a
    ''' panel.
    ''' </summary>
    Private Enum TreeOptions As Integer
        Miscellaneous = 0
        Colors = 1
        Duplicates = 2
    End Enum

    ''' <summary>
    ''' Working copies that the colour dialogs edit. They reach MainForm only when the form closes
    ''' with changes.
    ''' </summary>
    Private m_DuplicateColor As Color
    Private m_CancelButtonColor As Color

    Private Sub Options_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If m_bChanges = False Then
            Exit Sub
        End If

        ' Text is compared as trimmed strings, so " 10 " against 10 counts as unchanged. Text that
        ' is not an integer is dropped without a message. A parsed value sets both MRU lists, and
        ' each list is saved.
        If txtMruMax.Text.Trim = MainForm.MruFiles.MaxEntries.ToString = False Then
            Dim iTemp As Integer = 0
            If Integer.TryParse(txtMruMax.Text.Trim, iTemp) = True Then
                MainForm.MruFiles.MaxEntries = iTemp
                MainForm.MruFiles.SaveToRegistry()
                MainForm.MruSearches.MaxEntries = iTemp
                MainForm.MruSearches.SaveToRegistry()
            End If
        End If
        If txtExplorer.Text.Trim = MainForm.ExplorerExecutable = False Then
            MainForm.ExplorerExecutable = txtExplorer.Text.Trim
        End If

        If txtExtensions.Text.Trim = MainForm.FileExtensions = False Then
            MainForm.FileExtensions = txtExtensions.Text.Trim
        End If

        If txtWinZip.Text.Trim = MainForm.WinZipExecutable = False Then
            MainForm.WinZipExecutable = txtWinZip.Text.Trim
        End If

        ' ARGB values are compared because Color equality also compares names, so a named colour
        ' and the same ARGB colour would otherwise differ.
        If m_DuplicateColor.ToArgb <> MainForm.DuplicateColor.ToArgb Then
            MainForm.DuplicateColor = m_DuplicateColor
        End If

        If m_CancelButtonColor.ToArgb <> MainForm.CancelButtonColor.ToArgb Then
            MainForm.CancelButtonColor = m_CancelButtonColor
        End If

        If cbLogExceptions.Checked <> MainForm.LogExceptions Then
            MainForm.LogExceptions = cbLogExceptions.Checked
        End If
    End Sub

    Private Sub Options_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim tn As TreeNode
        Dim tnLoaded As TreeNode
        ' The Miscellaneous node is kept so it can be selected once the layout is done.
        tn = tvOptions.Nodes.Add("Miscellaneous")
        tn.Tag = TreeOptions.Miscellaneous
        tnLoaded = tn

        tn = tvOptions.Nodes.Add("Colors")
        tn.Tag = TreeOptions.Colors

        txtMruMax.Text = MainForm.MruFiles.MaxEntries.ToString
        txtExplorer.Text = MainForm.ExplorerExecutable
        txtExtensions.Text = MainForm.FileExtensions
        txtWinZip.Text = MainForm.WinZipExecutable

        m_DuplicateColor = MainForm.DuplicateColor
        lblDupZipped.BackColor = m_DuplicateColor

        m_CancelButtonColor = MainForm.CancelButtonColor
        lblCancelButton.BackColor = m_CancelButtonColor

        cbLogExceptions.Checked = MainForm.LogExceptions

        With gbMisc
            .Location = New Point(4, 0)
            ' Fills the right pane minus two splitter widths and a margin on each side. With a
            ' width of 500, distance 150, splitter width 4 and X 4, the result is 500-150-8-8=334.
            ' The height works out to btnDone.Y - 4.
            .Width = SplitOptions.Size.Width - SplitOptions.SplitterDistance - (SplitOptions.SplitterWidth * 2) - (.Location.X * 2)
            .Height = SplitOptions.Size.Height - .Location.X - (SplitOptions.Size.Height - btnDone.Location.Y)
        End With
        gbMisc.Visible = False

        With gbColors
            .Location = New Point(4, 0)
            .Width = SplitOptions.Size.Width - SplitOptions.SplitterDistance - (SplitOptions.SplitterWidth * 2) - (.Location.X * 2)
            .Height = SplitOptions.Size.Height - .Location.X - (SplitOptions.Size.Height - btnDone.Location.Y)
        End With
        gbColors.Visible = False

        tvOptions.BorderStyle = BorderStyle.None
        tvOptions.Height = SplitOptions.Height
        tvOptions.ShowPlusMinus = False
        tvOptions.ExpandAll()
        tvOptions.HideSelection = False
        ' This raises AfterSelect, which shows gbMisc.
        tvOptions.SelectedNode = tnLoaded

        m_bChanges = False
    End Sub

    Private Sub tvOptions_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvOptions.AfterSelect
        Dim ctl As TreeView = CType(sender, TreeView)
        If ctl Is Nothing Then
            Exit Sub
        End If

        Dim tn As TreeNode = e.Node
        If tn Is Nothing Then
            Exit Sub
        End If

        ' Only the first branch shows gbMisc alone and the second shows gbColors alone. Any other
        ' tag shows both panels.
        Dim index As Integer = CInt(tn.Tag)
        If index = TreeOptions.Miscellaneous Then
            gbColors.Visible = False
            gbMisc.Visible = True
        ElseIf index = TreeOptions.Colors Or index = TreeOptions.Duplicates Then
            gbMisc.Visible = False
            gbColors.Visible = True
        Else
            gbMisc.Visible = True
            gbColors.Visible = True
        End If
    End Sub

    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click
        Me.Close()
    End Sub

    Private Sub TextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtExtensions.TextChanged, txtExplorer.TextChanged, txtWinZip.TextChanged, txtMruMax.TextChanged
        m_bChanges = True
    End Sub

    ''' <summary>
    ''' The dialog opens on the current working colour. If the user cancels it, the colour and the
    ''' dirty flag stay as they were.
    ''' </summary>
    Private Sub btnDupZipped_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDupZipped.Click
        Dim cd As New ColorDialog
        cd.FullOpen = True
        cd.Color = m_DuplicateColor

        If cd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            m_DuplicateColor = cd.Color
            lblDupZipped.BackColor = m_DuplicateColor
            m_bChanges = True
        End If
    End Sub

    Private Sub CheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbLogExceptions.CheckedChanged
        m_bChanges = True
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' With the flag cleared, FormClosing returns at once and every edit is discarded.
        m_bChanges = False
        Me.Close()
    End Sub

    Private Sub btnCancelBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelBtn.Click
        Dim cd As New ColorDialog
        cd.FullOpen = True
        cd.Color = m_CancelButtonColor

        If cd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            m_CancelButtonColor = cd.Color
            lblCancelButton.BackColor = m_CancelButtonColor
            m_bChanges = True
        End If
    End Sub
End Class
