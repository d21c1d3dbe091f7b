''' <summary>
''' Subscribes to the output format's selection change through Handles, but the handler runs no
''' code.
''' </summary>
Public Class ReportingManager
    Private Sub outputformat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles outputformat.SelectedIndexChanged

    End Sub

End Class
