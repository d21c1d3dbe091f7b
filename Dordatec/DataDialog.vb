''' <summary>
''' A modal prompt: ShowDialog puts the caption in the title bar and the question in the label, then
''' shows the form modally; the OK or Cancel button sets DialogResult and closes the form, and that
''' value is what ShowDialog returns.
''' </summary>
Public Class DataDialog
    

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Public Shadows Function ShowDialog(ByVal Caption As String, ByVal Question As String) As DialogResult
        Me.Text = Caption
        Me.question_lb.Text = Question
        Return MyBase.ShowDialog
    End Function
End Class
