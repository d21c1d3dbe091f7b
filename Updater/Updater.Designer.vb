<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Updater
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        globalstat = New System.Windows.Forms.Label()
        Me.notes = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'globalstat
        '
        globalstat.Dock = System.Windows.Forms.DockStyle.Top
        globalstat.Name = "globalstat"
        globalstat.Padding = New System.Windows.Forms.Padding(6, 0, 6, 0)
        globalstat.Size = New System.Drawing.Size(420, 40)
        globalstat.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'notes
        '
        Me.notes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.notes.Multiline = True
        Me.notes.Name = "notes"
        Me.notes.ReadOnly = True
        Me.notes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        '
        'Updater
        '
        Me.ClientSize = New System.Drawing.Size(420, 220)
        Me.Controls.Add(Me.notes)
        Me.Controls.Add(globalstat)
        Me.Name = "Updater"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Smartshoot Updater"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' The status line. Shared, because Xmlhttp's worker thread writes its errors here through
    ''' the class.
    ''' </summary>
    Public Shared globalstat As System.Windows.Forms.Label
    Friend WithEvents notes As System.Windows.Forms.TextBox
End Class
