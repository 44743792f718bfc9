Imports System.Collections.ObjectModel
Imports System.Reflection
Imports Microsoft.VisualBasic.ApplicationServices

''' <summary>
''' The jobs of the main window, each reached the way its menu, list or tree reaches it.
''' </summary>
Public Class MainFormTests

    <Fact>
    Public Sub StartOpensTheMainFormAndLsLogsEverySignature()
        ' The project's My.Application object is used, and its command line is set through the
        ' non-public InternalCommandLine property of ConsoleApplicationBase, so "-ls" is read as
        ' if the program had been started with it.
        Dim app As WindowsFormsApplicationBase = Global.WZCat.My.MyProject.Application
        Dim commandLine As PropertyInfo = GetType(ConsoleApplicationBase).GetProperty("InternalCommandLine", BindingFlags.NonPublic Or BindingFlags.Instance)
        commandLine.SetValue(app, New ReadOnlyCollection(Of String)({"-ls"}))
        Try
            ' OnCreateMainForm is the startup step that builds the main window and assigns it to
            ' the application's MainForm property; calling it directly gives that window without
            ' running a message loop.
            CallPrivate(app, "OnCreateMainForm")
            Dim mainWindow As Object = GetType(WindowsFormsApplicationBase).GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(app)
            Using form As MainForm = Assert.IsType(Of MainForm)(mainWindow)
                form.Show()
                Assert.StartsWith("Welcome ", form.ssStatus.Items(0).Text)
                Assert.StartsWith("Welcome to WZCat Version", form.lblIntroMsg.Text)

                ' The log is deleted first so that the line count covers only the records read by
                ' this one search.
                Dim log As String = Path.Combine(MainForm.UserDirectory, "Signature.log")
                File.Delete(log)
                Search(form, ArchiveTree("dated.zip"))
                ' Two local headers, two central directory entries and the end record.
                Assert.Equal(5, File.ReadAllLines(log).Length)
            End Using
        Finally
            ' An empty command line is put back even when an assertion fails, so the switch does
            ' not stay on the shared application object.
            commandLine.SetValue(app, New ReadOnlyCollection(Of String)(New String() {}))
        End Try
    End Sub

    <Fact>
    Public Sub SearchFillsBothListsAndBothTrees()
        Using form As MainForm = LoadedForm()
            ' comments.zip goes at the root and dated.zip one folder down, so both are found only
            ' if the search descends into subfolders.
            Dim dir As String = ArchiveTree("comments.zip", Path.Combine("sub", "dated.zip"))
            Search(form, dir)

            Assert.Equal({"comments.zip", "dated.zip"}, Texts(form.lvZipFiles).ToArray)
            ' 5 is the 3 entries of comments.zip plus the 2 of dated.zip (future.txt and aes.bin).
            Assert.Equal(5, form.lvZippedFiles.Items.Count)
            Assert.Contains("readme.txt", Texts(form.lvZippedFiles))
            Dim root As TreeNode = form.tvZipFiles.Nodes(0)
            Assert.Equal(dir, root.Text)
            Assert.Equal(2, root.Nodes.Count)
            ' An archive node shows its full path and its entry count in parentheses: comments.zip
            ' holds 3.
            Assert.Equal(Path.Combine(dir, "comments.zip") & " (3)", root.Nodes(0).Text)
            ' An entry node shows the name without its folder, then the size: readme.txt is stored
            ' under docs/ and is 120 bytes.
            Assert.Equal("readme.txt (120)", root.Nodes(0).Nodes(0).Text)
            ' The zipped-file tree has one node per entry name, and the 5 names here are all
            ' different.
            Assert.Equal(5, form.tvZippedFiles.Nodes(0).Nodes.Count)
            Assert.Equal("2 zip files found", form.ssStatus.Items(0).Text)
        End Using
    End Sub

    <Fact>
    Public Sub ArchiveThatCannotBeReadIsLeftOutAndTheSearchGoesOn()
        Using form As MainForm = LoadedForm()
            ' versions.zip sits beside comments.zip at the root, so it is listed along with it.
            Dim dir As String = ArchiveTree("comments.zip", "versions.zip", Path.Combine("sub", "dated.zip"))
            ' versions.zip goes once the search has listed it, before it is read.
            AddHandler form.ssStatus.Items(0).TextChanged,
                Sub()
                    ' The handler fires on every status change, and the file is deleted only at
                    ' this status, between listing the archive and reading it.
                    If form.ssStatus.Items(0).Text = "Processing: versions.zip" Then File.Delete(Path.Combine(dir, "versions.zip"))
                End Sub
            ' Only the read of the deleted archive should raise a message box; MessageBoxesShown
            ' closes it, so the search can carry on to the other archives.
            Assert.Equal(1, MessageBoxesShown(Sub() Search(form, dir)))
            Dim found As List(Of String) = Texts(form.lvZipFiles)
            ' The names are sorted so that the check does not depend on the order in which the
            ' archives are listed.
            found.Sort()
            Assert.Equal({"comments.zip", "dated.zip"}, found.ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub SavedCatalogueLoadsBackWithTheSameArchivesAndEntries()
        ' The catalogue file goes into a new empty folder, so the search in the next step never
        ' sees it.
        Dim file As String = Path.Combine(ArchiveTree(), "catalogue.wzc")
        Dim zipFiles, zippedFiles As List(Of String)
        Using form As MainForm = LoadedForm()
            Search(form, ArchiveTree("comments.zip", Path.Combine("sub", "dated.zip")))
            zipFiles = Texts(form.lvZipFiles)
            zippedFiles = Texts(form.lvZippedFiles)
            ' ZipDataField reads the private m_ZipData field; after a fresh search the catalogue
            ' should have unsaved changes, which IsDirty reports.
            Dim data As ZipData = CType(ZipDataField.GetValue(form), ZipData)
            Assert.True(data.IsDirty)
            data.Save(file)
        End Using

        Using form As MainForm = LoadedForm()
            ' A second form is given the catalogue loaded from the file, without the File menu's
            ' dialog; ShowAllInformation then fills the lists and trees from it.
            ZipDataField.SetValue(form, New ZipData(file))
            CallPrivate(form, "ShowAllInformation")
            ' Whole lists are compared, so the loaded catalogue must give the same order as well
            ' as the same names.
            Assert.Equal(zipFiles, Texts(form.lvZipFiles))
            Assert.Equal(zippedFiles, Texts(form.lvZippedFiles))
            Assert.Equal(2, form.tvZipFiles.Nodes(0).Nodes.Count)
            Assert.Equal(5, form.tvZippedFiles.Nodes(0).Nodes.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ColumnClickSortsByTheColumnTypeAndASecondClickReverses()
        Using form As MainForm = LoadedForm()
            Search(form, ArchiveTree("comments.zip", Path.Combine("sub", "dated.zip")))
            ' The tab holding the list is selected first, as it would be for a user clicking its
            ' header.
            form.TabControl1.SelectedTab = form.tpZippedFiles
            ' OnColumnClick is protected on ListView; invoking it raises ColumnClick just as a
            ' click on the header would.
            Dim onColumnClick As MethodInfo = GetType(ListView).GetMethod("OnColumnClick", BindingFlags.NonPublic Or BindingFlags.Instance)

            ' Size sorts by number, so 120 comes after 15.
            onColumnClick.Invoke(form.lvZippedFiles, {New ColumnClickEventArgs(1)})
            ' Ascending by size: empty.txt, at 0 bytes, comes first and readme.txt, at 120 bytes,
            ' comes last.
            Assert.Equal({"empty.txt", "aes.bin", "stored.bin", "future.txt", "readme.txt"}, Texts(form.lvZippedFiles).ToArray)
            ' A second click on the same column gives the exact reverse of the previous order.
            onColumnClick.Invoke(form.lvZippedFiles, {New ColumnClickEventArgs(1)})
            Assert.Equal({"readme.txt", "future.txt", "stored.bin", "aes.bin", "empty.txt"}, Texts(form.lvZippedFiles).ToArray)

            ' Made By sorts by number, however close: 2.2, 2.1, 2.0 while descending.
            Search(form, ArchiveTree("versions.zip"))
            ' Column 3 is Made By; versions.zip holds new.txt, mid.txt and old.txt, and the
            ' expected order puts the entry made by 2.2 first.
            onColumnClick.Invoke(form.lvZippedFiles, {New ColumnClickEventArgs(3)})
            Assert.Equal({"new.txt", "mid.txt", "old.txt"}, Texts(form.lvZippedFiles).ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub DetailsAndWelcomeFillThePanelBelowTheLists()
        Using form As MainForm = LoadedForm()
            For Each box As GroupBox In {form.gbMasterZipped, form.gbIntro}
                ' Each group box must end within 8 pixels of the bottom of splitMaster's lower
                ' panel.
                Assert.InRange(box.Bottom, form.splitMaster.Panel2.Height - 8, form.splitMaster.Panel2.Height)
            Next
            ' The last label must end inside its group box, so the comment and the intro message
            ' are not cut off.
            Assert.InRange(form.lblMZComment.Bottom, 0, form.gbMasterZipped.Height)
            Assert.InRange(form.lblIntroMsg.Bottom, 0, form.gbIntro.Height)
        End Using
    End Sub

    <Fact>
    Public Sub SearchHidesTheListsBehindTheCancelButtonAndShowsThemWithTheirHeaders()
        Using form As MainForm = LoadedForm()
            ' Each Processing status adds three values: whether the cancel button is visible, then
            ' whether the zipped list is visible, then whether the zip list is visible.
            Dim during As New List(Of Boolean)
            AddHandler form.ssStatus.Items(0).TextChanged,
                Sub()
                    If form.ssStatus.Items(0).Text.StartsWith("Processing") Then
                        ' Find searches all child controls; taking element 0 throws if the button
                        ' is missing, so the button must exist while the search runs.
                        during.Add(form.Controls.Find("btnCancel", True)(0).Visible)
                        ' Each list with its tab shown, as when the tabs are clicked during the search.
                        For Each list As ListView In {form.lvZippedFiles, form.lvZipFiles}
                            ' A list on a tab that is not selected reports Visible as False
                            ' anyway, so its tab is selected first and False then means the search
                            ' itself hid the list.
                            form.TabControl1.SelectedTab = CType(list.Parent, TabPage)
                            during.Add(list.Visible)
                        Next
                    End If
                End Sub
            Search(form, ArchiveTree("comments.zip"))

            ' A single archive gives a single Processing status, so exactly three values are
            ' expected.
            Assert.Equal({True, False, False}, during)
            ' After the search the cancel button is removed from the form, not only hidden.
            Assert.Empty(form.Controls.Find("btnCancel", True))
            Assert.True(form.lvZipFiles.Visible)
            ' ControlAt returns the deepest window the X server shows at that point, so finding
            ' HeaderControl there means the column header lies on top of the list.
            Assert.Equal("HeaderControl", ControlAt(form.lvZipFiles, New Point(5, 5)).GetType().Name)
        End Using
    End Sub

    <Fact>
    Public Sub ColumnHeadersStayOnTopOfListsFilledOnAnotherTab()
        Using form As MainForm = LoadedForm()
            Dim dir As String = ArchiveTree("comments.zip")
            ' Searches run while each of the two tabs is showing, and the other tab is then
            ' selected, so each list was filled while it was hidden.
            Search(form, dir)
            form.TabControl1.SelectedTab = form.tpZippedFiles
            Search(form, dir)
            form.TabControl1.SelectedTab = form.tpZipFiles
            Assert.Equal("HeaderControl", ControlAt(form.lvZipFiles, New Point(5, 5)).GetType().Name)

            Search(form, dir)
            form.TabControl1.SelectedTab = form.tpZippedFiles
            Assert.Equal("HeaderControl", ControlAt(form.lvZippedFiles, New Point(5, 5)).GetType().Name)
        End Using
    End Sub

    <Fact>
    Public Sub SelectingAnEntryShowsItsDetails()
        Using form As MainForm = LoadedForm()
            Dim dir As String = ArchiveTree("comments.zip")
            Search(form, dir)
            form.TabControl1.SelectedTab = form.tpZippedFiles
            For Each item As ListViewItem In form.lvZippedFiles.Items
                ' Every other item is deselected, so the details panel shows readme.txt alone.
                item.Selected = (item.Text = "readme.txt")
            Next

            Assert.Equal(Path.Combine(dir, "comments.zip"), form.gbMasterZipped.Text)
            ' The name keeps the folder it has inside the archive, joined with the platform's
            ' separator character.
            Assert.Equal("docs" & Path.DirectorySeparatorChar & "readme.txt", form.lblMZFileName.Text)
            Assert.Equal("120", form.lblMZSize.Text)
            Assert.Equal("Stored", form.lblMZMethod.Text)
            Assert.Equal("hello comment", form.lblMZComment.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SelectingANameInTheZippedFileTreeListsEachArchiveHoldingIt()
        Using form As MainForm = LoadedForm()
            ' comments.zip is copied twice, at the root and in sub, so readme.txt appears in two
            ' archives, while dated.zip adds names that appear only once.
            Dim dir As String = ArchiveTree("comments.zip", Path.Combine("sub", "comments.zip"), "dated.zip")
            Search(form, dir)
            form.TabControl1.SelectedTab = form.tpZippedFileTree
            Dim readme As TreeNode = Nothing
            For Each node As TreeNode In form.tvZippedFiles.Nodes(0).Nodes
                If node.Text = "readme.txt" Then readme = node
            Next
            ' If no node were named readme.txt, readme would stay Nothing and no node would be
            ' selected.
            form.tvZippedFiles.SelectedNode = readme

            ' One row is listed for each archive that holds the selected name.
            Assert.Equal({"comments.zip", "comments.zip"}, Texts(form.lvZippedFileTree).ToArray)
            Dim folders As New List(Of String)
            For Each item As ListViewItem In form.lvZippedFileTree.Items
                ' Sub-item 5 holds the folder of the archive, and finding the sub folder shows
                ' that the two rows come from different copies.
                folders.Add(item.SubItems(5).Text)
            Next
            Assert.Contains(Path.Combine(dir, "sub"), folders)
        End Using
    End Sub

    <Fact>
    Public Sub ContextMenuHandsTheFolderToExplorerAndTheArchiveToWinZip()
        Dim dir As String = ArchiveTree("comments.zip")
        Dim handed As String = Path.Combine(dir, "handed.txt")
        Dim program As String = Path.Combine(dir, "program")
        ' The shell script appends its arguments as one line to handed.txt, so it can stand in for
        ' both external programs and record what each one is given.
        File.WriteAllText(program, "#!/bin/sh" & vbLf & "echo ""$@"" >> '" & handed & "'" & vbLf)
        ' The script is made executable, and the test waits until that is done before anything
        ' starts it.
        Process.Start("chmod", "+x " & program).WaitForExit()
        ' Both paths are shared settings, so the current values are saved here and put back in
        ' Finally.
        Dim explorer As String = MainForm.ExplorerExecutable
        Dim winZip As String = MainForm.WinZipExecutable

        Using form As MainForm = LoadedForm()
            Try
                MainForm.ExplorerExecutable = program
                MainForm.WinZipExecutable = program
                Search(form, dir)
                form.TabControl1.SelectedTab = form.tpZippedFiles
                form.lvZippedFiles.Items(0).Selected = True
                ' WM_CONTEXTMENU, as a right click or Shift+F10 sends it.
                Dim message As Message = Message.Create(form.lvZippedFiles.Handle, &H7B, form.lvZippedFiles.Handle, New IntPtr(-1))
                ' WndProc is protected, so it is invoked through reflection; the message opens the
                ' list's context menu, which sets the item texts from the selected entry.
                GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.lvZippedFiles, {message})
                Assert.Equal("Open Folder " & dir, form.tsmiZippedFolder.Text)
                Assert.Equal("Open comments.zip", form.tsmiZippedOpen.Text)
                ' The menu is closed before its items are clicked, so PerformClick runs them
                ' without the menu open.
                form.cmsZippedFiles.Close()

                form.tsmiZippedFolder.PerformClick()
                ' Each item starts a separate process, so the test waits for its line before
                ' clicking the next item.
                WaitForLines(handed, 1)
                form.tsmiZippedOpen.PerformClick()
                WaitForLines(handed, 2)
                ' The folder item passes the archive's folder and the open item passes the
                ' archive's full path, in click order.
                Assert.Equal({dir, Path.Combine(dir, "comments.zip")}, File.ReadAllLines(handed))
            Finally
                MainForm.ExplorerExecutable = explorer
                MainForm.WinZipExecutable = winZip
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub TimerKeepsTheStatusClockGoing()
        Using form As MainForm = LoadedForm()
            ' The clock panel is cleared first, so any text found later must have been written by
            ' a timer tick after this point.
            form.ssStatus.Items(1).Text = String.Empty
            Dim until As DateTime = Now.AddSeconds(5)
            Do While form.ssStatus.Items(1).Text = String.Empty AndAlso Now < until
                ' DoEvents lets the form's timer run on this thread; the loop gives up after 5
                ' seconds.
                Application.DoEvents()
                Threading.Thread.Sleep(50)
            Loop
            Assert.Contains(Today.ToShortDateString(), form.ssStatus.Items(1).Text)
        End Using
    End Sub

    <Fact>
    Public Sub HelpAboutShowsTheProgramsInformationUntilOk()
        Using form As MainForm = LoadedForm()
            Dim shown As String = Nothing
            ' AnswerDialog clicks the menu item, reads the labels once the dialog opens, and then
            ' closes it with OK.
            Dim about As About = AnswerDialog(Of About)(form.AboutToolStripMenuItem,
                Sub(dlg)
                    shown = String.Join("|", dlg.lblTitle.Text, dlg.lblVersion.Text, dlg.lblCompany.Text, dlg.lblDescription.Text)
                    dlg.btnOK.PerformClick()
                End Sub)
            ' Each expected value comes from the test assembly's information, so the labels must
            ' show what My.Application.Info reports.
            Assert.Equal("WZCat|Version " & GetType(MainForm).Assembly.GetName().Version.ToString & "|WZCat|Catalogues zip archives found in a folder tree.", shown)
            ' IsDisposed shows that the dialog was disposed after OK, and not only hidden.
            Assert.True(about.IsDisposed)
        End Using
    End Sub

    ''' <summary>
    ''' The catalogue that File > Save writes and File > Print replaces.
    ''' </summary>
    Private Shared ReadOnly ZipDataField As FieldInfo = GetType(MainForm).GetField("m_ZipData", BindingFlags.NonPublic Or BindingFlags.Instance)

    ''' <summary>
    ''' The file is polled every 50 ms until it has at least count lines or 10 seconds pass; on
    ''' timeout it returns without error and leaves the failure to the assertion that follows.
    ''' </summary>
    Private Shared Sub WaitForLines(ByVal file As String, ByVal count As Integer)
        Dim until As DateTime = Now.AddSeconds(10)
        Do Until (IO.File.Exists(file) AndAlso IO.File.ReadAllLines(file).Length >= count) OrElse Now > until
            Threading.Thread.Sleep(50)
        Loop
    End Sub

End Class
