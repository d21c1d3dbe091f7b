<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddSpecQue
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AddSpecQue))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.specquetypeip = New System.Windows.Forms.ComboBox()
        Me.quetitleip = New System.Windows.Forms.TextBox()
        Me.cancelbt = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.availablelist = New System.Windows.Forms.ListBox()
        Me.selectbt = New System.Windows.Forms.Button()
        Me.removebt = New System.Windows.Forms.Button()
        Me.selectedlist = New System.Windows.Forms.ListBox()
        Me.savebt = New System.Windows.Forms.Button()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        resources.ApplyResources(Me.SplitContainer1.Panel1, "SplitContainer1.Panel1")
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.specquetypeip)
        Me.SplitContainer1.Panel1.Controls.Add(Me.quetitleip)
        '
        'SplitContainer1.Panel2
        '
        resources.ApplyResources(Me.SplitContainer1.Panel2, "SplitContainer1.Panel2")
        Me.SplitContainer1.Panel2.Controls.Add(Me.cancelbt)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.savebt)
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ImageKey = Global.Dordatec.My.Resources.Resources.Text43
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ImageKey = Global.Dordatec.My.Resources.Resources.Text43
        Me.Label2.Name = "Label2"
        '
        'specquetypeip
        '
        resources.ApplyResources(Me.specquetypeip, "specquetypeip")
        Me.specquetypeip.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.specquetypeip.FormattingEnabled = True
        Me.specquetypeip.Items.AddRange(New Object() {resources.GetString("specquetypeip.Items"), resources.GetString("specquetypeip.Items1"), resources.GetString("specquetypeip.Items2"), resources.GetString("specquetypeip.Items3")})
        Me.specquetypeip.Name = "specquetypeip"
        '
        'quetitleip
        '
        resources.ApplyResources(Me.quetitleip, "quetitleip")
        Me.quetitleip.Name = "quetitleip"
        '
        'cancelbt
        '
        resources.ApplyResources(Me.cancelbt, "cancelbt")
        Me.cancelbt.ImageKey = Global.Dordatec.My.Resources.Resources.Text43
        Me.cancelbt.Name = "cancelbt"
        Me.cancelbt.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.availablelist)
        Me.GroupBox1.Controls.Add(Me.selectbt)
        Me.GroupBox1.Controls.Add(Me.removebt)
        Me.GroupBox1.Controls.Add(Me.selectedlist)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.ImageKey = Global.Dordatec.My.Resources.Resources.Text43
        Me.Label6.Name = "Label6"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ImageKey = Global.Dordatec.My.Resources.Resources.Text43
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ImageKey = Global.Dordatec.My.Resources.Resources.Text43
        Me.Label4.Name = "Label4"
        '
        'availablelist
        '
        resources.ApplyResources(Me.availablelist, "availablelist")
        Me.availablelist.FormattingEnabled = True
        Me.availablelist.Name = "availablelist"
        Me.availablelist.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        '
        'selectbt
        '
        resources.ApplyResources(Me.selectbt, "selectbt")
        Me.selectbt.ImageKey = Global.Dordatec.My.Resources.Resources.Text43
        Me.selectbt.Name = "selectbt"
        Me.selectbt.UseVisualStyleBackColor = True
        '
        'removebt
        '
        resources.ApplyResources(Me.removebt, "removebt")
        Me.removebt.ImageKey = Global.Dordatec.My.Resources.Resources.Text43
        Me.removebt.Name = "removebt"
        Me.removebt.UseVisualStyleBackColor = True
        '
        'selectedlist
        '
        resources.ApplyResources(Me.selectedlist, "selectedlist")
        Me.selectedlist.FormattingEnabled = True
        Me.selectedlist.Name = "selectedlist"
        Me.selectedlist.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        '
        'savebt
        '
        resources.ApplyResources(Me.savebt, "savebt")
        Me.savebt.ImageKey = Global.Dordatec.My.Resources.Resources.Text43
        Me.savebt.Name = "savebt"
        Me.savebt.UseVisualStyleBackColor = True
        '
        'AddSpecQue
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "AddSpecQue"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents quetitleip As System.Windows.Forms.TextBox
    Friend WithEvents savebt As System.Windows.Forms.Button
    Friend WithEvents availablelist As System.Windows.Forms.ListBox
    Friend WithEvents selectbt As System.Windows.Forms.Button
    Friend WithEvents removebt As System.Windows.Forms.Button
    Friend WithEvents selectedlist As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents specquetypeip As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cancelbt As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
End Class
