' Dialog that lets the user pick a TWAIN source; scanning or moving on opens the Accuracy dialog
' before this one closes with OK.
Imports Dordatec.TwainLib

Public Class Scanner


    ''' <summary>
    ''' Handles both scanbt and nextbt; ShowDialog blocks, so this form closes only after Accuracy
    ''' is dismissed.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles scanbt.Click, nextbt.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Accuracy.ShowDialog()
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub selectscannerbt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles selectscannerbt.Click
        Try
            Dim Tw As New Twain
            ' Init takes this form's window handle and must run before Select.
            Tw.Init(Handle)
            Tw.Select("")

        Catch ex As Exception
            MsgBox("Error:Twain error detail:" + ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
End Class
