''' <summary>
''' Runs a keyboard launcher window: the Alt+Q global hotkey toggles it, and the first word typed
''' into TextBox1 is looked up in a table of named commands. When Enter is pressed, the matching
''' target has the remaining words put in where its placeholders are, and the result goes to
''' Process.Start. The table and its autocomplete list are filled from a data file at Load. Both are
''' handed to the Preferences dialog, and they are re-read from the file after that dialog closes
''' with any result but Cancel. The hotkey is registered at Load and released while the form is
''' closing.
''' </summary>
Public Class MainForm

    Public Declare Function RegisterHotKey Lib "User32.dll" (ByVal hwnd As IntPtr, ByVal id As Integer, ByVal fsModifiers As Integer, ByVal vk As Integer) As Integer
    Public Declare Function UnregisterHotKey Lib "User32.dll" (ByVal hwnd As IntPtr, ByVal id As Integer) As Integer
    Public Declare Function SetForegroundWindow Lib "User32.dll" (ByVal hwnd As IntPtr) As Integer


    ''' <summary>
    ''' Each line of this file holds a command name and its target, separated by Chr(255).
    ''' </summary>
    Dim dataFileLocation As String = Application.StartupPath & "\data.dat"
    ''' <summary>
    ''' Maps a command name to its target string; names must be unique in the file, since
    ''' Hashtable.Add throws on a repeated key.
    ''' </summary>
    Dim commandTable As New Hashtable
    ''' <summary>
    ''' Holds the same names as the commandTable keys and feeds TextBox1's suggestions.
    ''' </summary>
    Dim autoList As New AutoCompleteStringCollection

    Public Const MOD_ALT As Integer = &H1 'Makes it so a hotkey only works when ALT is pressed
    Public Const WM_HOTKEY As Integer = &H312


    ''' <summary>
    ''' For WM_HOTKEY, WParam carries the id given to RegisterHotKey (100 here), and it toggles the
    ''' window's visibility; every message still reaches the base WndProc.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = WM_HOTKEY Then
            Dim id As String = m.WParam.ToString

            If id = "100" Then
                If Me.Visible = True Then
                    Me.Hide()
                Else
                    Me.Show()
                    ' Brings the shown window to the front and focuses the text box, so typing
                    ' goes straight into it.
                    SetForegroundWindow(Me.Handle)
                    TextBox1.Select()
                End If
            End If

        End If

        MyBase.WndProc(m)
    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        commandTable.Clear()
        autoList.Clear()

        ' Id 100 must match the checks in WndProc and UnregisterHotKey.
        RegisterHotKey(Me.Handle, 100, MOD_ALT, Keys.Q)
        ' OpenOrCreate means a missing data file is created empty and gives an empty table rather
        ' than an exception.
        Dim reader As New IO.StreamReader(IO.File.Open(dataFileLocation, IO.FileMode.OpenOrCreate))

        TextBox1.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        TextBox1.AutoCompleteSource = AutoCompleteSource.CustomSource

        While reader.Peek <> -1
            Dim currentLine As String
            currentLine = reader.ReadLine()
            ' Part 0 is the name and part 1 the target, so a name, Chr(255) and "calc.exe" gives
            ' the key "name" with target "calc.exe"; a line without the separator has no part 1
            ' and throws.
            commandTable.Add(currentLine.Split(Chr(255))(0), currentLine.Split(Chr(255))(1))
            autoList.Add(currentLine.Split(Chr(255))(0))
        End While

        TextBox1.AutoCompleteCustomSource = autoList

        reader.Dispose()

    End Sub

    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        UnregisterHotKey(Me.Handle, 100)
    End Sub

    ''' <summary>
    ''' Does the same work as Load without registering the hotkey, so whatever the data file holds
    ''' after Preferences returns becomes the current table.
    ''' </summary>
    Private Sub MainForm_Refresh()

        commandTable.Clear()
        autoList.Clear()

        Dim reader As New IO.StreamReader(IO.File.Open(dataFileLocation, IO.FileMode.OpenOrCreate))

        TextBox1.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        TextBox1.AutoCompleteSource = AutoCompleteSource.CustomSource

        While reader.Peek <> -1
            Dim currentLine As String
            currentLine = reader.ReadLine()
            commandTable.Add(currentLine.Split(Chr(255))(0), currentLine.Split(Chr(255))(1))
            autoList.Add(currentLine.Split(Chr(255))(0))
        End While

        TextBox1.AutoCompleteCustomSource = autoList

        reader.Dispose()

    End Sub

    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        Me.Close()

    End Sub

    Private Sub PreferencesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreferencesToolStripMenuItem.Click


        Dim secondForm As Preferences = New Preferences()

        ' Topmost is dropped while the modal dialog is open and restored once it is disposed.
        Me.TopMost = False

        ' Hands the live table and list to the dialog.
        secondForm.source = commandTable
        secondForm.autoList = autoList

        If secondForm.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
            MainForm_Refresh()
        End If

        secondForm.Dispose()

        Me.TopMost = True

    End Sub

    Private Sub TextBox1_enterKey(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        If e.KeyCode = Keys.Return Then

            Dim commandLine() As String
            ' Empty entries are removed, so "g  foo bar" gives {"g","foo","bar"}: the command
            ' name, then its arguments.
            commandLine = TextBox1.Text.Split(New String() {" "}, System.StringSplitOptions.RemoveEmptyEntries)



            If commandLine.Length > 0 AndAlso commandTable.Contains(commandLine(0)) Then

                Dim runThis As String = commandTable.Item(commandLine(0))

                ' Only the first placeholder kind found, checked as %s%, then %a%, then %d%, is
                ' applied.
                If runThis.Contains("%s%") Then
                    Dim counter As Integer = 1
                    Dim runThis2 As String = ""
                    ' Each %s% takes the next argument in order. For "a%s%b%s%c" with arguments x
                    ' and y this gives "axbyc"; for "%s%b" with x, "xb". A trailing %s% adds
                    ' nothing after its argument. With fewer arguments than placeholders the error
                    ' dialog is shown.
                    Try
                        For Each arg As String In System.Text.RegularExpressions.Regex.Split(runThis, "%s%")
                            ' The split gives one more segment than there are placeholders, so
                            ' every segment but the last is followed by the next argument.
                            If counter < System.Text.RegularExpressions.Regex.Split(runThis, "%s%").Length Then
                                runThis2 = runThis2 & arg & commandLine(counter)
                                counter = counter + 1
                            Else    'Adds the last segment, which no argument follows
                                runThis2 = runThis2 & arg
                            End If
                        Next

                        System.Diagnostics.Process.Start(runThis2)

                        TextBox1.Clear()
                        Me.Hide()
                    Catch
                        ' Shows the message in a myErr dialog; whether or not the launch succeeds,
                        ' the text is cleared and the window hidden.
                        Dim err As myErr = New myErr()
                        Me.TopMost = False

                        err.err = "Error: File could not be found or file could not be run."

                        err.ShowDialog()

                        err.Dispose()

                        Me.TopMost = True
                        TextBox1.Clear()
                        Me.Hide()
                    End Try
                ElseIf runThis.Contains("%a%") Then
                    ' All arguments are joined with single spaces and put at %a%; with "q=%a%" and
                    ' "g foo bar" the result is "q=foo bar". Only the first two split segments are
                    ' used.
                    Dim commandArray() As String = System.Text.RegularExpressions.Regex.Split(runThis, "%a%")
                    Dim middle As String = ""

                    For argIter As Integer = 1 To commandLine.Length - 1

                        middle = middle & commandLine(argIter) & " "

                    Next

                    Try

                        ' Remove drops the trailing space; with no arguments middle is empty,
                        ' Remove(-1) throws, and the Catch shows the error dialog.
                        System.Diagnostics.Process.Start(commandArray(0) & middle.Remove(middle.Length - 1) & commandArray(1))

                        TextBox1.Clear()
                        Me.Hide()
                    Catch
                        Dim err As myErr = New myErr()
                        Me.TopMost = False

                        err.err = "Error: File could not be found or file could not be run."

                        err.ShowDialog()

                        err.Dispose()

                        Me.TopMost = True
                        TextBox1.Clear()
                        Me.Hide()
                    End Try
                ElseIf runThis.Contains("%d%") Then
                    ' The %d%X% form uses the single character X as the delimiter; adding 3 to the
                    ' match index skips "%d%" to reach X. With "a%d%,%b" and arguments x and y,
                    ' the segments are "a" and "b", middle is "x,y," and the result is "ax,yb".
                    Dim commandArray() As String = System.Text.RegularExpressions.Regex.Split(runThis, "%d%.%")
                    Dim delimiter As String = runThis(System.Text.RegularExpressions.Regex.Match(runThis, "%d%.%").Index + 3)

                    Dim middle As String = ""

                    For argIter As Integer = 1 To commandLine.Length - 1

                        middle = middle & commandLine(argIter) & delimiter

                    Next

                    Try
                        ' Remove drops the final delimiter before the last segment is added.
                        System.Diagnostics.Process.Start(commandArray(0) & middle.Remove(middle.Length - 1) & commandArray(1))

                        TextBox1.Clear()
                        Me.Hide()
                    Catch
                        Dim err As myErr = New myErr()
                        Me.TopMost = False

                        err.err = "Error: File could not be found or file could not be run."

                        err.ShowDialog()

                        err.Dispose()

                        Me.TopMost = True
                        TextBox1.Clear()
                        Me.Hide()
                    End Try
                Else

                    Try
                        ' With no placeholder the target is started unchanged, and any typed
                        ' arguments are ignored.
                        System.Diagnostics.Process.Start(runThis)

                        TextBox1.Clear()
                        Me.Hide()
                    Catch
                        Dim err As myErr = New myErr()
                        Me.TopMost = False

                        err.err = "Error: File could not be found or file could not be run."

                        err.ShowDialog()

                        err.Dispose()

                        Me.TopMost = True
                        TextBox1.Clear()
                        Me.Hide()
                    End Try
                End If
            End If
        End If


    End Sub

End Class
