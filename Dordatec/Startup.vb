''' <summary>
''' The splash screen shown while the main window loads: the product's name and version.
''' </summary>
Public Class Startup
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Dim title As New Label With {.Text = Application.ProductName, .Font = New Font("Arial", 20, FontStyle.Bold), .AutoSize = False, .TextAlign = ContentAlignment.MiddleCenter, .Dock = DockStyle.Fill}
        Dim version As New Label With {.Text = MainForm.ProductVer, .TextAlign = ContentAlignment.MiddleCenter, .Dock = DockStyle.Bottom, .Height = 30}
        Controls.Add(title)
        Controls.Add(version)
        FormBorderStyle = Windows.Forms.FormBorderStyle.None
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(360, 180)
        BackColor = Color.White
        ShowInTaskbar = False
    End Sub
End Class
