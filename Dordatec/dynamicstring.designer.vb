<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DynamicString
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DynamicString))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.isskip = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.addstr = New System.Windows.Forms.Button()
        Me.string_ip = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.addspe = New System.Windows.Forms.Button()
        Me.spelistitem = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.addsys = New System.Windows.Forms.Button()
        Me.sysitemlist = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.queitemlist = New System.Windows.Forms.ComboBox()
        Me.addque = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.preview_lb = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DirectoryPanel = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.FilenamePanel = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.format_ip = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox5)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox6)
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.isskip)
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabStop = False
        '
        'isskip
        '
        resources.ApplyResources(Me.isskip, "isskip")
        Me.isskip.Name = "isskip"
        Me.isskip.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Button2)
        Me.GroupBox4.Controls.Add(Me.addstr)
        Me.GroupBox4.Controls.Add(Me.string_ip)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'Button2
        '
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.Name = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'addstr
        '
        resources.ApplyResources(Me.addstr, "addstr")
        Me.addstr.Name = "addstr"
        Me.addstr.UseVisualStyleBackColor = True
        '
        'string_ip
        '
        resources.ApplyResources(Me.string_ip, "string_ip")
        Me.string_ip.Name = "string_ip"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.addspe)
        Me.GroupBox3.Controls.Add(Me.spelistitem)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'addspe
        '
        resources.ApplyResources(Me.addspe, "addspe")
        Me.addspe.Name = "addspe"
        Me.addspe.UseVisualStyleBackColor = True
        '
        'spelistitem
        '
        Me.spelistitem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.spelistitem.FormattingEnabled = True
        Me.spelistitem.Items.AddRange(New Object() {resources.GetString("spelistitem.Items")})
        resources.ApplyResources(Me.spelistitem, "spelistitem")
        Me.spelistitem.Name = "spelistitem"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.addsys)
        Me.GroupBox2.Controls.Add(Me.sysitemlist)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'addsys
        '
        resources.ApplyResources(Me.addsys, "addsys")
        Me.addsys.Name = "addsys"
        Me.addsys.UseVisualStyleBackColor = True
        '
        'sysitemlist
        '
        Me.sysitemlist.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.sysitemlist.FormattingEnabled = True
        Me.sysitemlist.Items.AddRange(New Object() {resources.GetString("sysitemlist.Items"), resources.GetString("sysitemlist.Items1"), resources.GetString("sysitemlist.Items2"), resources.GetString("sysitemlist.Items3"), resources.GetString("sysitemlist.Items4"), resources.GetString("sysitemlist.Items5")})
        resources.ApplyResources(Me.sysitemlist, "sysitemlist")
        Me.sysitemlist.Name = "sysitemlist"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.queitemlist)
        Me.GroupBox1.Controls.Add(Me.addque)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'queitemlist
        '
        Me.queitemlist.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.queitemlist.FormattingEnabled = True
        resources.ApplyResources(Me.queitemlist, "queitemlist")
        Me.queitemlist.Name = "queitemlist"
        '
        'addque
        '
        resources.ApplyResources(Me.addque, "addque")
        Me.addque.Name = "addque"
        Me.addque.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.WhiteSmoke
        Me.GroupBox6.Controls.Add(Me.Panel1)
        Me.GroupBox6.Controls.Add(Me.Label1)
        Me.GroupBox6.Controls.Add(Me.DirectoryPanel)
        Me.GroupBox6.Controls.Add(Me.Label2)
        Me.GroupBox6.Controls.Add(Me.Label5)
        Me.GroupBox6.Controls.Add(Me.FilenamePanel)
        Me.GroupBox6.Controls.Add(Me.Panel3)
        Me.GroupBox6.Controls.Add(Me.Label3)
        Me.GroupBox6.Controls.Add(Me.Label4)
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Info
        Me.Panel1.Controls.Add(Me.preview_lb)
        Me.Panel1.Controls.Add(Me.Label6)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'preview_lb
        '
        resources.ApplyResources(Me.preview_lb, "preview_lb")
        Me.preview_lb.Name = "preview_lb"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'DirectoryPanel
        '
        resources.ApplyResources(Me.DirectoryPanel, "DirectoryPanel")
        Me.DirectoryPanel.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.DirectoryPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DirectoryPanel.Name = "DirectoryPanel"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'FilenamePanel
        '
        Me.FilenamePanel.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FilenamePanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.FilenamePanel, "FilenamePanel")
        Me.FilenamePanel.Name = "FilenamePanel"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.format_ip)
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Name = "Panel3"
        '
        'format_ip
        '
        Me.format_ip.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.format_ip.FormattingEnabled = True
        Me.format_ip.Items.AddRange(New Object() {resources.GetString("format_ip.Items"), resources.GetString("format_ip.Items1"), resources.GetString("format_ip.Items2"), resources.GetString("format_ip.Items3"), resources.GetString("format_ip.Items4")})
        resources.ApplyResources(Me.format_ip, "format_ip")
        Me.format_ip.Name = "format_ip"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'DynamicString
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "DynamicString"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents preview_lb As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents addque As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents string_ip As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents spelistitem As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents sysitemlist As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents queitemlist As System.Windows.Forms.ComboBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents format_ip As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents FilenamePanel As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DirectoryPanel As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents addstr As System.Windows.Forms.Button
    Friend WithEvents addspe As System.Windows.Forms.Button
    Friend WithEvents addsys As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents isskip As System.Windows.Forms.CheckBox

End Class
