Imports System.Reflection

''' <summary>
''' Tools > Options and the settings it keeps under the program's registry key.
''' </summary>
Public Class OptionsTests

    <Fact>
    Public Sub DoneWritesTheSettingsAndTheNextStartReadsThemBack()
        Using form As MainForm = LoadedForm()
            ' Finally deletes the whole settings key, so later tests do not start with the values
            ' written here.
            Try
                Using dlg As New Options
                    ' The dialog is shown modelessly, so its controls can be set and its button
                    ' clicked from the test.
                    dlg.Show()
                    dlg.txtMruMax.Text = "7"
                    dlg.txtExtensions.Text = "*.jar;*.zip"
                    dlg.txtExplorer.Text = "/opt/explorer"
                    dlg.txtWinZip.Text = "/opt/winzip"
                    dlg.cbLogExceptions.Checked = False
                    ' The duplicate color is held in a private field, so it is set through
                    ' reflection.
                    GetType(Options).GetField("m_DuplicateColor", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(dlg, Color.Red)
                    dlg.btnDone.PerformClick()
                End Using

                Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(SettingsKey)
                    ' One MRU maximum from the dialog is written to both MruFiles and MruSearches.
                    Assert.Equal("7", key.GetValue("MruFiles").ToString)
                    Assert.Equal("7", key.GetValue("MruSearches").ToString)
                    Assert.Equal("*.jar;*.zip", key.GetValue("FileExtensions"))
                    Assert.Equal("/opt/explorer", key.GetValue("Explorer"))
                    Assert.Equal("/opt/winzip", key.GetValue("WinZip"))
                    ' The checkbox state is stored as the text "False", and the color as its ARGB
                    ' integer.
                    Assert.Equal("False", key.GetValue("LogExceptions").ToString)
                    Assert.Equal(Color.Red.ToArgb.ToString, key.GetValue("DuplicateColor").ToString)
                End Using

                ' These values differ from the ones the dialog wrote, and CancelButtonColor is
                ' added, so a match below can only come from reading the key at load.
                Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(SettingsKey)
                    key.SetValue("MruFiles", 3)
                    key.SetValue("FileExtensions", "*.war")
                    key.SetValue("Explorer", "/usr/explorer")
                    key.SetValue("LogExceptions", True)
                    key.SetValue("CancelButtonColor", Color.Yellow.ToArgb)
                End Using
                ' A new form's load reads the key into MainForm's shared settings.
                Using restarted As MainForm = LoadedForm()
                    Assert.Equal(3, MainForm.MruFiles.MaxEntries)
                    Assert.Equal("*.war", MainForm.FileExtensions)
                    Assert.Equal("/usr/explorer", MainForm.ExplorerExecutable)
                    Assert.True(MainForm.LogExceptions)
                    Assert.Equal(Color.Yellow.ToArgb, MainForm.CancelButtonColor.ToArgb)
                End Using
            Finally
                Registry.CurrentUser.DeleteSubKeyTree(SettingsKey)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ToolsOptionsOpensTheOptionsDialogOfTheMainForm()
        Using form As MainForm = LoadedForm()
            Dim owner As Form = Nothing
            ' AnswerDialog captures the dialog's owner while it is open, then closes it with
            ' Cancel.
            Dim options As Options = AnswerDialog(Of Options)(form.OptionsToolStripMenuItem,
                Sub(dlg)
                    owner = dlg.Owner
                    dlg.btnCancel.PerformClick()
                End Sub)
            Assert.NotNull(options)
            Assert.Same(form, owner)
        End Using
    End Sub

    <Fact>
    Public Sub CancelWritesNothing()
        Using form As MainForm = LoadedForm()
            ' A snapshot of the key is taken before the dialog is edited.
            Dim before As String = Settings()
            Using dlg As New Options
                dlg.Show()
                dlg.txtExtensions.Text = "*.jar"
                dlg.txtMruMax.Text = "2"
                dlg.btnCancel.PerformClick()
            End Using
            ' The defaults, *.zip and 10, are unchanged because Cancel discards the edits.
            Assert.Equal("*.zip", MainForm.FileExtensions)
            Assert.Equal(10, MainForm.MruFiles.MaxEntries)
            ' Comparing the joined text checks every value name and value at once.
            Assert.Equal(before, Settings())
        End Using
    End Sub

    <Fact>
    Public Sub SearchLooksForTheFileExtensions()
        Using form As MainForm = LoadedForm()
            Try
                MainForm.FileExtensions = "*.jar"
                ' comments.jar is a copy of comments.zip, and the dated.zip in sub does not match
                ' *.jar.
                Search(form, ArchiveTree("comments.jar", Path.Combine("sub", "dated.zip")))
                Assert.Equal({"comments.jar"}, Texts(form.lvZipFiles).ToArray)
                ' 3 is the number of entries in comments.jar; dated.zip contributes none.
                Assert.Equal(3, form.lvZippedFiles.Items.Count)
            Finally
                MainForm.FileExtensions = "*.zip"
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub RepeatedNameInTheZippedFileTreeTakesDuplicateColor()
        Using form As MainForm = LoadedForm()
            Try
                MainForm.DuplicateColor = Color.Orange
                Search(form, ArchiveTree("comments.zip", Path.Combine("sub", "comments.zip"), "dated.zip"))
                Dim colors As New Dictionary(Of String, Color)
                For Each node As TreeNode In form.tvZippedFiles.Nodes(0).Nodes
                    ' Dictionary.Add throws on a repeated key, so each name must have only one
                    ' node.
                    colors.Add(node.Text, node.BackColor)
                Next
                Assert.Equal(Color.Orange, colors("readme.txt"))
                Assert.NotEqual(Color.Orange, colors("future.txt"))
            Finally
                ' Cyan is put back even when an assertion fails.
                MainForm.DuplicateColor = Color.Cyan
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Every value under the program's key, as name=value pairs.
    ''' </summary>
    Private Shared Function Settings() As String
        ' OpenSubKey returns Nothing when the key is missing, which ends the call here; values are
        ' joined in the order GetValueNames returns them.
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(SettingsKey)
            Return String.Join(";", Array.ConvertAll(key.GetValueNames(), Function(name) name & "=" & key.GetValue(name).ToString))
        End Using
    End Function

End Class
