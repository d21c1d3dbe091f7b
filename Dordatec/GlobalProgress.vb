''' <summary>
''' Dialog whose cancel button notifies listeners through OnJobCancelled, then closes itself with a
''' Cancel result.
''' </summary>
Public Class GlobalProgress

    Public Event OnJobCancelled()

    Private Sub cancelbt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancelbt.Click
        RaiseEvent OnJobCancelled()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
