''' <summary>
''' Shows the text assigned to err on the form's label when it loads.
''' </summary>
Public Class myErr

    Public err As String

    Private Sub myErr_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = err
    End Sub

End Class
