' Each test drives MainForm, created as My.Application creates it, the way its events do.
Public Class MainFormTests
    Implements IDisposable

    ''' <summary>
    ''' Same path that Preferences writes on OK, so tests can both seed the file before MainForm
    ''' loads and read back what the dialog saved.
    ''' </summary>
    ReadOnly dataFile As String = IO.Path.Combine(Application.StartupPath, "data.dat")
    ''' <summary>
    ''' A new random folder under the temp path, created once per instance. Dispose deletes it along
    ''' with everything in it.
    ''' </summary>
    ReadOnly dir As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
    Dim form As QL.MainForm

    ''' <summary>
    ''' Writes the lines before the form is fetched, so MainForm's load reads them. Open() with no
    ''' arguments leaves an empty data file. Each line is a keyword, Chr(255), then a command, the
    ''' format Preferences writes.
    ''' </summary>
    Private Sub Open(ByVal ParamArray lines() As String)
        IO.File.WriteAllLines(dataFile, lines)
        ' The default instance is created again after the previous one is disposed. The second
        ' half of StartLoadsEveryKeyword relies on this.
        form = QL.My.MyProject.Forms.MainForm
        form.Show()
    End Sub

    ' An executable script in the test folder that leaves name.ran behind when it runs.
    Private Function Script(ByVal name As String) As String
        Dim path As String = IO.Path.Combine(dir, name)
        ' $0 is the script's own path, so running it creates path & ".ran", the file Ran waits
        ' for. vbLf keeps Unix line endings for /bin/sh.
        IO.File.WriteAllText(path, "#!/bin/sh" & vbLf & "touch ""$0.ran""" & vbLf)
        ' Waits for chmod to finish so the file is executable before any launch.
        Process.Start("chmod", "+x """ & path & """").WaitForExit()
        Return path
    End Function

    Private Function Ran(ByVal path As String) As Boolean
        ' Launches don't finish synchronously, so this polls every 50 ms for up to 10 seconds,
        ' about 200 checks, and returns False on timeout.
        Dim deadline As Date = Now.AddSeconds(10)
        While Now < deadline
            If IO.File.Exists(path & ".ran") Then Return True
            Threading.Thread.Sleep(50)
        End While
        Return False
    End Function

    Private Sub Enter(ByVal text As String)
        form.TextBox1.Text = text
        ' OnKeyDown is protected, so reflection is used to raise KeyDown as if Return had been
        ' pressed.
        Dim onKeyDown = GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        onKeyDown.Invoke(form.TextBox1, {New KeyEventArgs(Keys.Return)})
    End Sub

    ' Runs answer on the first open form of type T once a modal loop shows it.
    Private Sub WhenShown(Of T As Form)(ByVal answer As Action(Of T))
        ' A Windows Forms timer ticks on the UI thread, so it only fires while a message loop
        ' runs, such as the one ShowDialog starts.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each open As Form In Application.OpenForms
                                       If TypeOf open Is T Then
                                           ' The timer is disposed before answering so each call
                                           ' handles only one dialog.
                                           timer.Dispose()
                                           ' The callback must close the dialog, for example by
                                           ' clicking OK or Cancel, or the call that opened it
                                           ' never returns.
                                           answer(DirectCast(open, T))
                                           Return
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub

    <Fact>
    Public Sub StartLoadsEveryKeyword()
        Open("g" & Chr(255) & "/bin/true", "h" & Chr(255) & "/bin/false %a%")
        Dim table As Hashtable = GetType(QL.MainForm).GetField("commandTable", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form)
        Assert.Equal("/bin/false %a%", table("h"))
        Assert.Equal(2, table.Count)
        ' Sorted because a Hashtable has no defined order.
        Assert.Equal({"g", "h"}, form.TextBox1.AutoCompleteCustomSource.Cast(Of String).OrderBy(Function(k) k))
        Assert.True(form.NotifyIcon1.Visible)
        form.Dispose()

        IO.File.Delete(dataFile)
        form = QL.My.MyProject.Forms.MainForm
        form.Show()
        Assert.True(form.Visible)
        ' With no data file at startup, the test expects the form to still show and to leave an
        ' empty file behind.
        Assert.Equal(0, New IO.FileInfo(dataFile).Length)
    End Sub

    <Fact>
    Public Sub HotkeyHidesAndShowsTheBox()
        Open()
        Dim hotkey As Message = Message.Create(form.Handle, QL.MainForm.WM_HOTKEY, New IntPtr(100), IntPtr.Zero)
        Dim wndProc = GetType(QL.MainForm).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' The same hotkey message is delivered twice: first it hides the form, then it shows it
        ' again with focus on TextBox1.
        wndProc.Invoke(form, {hotkey})
        Assert.False(form.Visible)
        wndProc.Invoke(form, {hotkey})
        Assert.True(form.Visible)
        Assert.Same(form.TextBox1, form.ActiveControl)
    End Sub

    ' The template kinds: none, %s% (each takes the next argument, also in first place), %a%, %d%X%.
    <Fact>
    Public Sub LaunchExpandsEachTemplateKind()
        Dim targets() As String = {Script("none.sh"), Script("s.sh"), Script("a b.sh"), Script("d-e.sh")}
        ' For example, "d d e" joins its arguments with "-" into dir/d-e.sh, and "a a  b" still
        ' reaches "a b.sh", so repeated spaces must collapse.
        Open("n" & Chr(255) & targets(0), "s" & Chr(255) & "%s%/%s%.sh", "a" & Chr(255) & dir & "/%a%.sh", "d" & Chr(255) & dir & "/%d%-%.sh")
        Dim inputs() As String = {"n", "s " & dir & " s", "a a  b", "d d e"}
        ' Dismisses an error dialog if a launch fails, so the loop isn't blocked.
        WhenShown(Of QL.myErr)(Sub(dialog) dialog.OK_Button.PerformClick())
        For i As Integer = 0 To inputs.Length - 1
            form.Show()
            Enter(inputs(i))
            Assert.True(Ran(targets(i)), inputs(i))
            Assert.Equal("", form.TextBox1.Text)
            Assert.False(form.Visible)
        Next

        form.Show()
        Enter("unknown a")
        Assert.Equal("unknown a", form.TextBox1.Text)
        Assert.True(form.Visible)
    End Sub

    <Fact>
    Public Sub ErrorDialogShowsWhenTargetCannotStart()
        Open("m" & Chr(255) & dir & "/missing.sh", "s" & Chr(255) & "/bin/%s%")
        ' A %s% template with fewer arguments than placeholders cannot be started either.
        For Each input As String In {"m", "s"}
            Dim shown As String = Nothing
            ' Registered again on each pass because each handler disposes its timer after one
            ' dialog.
            WhenShown(Of QL.myErr)(Sub(dialog)
                                       shown = dialog.Label1.Text
                                       dialog.OK_Button.PerformClick()
                                   End Sub)
            form.Show()
            Enter(input)
            Assert.Equal("Error: File could not be found or file could not be run.", shown)
            Assert.Equal("", form.TextBox1.Text)
            Assert.False(form.Visible)
        Next
    End Sub

    <Fact>
    Public Sub PreferencesSavesOnOkOnly()
        Dim target As String = Script("new.sh")
        Open("g" & Chr(255) & "/bin/true")
        WhenShown(Of QL.Preferences)(Sub(dialog)
                                         ' A duplicate keyword and an empty one. The file must
                                         ' keep only the first "new" row and drop the empty one.
                                         dialog.DataGridView1.Rows.Add("new", target)
                                         dialog.DataGridView1.Rows.Add("new", "/bin/false")
                                         dialog.DataGridView1.Rows.Add("", "/bin/false")
                                         dialog.OK_Button.PerformClick()
                                     End Sub)
        form.PreferencesToolStripMenuItem.PerformClick()
        Dim saved() As String = IO.File.ReadAllLines(dataFile)
        Assert.Equal({"g" & Chr(255) & "/bin/true", "new" & Chr(255) & target}, saved.OrderBy(Function(l) l))
        Assert.Contains("new", form.TextBox1.AutoCompleteCustomSource.Cast(Of String))
        Enter("new")
        Assert.True(Ran(target))

        WhenShown(Of QL.Preferences)(Sub(dialog)
                                         ' Clearing the rows and then cancelling must leave the
                                         ' saved file untouched.
                                         dialog.DataGridView1.Rows.Clear()
                                         dialog.Cancel_Button.PerformClick()
                                     End Sub)
        form.PreferencesToolStripMenuItem.PerformClick()
        Assert.Equal(saved, IO.File.ReadAllLines(dataFile))
    End Sub

    <Fact>
    Public Sub ExitClosesTheProgram()
        Open()
        form.CloseToolStripMenuItem.PerformClick()
        Assert.True(form.IsDisposed)
    End Sub

    ''' <summary>
    ''' Runs after each test to dispose the form and delete the data file and temp folder.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If form IsNot Nothing Then form.Dispose()
        IO.File.Delete(dataFile)
        IO.Directory.Delete(dir, True)
    End Sub

End Class
