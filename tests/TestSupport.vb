Imports System.Reflection

''' <summary>
''' What the tests share: the archives in data/, a folder tree made of them, a loaded main form and
''' a way into the private steps that the menus run after their dialogs.
''' </summary>
Friend Module TestSupport
    Public ReadOnly DataDir As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data")
    Public Const SettingsKey As String = "Software\WZCat\WZCat"

    ''' <summary>
    ''' Shows a new MainForm, so MainForm_Load runs as it does at the program's start.
    ''' </summary>
    Public Function LoadedForm() As MainForm
        Dim form As New MainForm
        form.Show()
        Return form
    End Function

    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Function

    ''' <summary>
    ''' A new folder holding a copy of a data archive at each relative path; the copy is of the
    ''' archive with that file's name and the extension .zip.
    ''' </summary>
    Public Function ArchiveTree(ByVal ParamArray paths() As String) As String
        Dim root As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(root)
        For Each relative As String In paths
            Dim target As String = Path.Combine(root, relative)
            Directory.CreateDirectory(Path.GetDirectoryName(target))
            File.Copy(Path.Combine(DataDir, Path.ChangeExtension(Path.GetFileName(relative), ".zip")), target)
        Next
        Return root
    End Function

    ''' <summary>
    ''' Searches the folder as File > Open does once its folder dialog is answered.
    ''' </summary>
    Public Sub Search(ByVal form As MainForm, ByVal dir As String)
        CallPrivate(form, "SetupZipLists", dir)
    End Sub

    ''' <summary>
    ''' Clicks a menu item that shows a dialog of type T modally and, once it is open, hands it to
    ''' answer, which must close it. Returns the dialog, or Nothing when none opened.
    ''' </summary>
    Public Function AnswerDialog(Of T As Form)(ByVal item As ToolStripMenuItem, ByVal answer As Action(Of T)) As T
        Dim dialog As T = Nothing
        Using poll As New Timer With {.Interval = 100}
            AddHandler poll.Tick, Sub()
                                      For Each open As Form In Application.OpenForms
                                          If TypeOf open Is T AndAlso dialog Is Nothing Then
                                              dialog = CType(open, T)
                                              answer(dialog)
                                              Exit For
                                          End If
                                      Next
                                  End Sub
            poll.Start()
            item.PerformClick()
        End Using
        Return dialog
    End Function

    ''' <summary>
    ''' Runs the step and closes each message box that it shows; returns how many it showed.
    ''' </summary>
    Public Function MessageBoxesShown(ByVal stepToRun As Action) As Integer
        Dim shown As Integer = 0
        Using poll As New Timer With {.Interval = 100}
            AddHandler poll.Tick, Sub()
                                      For Each open As Form In Application.OpenForms
                                          If open.GetType().Name = "MessageBoxForm" Then
                                              shown += 1
                                              open.Close()
                                              Exit For
                                          End If
                                      Next
                                  End Sub
            poll.Start()
            stepToRun()
        End Using
        Return shown
    End Function

    ''' <summary>
    ''' The control that a click at the point of the control reaches: the deepest window that the X
    ''' server shows there, found through Mono's X11 driver.
    ''' </summary>
    Public Function ControlAt(ByVal target As Control, ByVal point As Point) As Control
        Dim x11 As Type = GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUIX11")
        Dim translate As MethodInfo = x11.GetMethod("XTranslateCoordinates", BindingFlags.NonPublic Or BindingFlags.Static)
        Dim display As Object = x11.GetField("DisplayHandle", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        ' Display, from, to, x, y, x and y in "to", the child of "to" at the point.
        Dim args() As Object = {display, target.Handle, target.Handle, point.X, point.Y, 0, 0, IntPtr.Zero}
        Do
            translate.Invoke(Nothing, args)
            If IntPtr.Zero.Equals(args(7)) Then
                Return Control.FromHandle(CType(args(2), IntPtr))
            End If
            args(2) = args(7)
        Loop
    End Function

    Public Function Texts(ByVal list As ListView) As List(Of String)
        Dim result As New List(Of String)
        For Each item As ListViewItem In list.Items
            result.Add(item.Text)
        Next
        Return result
    End Function

    Public Function Extract(ByVal name As String) As Dictionary(Of String, ZippedFile)
        Dim result As New Dictionary(Of String, ZippedFile)
        For Each zipped As ZippedFile In New ExtractZipFile(Path.Combine(DataDir, name)).ZippedFiles
            result.Add(zipped.Name, zipped)
        Next
        Return result
    End Function
End Module
