Public Class Preferences

    Public source As Hashtable
    Public autoList As AutoCompleteStringCollection

    Private Sub Preferences_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For Each entry As DictionaryEntry In source
            DataGridView1.Rows.Add(entry.Key, entry.Value)
        Next
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' MainForm reads this file back line by line. Rows without a keyword are left out, and only
        ' the first row of a keyword is written, because MainForm adds each keyword once.
        Dim written As New Hashtable
        Dim writer As New IO.StreamWriter(Application.StartupPath & "\data.dat", False)

        For Each row As DataGridViewRow In DataGridView1.Rows
            Dim keyword As String = CStr(row.Cells(0).Value)
            If Not String.IsNullOrEmpty(keyword) AndAlso Not written.Contains(keyword) Then
                written.Add(keyword, Nothing)
                writer.WriteLine(keyword & Chr(255) & CStr(row.Cells(1).Value))
            End If
        Next

        writer.Dispose()

        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
