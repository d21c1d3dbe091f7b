<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataCaptureManager
    Inherits System.Windows.Forms.UserControl

    'UserControl 覆寫 Dispose 以清除元件清單。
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

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DataCaptureManager))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer8 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer10 = New System.Windows.Forms.SplitContainer()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.inputnoofmean = New System.Windows.Forms.TextBox()
        Me.set_lb_1 = New System.Windows.Forms.Label()
        Me.inputMinPercent = New System.Windows.Forms.TextBox()
        Me.inputminlength = New System.Windows.Forms.TextBox()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.set_lb_3 = New System.Windows.Forms.Label()
        Me.crit_reset = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Trackminlength = New System.Windows.Forms.TrackBar()
        Me.set_lb_2 = New System.Windows.Forms.Label()
        Me.TrackMinPercent = New System.Windows.Forms.TrackBar()
        Me.Tracknoofmean = New System.Windows.Forms.TrackBar()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.reloadpage_input = New System.Windows.Forms.ComboBox()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.dy = New System.Windows.Forms.TextBox()
        Me.rt = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.dx = New System.Windows.Forms.TextBox()
        Me.ToolStrip_data_viewer = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton24 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ShowWholePaperToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShowErrorsOnlyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BuildErrorListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton16 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton17 = New System.Windows.Forms.ToolStripButton()
        Me.fitsize = New System.Windows.Forms.ToolStripButton()
        Me.initalsize = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton26 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.lrToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.udToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripDropDownButton7 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.AutoZoomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveSmoothlyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.settingToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer9 = New System.Windows.Forms.SplitContainer()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.SplitContainer11 = New System.Windows.Forms.SplitContainer()
        Me.MultiOptionList = New System.Windows.Forms.CheckedListBox()
        Me.mydatagrid = New System.Windows.Forms.DataGridView()
        Me.ToolStrip_data_2 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton11 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton23 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton14 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.autoselect_mu = New System.Windows.Forms.ToolStripDropDownButton()
        Me.AllRowsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ErrorItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BlankItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DuplicateItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RandomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.ClearFootprintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton15 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton13 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton21 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton25 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSplitButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.AutoRotateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutoCorrectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.autotraceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteBordersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.subtractsample_bt = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.settingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.piclist_cont = New System.Windows.Forms.GroupBox()
        Me.SplitContainer14 = New System.Windows.Forms.SplitContainer()
        Me.piclist = New System.Windows.Forms.DataGridView()
        Me.State = New System.Windows.Forms.DataGridViewImageColumn()
        Me.FileName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Createdate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.path = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button_loadpic = New System.Windows.Forms.Button()
        Me.Gotoread = New System.Windows.Forms.Button()
        Me.ClearList = New System.Windows.Forms.Button()
        Me.datagrid_sta = New System.Windows.Forms.StatusStrip()
        Me.TotalRow_lb = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ErrorRowDisplay = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ItemError_lb = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ItemErrorDisplay = New System.Windows.Forms.ToolStripStatusLabel()
        Me.omrprogressbar = New System.Windows.Forms.ToolStripProgressBar()
        Me.readresult = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer8.Panel2.SuspendLayout()
        Me.SplitContainer8.SuspendLayout()
        Me.SplitContainer10.Panel1.SuspendLayout()
        Me.SplitContainer10.Panel2.SuspendLayout()
        Me.SplitContainer10.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        CType(Me.Trackminlength, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackMinPercent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Tracknoofmean, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox8.SuspendLayout()
        Me.ToolStrip_data_viewer.SuspendLayout()
        Me.SplitContainer9.Panel1.SuspendLayout()
        Me.SplitContainer9.Panel2.SuspendLayout()
        Me.SplitContainer9.SuspendLayout()
        Me.SplitContainer11.Panel1.SuspendLayout()
        Me.SplitContainer11.Panel2.SuspendLayout()
        Me.SplitContainer11.SuspendLayout()
        CType(Me.mydatagrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip_data_2.SuspendLayout()
        Me.piclist_cont.SuspendLayout()
        Me.SplitContainer14.Panel1.SuspendLayout()
        Me.SplitContainer14.Panel2.SuspendLayout()
        Me.SplitContainer14.SuspendLayout()
        CType(Me.piclist, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.datagrid_sta.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer8)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ToolStrip_data_viewer)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer9)
        Me.SplitContainer1.Size = New System.Drawing.Size(921, 612)
        Me.SplitContainer1.SplitterDistance = 278
        Me.SplitContainer1.SplitterWidth = 8
        Me.SplitContainer1.TabIndex = 0
        '
        'SplitContainer8
        '
        Me.SplitContainer8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer8.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer8.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer8.Name = "SplitContainer8"
        Me.SplitContainer8.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer8.Panel2
        '
        Me.SplitContainer8.Panel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SplitContainer8.Panel2.Controls.Add(Me.SplitContainer10)
        Me.SplitContainer8.Size = New System.Drawing.Size(278, 587)
        Me.SplitContainer8.SplitterDistance = 249
        Me.SplitContainer8.TabIndex = 32
        '
        'SplitContainer10
        '
        Me.SplitContainer10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer10.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer10.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer10.Name = "SplitContainer10"
        Me.SplitContainer10.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer10.Panel1
        '
        Me.SplitContainer10.Panel1.Controls.Add(Me.Button1)
        '
        'SplitContainer10.Panel2
        '
        Me.SplitContainer10.Panel2.Controls.Add(Me.GroupBox11)
        Me.SplitContainer10.Panel2.Controls.Add(Me.GroupBox8)
        Me.SplitContainer10.Size = New System.Drawing.Size(278, 334)
        Me.SplitContainer10.SplitterDistance = 30
        Me.SplitContainer10.TabIndex = 19
        '
        'Button1
        '
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button1.Image = My.Resources.Resources.arrow_down_16
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.Button1.Location = New System.Drawing.Point(0, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(278, 30)
        Me.Button1.TabIndex = 0
        Me.Button1.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.inputnoofmean)
        Me.GroupBox11.Controls.Add(Me.set_lb_1)
        Me.GroupBox11.Controls.Add(Me.inputMinPercent)
        Me.GroupBox11.Controls.Add(Me.inputminlength)
        Me.GroupBox11.Controls.Add(Me.Panel8)
        Me.GroupBox11.Controls.Add(Me.set_lb_3)
        Me.GroupBox11.Controls.Add(Me.crit_reset)
        Me.GroupBox11.Controls.Add(Me.Button16)
        Me.GroupBox11.Controls.Add(Me.Trackminlength)
        Me.GroupBox11.Controls.Add(Me.set_lb_2)
        Me.GroupBox11.Controls.Add(Me.TrackMinPercent)
        Me.GroupBox11.Controls.Add(Me.Tracknoofmean)
        Me.GroupBox11.Location = New System.Drawing.Point(6, 8)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(263, 144)
        Me.GroupBox11.TabIndex = 18
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Reading criteria"
        '
        'inputnoofmean
        '
        Me.inputnoofmean.Location = New System.Drawing.Point(114, 24)
        Me.inputnoofmean.Name = "inputnoofmean"
        Me.inputnoofmean.Size = New System.Drawing.Size(33, 20)
        Me.inputnoofmean.TabIndex = 0
        Me.inputnoofmean.Text = "1.3"
        '
        'set_lb_1
        '
        Me.set_lb_1.AutoSize = True
        Me.set_lb_1.ForeColor = System.Drawing.Color.Gray
        Me.set_lb_1.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.set_lb_1.Location = New System.Drawing.Point(7, 40)
        Me.set_lb_1.Name = "set_lb_1"
        Me.set_lb_1.Size = New System.Drawing.Size(66, 13)
        Me.set_lb_1.TabIndex = 1
        Me.set_lb_1.Text = "No. of Mean"
        '
        'inputMinPercent
        '
        Me.inputMinPercent.Location = New System.Drawing.Point(114, 58)
        Me.inputMinPercent.Name = "inputMinPercent"
        Me.inputMinPercent.Size = New System.Drawing.Size(33, 20)
        Me.inputMinPercent.TabIndex = 0
        Me.inputMinPercent.Text = "1"
        '
        'inputminlength
        '
        Me.inputminlength.Location = New System.Drawing.Point(114, 92)
        Me.inputminlength.Name = "inputminlength"
        Me.inputminlength.Size = New System.Drawing.Size(33, 20)
        Me.inputminlength.TabIndex = 0
        Me.inputminlength.Text = "15"
        '
        'Panel8
        '
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Location = New System.Drawing.Point(152, 25)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(104, 80)
        Me.Panel8.TabIndex = 18
        '
        'set_lb_3
        '
        Me.set_lb_3.AutoSize = True
        Me.set_lb_3.ForeColor = System.Drawing.Color.Gray
        Me.set_lb_3.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.set_lb_3.Location = New System.Drawing.Point(11, 114)
        Me.set_lb_3.Name = "set_lb_3"
        Me.set_lb_3.Size = New System.Drawing.Size(55, 13)
        Me.set_lb_3.TabIndex = 14
        Me.set_lb_3.Text = "Noise size"
        '
        'crit_reset
        '
        Me.crit_reset.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.crit_reset.Location = New System.Drawing.Point(153, 111)
        Me.crit_reset.Name = "crit_reset"
        Me.crit_reset.Size = New System.Drawing.Size(51, 23)
        Me.crit_reset.TabIndex = 12
        Me.crit_reset.Text = "Reset"
        Me.crit_reset.UseVisualStyleBackColor = True
        '
        'Button16
        '
        Me.Button16.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.Button16.Location = New System.Drawing.Point(206, 111)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(51, 23)
        Me.Button16.TabIndex = 12
        Me.Button16.Text = "Apply"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Trackminlength
        '
        Me.Trackminlength.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.Trackminlength.Location = New System.Drawing.Point(2, 93)
        Me.Trackminlength.Maximum = 50
        Me.Trackminlength.Minimum = 1
        Me.Trackminlength.Name = "Trackminlength"
        Me.Trackminlength.Size = New System.Drawing.Size(104, 45)
        Me.Trackminlength.TabIndex = 17
        Me.Trackminlength.TickFrequency = 3
        Me.Trackminlength.Value = 15
        '
        'set_lb_2
        '
        Me.set_lb_2.AutoSize = True
        Me.set_lb_2.ForeColor = System.Drawing.Color.Gray
        Me.set_lb_2.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.set_lb_2.Location = New System.Drawing.Point(8, 76)
        Me.set_lb_2.Name = "set_lb_2"
        Me.set_lb_2.Size = New System.Drawing.Size(67, 13)
        Me.set_lb_2.TabIndex = 14
        Me.set_lb_2.Text = "Min. Percent"
        '
        'TrackMinPercent
        '
        Me.TrackMinPercent.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TrackMinPercent.Location = New System.Drawing.Point(2, 54)
        Me.TrackMinPercent.Maximum = 60
        Me.TrackMinPercent.Minimum = 5
        Me.TrackMinPercent.Name = "TrackMinPercent"
        Me.TrackMinPercent.Size = New System.Drawing.Size(104, 45)
        Me.TrackMinPercent.TabIndex = 16
        Me.TrackMinPercent.TickFrequency = 5
        Me.TrackMinPercent.Value = 20
        '
        'Tracknoofmean
        '
        Me.Tracknoofmean.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.Tracknoofmean.Location = New System.Drawing.Point(2, 19)
        Me.Tracknoofmean.Maximum = 20
        Me.Tracknoofmean.Minimum = 11
        Me.Tracknoofmean.Name = "Tracknoofmean"
        Me.Tracknoofmean.Size = New System.Drawing.Size(104, 45)
        Me.Tracknoofmean.TabIndex = 15
        Me.Tracknoofmean.Value = 13
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.reloadpage_input)
        Me.GroupBox8.Controls.Add(Me.Button15)
        Me.GroupBox8.Controls.Add(Me.Label29)
        Me.GroupBox8.Controls.Add(Me.Label28)
        Me.GroupBox8.Controls.Add(Me.Label27)
        Me.GroupBox8.Controls.Add(Me.dy)
        Me.GroupBox8.Controls.Add(Me.rt)
        Me.GroupBox8.Controls.Add(Me.Label25)
        Me.GroupBox8.Controls.Add(Me.dx)
        Me.GroupBox8.Location = New System.Drawing.Point(6, 156)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(261, 87)
        Me.GroupBox8.TabIndex = 0
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Re-recognize"
        '
        'reloadpage_input
        '
        Me.reloadpage_input.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.reloadpage_input.FormattingEnabled = True
        Me.reloadpage_input.Items.AddRange(New Object() {"1", "2"})
        Me.reloadpage_input.Location = New System.Drawing.Point(8, 47)
        Me.reloadpage_input.Name = "reloadpage_input"
        Me.reloadpage_input.Size = New System.Drawing.Size(46, 21)
        Me.reloadpage_input.TabIndex = 13
        '
        'Button15
        '
        Me.Button15.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.Button15.Location = New System.Drawing.Point(205, 47)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(51, 23)
        Me.Button15.TabIndex = 12
        Me.Button15.Text = "Run"
        Me.Button15.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.Label29.Location = New System.Drawing.Point(155, 26)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(39, 13)
        Me.Label29.TabIndex = 11
        Me.Label29.Text = "Rotate"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.Label28.Location = New System.Drawing.Point(106, 26)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(42, 13)
        Me.Label28.TabIndex = 10
        Me.Label28.Text = "Delta Y"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.Label27.Location = New System.Drawing.Point(57, 26)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(45, 13)
        Me.Label27.TabIndex = 9
        Me.Label27.Text = "Delta X "
        '
        'dy
        '
        Me.dy.Location = New System.Drawing.Point(109, 49)
        Me.dy.Name = "dy"
        Me.dy.Size = New System.Drawing.Size(43, 20)
        Me.dy.TabIndex = 6
        Me.dy.Text = "0"
        '
        'rt
        '
        Me.rt.Location = New System.Drawing.Point(158, 49)
        Me.rt.Name = "rt"
        Me.rt.Size = New System.Drawing.Size(43, 20)
        Me.rt.TabIndex = 4
        Me.rt.Text = "0.0"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.Label25.Location = New System.Drawing.Point(5, 26)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(32, 13)
        Me.Label25.TabIndex = 1
        Me.Label25.Text = "Page"
        '
        'dx
        '
        Me.dx.Location = New System.Drawing.Point(60, 49)
        Me.dx.Name = "dx"
        Me.dx.Size = New System.Drawing.Size(43, 20)
        Me.dx.TabIndex = 0
        Me.dx.Text = "0"
        '
        'ToolStrip_data_viewer
        '
        Me.ToolStrip_data_viewer.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip_data_viewer.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton24, Me.ToolStripSeparator13, Me.ToolStripButton16, Me.ToolStripButton17, Me.fitsize, Me.initalsize, Me.ToolStripSeparator21, Me.ToolStripButton26, Me.ToolStripSeparator18, Me.ToolStripDropDownButton7})
        Me.ToolStrip_data_viewer.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip_data_viewer.Name = "ToolStrip_data_viewer"
        Me.ToolStrip_data_viewer.Size = New System.Drawing.Size(278, 25)
        Me.ToolStrip_data_viewer.TabIndex = 3
        '
        'ToolStripButton24
        '
        Me.ToolStripButton24.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton24.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowWholePaperToolStripMenuItem, Me.ToolStripSeparator8, Me.ShowErrorsOnlyToolStripMenuItem, Me.BuildErrorListToolStripMenuItem})
        Me.ToolStripButton24.Image = CType(resources.GetObject("ToolStripButton24.Image"), System.Drawing.Image)
        Me.ToolStripButton24.Name = "ToolStripButton24"
        Me.ToolStripButton24.Size = New System.Drawing.Size(29, 22)
        '
        'ShowWholePaperToolStripMenuItem
        '
        Me.ShowWholePaperToolStripMenuItem.Name = "ShowWholePaperToolStripMenuItem"
        Me.ShowWholePaperToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.ShowWholePaperToolStripMenuItem.Text = "Show the whole paper"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(200, 6)
        '
        'ShowErrorsOnlyToolStripMenuItem
        '
        Me.ShowErrorsOnlyToolStripMenuItem.Name = "ShowErrorsOnlyToolStripMenuItem"
        Me.ShowErrorsOnlyToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.ShowErrorsOnlyToolStripMenuItem.Text = "Manual validation mode"
        '
        'BuildErrorListToolStripMenuItem
        '
        Me.BuildErrorListToolStripMenuItem.Name = "BuildErrorListToolStripMenuItem"
        Me.BuildErrorListToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.BuildErrorListToolStripMenuItem.Text = "Build Error-item list"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton16
        '
        Me.ToolStripButton16.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton16.Image = CType(resources.GetObject("ToolStripButton16.Image"), System.Drawing.Image)
        Me.ToolStripButton16.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton16.Name = "ToolStripButton16"
        Me.ToolStripButton16.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton16.Text = "ToolStripButton16"
        Me.ToolStripButton16.ToolTipText = "Zoom in"
        '
        'ToolStripButton17
        '
        Me.ToolStripButton17.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton17.Image = CType(resources.GetObject("ToolStripButton17.Image"), System.Drawing.Image)
        Me.ToolStripButton17.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton17.Name = "ToolStripButton17"
        Me.ToolStripButton17.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton17.Text = "ToolStripButton17"
        Me.ToolStripButton17.ToolTipText = "Zoom out"
        '
        'fitsize
        '
        Me.fitsize.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.fitsize.Image = CType(resources.GetObject("fitsize.Image"), System.Drawing.Image)
        Me.fitsize.Name = "fitsize"
        Me.fitsize.Size = New System.Drawing.Size(23, 22)
        Me.fitsize.ToolTipText = "Original size"
        '
        'initalsize
        '
        Me.initalsize.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.initalsize.Image = CType(resources.GetObject("initalsize.Image"), System.Drawing.Image)
        Me.initalsize.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.initalsize.Name = "initalsize"
        Me.initalsize.Size = New System.Drawing.Size(23, 22)
        Me.initalsize.Text = "ToolStripButton26"
        Me.initalsize.ToolTipText = "Fit window size"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton26
        '
        Me.ToolStripButton26.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton26.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lrToolStripMenuItem, Me.udToolStripMenuItem})
        Me.ToolStripButton26.Image = My.Resources.Resources.bar
        Me.ToolStripButton26.Name = "ToolStripButton26"
        Me.ToolStripButton26.Size = New System.Drawing.Size(29, 22)
        '
        'lrToolStripMenuItem
        '
        Me.lrToolStripMenuItem.Image = My.Resources.Resources.ok1
        Me.lrToolStripMenuItem.Name = "lrToolStripMenuItem"
        Me.lrToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.lrToolStripMenuItem.Text = "Horizontal-Flow"
        Me.lrToolStripMenuItem.ToolTipText = "Horizontal-Flow"
        '
        'udToolStripMenuItem
        '
        Me.udToolStripMenuItem.Name = "udToolStripMenuItem"
        Me.udToolStripMenuItem.Size = New System.Drawing.Size(159, 22)
        Me.udToolStripMenuItem.Text = "Vertiical-Flow"
        Me.udToolStripMenuItem.ToolTipText = "Vertiical-Flow"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripDropDownButton7
        '
        Me.ToolStripDropDownButton7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButton7.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AutoZoomToolStripMenuItem, Me.MoveSmoothlyToolStripMenuItem, Me.ToolStripSeparator19, Me.settingToolStripMenuItem2})
        Me.ToolStripDropDownButton7.Image = CType(resources.GetObject("ToolStripDropDownButton7.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton7.Name = "ToolStripDropDownButton7"
        Me.ToolStripDropDownButton7.Size = New System.Drawing.Size(29, 22)
        Me.ToolStripDropDownButton7.Text = "Setting"
        '
        'AutoZoomToolStripMenuItem
        '
        Me.AutoZoomToolStripMenuItem.Name = "AutoZoomToolStripMenuItem"
        Me.AutoZoomToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.AutoZoomToolStripMenuItem.Text = "Auto adjust image size"
        Me.AutoZoomToolStripMenuItem.ToolTipText = "It will adjust the image size while focusing on a question"
        '
        'MoveSmoothlyToolStripMenuItem
        '
        Me.MoveSmoothlyToolStripMenuItem.Name = "MoveSmoothlyToolStripMenuItem"
        Me.MoveSmoothlyToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.MoveSmoothlyToolStripMenuItem.Text = "Smoothly display"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(198, 6)
        '
        'settingToolStripMenuItem2
        '
        Me.settingToolStripMenuItem2.Name = "settingToolStripMenuItem2"
        Me.settingToolStripMenuItem2.Size = New System.Drawing.Size(201, 22)
        Me.settingToolStripMenuItem2.Text = "Show advanced settings"
        '
        'SplitContainer9
        '
        Me.SplitContainer9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer9.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer9.IsSplitterFixed = True
        Me.SplitContainer9.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer9.Name = "SplitContainer9"
        Me.SplitContainer9.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer9.Panel1
        '
        Me.SplitContainer9.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SplitContainer9.Panel1.Controls.Add(Me.Panel7)
        Me.SplitContainer9.Panel1.Padding = New System.Windows.Forms.Padding(5)
        Me.SplitContainer9.Panel1Collapsed = True
        '
        'SplitContainer9.Panel2
        '
        Me.SplitContainer9.Panel2.Controls.Add(Me.SplitContainer11)
        Me.SplitContainer9.Panel2.Controls.Add(Me.datagrid_sta)
        Me.SplitContainer9.Size = New System.Drawing.Size(635, 612)
        Me.SplitContainer9.SplitterDistance = 62
        Me.SplitContainer9.TabIndex = 8
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.White
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel7.Location = New System.Drawing.Point(5, 5)
        Me.Panel7.Margin = New System.Windows.Forms.Padding(10)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(140, 52)
        Me.Panel7.TabIndex = 0
        '
        'SplitContainer11
        '
        Me.SplitContainer11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer11.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer11.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer11.Name = "SplitContainer11"
        '
        'SplitContainer11.Panel1
        '
        Me.SplitContainer11.Panel1.Controls.Add(Me.MultiOptionList)
        Me.SplitContainer11.Panel1.Controls.Add(Me.mydatagrid)
        Me.SplitContainer11.Panel1.Controls.Add(Me.ToolStrip_data_2)
        '
        'SplitContainer11.Panel2
        '
        Me.SplitContainer11.Panel2.Controls.Add(Me.piclist_cont)
        Me.SplitContainer11.Size = New System.Drawing.Size(635, 588)
        Me.SplitContainer11.SplitterDistance = 364
        Me.SplitContainer11.TabIndex = 9
        '
        'MultiOptionList
        '
        Me.MultiOptionList.FormattingEnabled = True
        Me.MultiOptionList.Items.AddRange(New Object() {"asd", "asd", "asd"})
        Me.MultiOptionList.Location = New System.Drawing.Point(3, 49)
        Me.MultiOptionList.Name = "MultiOptionList"
        Me.MultiOptionList.Size = New System.Drawing.Size(96, 79)
        Me.MultiOptionList.TabIndex = 7
        Me.MultiOptionList.Visible = False
        '
        'mydatagrid
        '
        Me.mydatagrid.AllowUserToResizeRows = False
        Me.mydatagrid.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.mydatagrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.mydatagrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mydatagrid.GridColor = System.Drawing.SystemColors.ButtonFace
        Me.mydatagrid.Location = New System.Drawing.Point(0, 46)
        Me.mydatagrid.Name = "mydatagrid"
        Me.mydatagrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.mydatagrid.RowTemplate.Height = 24
        Me.mydatagrid.Size = New System.Drawing.Size(364, 542)
        Me.mydatagrid.TabIndex = 8
        '
        'ToolStrip_data_2
        '
        Me.ToolStrip_data_2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton11, Me.ToolStripSeparator9, Me.ToolStripButton23, Me.ToolStripButton14, Me.ToolStripSeparator7, Me.autoselect_mu, Me.ToolStripSeparator22, Me.ToolStripButton15, Me.ToolStripButton13, Me.ToolStripSeparator14, Me.ToolStripButton21, Me.ToolStripSeparator17, Me.ToolStripButton25, Me.ToolStripSeparator5, Me.ToolStripSplitButton1})
        Me.ToolStrip_data_2.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStrip_data_2.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip_data_2.Name = "ToolStrip_data_2"
        Me.ToolStrip_data_2.Size = New System.Drawing.Size(364, 46)
        Me.ToolStrip_data_2.TabIndex = 3
        '
        'ToolStripButton11
        '
        Me.ToolStripButton11.Image = CType(resources.GetObject("ToolStripButton11.Image"), System.Drawing.Image)
        Me.ToolStripButton11.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton11.Name = "ToolStripButton11"
        Me.ToolStripButton11.Size = New System.Drawing.Size(51, 20)
        Me.ToolStripButton11.Text = "Save"
        Me.ToolStripButton11.ToolTipText = "Save captured data"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 23)
        '
        'ToolStripButton23
        '
        Me.ToolStripButton23.Image = My.Resources.Resources.scanning
        Me.ToolStripButton23.Name = "ToolStripButton23"
        Me.ToolStripButton23.Size = New System.Drawing.Size(52, 20)
        Me.ToolStripButton23.Text = "Scan"
        Me.ToolStripButton23.ToolTipText = "Scan image  "
        '
        'ToolStripButton14
        '
        Me.ToolStripButton14.Image = CType(resources.GetObject("ToolStripButton14.Image"), System.Drawing.Image)
        Me.ToolStripButton14.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton14.Name = "ToolStripButton14"
        Me.ToolStripButton14.Size = New System.Drawing.Size(65, 20)
        Me.ToolStripButton14.Text = "Browse"
        Me.ToolStripButton14.ToolTipText = "Load image from harddisk"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 23)
        '
        'autoselect_mu
        '
        Me.autoselect_mu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllRowsToolStripMenuItem, Me.ErrorItemsToolStripMenuItem, Me.BlankItemsToolStripMenuItem, Me.DuplicateItemsToolStripMenuItem, Me.RandomToolStripMenuItem, Me.ToolStripSeparator23, Me.ClearFootprintToolStripMenuItem})
        Me.autoselect_mu.Image = My.Resources.Resources.tip
        Me.autoselect_mu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.autoselect_mu.Name = "autoselect_mu"
        Me.autoselect_mu.Size = New System.Drawing.Size(59, 20)
        Me.autoselect_mu.Text = "Q.C."
        Me.autoselect_mu.ToolTipText = "Auto selecting items"
        '
        'AllRowsToolStripMenuItem
        '
        Me.AllRowsToolStripMenuItem.Name = "AllRowsToolStripMenuItem"
        Me.AllRowsToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.AllRowsToolStripMenuItem.Text = "All Items"
        '
        'ErrorItemsToolStripMenuItem
        '
        Me.ErrorItemsToolStripMenuItem.Name = "ErrorItemsToolStripMenuItem"
        Me.ErrorItemsToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.ErrorItemsToolStripMenuItem.Text = "Error Items"
        '
        'BlankItemsToolStripMenuItem
        '
        Me.BlankItemsToolStripMenuItem.Name = "BlankItemsToolStripMenuItem"
        Me.BlankItemsToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.BlankItemsToolStripMenuItem.Text = "Blank Items"
        '
        'DuplicateItemsToolStripMenuItem
        '
        Me.DuplicateItemsToolStripMenuItem.Name = "DuplicateItemsToolStripMenuItem"
        Me.DuplicateItemsToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.DuplicateItemsToolStripMenuItem.Text = "Duplicate Items"
        '
        'RandomToolStripMenuItem
        '
        Me.RandomToolStripMenuItem.Name = "RandomToolStripMenuItem"
        Me.RandomToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.RandomToolStripMenuItem.Text = "Random"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(169, 6)
        '
        'ClearFootprintToolStripMenuItem
        '
        Me.ClearFootprintToolStripMenuItem.Name = "ClearFootprintToolStripMenuItem"
        Me.ClearFootprintToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.ClearFootprintToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.ClearFootprintToolStripMenuItem.Text = "Clear Footprint"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(6, 23)
        '
        'ToolStripButton15
        '
        Me.ToolStripButton15.Image = CType(resources.GetObject("ToolStripButton15.Image"), System.Drawing.Image)
        Me.ToolStripButton15.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton15.Name = "ToolStripButton15"
        Me.ToolStripButton15.Size = New System.Drawing.Size(81, 20)
        Me.ToolStripButton15.Text = "Clear Data"
        '
        'ToolStripButton13
        '
        Me.ToolStripButton13.Image = CType(resources.GetObject("ToolStripButton13.Image"), System.Drawing.Image)
        Me.ToolStripButton13.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton13.Name = "ToolStripButton13"
        Me.ToolStripButton13.Size = New System.Drawing.Size(82, 20)
        Me.ToolStripButton13.Text = "Be Answer"
        Me.ToolStripButton13.ToolTipText = "set to model answer"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(6, 23)
        '
        'ToolStripButton21
        '
        Me.ToolStripButton21.Image = My.Resources.Resources.go_24
        Me.ToolStripButton21.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton21.Name = "ToolStripButton21"
        Me.ToolStripButton21.Size = New System.Drawing.Size(72, 20)
        Me.ToolStripButton21.Text = "Progress"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(6, 23)
        '
        'ToolStripButton25
        '
        Me.ToolStripButton25.Image = My.Resources.Resources.refresh1
        Me.ToolStripButton25.Name = "ToolStripButton25"
        Me.ToolStripButton25.Size = New System.Drawing.Size(65, 20)
        Me.ToolStripButton25.Text = "Update"
        Me.ToolStripButton25.ToolTipText = "Update statistics"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 23)
        '
        'ToolStripSplitButton1
        '
        Me.ToolStripSplitButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AutoRotateToolStripMenuItem, Me.AutoCorrectToolStripMenuItem, Me.autotraceToolStripMenuItem, Me.DeleteBordersToolStripMenuItem, Me.subtractsample_bt, Me.ToolStripSeparator20, Me.settingToolStripMenuItem})
        Me.ToolStripSplitButton1.Image = CType(resources.GetObject("ToolStripSplitButton1.Image"), System.Drawing.Image)
        Me.ToolStripSplitButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitButton1.Name = "ToolStripSplitButton1"
        Me.ToolStripSplitButton1.Size = New System.Drawing.Size(73, 20)
        Me.ToolStripSplitButton1.Text = "Setting"
        Me.ToolStripSplitButton1.ToolTipText = "Rotation and Correction"
        '
        'AutoRotateToolStripMenuItem
        '
        Me.AutoRotateToolStripMenuItem.Name = "AutoRotateToolStripMenuItem"
        Me.AutoRotateToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.AutoRotateToolStripMenuItem.Text = "Tilting Correct"
        '
        'AutoCorrectToolStripMenuItem
        '
        Me.AutoCorrectToolStripMenuItem.Name = "AutoCorrectToolStripMenuItem"
        Me.AutoCorrectToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.AutoCorrectToolStripMenuItem.Text = "Shift Correct"
        '
        'autotraceToolStripMenuItem
        '
        Me.autotraceToolStripMenuItem.Name = "autotraceToolStripMenuItem"
        Me.autotraceToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.autotraceToolStripMenuItem.Text = "Trace Boxes"
        '
        'DeleteBordersToolStripMenuItem
        '
        Me.DeleteBordersToolStripMenuItem.Image = My.Resources.Resources.ok1
        Me.DeleteBordersToolStripMenuItem.Name = "DeleteBordersToolStripMenuItem"
        Me.DeleteBordersToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.DeleteBordersToolStripMenuItem.Text = "High Sensitivity"
        '
        'subtractsample_bt
        '
        Me.subtractsample_bt.Name = "subtractsample_bt"
        Me.subtractsample_bt.Size = New System.Drawing.Size(190, 22)
        Me.subtractsample_bt.Text = "Compare with sample"
        Me.subtractsample_bt.Visible = False
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(187, 6)
        '
        'settingToolStripMenuItem
        '
        Me.settingToolStripMenuItem.Name = "settingToolStripMenuItem"
        Me.settingToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.settingToolStripMenuItem.Text = "Advanced Setting"
        '
        'piclist_cont
        '
        Me.piclist_cont.Controls.Add(Me.SplitContainer14)
        Me.piclist_cont.Dock = System.Windows.Forms.DockStyle.Fill
        Me.piclist_cont.Location = New System.Drawing.Point(0, 0)
        Me.piclist_cont.Name = "piclist_cont"
        Me.piclist_cont.Size = New System.Drawing.Size(267, 588)
        Me.piclist_cont.TabIndex = 4
        Me.piclist_cont.TabStop = False
        Me.piclist_cont.Text = "Image from hard drive"
        '
        'SplitContainer14
        '
        Me.SplitContainer14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer14.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer14.IsSplitterFixed = True
        Me.SplitContainer14.Location = New System.Drawing.Point(3, 16)
        Me.SplitContainer14.Name = "SplitContainer14"
        Me.SplitContainer14.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer14.Panel1
        '
        Me.SplitContainer14.Panel1.Controls.Add(Me.piclist)
        '
        'SplitContainer14.Panel2
        '
        Me.SplitContainer14.Panel2.Controls.Add(Me.Button_loadpic)
        Me.SplitContainer14.Panel2.Controls.Add(Me.Gotoread)
        Me.SplitContainer14.Panel2.Controls.Add(Me.ClearList)
        Me.SplitContainer14.Size = New System.Drawing.Size(261, 569)
        Me.SplitContainer14.SplitterDistance = 523
        Me.SplitContainer14.TabIndex = 3
        '
        'piclist
        '
        Me.piclist.AllowUserToAddRows = False
        Me.piclist.AllowUserToResizeRows = False
        Me.piclist.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.piclist.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.piclist.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.piclist.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.State, Me.FileName, Me.Createdate, Me.path})
        Me.piclist.Dock = System.Windows.Forms.DockStyle.Fill
        Me.piclist.GridColor = System.Drawing.SystemColors.ControlLightLight
        Me.piclist.Location = New System.Drawing.Point(0, 0)
        Me.piclist.Name = "piclist"
        Me.piclist.ReadOnly = True
        Me.piclist.RowHeadersVisible = False
        Me.piclist.RowTemplate.Height = 24
        Me.piclist.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.piclist.Size = New System.Drawing.Size(261, 523)
        Me.piclist.TabIndex = 2
        '
        'State
        '
        Me.State.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.State.FillWeight = 45.0!
        Me.State.HeaderText = "Status"
        Me.State.Name = "State"
        Me.State.ReadOnly = True
        Me.State.Width = 43
        '
        'FileName
        '
        Me.FileName.HeaderText = "Filename"
        Me.FileName.Name = "FileName"
        Me.FileName.ReadOnly = True
        Me.FileName.Width = 74
        '
        'Createdate
        '
        Me.Createdate.HeaderText = "Date Created"
        Me.Createdate.Name = "Createdate"
        Me.Createdate.ReadOnly = True
        Me.Createdate.Width = 95
        '
        'path
        '
        Me.path.HeaderText = "Path"
        Me.path.Name = "path"
        Me.path.ReadOnly = True
        Me.path.Width = 54
        '
        'Button_loadpic
        '
        Me.Button_loadpic.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.Button_loadpic.Location = New System.Drawing.Point(2, 8)
        Me.Button_loadpic.Name = "Button_loadpic"
        Me.Button_loadpic.Size = New System.Drawing.Size(75, 23)
        Me.Button_loadpic.TabIndex = 2
        Me.Button_loadpic.Text = "Browse..."
        Me.Button_loadpic.UseVisualStyleBackColor = True
        '
        'Gotoread
        '
        Me.Gotoread.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Gotoread.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.Gotoread.Location = New System.Drawing.Point(183, 8)
        Me.Gotoread.Name = "Gotoread"
        Me.Gotoread.Size = New System.Drawing.Size(75, 23)
        Me.Gotoread.TabIndex = 1
        Me.Gotoread.Text = "Recognize"
        Me.Gotoread.UseVisualStyleBackColor = True
        '
        'ClearList
        '
        Me.ClearList.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ClearList.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.ClearList.Location = New System.Drawing.Point(83, 8)
        Me.ClearList.Name = "ClearList"
        Me.ClearList.Size = New System.Drawing.Size(61, 23)
        Me.ClearList.TabIndex = 0
        Me.ClearList.Text = "Clear"
        Me.ClearList.UseVisualStyleBackColor = True
        '
        'datagrid_sta
        '
        Me.datagrid_sta.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TotalRow_lb, Me.ErrorRowDisplay, Me.ItemError_lb, Me.ItemErrorDisplay, Me.omrprogressbar, Me.readresult})
        Me.datagrid_sta.Location = New System.Drawing.Point(0, 588)
        Me.datagrid_sta.Name = "datagrid_sta"
        Me.datagrid_sta.Size = New System.Drawing.Size(635, 24)
        Me.datagrid_sta.SizingGrip = False
        Me.datagrid_sta.TabIndex = 6
        Me.datagrid_sta.Text = "StatusStrip1"
        '
        'TotalRow_lb
        '
        Me.TotalRow_lb.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.TotalRow_lb.Name = "TotalRow_lb"
        Me.TotalRow_lb.Size = New System.Drawing.Size(107, 19)
        Me.TotalRow_lb.Text = "Error/Perfect Row:"
        '
        'ErrorRowDisplay
        '
        Me.ErrorRowDisplay.Name = "ErrorRowDisplay"
        Me.ErrorRowDisplay.Size = New System.Drawing.Size(0, 19)
        '
        'ItemError_lb
        '
        Me.ItemError_lb.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.ItemError_lb.Margin = New System.Windows.Forms.Padding(20, 3, 0, 0)
        Me.ItemError_lb.Name = "ItemError_lb"
        Me.ItemError_lb.Size = New System.Drawing.Size(107, 21)
        Me.ItemError_lb.Text = "Invalid/Valid Item:"
        '
        'ItemErrorDisplay
        '
        Me.ItemErrorDisplay.Name = "ItemErrorDisplay"
        Me.ItemErrorDisplay.Size = New System.Drawing.Size(0, 19)
        '
        'omrprogressbar
        '
        Me.omrprogressbar.Name = "omrprogressbar"
        Me.omrprogressbar.Size = New System.Drawing.Size(100, 19)
        Me.omrprogressbar.Visible = False
        '
        'readresult
        '
        Me.readresult.Margin = New System.Windows.Forms.Padding(20, 3, 0, 2)
        Me.readresult.Name = "readresult"
        Me.readresult.Size = New System.Drawing.Size(0, 19)
        '
        'DataCaptureManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "DataCaptureManager"
        Me.Size = New System.Drawing.Size(921, 612)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer8.Panel2.ResumeLayout(False)
        Me.SplitContainer8.ResumeLayout(False)
        Me.SplitContainer10.Panel1.ResumeLayout(False)
        Me.SplitContainer10.Panel2.ResumeLayout(False)
        Me.SplitContainer10.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        CType(Me.Trackminlength, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackMinPercent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Tracknoofmean, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.ToolStrip_data_viewer.ResumeLayout(False)
        Me.ToolStrip_data_viewer.PerformLayout()
        Me.SplitContainer9.Panel1.ResumeLayout(False)
        Me.SplitContainer9.Panel2.ResumeLayout(False)
        Me.SplitContainer9.Panel2.PerformLayout()
        Me.SplitContainer9.ResumeLayout(False)
        Me.SplitContainer11.Panel1.ResumeLayout(False)
        Me.SplitContainer11.Panel1.PerformLayout()
        Me.SplitContainer11.Panel2.ResumeLayout(False)
        Me.SplitContainer11.ResumeLayout(False)
        CType(Me.mydatagrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip_data_2.ResumeLayout(False)
        Me.ToolStrip_data_2.PerformLayout()
        Me.piclist_cont.ResumeLayout(False)
        Me.SplitContainer14.Panel1.ResumeLayout(False)
        Me.SplitContainer14.Panel2.ResumeLayout(False)
        Me.SplitContainer14.ResumeLayout(False)
        CType(Me.piclist, System.ComponentModel.ISupportInitialize).EndInit()
        Me.datagrid_sta.ResumeLayout(False)
        Me.datagrid_sta.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer8 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer10 As System.Windows.Forms.SplitContainer
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents inputnoofmean As System.Windows.Forms.TextBox
    Friend WithEvents set_lb_1 As System.Windows.Forms.Label
    Friend WithEvents inputMinPercent As System.Windows.Forms.TextBox
    Friend WithEvents inputminlength As System.Windows.Forms.TextBox
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents set_lb_3 As System.Windows.Forms.Label
    Friend WithEvents crit_reset As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Trackminlength As System.Windows.Forms.TrackBar
    Friend WithEvents set_lb_2 As System.Windows.Forms.Label
    Friend WithEvents TrackMinPercent As System.Windows.Forms.TrackBar
    Friend WithEvents Tracknoofmean As System.Windows.Forms.TrackBar
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents reloadpage_input As System.Windows.Forms.ComboBox
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents dy As System.Windows.Forms.TextBox
    Friend WithEvents rt As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents dx As System.Windows.Forms.TextBox
    Friend WithEvents ToolStrip_data_viewer As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton24 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ShowWholePaperToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShowErrorsOnlyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BuildErrorListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton16 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton17 As System.Windows.Forms.ToolStripButton
    Friend WithEvents fitsize As System.Windows.Forms.ToolStripButton
    Friend WithEvents initalsize As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton26 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents lrToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents udToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripDropDownButton7 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents AutoZoomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveSmoothlyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents settingToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer9 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer11 As System.Windows.Forms.SplitContainer
    Friend WithEvents MultiOptionList As System.Windows.Forms.CheckedListBox
    Friend WithEvents mydatagrid As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStrip_data_2 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton11 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton23 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton14 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents autoselect_mu As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents AllRowsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ErrorItemsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BlankItemsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DuplicateItemsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RandomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ClearFootprintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton15 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton13 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton21 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton25 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSplitButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents AutoRotateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutoCorrectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents autotraceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteBordersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents subtractsample_bt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents settingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents piclist_cont As System.Windows.Forms.GroupBox
    Friend WithEvents SplitContainer14 As System.Windows.Forms.SplitContainer
    Friend WithEvents piclist As System.Windows.Forms.DataGridView
    Friend WithEvents State As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents FileName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Createdate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents path As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button_loadpic As System.Windows.Forms.Button
    Friend WithEvents Gotoread As System.Windows.Forms.Button
    Friend WithEvents ClearList As System.Windows.Forms.Button
    Friend WithEvents datagrid_sta As System.Windows.Forms.StatusStrip
    Friend WithEvents TotalRow_lb As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ErrorRowDisplay As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ItemError_lb As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ItemErrorDisplay As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents omrprogressbar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents readresult As System.Windows.Forms.ToolStripStatusLabel

End Class
