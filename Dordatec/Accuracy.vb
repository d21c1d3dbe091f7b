''' <summary>
''' The last step of the first-run wizard that Scanner opens: closing it with Finish records in
''' config.xml that the first run is over.
''' </summary>
Public Class Accuracy
    Inherits System.Windows.Forms.Form

    Friend WithEvents finishbt As New Button With {.Text = "Finish"}

    Public Sub New()
        Dim info As New Label With {.Text = "The scanner is set up. You can change it later from the Select Scanner menu.", .AutoSize = False, .Dock = DockStyle.Top, .Height = 60, .Padding = New Padding(10)}
        finishbt.SetBounds(200, 70, 80, 26)
        Controls.Add(info)
        Controls.Add(finishbt)
        AcceptButton = finishbt
        Text = "Setup"
        FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(294, 108)
    End Sub

    Private Sub finishbt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles finishbt.Click
        MainForm.EditSetting("isfirsttime", "false")
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
