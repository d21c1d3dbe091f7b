<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form
    Implements System.Windows.Forms.IMessageFilter

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SplitContainer5 = New System.Windows.Forms.SplitContainer()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.sqlstep2 = New System.Windows.Forms.ListBox()
        Me.sql = New System.Windows.Forms.RichTextBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.sqlinput3 = New System.Windows.Forms.ComboBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.sqlinput2 = New System.Windows.Forms.ComboBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.sqlinput1 = New System.Windows.Forms.ComboBox()
        Me.reportdatalist = New System.Windows.Forms.DataGridView()
        Me.StatusStrip_sql_result = New System.Windows.Forms.StatusStrip()
        Me.reportdatacount = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SplitContainer7 = New System.Windows.Forms.SplitContainer()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.temp_preview = New System.Windows.Forms.PictureBox()
        Me.PictureBox5 = New System.Windows.Forms.PictureBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.reportid = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.temp_description = New System.Windows.Forms.RichTextBox()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.reportlist = New System.Windows.Forms.TreeView()
        Me.tab3_NextBt = New System.Windows.Forms.Button()
        Me.SplitContainer9 = New System.Windows.Forms.SplitContainer()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.SplitContainer11 = New System.Windows.Forms.SplitContainer()
        Me.MultiOptionList = New System.Windows.Forms.CheckedListBox()
        Me.mydatagrid = New System.Windows.Forms.DataGridView()
        Me.datagridmenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ShowErrorRowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowAllRowsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.AutoSizeColumnsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_data_2 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton11 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.scanbutton_small = New System.Windows.Forms.ToolStripButton()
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
        Me.SplitContainer12 = New System.Windows.Forms.SplitContainer()
        Me.ShowCondi = New System.Windows.Forms.Button()
        Me.SplitContainer13 = New System.Windows.Forms.SplitContainer()
        Me.piclist_cont = New System.Windows.Forms.GroupBox()
        Me.SplitContainer14 = New System.Windows.Forms.SplitContainer()
        Me.piclist = New System.Windows.Forms.DataGridView()
        Me.State = New System.Windows.Forms.DataGridViewImageColumn()
        Me.FileName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Createdate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.path = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.monitorMsgLb = New System.Windows.Forms.ToolStripStatusLabel()
        Me.watchpathlb = New System.Windows.Forms.ToolStripStatusLabel()
        Me.importToolStrip = New System.Windows.Forms.ToolStrip()
        Me.clearListBt = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.browseFileBt = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.monitorBt = New System.Windows.Forms.ToolStripButton()
        Me.stopMonitorBt = New System.Windows.Forms.ToolStripButton()
        Me.watchinfo = New System.Windows.Forms.RichTextBox()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.Condtion_event = New System.Windows.Forms.ComboBox()
        Me.condition_logic = New System.Windows.Forms.ComboBox()
        Me.condition_value = New System.Windows.Forms.ComboBox()
        Me.condition_que = New System.Windows.Forms.ComboBox()
        Me.validcdt_no = New System.Windows.Forms.Label()
        Me.validcdt_lb = New System.Windows.Forms.Label()
        Me.condition_del = New System.Windows.Forms.Button()
        Me.add_cdt_b = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.conditionlist = New System.Windows.Forms.ListBox()
        Me.datagrid_sta = New System.Windows.Forms.StatusStrip()
        Me.TotalRow_lb = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ErrorRowDisplay = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ItemError_lb = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ItemErrorDisplay = New System.Windows.Forms.ToolStripStatusLabel()
        Me.readresult = New System.Windows.Forms.ToolStripStatusLabel()
        Me.omrprogressbar = New System.Windows.Forms.ToolStripProgressBar()
        Me.SplitContainer_image_top = New System.Windows.Forms.SplitContainer()
        Me.DsSet = New System.Windows.Forms.TabControl()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.SplitContainer8 = New System.Windows.Forms.SplitContainer()
        Me.viewerscontainer = New System.Windows.Forms.SplitContainer()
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
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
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
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.quelist = New System.Windows.Forms.TreeView()
        Me.menuforpapaerlist = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.LoadThisPaperToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.addNewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mainImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStrip_que = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Buttoncopy = New System.Windows.Forms.Button()
        Me.prepaperpath = New System.Windows.Forms.Label()
        Me.info_databaseready = New System.Windows.Forms.Label()
        Me.encryp_bt = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.reg_user = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Version_lb = New System.Windows.Forms.Label()
        Me.info_adddate = New System.Windows.Forms.Label()
        Me.info_specsetting = New System.Windows.Forms.Label()
        Me.info_autocorrect = New System.Windows.Forms.Label()
        Me.info_autorotate = New System.Windows.Forms.Label()
        Me.info_question = New System.Windows.Forms.Label()
        Me.info_totalrow = New System.Windows.Forms.Label()
        Me.info_linestyle = New System.Windows.Forms.Label()
        Me.info_page = New System.Windows.Forms.Label()
        Me.info_title = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Buttonmodifytemplate = New System.Windows.Forms.Button()
        Me.deletepaperbt = New System.Windows.Forms.Button()
        Me.papersettingbt = New System.Windows.Forms.Button()
        Me.openpaperbt = New System.Windows.Forms.Button()
        Me.action_lb = New System.Windows.Forms.Label()
        Me.paperpreview_lb = New System.Windows.Forms.Label()
        Me.paperinfo_lb = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.paperpreview = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.reportQue = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.reportQueMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.reportque_EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.reportque_DeleteToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip2 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.queselected = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStrip_filter = New System.Windows.Forms.ToolStrip()
        Me.selectallquebt = New System.Windows.Forms.ToolStripButton()
        Me.addspecquebt = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.input_quescore = New System.Windows.Forms.ToolStripTextBox()
        Me.setquevaluebt = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.savescore_bt = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.tab4_PreBt = New System.Windows.Forms.Button()
        Me.tab4_NextBt = New System.Windows.Forms.Button()
        Me.SplitContainer6 = New System.Windows.Forms.SplitContainer()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox_MainSetting = New System.Windows.Forms.GroupBox()
        Me.exportdata_link = New System.Windows.Forms.LinkLabel()
        Me.Showrank_2 = New System.Windows.Forms.RadioButton()
        Me.showrank_1 = New System.Windows.Forms.RadioButton()
        Me.ListOrder_lb = New System.Windows.Forms.Label()
        Me.AutoPageSize = New System.Windows.Forms.CheckBox()
        Me.Identity = New System.Windows.Forms.ComboBox()
        Me.outputtitle = New System.Windows.Forms.TextBox()
        Me.Identity_lb = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.PageSize_lb = New System.Windows.Forms.Label()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.PageSize = New System.Windows.Forms.TextBox()
        Me.outputformat = New System.Windows.Forms.ComboBox()
        Me.savepath = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.GroupBox_OtherVariable = New System.Windows.Forms.GroupBox()
        Me.additionalvalue = New System.Windows.Forms.DataGridView()
        Me.deleteit2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox_DataOrder = New System.Windows.Forms.GroupBox()
        Me.sortordergrid = New System.Windows.Forms.DataGridView()
        Me.DeleteIt = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.SortOrder = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Buttondone = New System.Windows.Forms.Button()
        Me.tab5_PreBt = New System.Windows.Forms.Button()
        Me.SplitContainer_image_main = New System.Windows.Forms.SplitContainer()
        Me.indexinglog = New System.Windows.Forms.RichTextBox()
        Me.toolstrip_indexing = New System.Windows.Forms.ToolStrip()
        Me.clearlog_bt = New System.Windows.Forms.ToolStripButton()
        Me.savelog_bt = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.indexingpro = New System.Windows.Forms.ToolStripProgressBar()
        Me.Percentage_lb = New System.Windows.Forms.ToolStripLabel()
        Me.ReportConfigWrapper1 = New ReportPluginAPI.ReportConfigWrapper()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripDropDownButton2 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.OpenQuestionaireToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewQuestionaireToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripDropDownButton3 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.CreateTemplateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InputAnswersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModifyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripDropDownButton4 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.SelectTemplateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModifyTemplateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripDropDownButton5 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripMenuItemlang = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnglishToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.chtToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.chsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectScannerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GolbalSettingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripDropDownButton6 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.UsersGuideToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VisitBkksscomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.aboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.addpaperbt = New System.Windows.Forms.ToolStripButton()
        Me.edittemplatebt = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.scanbutton_big = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton18 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        Me.exportData = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton8 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton10 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton9 = New System.Windows.Forms.ToolStripButton()
        Me.stabar = New System.Windows.Forms.StatusStrip()
        Me.stalab1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.curpath_lb = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ErrDisplay = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sharedprogressbar = New System.Windows.Forms.ToolStripProgressBar()
        Me.MainTabControl = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip()
        Me.indexingdeslb = New System.Windows.Forms.ToolStripLabel()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.ofd1 = New System.Windows.Forms.OpenFileDialog()
        Me.ofd2 = New System.Windows.Forms.OpenFileDialog()
        Me.sfd1 = New System.Windows.Forms.SaveFileDialog()
        Me.ToolStripButton19 = New System.Windows.Forms.ToolStripButton()
        Me.Listener = New System.Windows.Forms.Timer(Me.components)
        Me.TimerForAutoSelection = New System.Windows.Forms.Timer(Me.components)
        Me.regtimer = New System.Windows.Forms.Timer(Me.components)
        Me.DynamicString1 = New Dordatec.DynamicString()
        Me.SplitContainer5.Panel1.SuspendLayout()
        Me.SplitContainer5.Panel2.SuspendLayout()
        Me.SplitContainer5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.reportdatalist, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip_sql_result.SuspendLayout()
        Me.SplitContainer7.Panel1.SuspendLayout()
        Me.SplitContainer7.Panel2.SuspendLayout()
        Me.SplitContainer7.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        CType(Me.temp_preview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SplitContainer9.Panel1.SuspendLayout()
        Me.SplitContainer9.Panel2.SuspendLayout()
        Me.SplitContainer9.SuspendLayout()
        Me.SplitContainer11.Panel1.SuspendLayout()
        Me.SplitContainer11.Panel2.SuspendLayout()
        Me.SplitContainer11.SuspendLayout()
        CType(Me.mydatagrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.datagridmenu.SuspendLayout()
        Me.ToolStrip_data_2.SuspendLayout()
        Me.SplitContainer12.Panel1.SuspendLayout()
        Me.SplitContainer12.Panel2.SuspendLayout()
        Me.SplitContainer12.SuspendLayout()
        Me.SplitContainer13.Panel1.SuspendLayout()
        Me.SplitContainer13.Panel2.SuspendLayout()
        Me.SplitContainer13.SuspendLayout()
        Me.piclist_cont.SuspendLayout()
        Me.SplitContainer14.Panel1.SuspendLayout()
        Me.SplitContainer14.Panel2.SuspendLayout()
        Me.SplitContainer14.SuspendLayout()
        CType(Me.piclist, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.importToolStrip.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.datagrid_sta.SuspendLayout()
        Me.SplitContainer_image_top.Panel1.SuspendLayout()
        Me.SplitContainer_image_top.Panel2.SuspendLayout()
        Me.SplitContainer_image_top.SuspendLayout()
        Me.DsSet.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.SplitContainer8.Panel1.SuspendLayout()
        Me.SplitContainer8.Panel2.SuspendLayout()
        Me.SplitContainer8.SuspendLayout()
        Me.viewerscontainer.SuspendLayout()
        Me.SplitContainer10.Panel1.SuspendLayout()
        Me.SplitContainer10.Panel2.SuspendLayout()
        Me.SplitContainer10.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        CType(Me.Trackminlength, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackMinPercent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Tracknoofmean, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox8.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.ToolStrip_data_viewer.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.menuforpapaerlist.SuspendLayout()
        Me.ToolStrip_que.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.paperpreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.reportQue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.reportQueMenu.SuspendLayout()
        Me.StatusStrip2.SuspendLayout()
        Me.ToolStrip_filter.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SplitContainer6.Panel1.SuspendLayout()
        Me.SplitContainer6.Panel2.SuspendLayout()
        Me.SplitContainer6.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox_MainSetting.SuspendLayout()
        Me.GroupBox_OtherVariable.SuspendLayout()
        CType(Me.additionalvalue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox_DataOrder.SuspendLayout()
        CType(Me.sortordergrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer_image_main.Panel1.SuspendLayout()
        Me.SplitContainer_image_main.Panel2.SuspendLayout()
        Me.SplitContainer_image_main.SuspendLayout()
        Me.toolstrip_indexing.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.stabar.SuspendLayout()
        Me.MainTabControl.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.ToolStrip3.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer5
        '
        resources.ApplyResources(Me.SplitContainer5, "SplitContainer5")
        Me.SplitContainer5.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer5.Name = "SplitContainer5"
        '
        'SplitContainer5.Panel1
        '
        Me.SplitContainer5.Panel1.Controls.Add(Me.Button17)
        Me.SplitContainer5.Panel1.Controls.Add(Me.Panel6)
        Me.SplitContainer5.Panel1.Controls.Add(Me.PictureBox3)
        Me.SplitContainer5.Panel1.Controls.Add(Me.Panel5)
        Me.SplitContainer5.Panel1.Controls.Add(Me.Panel3)
        Me.SplitContainer5.Panel1.Controls.Add(Me.PictureBox2)
        Me.SplitContainer5.Panel1.Controls.Add(Me.Panel2)
        '
        'SplitContainer5.Panel2
        '
        Me.SplitContainer5.Panel2.Controls.Add(Me.reportdatalist)
        Me.SplitContainer5.Panel2.Controls.Add(Me.StatusStrip_sql_result)
        '
        'Button17
        '
        resources.ApplyResources(Me.Button17, "Button17")
        Me.Button17.Name = "Button17"
        Me.Button17.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        resources.ApplyResources(Me.Panel6, "Panel6")
        Me.Panel6.Controls.Add(Me.Button19)
        Me.Panel6.Controls.Add(Me.Button4)
        Me.Panel6.Controls.Add(Me.Button18)
        Me.Panel6.Controls.Add(Me.Label53)
        Me.Panel6.Controls.Add(Me.sqlstep2)
        Me.Panel6.Controls.Add(Me.sql)
        Me.Panel6.Name = "Panel6"
        '
        'Button19
        '
        resources.ApplyResources(Me.Button19, "Button19")
        Me.Button19.Name = "Button19"
        Me.Button19.UseVisualStyleBackColor = True
        '
        'Button4
        '
        resources.ApplyResources(Me.Button4, "Button4")
        Me.Button4.Name = "Button4"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button18
        '
        resources.ApplyResources(Me.Button18, "Button18")
        Me.Button18.Name = "Button18"
        Me.Button18.UseVisualStyleBackColor = True
        '
        'Label53
        '
        resources.ApplyResources(Me.Label53, "Label53")
        Me.Label53.Name = "Label53"
        '
        'sqlstep2
        '
        Me.sqlstep2.FormattingEnabled = True
        resources.ApplyResources(Me.sqlstep2, "sqlstep2")
        Me.sqlstep2.Name = "sqlstep2"
        '
        'sql
        '
        resources.ApplyResources(Me.sql, "sql")
        Me.sql.Name = "sql"
        '
        'PictureBox3
        '
        resources.ApplyResources(Me.PictureBox3, "PictureBox3")
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.TabStop = False
        '
        'Panel5
        '
        resources.ApplyResources(Me.Panel5, "Panel5")
        Me.Panel5.Controls.Add(Me.Label52)
        Me.Panel5.Controls.Add(Me.sqlinput3)
        Me.Panel5.Name = "Panel5"
        '
        'Label52
        '
        resources.ApplyResources(Me.Label52, "Label52")
        Me.Label52.Name = "Label52"
        '
        'sqlinput3
        '
        Me.sqlinput3.FormattingEnabled = True
        resources.ApplyResources(Me.sqlinput3, "sqlinput3")
        Me.sqlinput3.Name = "sqlinput3"
        '
        'Panel3
        '
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.sqlinput2)
        Me.Panel3.Name = "Panel3"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'sqlinput2
        '
        Me.sqlinput2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.sqlinput2.FormattingEnabled = True
        Me.sqlinput2.Items.AddRange(New Object() {resources.GetString("sqlinput2.Items"), resources.GetString("sqlinput2.Items1"), resources.GetString("sqlinput2.Items2"), resources.GetString("sqlinput2.Items3")})
        resources.ApplyResources(Me.sqlinput2, "sqlinput2")
        Me.sqlinput2.Name = "sqlinput2"
        '
        'PictureBox2
        '
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BackgroundImage = My.Resources.Resources.bg
        Me.Panel2.Controls.Add(Me.Label51)
        Me.Panel2.Controls.Add(Me.sqlinput1)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'Label51
        '
        resources.ApplyResources(Me.Label51, "Label51")
        Me.Label51.Name = "Label51"
        '
        'sqlinput1
        '
        Me.sqlinput1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.sqlinput1.FormattingEnabled = True
        resources.ApplyResources(Me.sqlinput1, "sqlinput1")
        Me.sqlinput1.Name = "sqlinput1"
        '
        'reportdatalist
        '
        Me.reportdatalist.AllowUserToAddRows = False
        Me.reportdatalist.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.reportdatalist, "reportdatalist")
        Me.reportdatalist.Name = "reportdatalist"
        Me.reportdatalist.ReadOnly = True
        Me.reportdatalist.RowTemplate.Height = 24
        '
        'StatusStrip_sql_result
        '
        Me.StatusStrip_sql_result.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.reportdatacount})
        resources.ApplyResources(Me.StatusStrip_sql_result, "StatusStrip_sql_result")
        Me.StatusStrip_sql_result.Name = "StatusStrip_sql_result"
        Me.StatusStrip_sql_result.SizingGrip = False
        '
        'reportdatacount
        '
        Me.reportdatacount.Name = "reportdatacount"
        resources.ApplyResources(Me.reportdatacount, "reportdatacount")
        '
        'SplitContainer7
        '
        resources.ApplyResources(Me.SplitContainer7, "SplitContainer7")
        Me.SplitContainer7.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer7.Name = "SplitContainer7"
        '
        'SplitContainer7.Panel1
        '
        Me.SplitContainer7.Panel1.Controls.Add(Me.GroupBox9)
        Me.SplitContainer7.Panel1.Controls.Add(Me.PictureBox5)
        Me.SplitContainer7.Panel1.Controls.Add(Me.GroupBox4)
        Me.SplitContainer7.Panel1.Controls.Add(Me.PictureBox4)
        Me.SplitContainer7.Panel1.Controls.Add(Me.GroupBox1)
        '
        'SplitContainer7.Panel2
        '
        Me.SplitContainer7.Panel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SplitContainer7.Panel2.Controls.Add(Me.tab3_NextBt)
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.temp_preview)
        resources.ApplyResources(Me.GroupBox9, "GroupBox9")
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.TabStop = False
        '
        'temp_preview
        '
        resources.ApplyResources(Me.temp_preview, "temp_preview")
        Me.temp_preview.Name = "temp_preview"
        Me.temp_preview.TabStop = False
        '
        'PictureBox5
        '
        resources.ApplyResources(Me.PictureBox5, "PictureBox5")
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.reportid)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.temp_description)
        Me.GroupBox4.Controls.Add(Me.ReportConfigWrapper1)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'reportid
        '
        resources.ApplyResources(Me.reportid, "reportid")
        Me.reportid.Name = "reportid"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'temp_description
        '
        Me.temp_description.BackColor = System.Drawing.Color.White
        Me.temp_description.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.temp_description, "temp_description")
        Me.temp_description.Name = "temp_description"
        Me.temp_description.ReadOnly = True
        '
        'PictureBox4
        '
        resources.ApplyResources(Me.PictureBox4, "PictureBox4")
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.reportlist)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'reportlist
        '
        Me.reportlist.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.reportlist.LineColor = System.Drawing.Color.DimGray
        resources.ApplyResources(Me.reportlist, "reportlist")
        Me.reportlist.Name = "reportlist"
        Me.reportlist.ShowRootLines = False
        '
        'tab3_NextBt
        '
        resources.ApplyResources(Me.tab3_NextBt, "tab3_NextBt")
        Me.tab3_NextBt.Image = My.Resources.Resources.arrow_forward_16
        Me.tab3_NextBt.Name = "tab3_NextBt"
        Me.tab3_NextBt.UseVisualStyleBackColor = True
        '
        'SplitContainer9
        '
        resources.ApplyResources(Me.SplitContainer9, "SplitContainer9")
        Me.SplitContainer9.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer9.Name = "SplitContainer9"
        '
        'SplitContainer9.Panel1
        '
        Me.SplitContainer9.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SplitContainer9.Panel1.Controls.Add(Me.Panel7)
        Me.SplitContainer9.Panel1Collapsed = True
        '
        'SplitContainer9.Panel2
        '
        Me.SplitContainer9.Panel2.Controls.Add(Me.SplitContainer11)
        Me.SplitContainer9.Panel2.Controls.Add(Me.datagrid_sta)
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.White
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Panel7, "Panel7")
        Me.Panel7.Name = "Panel7"
        '
        'SplitContainer11
        '
        resources.ApplyResources(Me.SplitContainer11, "SplitContainer11")
        Me.SplitContainer11.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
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
        Me.SplitContainer11.Panel2.Controls.Add(Me.SplitContainer12)
        '
        'MultiOptionList
        '
        Me.MultiOptionList.FormattingEnabled = True
        Me.MultiOptionList.Items.AddRange(New Object() {resources.GetString("MultiOptionList.Items"), resources.GetString("MultiOptionList.Items1"), resources.GetString("MultiOptionList.Items2")})
        resources.ApplyResources(Me.MultiOptionList, "MultiOptionList")
        Me.MultiOptionList.Name = "MultiOptionList"
        '
        'mydatagrid
        '
        Me.mydatagrid.AllowUserToResizeRows = False
        Me.mydatagrid.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.mydatagrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.mydatagrid.ContextMenuStrip = Me.datagridmenu
        resources.ApplyResources(Me.mydatagrid, "mydatagrid")
        Me.mydatagrid.GridColor = System.Drawing.SystemColors.ButtonFace
        Me.mydatagrid.Name = "mydatagrid"
        Me.mydatagrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.mydatagrid.RowTemplate.Height = 24
        '
        'datagridmenu
        '
        Me.datagridmenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowErrorRowToolStripMenuItem, Me.ShowAllRowsToolStripMenuItem, Me.DelToolStripMenuItem, Me.SaveToolStripMenuItem, Me.ToolStripSeparator10, Me.SaveToolStripMenuItem1, Me.ToolStripSeparator11, Me.SaveToolStripMenuItem2, Me.ToolStripSeparator12, Me.AutoSizeColumnsToolStripMenuItem})
        Me.datagridmenu.Name = "menu1"
        resources.ApplyResources(Me.datagridmenu, "datagridmenu")
        '
        'ShowErrorRowToolStripMenuItem
        '
        Me.ShowErrorRowToolStripMenuItem.Image = My.Resources.Resources.icon_for_omr_24deselect1
        Me.ShowErrorRowToolStripMenuItem.Name = "ShowErrorRowToolStripMenuItem"
        resources.ApplyResources(Me.ShowErrorRowToolStripMenuItem, "ShowErrorRowToolStripMenuItem")
        '
        'ShowAllRowsToolStripMenuItem
        '
        Me.ShowAllRowsToolStripMenuItem.Image = My.Resources.Resources.icon_for_omr_24selectall
        Me.ShowAllRowsToolStripMenuItem.Name = "ShowAllRowsToolStripMenuItem"
        resources.ApplyResources(Me.ShowAllRowsToolStripMenuItem, "ShowAllRowsToolStripMenuItem")
        '
        'DelToolStripMenuItem
        '
        Me.DelToolStripMenuItem.Image = My.Resources.Resources.icon_for_omr_24deletepaper
        Me.DelToolStripMenuItem.Name = "DelToolStripMenuItem"
        resources.ApplyResources(Me.DelToolStripMenuItem, "DelToolStripMenuItem")
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Image = My.Resources.Resources.icon_for_omr_24delete
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        resources.ApplyResources(Me.SaveToolStripMenuItem, "SaveToolStripMenuItem")
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        resources.ApplyResources(Me.ToolStripSeparator10, "ToolStripSeparator10")
        '
        'SaveToolStripMenuItem1
        '
        Me.SaveToolStripMenuItem1.Image = My.Resources.Resources.icon_for_omr_24settoans
        Me.SaveToolStripMenuItem1.Name = "SaveToolStripMenuItem1"
        resources.ApplyResources(Me.SaveToolStripMenuItem1, "SaveToolStripMenuItem1")
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        resources.ApplyResources(Me.ToolStripSeparator11, "ToolStripSeparator11")
        '
        'SaveToolStripMenuItem2
        '
        Me.SaveToolStripMenuItem2.Image = My.Resources.Resources.icon_for_omr_24save
        Me.SaveToolStripMenuItem2.Name = "SaveToolStripMenuItem2"
        resources.ApplyResources(Me.SaveToolStripMenuItem2, "SaveToolStripMenuItem2")
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        resources.ApplyResources(Me.ToolStripSeparator12, "ToolStripSeparator12")
        '
        'AutoSizeColumnsToolStripMenuItem
        '
        Me.AutoSizeColumnsToolStripMenuItem.Image = My.Resources.Resources.fit
        Me.AutoSizeColumnsToolStripMenuItem.Name = "AutoSizeColumnsToolStripMenuItem"
        resources.ApplyResources(Me.AutoSizeColumnsToolStripMenuItem, "AutoSizeColumnsToolStripMenuItem")
        '
        'ToolStrip_data_2
        '
        Me.ToolStrip_data_2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton11, Me.ToolStripSeparator9, Me.scanbutton_small, Me.ToolStripButton14, Me.ToolStripSeparator7, Me.autoselect_mu, Me.ToolStripSeparator22, Me.ToolStripButton15, Me.ToolStripButton13, Me.ToolStripSeparator14, Me.ToolStripButton21, Me.ToolStripSeparator17, Me.ToolStripButton25, Me.ToolStripSeparator5, Me.ToolStripSplitButton1})
        Me.ToolStrip_data_2.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        resources.ApplyResources(Me.ToolStrip_data_2, "ToolStrip_data_2")
        Me.ToolStrip_data_2.Name = "ToolStrip_data_2"
        '
        'ToolStripButton11
        '
        resources.ApplyResources(Me.ToolStripButton11, "ToolStripButton11")
        Me.ToolStripButton11.Name = "ToolStripButton11"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        resources.ApplyResources(Me.ToolStripSeparator9, "ToolStripSeparator9")
        '
        'scanbutton_small
        '
        Me.scanbutton_small.Image = My.Resources.Resources.scanning
        Me.scanbutton_small.Name = "scanbutton_small"
        resources.ApplyResources(Me.scanbutton_small, "scanbutton_small")
        '
        'ToolStripButton14
        '
        resources.ApplyResources(Me.ToolStripButton14, "ToolStripButton14")
        Me.ToolStripButton14.Name = "ToolStripButton14"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        '
        'autoselect_mu
        '
        Me.autoselect_mu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllRowsToolStripMenuItem, Me.ErrorItemsToolStripMenuItem, Me.BlankItemsToolStripMenuItem, Me.DuplicateItemsToolStripMenuItem, Me.RandomToolStripMenuItem, Me.ToolStripSeparator23, Me.ClearFootprintToolStripMenuItem})
        Me.autoselect_mu.Image = My.Resources.Resources.tip
        resources.ApplyResources(Me.autoselect_mu, "autoselect_mu")
        Me.autoselect_mu.Name = "autoselect_mu"
        '
        'AllRowsToolStripMenuItem
        '
        Me.AllRowsToolStripMenuItem.Name = "AllRowsToolStripMenuItem"
        resources.ApplyResources(Me.AllRowsToolStripMenuItem, "AllRowsToolStripMenuItem")
        '
        'ErrorItemsToolStripMenuItem
        '
        Me.ErrorItemsToolStripMenuItem.Name = "ErrorItemsToolStripMenuItem"
        resources.ApplyResources(Me.ErrorItemsToolStripMenuItem, "ErrorItemsToolStripMenuItem")
        '
        'BlankItemsToolStripMenuItem
        '
        Me.BlankItemsToolStripMenuItem.Name = "BlankItemsToolStripMenuItem"
        resources.ApplyResources(Me.BlankItemsToolStripMenuItem, "BlankItemsToolStripMenuItem")
        '
        'DuplicateItemsToolStripMenuItem
        '
        Me.DuplicateItemsToolStripMenuItem.Name = "DuplicateItemsToolStripMenuItem"
        resources.ApplyResources(Me.DuplicateItemsToolStripMenuItem, "DuplicateItemsToolStripMenuItem")
        '
        'RandomToolStripMenuItem
        '
        Me.RandomToolStripMenuItem.Name = "RandomToolStripMenuItem"
        resources.ApplyResources(Me.RandomToolStripMenuItem, "RandomToolStripMenuItem")
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        resources.ApplyResources(Me.ToolStripSeparator23, "ToolStripSeparator23")
        '
        'ClearFootprintToolStripMenuItem
        '
        Me.ClearFootprintToolStripMenuItem.Name = "ClearFootprintToolStripMenuItem"
        resources.ApplyResources(Me.ClearFootprintToolStripMenuItem, "ClearFootprintToolStripMenuItem")
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        resources.ApplyResources(Me.ToolStripSeparator22, "ToolStripSeparator22")
        '
        'ToolStripButton15
        '
        resources.ApplyResources(Me.ToolStripButton15, "ToolStripButton15")
        Me.ToolStripButton15.Name = "ToolStripButton15"
        '
        'ToolStripButton13
        '
        resources.ApplyResources(Me.ToolStripButton13, "ToolStripButton13")
        Me.ToolStripButton13.Name = "ToolStripButton13"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        resources.ApplyResources(Me.ToolStripSeparator14, "ToolStripSeparator14")
        '
        'ToolStripButton21
        '
        Me.ToolStripButton21.Image = My.Resources.Resources.go_24
        resources.ApplyResources(Me.ToolStripButton21, "ToolStripButton21")
        Me.ToolStripButton21.Name = "ToolStripButton21"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        resources.ApplyResources(Me.ToolStripSeparator17, "ToolStripSeparator17")
        '
        'ToolStripButton25
        '
        Me.ToolStripButton25.Image = My.Resources.Resources.refresh1
        Me.ToolStripButton25.Name = "ToolStripButton25"
        resources.ApplyResources(Me.ToolStripButton25, "ToolStripButton25")
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'ToolStripSplitButton1
        '
        Me.ToolStripSplitButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AutoRotateToolStripMenuItem, Me.AutoCorrectToolStripMenuItem, Me.autotraceToolStripMenuItem, Me.DeleteBordersToolStripMenuItem, Me.subtractsample_bt, Me.ToolStripSeparator20, Me.settingToolStripMenuItem})
        resources.ApplyResources(Me.ToolStripSplitButton1, "ToolStripSplitButton1")
        Me.ToolStripSplitButton1.Name = "ToolStripSplitButton1"
        '
        'AutoRotateToolStripMenuItem
        '
        Me.AutoRotateToolStripMenuItem.Name = "AutoRotateToolStripMenuItem"
        resources.ApplyResources(Me.AutoRotateToolStripMenuItem, "AutoRotateToolStripMenuItem")
        '
        'AutoCorrectToolStripMenuItem
        '
        Me.AutoCorrectToolStripMenuItem.Name = "AutoCorrectToolStripMenuItem"
        resources.ApplyResources(Me.AutoCorrectToolStripMenuItem, "AutoCorrectToolStripMenuItem")
        '
        'autotraceToolStripMenuItem
        '
        Me.autotraceToolStripMenuItem.Name = "autotraceToolStripMenuItem"
        resources.ApplyResources(Me.autotraceToolStripMenuItem, "autotraceToolStripMenuItem")
        '
        'DeleteBordersToolStripMenuItem
        '
        Me.DeleteBordersToolStripMenuItem.Image = My.Resources.Resources.ok1
        Me.DeleteBordersToolStripMenuItem.Name = "DeleteBordersToolStripMenuItem"
        resources.ApplyResources(Me.DeleteBordersToolStripMenuItem, "DeleteBordersToolStripMenuItem")
        '
        'subtractsample_bt
        '
        Me.subtractsample_bt.Name = "subtractsample_bt"
        resources.ApplyResources(Me.subtractsample_bt, "subtractsample_bt")
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        resources.ApplyResources(Me.ToolStripSeparator20, "ToolStripSeparator20")
        '
        'settingToolStripMenuItem
        '
        Me.settingToolStripMenuItem.Name = "settingToolStripMenuItem"
        resources.ApplyResources(Me.settingToolStripMenuItem, "settingToolStripMenuItem")
        '
        'SplitContainer12
        '
        resources.ApplyResources(Me.SplitContainer12, "SplitContainer12")
        Me.SplitContainer12.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer12.Name = "SplitContainer12"
        '
        'SplitContainer12.Panel1
        '
        Me.SplitContainer12.Panel1.Controls.Add(Me.ShowCondi)
        '
        'SplitContainer12.Panel2
        '
        Me.SplitContainer12.Panel2.Controls.Add(Me.SplitContainer13)
        '
        'ShowCondi
        '
        resources.ApplyResources(Me.ShowCondi, "ShowCondi")
        Me.ShowCondi.Image = My.Resources.Resources.arrow_back_16
        Me.ShowCondi.Name = "ShowCondi"
        Me.ShowCondi.UseVisualStyleBackColor = True
        '
        'SplitContainer13
        '
        resources.ApplyResources(Me.SplitContainer13, "SplitContainer13")
        Me.SplitContainer13.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer13.Name = "SplitContainer13"
        '
        'SplitContainer13.Panel1
        '
        Me.SplitContainer13.Panel1.Controls.Add(Me.piclist_cont)
        '
        'SplitContainer13.Panel2
        '
        Me.SplitContainer13.Panel2.Controls.Add(Me.GroupBox12)
        '
        'piclist_cont
        '
        Me.piclist_cont.Controls.Add(Me.SplitContainer14)
        resources.ApplyResources(Me.piclist_cont, "piclist_cont")
        Me.piclist_cont.Name = "piclist_cont"
        Me.piclist_cont.TabStop = False
        '
        'SplitContainer14
        '
        resources.ApplyResources(Me.SplitContainer14, "SplitContainer14")
        Me.SplitContainer14.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer14.Name = "SplitContainer14"
        '
        'SplitContainer14.Panel1
        '
        Me.SplitContainer14.Panel1.Controls.Add(Me.piclist)
        Me.SplitContainer14.Panel1.Controls.Add(Me.StatusStrip1)
        Me.SplitContainer14.Panel1.Controls.Add(Me.importToolStrip)
        '
        'SplitContainer14.Panel2
        '
        Me.SplitContainer14.Panel2.Controls.Add(Me.watchinfo)
        Me.SplitContainer14.Panel2Collapsed = True
        '
        'piclist
        '
        Me.piclist.AllowUserToAddRows = False
        Me.piclist.AllowUserToResizeRows = False
        Me.piclist.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.piclist.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.piclist.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.piclist.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.State, Me.FileName, Me.Createdate, Me.path})
        resources.ApplyResources(Me.piclist, "piclist")
        Me.piclist.GridColor = System.Drawing.SystemColors.ControlLightLight
        Me.piclist.Name = "piclist"
        Me.piclist.ReadOnly = True
        Me.piclist.RowHeadersVisible = False
        Me.piclist.RowTemplate.Height = 24
        Me.piclist.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'State
        '
        Me.State.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        DataGridViewCellStyle4.NullValue = Nothing
        Me.State.DefaultCellStyle = DataGridViewCellStyle4
        Me.State.FillWeight = 45.0!
        resources.ApplyResources(Me.State, "State")
        Me.State.Name = "State"
        Me.State.ReadOnly = True
        '
        'FileName
        '
        resources.ApplyResources(Me.FileName, "FileName")
        Me.FileName.Name = "FileName"
        Me.FileName.ReadOnly = True
        '
        'Createdate
        '
        resources.ApplyResources(Me.Createdate, "Createdate")
        Me.Createdate.Name = "Createdate"
        Me.Createdate.ReadOnly = True
        '
        'path
        '
        resources.ApplyResources(Me.path, "path")
        Me.path.Name = "path"
        Me.path.ReadOnly = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.monitorMsgLb, Me.watchpathlb})
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'monitorMsgLb
        '
        Me.monitorMsgLb.Name = "monitorMsgLb"
        resources.ApplyResources(Me.monitorMsgLb, "monitorMsgLb")
        '
        'watchpathlb
        '
        Me.watchpathlb.Name = "watchpathlb"
        resources.ApplyResources(Me.watchpathlb, "watchpathlb")
        '
        'importToolStrip
        '
        Me.importToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.clearListBt, Me.ToolStripSeparator25, Me.browseFileBt, Me.ToolStripSeparator26, Me.monitorBt, Me.stopMonitorBt})
        resources.ApplyResources(Me.importToolStrip, "importToolStrip")
        Me.importToolStrip.Name = "importToolStrip"
        '
        'clearListBt
        '
        Me.clearListBt.Image = My.Resources.Resources.fail
        resources.ApplyResources(Me.clearListBt, "clearListBt")
        Me.clearListBt.Name = "clearListBt"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        resources.ApplyResources(Me.ToolStripSeparator25, "ToolStripSeparator25")
        '
        'browseFileBt
        '
        Me.browseFileBt.Image = My.Resources.Resources.image
        resources.ApplyResources(Me.browseFileBt, "browseFileBt")
        Me.browseFileBt.Name = "browseFileBt"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        resources.ApplyResources(Me.ToolStripSeparator26, "ToolStripSeparator26")
        '
        'monitorBt
        '
        Me.monitorBt.Image = My.Resources.Resources.monitor
        resources.ApplyResources(Me.monitorBt, "monitorBt")
        Me.monitorBt.Name = "monitorBt"
        '
        'stopMonitorBt
        '
        Me.stopMonitorBt.Image = My.Resources.Resources.stop_error
        resources.ApplyResources(Me.stopMonitorBt, "stopMonitorBt")
        Me.stopMonitorBt.Name = "stopMonitorBt"
        '
        'watchinfo
        '
        resources.ApplyResources(Me.watchinfo, "watchinfo")
        Me.watchinfo.Name = "watchinfo"
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.Condtion_event)
        Me.GroupBox12.Controls.Add(Me.condition_logic)
        Me.GroupBox12.Controls.Add(Me.condition_value)
        Me.GroupBox12.Controls.Add(Me.condition_que)
        Me.GroupBox12.Controls.Add(Me.validcdt_no)
        Me.GroupBox12.Controls.Add(Me.validcdt_lb)
        Me.GroupBox12.Controls.Add(Me.condition_del)
        Me.GroupBox12.Controls.Add(Me.add_cdt_b)
        Me.GroupBox12.Controls.Add(Me.Label4)
        Me.GroupBox12.Controls.Add(Me.Label2)
        Me.GroupBox12.Controls.Add(Me.Label5)
        Me.GroupBox12.Controls.Add(Me.Label1)
        Me.GroupBox12.Controls.Add(Me.conditionlist)
        resources.ApplyResources(Me.GroupBox12, "GroupBox12")
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.TabStop = False
        '
        'Condtion_event
        '
        Me.Condtion_event.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Condtion_event.FormattingEnabled = True
        Me.Condtion_event.Items.AddRange(New Object() {resources.GetString("Condtion_event.Items"), resources.GetString("Condtion_event.Items1")})
        resources.ApplyResources(Me.Condtion_event, "Condtion_event")
        Me.Condtion_event.Name = "Condtion_event"
        '
        'condition_logic
        '
        Me.condition_logic.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.condition_logic.FormattingEnabled = True
        Me.condition_logic.Items.AddRange(New Object() {resources.GetString("condition_logic.Items"), resources.GetString("condition_logic.Items1"), resources.GetString("condition_logic.Items2"), resources.GetString("condition_logic.Items3"), resources.GetString("condition_logic.Items4"), resources.GetString("condition_logic.Items5")})
        resources.ApplyResources(Me.condition_logic, "condition_logic")
        Me.condition_logic.Name = "condition_logic"
        '
        'condition_value
        '
        Me.condition_value.FormattingEnabled = True
        Me.condition_value.Items.AddRange(New Object() {resources.GetString("condition_value.Items"), resources.GetString("condition_value.Items1"), resources.GetString("condition_value.Items2")})
        resources.ApplyResources(Me.condition_value, "condition_value")
        Me.condition_value.Name = "condition_value"
        '
        'condition_que
        '
        Me.condition_que.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.condition_que.FormattingEnabled = True
        resources.ApplyResources(Me.condition_que, "condition_que")
        Me.condition_que.Name = "condition_que"
        '
        'validcdt_no
        '
        resources.ApplyResources(Me.validcdt_no, "validcdt_no")
        Me.validcdt_no.Name = "validcdt_no"
        '
        'validcdt_lb
        '
        resources.ApplyResources(Me.validcdt_lb, "validcdt_lb")
        Me.validcdt_lb.Name = "validcdt_lb"
        '
        'condition_del
        '
        Me.condition_del.Image = My.Resources.Resources.icon_for_omr_24delete
        resources.ApplyResources(Me.condition_del, "condition_del")
        Me.condition_del.Name = "condition_del"
        Me.condition_del.UseVisualStyleBackColor = True
        '
        'add_cdt_b
        '
        Me.add_cdt_b.Image = My.Resources.Resources.ok1
        resources.ApplyResources(Me.add_cdt_b, "add_cdt_b")
        Me.add_cdt_b.Name = "add_cdt_b"
        Me.add_cdt_b.UseVisualStyleBackColor = True
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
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
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'conditionlist
        '
        Me.conditionlist.FormattingEnabled = True
        resources.ApplyResources(Me.conditionlist, "conditionlist")
        Me.conditionlist.Name = "conditionlist"
        '
        'datagrid_sta
        '
        Me.datagrid_sta.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TotalRow_lb, Me.ErrorRowDisplay, Me.ItemError_lb, Me.ItemErrorDisplay, Me.readresult, Me.omrprogressbar})
        resources.ApplyResources(Me.datagrid_sta, "datagrid_sta")
        Me.datagrid_sta.Name = "datagrid_sta"
        Me.datagrid_sta.SizingGrip = False
        '
        'TotalRow_lb
        '
        Me.TotalRow_lb.Name = "TotalRow_lb"
        resources.ApplyResources(Me.TotalRow_lb, "TotalRow_lb")
        '
        'ErrorRowDisplay
        '
        Me.ErrorRowDisplay.Name = "ErrorRowDisplay"
        resources.ApplyResources(Me.ErrorRowDisplay, "ErrorRowDisplay")
        '
        'ItemError_lb
        '
        Me.ItemError_lb.Margin = New System.Windows.Forms.Padding(20, 3, 0, 0)
        Me.ItemError_lb.Name = "ItemError_lb"
        resources.ApplyResources(Me.ItemError_lb, "ItemError_lb")
        '
        'ItemErrorDisplay
        '
        Me.ItemErrorDisplay.Name = "ItemErrorDisplay"
        resources.ApplyResources(Me.ItemErrorDisplay, "ItemErrorDisplay")
        '
        'readresult
        '
        Me.readresult.Margin = New System.Windows.Forms.Padding(20, 3, 0, 2)
        Me.readresult.Name = "readresult"
        resources.ApplyResources(Me.readresult, "readresult")
        '
        'omrprogressbar
        '
        Me.omrprogressbar.Name = "omrprogressbar"
        resources.ApplyResources(Me.omrprogressbar, "omrprogressbar")
        '
        'SplitContainer_image_top
        '
        resources.ApplyResources(Me.SplitContainer_image_top, "SplitContainer_image_top")
        Me.SplitContainer_image_top.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer_image_top.Name = "SplitContainer_image_top"
        '
        'SplitContainer_image_top.Panel1
        '
        Me.SplitContainer_image_top.Panel1.Controls.Add(Me.DsSet)
        '
        'SplitContainer_image_top.Panel2
        '
        Me.SplitContainer_image_top.Panel2.Controls.Add(Me.GroupBox13)
        '
        'DsSet
        '
        resources.ApplyResources(Me.DsSet, "DsSet")
        Me.DsSet.Controls.Add(Me.TabPage7)
        Me.DsSet.Controls.Add(Me.TabPage8)
        Me.DsSet.Multiline = True
        Me.DsSet.Name = "DsSet"
        Me.DsSet.SelectedIndex = 0
        '
        'TabPage7
        '
        resources.ApplyResources(Me.TabPage7, "TabPage7")
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'TabPage8
        '
        resources.ApplyResources(Me.TabPage8, "TabPage8")
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.Label6)
        Me.GroupBox13.Controls.Add(Me.Button8)
        Me.GroupBox13.Controls.Add(Me.Button7)
        resources.ApplyResources(Me.GroupBox13, "GroupBox13")
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.TabStop = False
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.Name = "Label6"
        '
        'Button8
        '
        resources.ApplyResources(Me.Button8, "Button8")
        Me.Button8.Name = "Button8"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button7
        '
        resources.ApplyResources(Me.Button7, "Button7")
        Me.Button7.Name = "Button7"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'SplitContainer8
        '
        resources.ApplyResources(Me.SplitContainer8, "SplitContainer8")
        Me.SplitContainer8.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer8.Name = "SplitContainer8"
        '
        'SplitContainer8.Panel1
        '
        Me.SplitContainer8.Panel1.Controls.Add(Me.viewerscontainer)
        '
        'SplitContainer8.Panel2
        '
        Me.SplitContainer8.Panel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SplitContainer8.Panel2.Controls.Add(Me.SplitContainer10)
        '
        'viewerscontainer
        '
        resources.ApplyResources(Me.viewerscontainer, "viewerscontainer")
        Me.viewerscontainer.Name = "viewerscontainer"
        '
        'SplitContainer10
        '
        resources.ApplyResources(Me.SplitContainer10, "SplitContainer10")
        Me.SplitContainer10.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer10.Name = "SplitContainer10"
        '
        'SplitContainer10.Panel1
        '
        Me.SplitContainer10.Panel1.Controls.Add(Me.Button1)
        '
        'SplitContainer10.Panel2
        '
        Me.SplitContainer10.Panel2.Controls.Add(Me.GroupBox11)
        Me.SplitContainer10.Panel2.Controls.Add(Me.GroupBox8)
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Image = My.Resources.Resources.arrow_down_16
        Me.Button1.Name = "Button1"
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
        resources.ApplyResources(Me.GroupBox11, "GroupBox11")
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.TabStop = False
        '
        'inputnoofmean
        '
        resources.ApplyResources(Me.inputnoofmean, "inputnoofmean")
        Me.inputnoofmean.Name = "inputnoofmean"
        '
        'set_lb_1
        '
        resources.ApplyResources(Me.set_lb_1, "set_lb_1")
        Me.set_lb_1.ForeColor = System.Drawing.Color.Gray
        Me.set_lb_1.Name = "set_lb_1"
        '
        'inputMinPercent
        '
        resources.ApplyResources(Me.inputMinPercent, "inputMinPercent")
        Me.inputMinPercent.Name = "inputMinPercent"
        '
        'inputminlength
        '
        resources.ApplyResources(Me.inputminlength, "inputminlength")
        Me.inputminlength.Name = "inputminlength"
        '
        'Panel8
        '
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Panel8, "Panel8")
        Me.Panel8.Name = "Panel8"
        '
        'set_lb_3
        '
        resources.ApplyResources(Me.set_lb_3, "set_lb_3")
        Me.set_lb_3.ForeColor = System.Drawing.Color.Gray
        Me.set_lb_3.Name = "set_lb_3"
        '
        'crit_reset
        '
        resources.ApplyResources(Me.crit_reset, "crit_reset")
        Me.crit_reset.Name = "crit_reset"
        Me.crit_reset.UseVisualStyleBackColor = True
        '
        'Button16
        '
        resources.ApplyResources(Me.Button16, "Button16")
        Me.Button16.Name = "Button16"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Trackminlength
        '
        resources.ApplyResources(Me.Trackminlength, "Trackminlength")
        Me.Trackminlength.Maximum = 50
        Me.Trackminlength.Minimum = 1
        Me.Trackminlength.Name = "Trackminlength"
        Me.Trackminlength.TickFrequency = 3
        Me.Trackminlength.Value = 15
        '
        'set_lb_2
        '
        resources.ApplyResources(Me.set_lb_2, "set_lb_2")
        Me.set_lb_2.ForeColor = System.Drawing.Color.Gray
        Me.set_lb_2.Name = "set_lb_2"
        '
        'TrackMinPercent
        '
        resources.ApplyResources(Me.TrackMinPercent, "TrackMinPercent")
        Me.TrackMinPercent.Maximum = 60
        Me.TrackMinPercent.Minimum = 5
        Me.TrackMinPercent.Name = "TrackMinPercent"
        Me.TrackMinPercent.TickFrequency = 5
        Me.TrackMinPercent.Value = 20
        '
        'Tracknoofmean
        '
        resources.ApplyResources(Me.Tracknoofmean, "Tracknoofmean")
        Me.Tracknoofmean.Maximum = 20
        Me.Tracknoofmean.Minimum = 11
        Me.Tracknoofmean.Name = "Tracknoofmean"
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
        resources.ApplyResources(Me.GroupBox8, "GroupBox8")
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.TabStop = False
        '
        'reloadpage_input
        '
        Me.reloadpage_input.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.reloadpage_input.FormattingEnabled = True
        Me.reloadpage_input.Items.AddRange(New Object() {resources.GetString("reloadpage_input.Items"), resources.GetString("reloadpage_input.Items1")})
        resources.ApplyResources(Me.reloadpage_input, "reloadpage_input")
        Me.reloadpage_input.Name = "reloadpage_input"
        '
        'Button15
        '
        resources.ApplyResources(Me.Button15, "Button15")
        Me.Button15.Name = "Button15"
        Me.Button15.UseVisualStyleBackColor = True
        '
        'Label29
        '
        resources.ApplyResources(Me.Label29, "Label29")
        Me.Label29.Name = "Label29"
        '
        'Label28
        '
        resources.ApplyResources(Me.Label28, "Label28")
        Me.Label28.Name = "Label28"
        '
        'Label27
        '
        resources.ApplyResources(Me.Label27, "Label27")
        Me.Label27.Name = "Label27"
        '
        'dy
        '
        resources.ApplyResources(Me.dy, "dy")
        Me.dy.Name = "dy"
        '
        'rt
        '
        resources.ApplyResources(Me.rt, "rt")
        Me.rt.Name = "rt"
        '
        'Label25
        '
        resources.ApplyResources(Me.Label25, "Label25")
        Me.Label25.Name = "Label25"
        '
        'dx
        '
        resources.ApplyResources(Me.dx, "dx")
        Me.dx.Name = "dx"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.SystemColors.ButtonFace
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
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
        '
        'ToolStrip_data_viewer
        '
        Me.ToolStrip_data_viewer.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip_data_viewer.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton24, Me.ToolStripSeparator13, Me.ToolStripButton16, Me.ToolStripButton17, Me.fitsize, Me.initalsize, Me.ToolStripSeparator21, Me.ToolStripButton26, Me.ToolStripSeparator18, Me.ToolStripDropDownButton7})
        resources.ApplyResources(Me.ToolStrip_data_viewer, "ToolStrip_data_viewer")
        Me.ToolStrip_data_viewer.Name = "ToolStrip_data_viewer"
        '
        'ToolStripButton24
        '
        Me.ToolStripButton24.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton24.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowWholePaperToolStripMenuItem, Me.ToolStripSeparator8, Me.ShowErrorsOnlyToolStripMenuItem, Me.BuildErrorListToolStripMenuItem})
        resources.ApplyResources(Me.ToolStripButton24, "ToolStripButton24")
        Me.ToolStripButton24.Name = "ToolStripButton24"
        '
        'ShowWholePaperToolStripMenuItem
        '
        Me.ShowWholePaperToolStripMenuItem.Name = "ShowWholePaperToolStripMenuItem"
        resources.ApplyResources(Me.ShowWholePaperToolStripMenuItem, "ShowWholePaperToolStripMenuItem")
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        '
        'ShowErrorsOnlyToolStripMenuItem
        '
        Me.ShowErrorsOnlyToolStripMenuItem.Name = "ShowErrorsOnlyToolStripMenuItem"
        resources.ApplyResources(Me.ShowErrorsOnlyToolStripMenuItem, "ShowErrorsOnlyToolStripMenuItem")
        '
        'BuildErrorListToolStripMenuItem
        '
        Me.BuildErrorListToolStripMenuItem.Name = "BuildErrorListToolStripMenuItem"
        resources.ApplyResources(Me.BuildErrorListToolStripMenuItem, "BuildErrorListToolStripMenuItem")
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        resources.ApplyResources(Me.ToolStripSeparator13, "ToolStripSeparator13")
        '
        'ToolStripButton16
        '
        Me.ToolStripButton16.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton16, "ToolStripButton16")
        Me.ToolStripButton16.Name = "ToolStripButton16"
        '
        'ToolStripButton17
        '
        Me.ToolStripButton17.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton17, "ToolStripButton17")
        Me.ToolStripButton17.Name = "ToolStripButton17"
        '
        'fitsize
        '
        Me.fitsize.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.fitsize, "fitsize")
        Me.fitsize.Name = "fitsize"
        '
        'initalsize
        '
        Me.initalsize.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.initalsize, "initalsize")
        Me.initalsize.Name = "initalsize"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        resources.ApplyResources(Me.ToolStripSeparator21, "ToolStripSeparator21")
        '
        'ToolStripButton26
        '
        Me.ToolStripButton26.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton26.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lrToolStripMenuItem, Me.udToolStripMenuItem})
        Me.ToolStripButton26.Image = My.Resources.Resources.bar
        Me.ToolStripButton26.Name = "ToolStripButton26"
        resources.ApplyResources(Me.ToolStripButton26, "ToolStripButton26")
        '
        'lrToolStripMenuItem
        '
        Me.lrToolStripMenuItem.Image = My.Resources.Resources.ok1
        Me.lrToolStripMenuItem.Name = "lrToolStripMenuItem"
        resources.ApplyResources(Me.lrToolStripMenuItem, "lrToolStripMenuItem")
        '
        'udToolStripMenuItem
        '
        Me.udToolStripMenuItem.Name = "udToolStripMenuItem"
        resources.ApplyResources(Me.udToolStripMenuItem, "udToolStripMenuItem")
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        resources.ApplyResources(Me.ToolStripSeparator18, "ToolStripSeparator18")
        '
        'ToolStripDropDownButton7
        '
        Me.ToolStripDropDownButton7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButton7.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AutoZoomToolStripMenuItem, Me.MoveSmoothlyToolStripMenuItem, Me.ToolStripSeparator19, Me.settingToolStripMenuItem2})
        resources.ApplyResources(Me.ToolStripDropDownButton7, "ToolStripDropDownButton7")
        Me.ToolStripDropDownButton7.Name = "ToolStripDropDownButton7"
        '
        'AutoZoomToolStripMenuItem
        '
        Me.AutoZoomToolStripMenuItem.Name = "AutoZoomToolStripMenuItem"
        resources.ApplyResources(Me.AutoZoomToolStripMenuItem, "AutoZoomToolStripMenuItem")
        '
        'MoveSmoothlyToolStripMenuItem
        '
        Me.MoveSmoothlyToolStripMenuItem.Name = "MoveSmoothlyToolStripMenuItem"
        resources.ApplyResources(Me.MoveSmoothlyToolStripMenuItem, "MoveSmoothlyToolStripMenuItem")
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        resources.ApplyResources(Me.ToolStripSeparator19, "ToolStripSeparator19")
        '
        'settingToolStripMenuItem2
        '
        Me.settingToolStripMenuItem2.Name = "settingToolStripMenuItem2"
        resources.ApplyResources(Me.settingToolStripMenuItem2, "settingToolStripMenuItem2")
        '
        'SplitContainer2
        '
        resources.ApplyResources(Me.SplitContainer2, "SplitContainer2")
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.quelist)
        Me.SplitContainer2.Panel1.Controls.Add(Me.ToolStrip_que)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SplitContainer2.Panel2.Controls.Add(Me.Panel4)
        '
        'quelist
        '
        Me.quelist.ContextMenuStrip = Me.menuforpapaerlist
        resources.ApplyResources(Me.quelist, "quelist")
        Me.quelist.ImageList = Me.mainImageList
        Me.quelist.ItemHeight = 20
        Me.quelist.Name = "quelist"
        Me.quelist.Nodes.AddRange(New System.Windows.Forms.TreeNode() {CType(resources.GetObject("quelist.Nodes"), System.Windows.Forms.TreeNode), CType(resources.GetObject("quelist.Nodes1"), System.Windows.Forms.TreeNode)})
        '
        'menuforpapaerlist
        '
        Me.menuforpapaerlist.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoadThisPaperToolStripMenuItem, Me.CopyToolStripMenuItem, Me.DeleteToolStripMenuItem1, Me.addNewToolStripMenuItem})
        Me.menuforpapaerlist.Name = "menuforpapaerlist"
        resources.ApplyResources(Me.menuforpapaerlist, "menuforpapaerlist")
        '
        'LoadThisPaperToolStripMenuItem
        '
        Me.LoadThisPaperToolStripMenuItem.Image = My.Resources.Resources.icon_for_omr_24openpaper
        Me.LoadThisPaperToolStripMenuItem.Name = "LoadThisPaperToolStripMenuItem"
        resources.ApplyResources(Me.LoadThisPaperToolStripMenuItem, "LoadThisPaperToolStripMenuItem")
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Image = My.Resources.Resources.icon_for_omr_24export
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        resources.ApplyResources(Me.CopyToolStripMenuItem, "CopyToolStripMenuItem")
        '
        'DeleteToolStripMenuItem1
        '
        Me.DeleteToolStripMenuItem1.Image = My.Resources.Resources.icon_for_omr_24deletepaper
        Me.DeleteToolStripMenuItem1.Name = "DeleteToolStripMenuItem1"
        resources.ApplyResources(Me.DeleteToolStripMenuItem1, "DeleteToolStripMenuItem1")
        '
        'addNewToolStripMenuItem
        '
        Me.addNewToolStripMenuItem.Image = My.Resources.Resources.icon_for_omr_24newpaper
        Me.addNewToolStripMenuItem.Name = "addNewToolStripMenuItem"
        resources.ApplyResources(Me.addNewToolStripMenuItem, "addNewToolStripMenuItem")
        '
        'mainImageList
        '
        Me.mainImageList.ImageStream = CType(resources.GetObject("mainImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.mainImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.mainImageList.Images.SetKeyName(0, "folder.png")
        Me.mainImageList.Images.SetKeyName(1, "icon_for_omr_24报表输出.png")
        Me.mainImageList.Images.SetKeyName(2, "icon_for_omr_24报表输出.png")
        Me.mainImageList.Images.SetKeyName(3, "icon_for_omr_48加密.png")
        '
        'ToolStrip_que
        '
        Me.ToolStrip_que.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip_que.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton7})
        resources.ApplyResources(Me.ToolStrip_que, "ToolStrip_que")
        Me.ToolStrip_que.Name = "ToolStrip_que"
        '
        'ToolStripButton7
        '
        resources.ApplyResources(Me.ToolStripButton7, "ToolStripButton7")
        Me.ToolStripButton7.Name = "ToolStripButton7"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Buttoncopy)
        Me.Panel4.Controls.Add(Me.prepaperpath)
        Me.Panel4.Controls.Add(Me.info_databaseready)
        Me.Panel4.Controls.Add(Me.encryp_bt)
        Me.Panel4.Controls.Add(Me.Panel1)
        Me.Panel4.Controls.Add(Me.info_adddate)
        Me.Panel4.Controls.Add(Me.info_specsetting)
        Me.Panel4.Controls.Add(Me.info_autocorrect)
        Me.Panel4.Controls.Add(Me.info_autorotate)
        Me.Panel4.Controls.Add(Me.info_question)
        Me.Panel4.Controls.Add(Me.info_totalrow)
        Me.Panel4.Controls.Add(Me.info_linestyle)
        Me.Panel4.Controls.Add(Me.info_page)
        Me.Panel4.Controls.Add(Me.info_title)
        Me.Panel4.Controls.Add(Me.Label41)
        Me.Panel4.Controls.Add(Me.Buttonmodifytemplate)
        Me.Panel4.Controls.Add(Me.deletepaperbt)
        Me.Panel4.Controls.Add(Me.papersettingbt)
        Me.Panel4.Controls.Add(Me.openpaperbt)
        Me.Panel4.Controls.Add(Me.action_lb)
        Me.Panel4.Controls.Add(Me.paperpreview_lb)
        Me.Panel4.Controls.Add(Me.paperinfo_lb)
        Me.Panel4.Controls.Add(Me.Label38)
        Me.Panel4.Controls.Add(Me.Label30)
        Me.Panel4.Controls.Add(Me.Label37)
        Me.Panel4.Controls.Add(Me.Label31)
        Me.Panel4.Controls.Add(Me.Label36)
        Me.Panel4.Controls.Add(Me.Label32)
        Me.Panel4.Controls.Add(Me.Label35)
        Me.Panel4.Controls.Add(Me.Label33)
        Me.Panel4.Controls.Add(Me.Label34)
        Me.Panel4.Controls.Add(Me.paperpreview)
        Me.Panel4.Controls.Add(Me.PictureBox1)
        resources.ApplyResources(Me.Panel4, "Panel4")
        Me.Panel4.Name = "Panel4"
        '
        'Buttoncopy
        '
        Me.Buttoncopy.Image = My.Resources.Resources.icon_for_omr_24export
        resources.ApplyResources(Me.Buttoncopy, "Buttoncopy")
        Me.Buttoncopy.Name = "Buttoncopy"
        Me.Buttoncopy.UseVisualStyleBackColor = True
        '
        'prepaperpath
        '
        resources.ApplyResources(Me.prepaperpath, "prepaperpath")
        Me.prepaperpath.Name = "prepaperpath"
        '
        'info_databaseready
        '
        Me.info_databaseready.BackColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.info_databaseready, "info_databaseready")
        Me.info_databaseready.Name = "info_databaseready"
        '
        'encryp_bt
        '
        Me.encryp_bt.Image = My.Resources.Resources.icon_for_omr_24encrypt
        resources.ApplyResources(Me.encryp_bt, "encryp_bt")
        Me.encryp_bt.Name = "encryp_bt"
        Me.encryp_bt.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.reg_user)
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Controls.Add(Me.Label20)
        Me.Panel1.Controls.Add(Me.Label21)
        Me.Panel1.Controls.Add(Me.Label22)
        Me.Panel1.Controls.Add(Me.Version_lb)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'reg_user
        '
        resources.ApplyResources(Me.reg_user, "reg_user")
        Me.reg_user.Name = "reg_user"
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.Name = "Label19"
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.Name = "Label20"
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.Name = "Label21"
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label22.Image = My.Resources.Resources.refresh1
        Me.Label22.Name = "Label22"
        '
        'Version_lb
        '
        resources.ApplyResources(Me.Version_lb, "Version_lb")
        Me.Version_lb.Name = "Version_lb"
        '
        'info_adddate
        '
        Me.info_adddate.BackColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.info_adddate, "info_adddate")
        Me.info_adddate.Name = "info_adddate"
        '
        'info_specsetting
        '
        Me.info_specsetting.BackColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.info_specsetting, "info_specsetting")
        Me.info_specsetting.Name = "info_specsetting"
        '
        'info_autocorrect
        '
        Me.info_autocorrect.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.info_autocorrect, "info_autocorrect")
        Me.info_autocorrect.Name = "info_autocorrect"
        '
        'info_autorotate
        '
        Me.info_autorotate.BackColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.info_autorotate, "info_autorotate")
        Me.info_autorotate.Name = "info_autorotate"
        '
        'info_question
        '
        Me.info_question.BackColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.info_question, "info_question")
        Me.info_question.Name = "info_question"
        '
        'info_totalrow
        '
        Me.info_totalrow.BackColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.info_totalrow, "info_totalrow")
        Me.info_totalrow.Name = "info_totalrow"
        '
        'info_linestyle
        '
        Me.info_linestyle.BackColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.info_linestyle, "info_linestyle")
        Me.info_linestyle.Name = "info_linestyle"
        '
        'info_page
        '
        Me.info_page.BackColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.info_page, "info_page")
        Me.info_page.Name = "info_page"
        '
        'info_title
        '
        Me.info_title.BackColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.info_title, "info_title")
        Me.info_title.Name = "info_title"
        '
        'Label41
        '
        resources.ApplyResources(Me.Label41, "Label41")
        Me.Label41.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label41.ForeColor = System.Drawing.Color.Black
        Me.Label41.Name = "Label41"
        '
        'Buttonmodifytemplate
        '
        resources.ApplyResources(Me.Buttonmodifytemplate, "Buttonmodifytemplate")
        Me.Buttonmodifytemplate.Image = My.Resources.Resources.icon_for_omr_24deselect
        Me.Buttonmodifytemplate.Name = "Buttonmodifytemplate"
        Me.Buttonmodifytemplate.UseVisualStyleBackColor = True
        '
        'deletepaperbt
        '
        Me.deletepaperbt.Image = My.Resources.Resources.icon_for_omr_24deletepaper
        resources.ApplyResources(Me.deletepaperbt, "deletepaperbt")
        Me.deletepaperbt.Name = "deletepaperbt"
        Me.deletepaperbt.UseVisualStyleBackColor = True
        '
        'papersettingbt
        '
        Me.papersettingbt.Image = My.Resources.Resources.icon_for_omr_24settoans
        resources.ApplyResources(Me.papersettingbt, "papersettingbt")
        Me.papersettingbt.Name = "papersettingbt"
        Me.papersettingbt.UseVisualStyleBackColor = True
        '
        'openpaperbt
        '
        Me.openpaperbt.Image = My.Resources.Resources.icon_for_omr_24openpaper
        resources.ApplyResources(Me.openpaperbt, "openpaperbt")
        Me.openpaperbt.Name = "openpaperbt"
        Me.openpaperbt.UseVisualStyleBackColor = True
        '
        'action_lb
        '
        resources.ApplyResources(Me.action_lb, "action_lb")
        Me.action_lb.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.action_lb.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.action_lb.Name = "action_lb"
        '
        'paperpreview_lb
        '
        resources.ApplyResources(Me.paperpreview_lb, "paperpreview_lb")
        Me.paperpreview_lb.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.paperpreview_lb.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.paperpreview_lb.Name = "paperpreview_lb"
        '
        'paperinfo_lb
        '
        resources.ApplyResources(Me.paperinfo_lb, "paperinfo_lb")
        Me.paperinfo_lb.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.paperinfo_lb.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.paperinfo_lb.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.paperinfo_lb.Name = "paperinfo_lb"
        '
        'Label38
        '
        resources.ApplyResources(Me.Label38, "Label38")
        Me.Label38.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label38.ForeColor = System.Drawing.Color.Black
        Me.Label38.Name = "Label38"
        '
        'Label30
        '
        resources.ApplyResources(Me.Label30, "Label30")
        Me.Label30.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label30.ForeColor = System.Drawing.Color.Black
        Me.Label30.Name = "Label30"
        '
        'Label37
        '
        resources.ApplyResources(Me.Label37, "Label37")
        Me.Label37.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label37.ForeColor = System.Drawing.Color.Black
        Me.Label37.Name = "Label37"
        '
        'Label31
        '
        resources.ApplyResources(Me.Label31, "Label31")
        Me.Label31.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label31.ForeColor = System.Drawing.Color.Black
        Me.Label31.Name = "Label31"
        '
        'Label36
        '
        resources.ApplyResources(Me.Label36, "Label36")
        Me.Label36.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label36.ForeColor = System.Drawing.Color.Black
        Me.Label36.Name = "Label36"
        '
        'Label32
        '
        resources.ApplyResources(Me.Label32, "Label32")
        Me.Label32.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label32.ForeColor = System.Drawing.Color.Black
        Me.Label32.Name = "Label32"
        '
        'Label35
        '
        resources.ApplyResources(Me.Label35, "Label35")
        Me.Label35.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label35.ForeColor = System.Drawing.Color.Black
        Me.Label35.Name = "Label35"
        '
        'Label33
        '
        resources.ApplyResources(Me.Label33, "Label33")
        Me.Label33.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label33.ForeColor = System.Drawing.Color.Black
        Me.Label33.Name = "Label33"
        '
        'Label34
        '
        resources.ApplyResources(Me.Label34, "Label34")
        Me.Label34.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Label34.ForeColor = System.Drawing.Color.Black
        Me.Label34.Name = "Label34"
        '
        'paperpreview
        '
        Me.paperpreview.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.paperpreview, "paperpreview")
        Me.paperpreview.Name = "paperpreview"
        Me.paperpreview.TabStop = False
        Me.paperpreview.WaitOnLoad = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'SplitContainer4
        '
        resources.ApplyResources(Me.SplitContainer4, "SplitContainer4")
        Me.SplitContainer4.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer4.Name = "SplitContainer4"
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.SplitContainer3)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SplitContainer4.Panel2.Controls.Add(Me.tab4_PreBt)
        Me.SplitContainer4.Panel2.Controls.Add(Me.tab4_NextBt)
        '
        'SplitContainer3
        '
        resources.ApplyResources(Me.SplitContainer3, "SplitContainer3")
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.GroupBox7)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.GroupBox6)
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.reportQue)
        Me.GroupBox7.Controls.Add(Me.StatusStrip2)
        Me.GroupBox7.Controls.Add(Me.ToolStrip_filter)
        resources.ApplyResources(Me.GroupBox7, "GroupBox7")
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.TabStop = False
        '
        'reportQue
        '
        Me.reportQue.AllowUserToAddRows = False
        Me.reportQue.AllowUserToDeleteRows = False
        Me.reportQue.AllowUserToResizeRows = False
        Me.reportQue.BackgroundColor = System.Drawing.Color.White
        Me.reportQue.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3})
        Me.reportQue.ContextMenuStrip = Me.reportQueMenu
        resources.ApplyResources(Me.reportQue, "reportQue")
        Me.reportQue.GridColor = System.Drawing.Color.White
        Me.reportQue.Name = "reportQue"
        Me.reportQue.RowHeadersVisible = False
        Me.reportQue.RowTemplate.Height = 24
        Me.reportQue.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'Column1
        '
        Me.Column1.Frozen = True
        resources.ApplyResources(Me.Column1, "Column1")
        Me.Column1.Name = "Column1"
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column2.Frozen = True
        resources.ApplyResources(Me.Column2, "Column2")
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        '
        'Column3
        '
        Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column3.Frozen = True
        resources.ApplyResources(Me.Column3, "Column3")
        Me.Column3.Name = "Column3"
        '
        'reportQueMenu
        '
        Me.reportQueMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.reportque_EditToolStripMenuItem, Me.reportque_DeleteToolStripMenuItem2})
        Me.reportQueMenu.Name = "reportQueMenu"
        resources.ApplyResources(Me.reportQueMenu, "reportQueMenu")
        '
        'reportque_EditToolStripMenuItem
        '
        Me.reportque_EditToolStripMenuItem.Name = "reportque_EditToolStripMenuItem"
        resources.ApplyResources(Me.reportque_EditToolStripMenuItem, "reportque_EditToolStripMenuItem")
        '
        'reportque_DeleteToolStripMenuItem2
        '
        Me.reportque_DeleteToolStripMenuItem2.Name = "reportque_DeleteToolStripMenuItem2"
        resources.ApplyResources(Me.reportque_DeleteToolStripMenuItem2, "reportque_DeleteToolStripMenuItem2")
        '
        'StatusStrip2
        '
        Me.StatusStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.queselected})
        resources.ApplyResources(Me.StatusStrip2, "StatusStrip2")
        Me.StatusStrip2.Name = "StatusStrip2"
        Me.StatusStrip2.SizingGrip = False
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        resources.ApplyResources(Me.ToolStripStatusLabel1, "ToolStripStatusLabel1")
        '
        'queselected
        '
        Me.queselected.Name = "queselected"
        resources.ApplyResources(Me.queselected, "queselected")
        '
        'ToolStrip_filter
        '
        Me.ToolStrip_filter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.selectallquebt, Me.addspecquebt, Me.ToolStripSeparator15, Me.input_quescore, Me.setquevaluebt, Me.ToolStripSeparator16, Me.savescore_bt})
        resources.ApplyResources(Me.ToolStrip_filter, "ToolStrip_filter")
        Me.ToolStrip_filter.Name = "ToolStrip_filter"
        '
        'selectallquebt
        '
        resources.ApplyResources(Me.selectallquebt, "selectallquebt")
        Me.selectallquebt.Name = "selectallquebt"
        '
        'addspecquebt
        '
        Me.addspecquebt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.addspecquebt.Image = My.Resources.Resources.add
        resources.ApplyResources(Me.addspecquebt, "addspecquebt")
        Me.addspecquebt.Name = "addspecquebt"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        resources.ApplyResources(Me.ToolStripSeparator15, "ToolStripSeparator15")
        '
        'input_quescore
        '
        Me.input_quescore.Name = "input_quescore"
        resources.ApplyResources(Me.input_quescore, "input_quescore")
        '
        'setquevaluebt
        '
        Me.setquevaluebt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.setquevaluebt.Image = My.Resources.Resources.ok1
        Me.setquevaluebt.Name = "setquevaluebt"
        resources.ApplyResources(Me.setquevaluebt, "setquevaluebt")
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        resources.ApplyResources(Me.ToolStripSeparator16, "ToolStripSeparator16")
        '
        'savescore_bt
        '
        Me.savescore_bt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.savescore_bt.Image = My.Resources.Resources.icon_for_omr_24save
        Me.savescore_bt.Name = "savescore_bt"
        resources.ApplyResources(Me.savescore_bt, "savescore_bt")
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.SplitContainer5)
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = False
        '
        'tab4_PreBt
        '
        resources.ApplyResources(Me.tab4_PreBt, "tab4_PreBt")
        Me.tab4_PreBt.Name = "tab4_PreBt"
        Me.tab4_PreBt.UseVisualStyleBackColor = True
        '
        'tab4_NextBt
        '
        resources.ApplyResources(Me.tab4_NextBt, "tab4_NextBt")
        Me.tab4_NextBt.Image = My.Resources.Resources.arrow_forward_16
        Me.tab4_NextBt.Name = "tab4_NextBt"
        Me.tab4_NextBt.UseVisualStyleBackColor = True
        '
        'SplitContainer6
        '
        resources.ApplyResources(Me.SplitContainer6, "SplitContainer6")
        Me.SplitContainer6.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer6.Name = "SplitContainer6"
        '
        'SplitContainer6.Panel1
        '
        Me.SplitContainer6.Panel1.Controls.Add(Me.GroupBox3)
        '
        'SplitContainer6.Panel2
        '
        Me.SplitContainer6.Panel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.SplitContainer6.Panel2.Controls.Add(Me.Buttondone)
        Me.SplitContainer6.Panel2.Controls.Add(Me.tab5_PreBt)
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.GroupBox_MainSetting)
        Me.GroupBox3.Controls.Add(Me.GroupBox_OtherVariable)
        Me.GroupBox3.Controls.Add(Me.GroupBox_DataOrder)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'GroupBox_MainSetting
        '
        Me.GroupBox_MainSetting.Controls.Add(Me.exportdata_link)
        Me.GroupBox_MainSetting.Controls.Add(Me.Showrank_2)
        Me.GroupBox_MainSetting.Controls.Add(Me.showrank_1)
        Me.GroupBox_MainSetting.Controls.Add(Me.ListOrder_lb)
        Me.GroupBox_MainSetting.Controls.Add(Me.AutoPageSize)
        Me.GroupBox_MainSetting.Controls.Add(Me.Identity)
        Me.GroupBox_MainSetting.Controls.Add(Me.outputtitle)
        Me.GroupBox_MainSetting.Controls.Add(Me.Identity_lb)
        Me.GroupBox_MainSetting.Controls.Add(Me.Label10)
        Me.GroupBox_MainSetting.Controls.Add(Me.PageSize_lb)
        Me.GroupBox_MainSetting.Controls.Add(Me.Button5)
        Me.GroupBox_MainSetting.Controls.Add(Me.Label14)
        Me.GroupBox_MainSetting.Controls.Add(Me.PageSize)
        Me.GroupBox_MainSetting.Controls.Add(Me.outputformat)
        Me.GroupBox_MainSetting.Controls.Add(Me.savepath)
        Me.GroupBox_MainSetting.Controls.Add(Me.Label15)
        resources.ApplyResources(Me.GroupBox_MainSetting, "GroupBox_MainSetting")
        Me.GroupBox_MainSetting.Name = "GroupBox_MainSetting"
        Me.GroupBox_MainSetting.TabStop = False
        '
        'exportdata_link
        '
        resources.ApplyResources(Me.exportdata_link, "exportdata_link")
        Me.exportdata_link.Name = "exportdata_link"
        Me.exportdata_link.TabStop = True
        '
        'Showrank_2
        '
        resources.ApplyResources(Me.Showrank_2, "Showrank_2")
        Me.Showrank_2.Name = "Showrank_2"
        Me.Showrank_2.UseVisualStyleBackColor = True
        '
        'showrank_1
        '
        resources.ApplyResources(Me.showrank_1, "showrank_1")
        Me.showrank_1.Checked = True
        Me.showrank_1.Name = "showrank_1"
        Me.showrank_1.TabStop = True
        Me.showrank_1.UseVisualStyleBackColor = True
        '
        'ListOrder_lb
        '
        resources.ApplyResources(Me.ListOrder_lb, "ListOrder_lb")
        Me.ListOrder_lb.Name = "ListOrder_lb"
        '
        'AutoPageSize
        '
        resources.ApplyResources(Me.AutoPageSize, "AutoPageSize")
        Me.AutoPageSize.Name = "AutoPageSize"
        Me.AutoPageSize.UseVisualStyleBackColor = True
        '
        'Identity
        '
        Me.Identity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Identity.FormattingEnabled = True
        resources.ApplyResources(Me.Identity, "Identity")
        Me.Identity.Name = "Identity"
        '
        'outputtitle
        '
        resources.ApplyResources(Me.outputtitle, "outputtitle")
        Me.outputtitle.Name = "outputtitle"
        '
        'Identity_lb
        '
        resources.ApplyResources(Me.Identity_lb, "Identity_lb")
        Me.Identity_lb.Name = "Identity_lb"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'PageSize_lb
        '
        resources.ApplyResources(Me.PageSize_lb, "PageSize_lb")
        Me.PageSize_lb.Name = "PageSize_lb"
        '
        'Button5
        '
        resources.ApplyResources(Me.Button5, "Button5")
        Me.Button5.Name = "Button5"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'PageSize
        '
        resources.ApplyResources(Me.PageSize, "PageSize")
        Me.PageSize.Name = "PageSize"
        '
        'outputformat
        '
        Me.outputformat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.outputformat.FormattingEnabled = True
        Me.outputformat.Items.AddRange(New Object() {resources.GetString("outputformat.Items"), resources.GetString("outputformat.Items1"), resources.GetString("outputformat.Items2")})
        resources.ApplyResources(Me.outputformat, "outputformat")
        Me.outputformat.Name = "outputformat"
        '
        'savepath
        '
        resources.ApplyResources(Me.savepath, "savepath")
        Me.savepath.Name = "savepath"
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'GroupBox_OtherVariable
        '
        Me.GroupBox_OtherVariable.Controls.Add(Me.additionalvalue)
        resources.ApplyResources(Me.GroupBox_OtherVariable, "GroupBox_OtherVariable")
        Me.GroupBox_OtherVariable.Name = "GroupBox_OtherVariable"
        Me.GroupBox_OtherVariable.TabStop = False
        '
        'additionalvalue
        '
        Me.additionalvalue.AllowUserToResizeColumns = False
        Me.additionalvalue.AllowUserToResizeRows = False
        Me.additionalvalue.BackgroundColor = System.Drawing.Color.White
        Me.additionalvalue.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.additionalvalue.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.deleteit2, Me.Column4})
        resources.ApplyResources(Me.additionalvalue, "additionalvalue")
        Me.additionalvalue.Name = "additionalvalue"
        Me.additionalvalue.RowHeadersVisible = False
        Me.additionalvalue.RowTemplate.Height = 24
        '
        'deleteit2
        '
        resources.ApplyResources(Me.deleteit2, "deleteit2")
        Me.deleteit2.Name = "deleteit2"
        Me.deleteit2.ReadOnly = True
        '
        'Column4
        '
        Me.Column4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.Column4, "Column4")
        Me.Column4.Name = "Column4"
        '
        'GroupBox_DataOrder
        '
        Me.GroupBox_DataOrder.Controls.Add(Me.sortordergrid)
        resources.ApplyResources(Me.GroupBox_DataOrder, "GroupBox_DataOrder")
        Me.GroupBox_DataOrder.Name = "GroupBox_DataOrder"
        Me.GroupBox_DataOrder.TabStop = False
        '
        'sortordergrid
        '
        Me.sortordergrid.AllowUserToResizeColumns = False
        Me.sortordergrid.AllowUserToResizeRows = False
        Me.sortordergrid.BackgroundColor = System.Drawing.Color.White
        Me.sortordergrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.sortordergrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DeleteIt, Me.SortOrder})
        Me.sortordergrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        resources.ApplyResources(Me.sortordergrid, "sortordergrid")
        Me.sortordergrid.Name = "sortordergrid"
        Me.sortordergrid.RowHeadersVisible = False
        Me.sortordergrid.RowTemplate.Height = 24
        '
        'DeleteIt
        '
        resources.ApplyResources(Me.DeleteIt, "DeleteIt")
        Me.DeleteIt.Name = "DeleteIt"
        Me.DeleteIt.ReadOnly = True
        '
        'SortOrder
        '
        Me.SortOrder.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.SortOrder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        resources.ApplyResources(Me.SortOrder, "SortOrder")
        Me.SortOrder.Items.AddRange(New Object() {"↑", "↓"})
        Me.SortOrder.Name = "SortOrder"
        '
        'Buttondone
        '
        resources.ApplyResources(Me.Buttondone, "Buttondone")
        Me.Buttondone.Name = "Buttondone"
        Me.Buttondone.UseVisualStyleBackColor = True
        '
        'tab5_PreBt
        '
        resources.ApplyResources(Me.tab5_PreBt, "tab5_PreBt")
        Me.tab5_PreBt.Name = "tab5_PreBt"
        Me.tab5_PreBt.UseVisualStyleBackColor = True
        '
        'SplitContainer_image_main
        '
        resources.ApplyResources(Me.SplitContainer_image_main, "SplitContainer_image_main")
        Me.SplitContainer_image_main.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer_image_main.Name = "SplitContainer_image_main"
        '
        'SplitContainer_image_main.Panel1
        '
        Me.SplitContainer_image_main.Panel1.Controls.Add(Me.SplitContainer_image_top)
        '
        'SplitContainer_image_main.Panel2
        '
        Me.SplitContainer_image_main.Panel2.Controls.Add(Me.indexinglog)
        Me.SplitContainer_image_main.Panel2.Controls.Add(Me.toolstrip_indexing)
        '
        'indexinglog
        '
        Me.indexinglog.DetectUrls = False
        resources.ApplyResources(Me.indexinglog, "indexinglog")
        Me.indexinglog.Name = "indexinglog"
        Me.indexinglog.ReadOnly = True
        '
        'toolstrip_indexing
        '
        Me.toolstrip_indexing.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.clearlog_bt, Me.savelog_bt, Me.ToolStripSeparator24, Me.ToolStripLabel1, Me.indexingpro, Me.Percentage_lb})
        resources.ApplyResources(Me.toolstrip_indexing, "toolstrip_indexing")
        Me.toolstrip_indexing.Name = "toolstrip_indexing"
        '
        'clearlog_bt
        '
        Me.clearlog_bt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.clearlog_bt.Image = My.Resources.Resources.icon_for_omr_24delete
        resources.ApplyResources(Me.clearlog_bt, "clearlog_bt")
        Me.clearlog_bt.Name = "clearlog_bt"
        '
        'savelog_bt
        '
        Me.savelog_bt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.savelog_bt.Image = My.Resources.Resources.icon_for_omr_24save
        resources.ApplyResources(Me.savelog_bt, "savelog_bt")
        Me.savelog_bt.Name = "savelog_bt"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        resources.ApplyResources(Me.ToolStripSeparator24, "ToolStripSeparator24")
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        resources.ApplyResources(Me.ToolStripLabel1, "ToolStripLabel1")
        '
        'indexingpro
        '
        Me.indexingpro.Margin = New System.Windows.Forms.Padding(0)
        Me.indexingpro.Name = "indexingpro"
        Me.indexingpro.Padding = New System.Windows.Forms.Padding(5)
        resources.ApplyResources(Me.indexingpro, "indexingpro")
        '
        'Percentage_lb
        '
        Me.Percentage_lb.Name = "Percentage_lb"
        resources.ApplyResources(Me.Percentage_lb, "Percentage_lb")
        '
        'ReportConfigWrapper1
        '
        resources.ApplyResources(Me.ReportConfigWrapper1, "ReportConfigWrapper1")
        Me.ReportConfigWrapper1.Name = "ReportConfigWrapper1"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripDropDownButton2, Me.ToolStripDropDownButton3, Me.ToolStripSeparator4, Me.ToolStripDropDownButton4, Me.ToolStripSeparator6, Me.ToolStripDropDownButton5, Me.ToolStripDropDownButton6})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'ToolStripDropDownButton2
        '
        Me.ToolStripDropDownButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenQuestionaireToolStripMenuItem, Me.NewQuestionaireToolStripMenuItem, Me.ExitToolStripMenuItem})
        resources.ApplyResources(Me.ToolStripDropDownButton2, "ToolStripDropDownButton2")
        Me.ToolStripDropDownButton2.Name = "ToolStripDropDownButton2"
        '
        'OpenQuestionaireToolStripMenuItem
        '
        Me.OpenQuestionaireToolStripMenuItem.Name = "OpenQuestionaireToolStripMenuItem"
        resources.ApplyResources(Me.OpenQuestionaireToolStripMenuItem, "OpenQuestionaireToolStripMenuItem")
        '
        'NewQuestionaireToolStripMenuItem
        '
        Me.NewQuestionaireToolStripMenuItem.Name = "NewQuestionaireToolStripMenuItem"
        resources.ApplyResources(Me.NewQuestionaireToolStripMenuItem, "NewQuestionaireToolStripMenuItem")
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        resources.ApplyResources(Me.ExitToolStripMenuItem, "ExitToolStripMenuItem")
        '
        'ToolStripDropDownButton3
        '
        Me.ToolStripDropDownButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CreateTemplateToolStripMenuItem, Me.InputAnswersToolStripMenuItem, Me.ModifyToolStripMenuItem, Me.RemoveDataToolStripMenuItem, Me.DeleteToolStripMenuItem})
        resources.ApplyResources(Me.ToolStripDropDownButton3, "ToolStripDropDownButton3")
        Me.ToolStripDropDownButton3.Name = "ToolStripDropDownButton3"
        '
        'CreateTemplateToolStripMenuItem
        '
        Me.CreateTemplateToolStripMenuItem.Name = "CreateTemplateToolStripMenuItem"
        resources.ApplyResources(Me.CreateTemplateToolStripMenuItem, "CreateTemplateToolStripMenuItem")
        Me.CreateTemplateToolStripMenuItem.Tag = ""
        '
        'InputAnswersToolStripMenuItem
        '
        Me.InputAnswersToolStripMenuItem.Name = "InputAnswersToolStripMenuItem"
        resources.ApplyResources(Me.InputAnswersToolStripMenuItem, "InputAnswersToolStripMenuItem")
        '
        'ModifyToolStripMenuItem
        '
        Me.ModifyToolStripMenuItem.Name = "ModifyToolStripMenuItem"
        resources.ApplyResources(Me.ModifyToolStripMenuItem, "ModifyToolStripMenuItem")
        '
        'RemoveDataToolStripMenuItem
        '
        Me.RemoveDataToolStripMenuItem.Name = "RemoveDataToolStripMenuItem"
        resources.ApplyResources(Me.RemoveDataToolStripMenuItem, "RemoveDataToolStripMenuItem")
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        resources.ApplyResources(Me.DeleteToolStripMenuItem, "DeleteToolStripMenuItem")
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'ToolStripDropDownButton4
        '
        Me.ToolStripDropDownButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectTemplateToolStripMenuItem, Me.ModifyTemplateToolStripMenuItem, Me.ExportDataToolStripMenuItem})
        resources.ApplyResources(Me.ToolStripDropDownButton4, "ToolStripDropDownButton4")
        Me.ToolStripDropDownButton4.Name = "ToolStripDropDownButton4"
        '
        'SelectTemplateToolStripMenuItem
        '
        Me.SelectTemplateToolStripMenuItem.Name = "SelectTemplateToolStripMenuItem"
        resources.ApplyResources(Me.SelectTemplateToolStripMenuItem, "SelectTemplateToolStripMenuItem")
        '
        'ModifyTemplateToolStripMenuItem
        '
        Me.ModifyTemplateToolStripMenuItem.Name = "ModifyTemplateToolStripMenuItem"
        resources.ApplyResources(Me.ModifyTemplateToolStripMenuItem, "ModifyTemplateToolStripMenuItem")
        '
        'ExportDataToolStripMenuItem
        '
        Me.ExportDataToolStripMenuItem.Name = "ExportDataToolStripMenuItem"
        resources.ApplyResources(Me.ExportDataToolStripMenuItem, "ExportDataToolStripMenuItem")
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        'ToolStripDropDownButton5
        '
        Me.ToolStripDropDownButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton5.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemlang, Me.SelectScannerToolStripMenuItem, Me.GolbalSettingToolStripMenuItem})
        resources.ApplyResources(Me.ToolStripDropDownButton5, "ToolStripDropDownButton5")
        Me.ToolStripDropDownButton5.Name = "ToolStripDropDownButton5"
        '
        'ToolStripMenuItemlang
        '
        Me.ToolStripMenuItemlang.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnglishToolStripMenuItem, Me.chtToolStripMenuItem, Me.chsToolStripMenuItem})
        Me.ToolStripMenuItemlang.Name = "ToolStripMenuItemlang"
        resources.ApplyResources(Me.ToolStripMenuItemlang, "ToolStripMenuItemlang")
        '
        'EnglishToolStripMenuItem
        '
        Me.EnglishToolStripMenuItem.Name = "EnglishToolStripMenuItem"
        resources.ApplyResources(Me.EnglishToolStripMenuItem, "EnglishToolStripMenuItem")
        '
        'chtToolStripMenuItem
        '
        resources.ApplyResources(Me.chtToolStripMenuItem, "chtToolStripMenuItem")
        Me.chtToolStripMenuItem.Name = "chtToolStripMenuItem"
        '
        'chsToolStripMenuItem
        '
        resources.ApplyResources(Me.chsToolStripMenuItem, "chsToolStripMenuItem")
        Me.chsToolStripMenuItem.Name = "chsToolStripMenuItem"
        '
        'SelectScannerToolStripMenuItem
        '
        Me.SelectScannerToolStripMenuItem.Name = "SelectScannerToolStripMenuItem"
        resources.ApplyResources(Me.SelectScannerToolStripMenuItem, "SelectScannerToolStripMenuItem")
        '
        'GolbalSettingToolStripMenuItem
        '
        Me.GolbalSettingToolStripMenuItem.Name = "GolbalSettingToolStripMenuItem"
        resources.ApplyResources(Me.GolbalSettingToolStripMenuItem, "GolbalSettingToolStripMenuItem")
        '
        'ToolStripDropDownButton6
        '
        Me.ToolStripDropDownButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton6.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UsersGuideToolStripMenuItem, Me.VisitBkksscomToolStripMenuItem, Me.aboutToolStripMenuItem})
        resources.ApplyResources(Me.ToolStripDropDownButton6, "ToolStripDropDownButton6")
        Me.ToolStripDropDownButton6.Name = "ToolStripDropDownButton6"
        '
        'UsersGuideToolStripMenuItem
        '
        Me.UsersGuideToolStripMenuItem.Name = "UsersGuideToolStripMenuItem"
        resources.ApplyResources(Me.UsersGuideToolStripMenuItem, "UsersGuideToolStripMenuItem")
        '
        'VisitBkksscomToolStripMenuItem
        '
        Me.VisitBkksscomToolStripMenuItem.Name = "VisitBkksscomToolStripMenuItem"
        resources.ApplyResources(Me.VisitBkksscomToolStripMenuItem, "VisitBkksscomToolStripMenuItem")
        '
        'aboutToolStripMenuItem
        '
        Me.aboutToolStripMenuItem.Name = "aboutToolStripMenuItem"
        resources.ApplyResources(Me.aboutToolStripMenuItem, "aboutToolStripMenuItem")
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.addpaperbt, Me.edittemplatebt, Me.ToolStripSeparator1, Me.scanbutton_big, Me.ToolStripButton5, Me.ToolStripButton18, Me.ToolStripSeparator2, Me.ToolStripButton6, Me.exportData, Me.ToolStripSeparator3, Me.ToolStripButton8, Me.ToolStripButton10, Me.ToolStripButton9})
        resources.ApplyResources(Me.ToolStrip2, "ToolStrip2")
        Me.ToolStrip2.Name = "ToolStrip2"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton1, "ToolStripButton1")
        Me.ToolStripButton1.Name = "ToolStripButton1"
        '
        'addpaperbt
        '
        Me.addpaperbt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.addpaperbt, "addpaperbt")
        Me.addpaperbt.Name = "addpaperbt"
        '
        'edittemplatebt
        '
        Me.edittemplatebt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.edittemplatebt, "edittemplatebt")
        Me.edittemplatebt.Name = "edittemplatebt"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'scanbutton_big
        '
        Me.scanbutton_big.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.scanbutton_big, "scanbutton_big")
        Me.scanbutton_big.Name = "scanbutton_big"
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton5, "ToolStripButton5")
        Me.ToolStripButton5.Name = "ToolStripButton5"
        '
        'ToolStripButton18
        '
        Me.ToolStripButton18.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton18, "ToolStripButton18")
        Me.ToolStripButton18.Name = "ToolStripButton18"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton6, "ToolStripButton6")
        Me.ToolStripButton6.Name = "ToolStripButton6"
        '
        'exportData
        '
        Me.exportData.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.exportData, "exportData")
        Me.exportData.Name = "exportData"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'ToolStripButton8
        '
        Me.ToolStripButton8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton8, "ToolStripButton8")
        Me.ToolStripButton8.Name = "ToolStripButton8"
        '
        'ToolStripButton10
        '
        Me.ToolStripButton10.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton10, "ToolStripButton10")
        Me.ToolStripButton10.Name = "ToolStripButton10"
        '
        'ToolStripButton9
        '
        Me.ToolStripButton9.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton9, "ToolStripButton9")
        Me.ToolStripButton9.Name = "ToolStripButton9"
        '
        'stabar
        '
        Me.stabar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stalab1, Me.curpath_lb, Me.ErrDisplay, Me.sharedprogressbar})
        resources.ApplyResources(Me.stabar, "stabar")
        Me.stabar.Name = "stabar"
        '
        'stalab1
        '
        resources.ApplyResources(Me.stalab1, "stalab1")
        Me.stalab1.Name = "stalab1"
        '
        'curpath_lb
        '
        resources.ApplyResources(Me.curpath_lb, "curpath_lb")
        Me.curpath_lb.Margin = New System.Windows.Forms.Padding(20, 3, 0, 2)
        Me.curpath_lb.Name = "curpath_lb"
        '
        'ErrDisplay
        '
        Me.ErrDisplay.Margin = New System.Windows.Forms.Padding(20, 3, 0, 2)
        Me.ErrDisplay.Name = "ErrDisplay"
        resources.ApplyResources(Me.ErrDisplay, "ErrDisplay")
        '
        'sharedprogressbar
        '
        Me.sharedprogressbar.Name = "sharedprogressbar"
        resources.ApplyResources(Me.sharedprogressbar, "sharedprogressbar")
        '
        'MainTabControl
        '
        Me.MainTabControl.Controls.Add(Me.TabPage1)
        Me.MainTabControl.Controls.Add(Me.TabPage2)
        Me.MainTabControl.Controls.Add(Me.TabPage4)
        Me.MainTabControl.Controls.Add(Me.TabPage3)
        Me.MainTabControl.Controls.Add(Me.TabPage5)
        Me.MainTabControl.Controls.Add(Me.TabPage6)
        resources.ApplyResources(Me.MainTabControl, "MainTabControl")
        Me.MainTabControl.Name = "MainTabControl"
        Me.MainTabControl.SelectedIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.AllowDrop = True
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Controls.Add(Me.SplitContainer2)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.SplitContainer1)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.SplitContainer_image_main)
        Me.TabPage4.Controls.Add(Me.ToolStrip3)
        resources.ApplyResources(Me.TabPage4, "TabPage4")
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'ToolStrip3
        '
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.indexingdeslb})
        Me.ToolStrip3.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        resources.ApplyResources(Me.ToolStrip3, "ToolStrip3")
        Me.ToolStrip3.Name = "ToolStrip3"
        '
        'indexingdeslb
        '
        Me.indexingdeslb.Name = "indexingdeslb"
        resources.ApplyResources(Me.indexingdeslb, "indexingdeslb")
        '
        'TabPage3
        '
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Controls.Add(Me.SplitContainer7)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.SplitContainer4)
        resources.ApplyResources(Me.TabPage5, "TabPage5")
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.SplitContainer6)
        resources.ApplyResources(Me.TabPage6, "TabPage6")
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'ofd1
        '
        Me.ofd1.FileName = "OpenFileDialog1"
        Me.ofd1.Filter = My.Resources.Resources.Text40
        '
        'ofd2
        '
        Me.ofd2.FileName = "OpenFileDialog1"
        Me.ofd2.Filter = My.Resources.Resources.Text40
        '
        'sfd1
        '
        Me.sfd1.Filter = My.Resources.Resources.Text40
        '
        'ToolStripButton19
        '
        Me.ToolStripButton19.Name = "ToolStripButton19"
        resources.ApplyResources(Me.ToolStripButton19, "ToolStripButton19")
        '
        'Listener
        '
        Me.Listener.Interval = 200
        '
        'regtimer
        '
        Me.regtimer.Interval = 60000
        '
        'DynamicString1
        '
        Me.DynamicString1.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.DynamicString1, "DynamicString1")
        Me.DynamicString1.Name = "DynamicString1"
        '
        'MainForm
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.MainTabControl)
        Me.Controls.Add(Me.stabar)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "MainForm"
        Me.SplitContainer5.Panel1.ResumeLayout(False)
        Me.SplitContainer5.Panel2.ResumeLayout(False)
        Me.SplitContainer5.Panel2.PerformLayout()
        Me.SplitContainer5.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.reportdatalist, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip_sql_result.ResumeLayout(False)
        Me.StatusStrip_sql_result.PerformLayout()
        Me.SplitContainer7.Panel1.ResumeLayout(False)
        Me.SplitContainer7.Panel2.ResumeLayout(False)
        Me.SplitContainer7.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        CType(Me.temp_preview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.SplitContainer9.Panel1.ResumeLayout(False)
        Me.SplitContainer9.Panel2.ResumeLayout(False)
        Me.SplitContainer9.Panel2.PerformLayout()
        Me.SplitContainer9.ResumeLayout(False)
        Me.SplitContainer11.Panel1.ResumeLayout(False)
        Me.SplitContainer11.Panel1.PerformLayout()
        Me.SplitContainer11.Panel2.ResumeLayout(False)
        Me.SplitContainer11.ResumeLayout(False)
        CType(Me.mydatagrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.datagridmenu.ResumeLayout(False)
        Me.ToolStrip_data_2.ResumeLayout(False)
        Me.ToolStrip_data_2.PerformLayout()
        Me.SplitContainer12.Panel1.ResumeLayout(False)
        Me.SplitContainer12.Panel2.ResumeLayout(False)
        Me.SplitContainer12.ResumeLayout(False)
        Me.SplitContainer13.Panel1.ResumeLayout(False)
        Me.SplitContainer13.Panel2.ResumeLayout(False)
        Me.SplitContainer13.ResumeLayout(False)
        Me.piclist_cont.ResumeLayout(False)
        Me.SplitContainer14.Panel1.ResumeLayout(False)
        Me.SplitContainer14.Panel1.PerformLayout()
        Me.SplitContainer14.Panel2.ResumeLayout(False)
        Me.SplitContainer14.ResumeLayout(False)
        CType(Me.piclist, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.importToolStrip.ResumeLayout(False)
        Me.importToolStrip.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.datagrid_sta.ResumeLayout(False)
        Me.datagrid_sta.PerformLayout()
        Me.SplitContainer_image_top.Panel1.ResumeLayout(False)
        Me.SplitContainer_image_top.Panel2.ResumeLayout(False)
        Me.SplitContainer_image_top.ResumeLayout(False)
        Me.DsSet.ResumeLayout(False)
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.SplitContainer8.Panel1.ResumeLayout(False)
        Me.SplitContainer8.Panel2.ResumeLayout(False)
        Me.SplitContainer8.ResumeLayout(False)
        Me.viewerscontainer.ResumeLayout(False)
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
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ToolStrip_data_viewer.ResumeLayout(False)
        Me.ToolStrip_data_viewer.PerformLayout()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.menuforpapaerlist.ResumeLayout(False)
        Me.ToolStrip_que.ResumeLayout(False)
        Me.ToolStrip_que.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.paperpreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        Me.SplitContainer4.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.reportQue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.reportQueMenu.ResumeLayout(False)
        Me.StatusStrip2.ResumeLayout(False)
        Me.StatusStrip2.PerformLayout()
        Me.ToolStrip_filter.ResumeLayout(False)
        Me.ToolStrip_filter.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.SplitContainer6.Panel1.ResumeLayout(False)
        Me.SplitContainer6.Panel2.ResumeLayout(False)
        Me.SplitContainer6.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox_MainSetting.ResumeLayout(False)
        Me.GroupBox_MainSetting.PerformLayout()
        Me.GroupBox_OtherVariable.ResumeLayout(False)
        CType(Me.additionalvalue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox_DataOrder.ResumeLayout(False)
        CType(Me.sortordergrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer_image_main.Panel1.ResumeLayout(False)
        Me.SplitContainer_image_main.Panel2.ResumeLayout(False)
        Me.SplitContainer_image_main.Panel2.PerformLayout()
        Me.SplitContainer_image_main.ResumeLayout(False)
        Me.toolstrip_indexing.ResumeLayout(False)
        Me.toolstrip_indexing.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.stabar.ResumeLayout(False)
        Me.stabar.PerformLayout()
        Me.MainTabControl.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
