<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Setting
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Setting))
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.donemsg = New System.Windows.Forms.TextBox
        Me.bwlabel = New System.Windows.Forms.Label
        Me.applybt = New System.Windows.Forms.Button
        Me.cancel = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.numberofthreadip = New System.Windows.Forms.NumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.bwcriticalvalueslider = New System.Windows.Forms.TrackBar
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.opsw = New System.Windows.Forms.TextBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.psw2 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.un = New System.Windows.Forms.TextBox
        Me.psw = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ftd = New System.Windows.Forms.FontDialog
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.numberofthreadip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bwcriticalvalueslider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ColorDialog1
        '
        '
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPage1
        '
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Controls.Add(Me.donemsg)
        Me.TabPage1.Controls.Add(Me.bwlabel)
        Me.TabPage1.Controls.Add(Me.applybt)
        Me.TabPage1.Controls.Add(Me.cancel)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.numberofthreadip)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.bwcriticalvalueslider)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.ToolTipText = My.Resources.Resources.Text44
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'donemsg
        '
        resources.ApplyResources(Me.donemsg, "donemsg")
        Me.donemsg.Name = "donemsg"
        '
        'bwlabel
        '
        resources.ApplyResources(Me.bwlabel, "bwlabel")
        Me.bwlabel.ImageKey = My.Resources.Resources.Text44
        Me.bwlabel.Name = "bwlabel"
        '
        'applybt
        '
        resources.ApplyResources(Me.applybt, "applybt")
        Me.applybt.Image = My.Resources.Resources.spapplyimg
        Me.applybt.Name = "applybt"
        Me.applybt.Tag = ""
        Me.applybt.UseVisualStyleBackColor = True
        '
        'cancel
        '
        resources.ApplyResources(Me.cancel, "cancel")
        Me.cancel.Image = My.Resources.Resources.spcancelimg
        Me.cancel.Name = "cancel"
        Me.cancel.UseVisualStyleBackColor = True
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.ImageKey = My.Resources.Resources.Text44
        Me.Label6.Name = "Label6"
        '
        'numberofthreadip
        '
        resources.ApplyResources(Me.numberofthreadip, "numberofthreadip")
        Me.numberofthreadip.Name = "numberofthreadip"
        Me.numberofthreadip.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ImageKey = My.Resources.Resources.Text44
        Me.Label5.Name = "Label5"
        '
        'bwcriticalvalueslider
        '
        resources.ApplyResources(Me.bwcriticalvalueslider, "bwcriticalvalueslider")
        Me.bwcriticalvalueslider.Maximum = 254
        Me.bwcriticalvalueslider.Minimum = 1
        Me.bwcriticalvalueslider.Name = "bwcriticalvalueslider"
        Me.bwcriticalvalueslider.Value = 1
        '
        'TabPage3
        '
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Controls.Add(Me.Button2)
        Me.TabPage3.Controls.Add(Me.Button1)
        Me.TabPage3.Controls.Add(Me.GroupBox1)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.ToolTipText = My.Resources.Resources.Text44
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.Image = My.Resources.Resources.spapplyimg
        Me.Button2.Name = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Image = My.Resources.Resources.spcancelimg
        Me.Button1.Name = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.opsw)
        Me.GroupBox1.Controls.Add(Me.PictureBox1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.psw2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.un)
        Me.GroupBox1.Controls.Add(Me.psw)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'opsw
        '
        resources.ApplyResources(Me.opsw, "opsw")
        Me.opsw.Name = "opsw"
        Me.opsw.UseSystemPasswordChar = True
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Image = My.Resources.Resources.user
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ImageKey = My.Resources.Resources.Text44
        Me.Label2.Name = "Label2"
        '
        'psw2
        '
        resources.ApplyResources(Me.psw2, "psw2")
        Me.psw2.Name = "psw2"
        Me.psw2.UseSystemPasswordChar = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ImageKey = My.Resources.Resources.Text44
        Me.Label3.Name = "Label3"
        '
        'un
        '
        resources.ApplyResources(Me.un, "un")
        Me.un.Name = "un"
        '
        'psw
        '
        resources.ApplyResources(Me.psw, "psw")
        Me.psw.Name = "psw"
        Me.psw.UseSystemPasswordChar = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ImageKey = My.Resources.Resources.Text44
        Me.Label1.Name = "Label1"
        '
        'Setting
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Setting"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.numberofthreadip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bwcriticalvalueslider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents ftd As System.Windows.Forms.FontDialog
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents un As System.Windows.Forms.TextBox
    Friend WithEvents psw As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents psw2 As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents opsw As System.Windows.Forms.TextBox
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents bwcriticalvalueslider As System.Windows.Forms.TrackBar
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents numberofthreadip As System.Windows.Forms.NumericUpDown
    Friend WithEvents applybt As System.Windows.Forms.Button
    Friend WithEvents cancel As System.Windows.Forms.Button
    Friend WithEvents bwlabel As System.Windows.Forms.Label
    Friend WithEvents donemsg As System.Windows.Forms.TextBox
End Class
