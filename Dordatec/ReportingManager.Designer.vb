Imports System.Resources

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReportingManager
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReportingManager))
        Me.GroupBox_MainSetting = New System.Windows.Forms.GroupBox
        Me.exportdata_link = New System.Windows.Forms.LinkLabel
        Me.Showrank_2 = New System.Windows.Forms.RadioButton
        Me.showrank_1 = New System.Windows.Forms.RadioButton
        Me.ListOrder_lb = New System.Windows.Forms.Label
        Me.AutoPageSize = New System.Windows.Forms.CheckBox
        Me.Identity = New System.Windows.Forms.ComboBox
        Me.outputtitle = New System.Windows.Forms.TextBox
        Me.Identity_lb = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.PageSize_lb = New System.Windows.Forms.Label
        Me.Button5 = New System.Windows.Forms.Button
        Me.Label14 = New System.Windows.Forms.Label
        Me.PageSize = New System.Windows.Forms.TextBox
        Me.outputformat = New System.Windows.Forms.ComboBox
        Me.savepath = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.GroupBox_OtherVariable = New System.Windows.Forms.GroupBox
        Me.additionalvalue = New System.Windows.Forms.DataGridView
        Me.deleteit2 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GroupBox_DataOrder = New System.Windows.Forms.GroupBox
        Me.sortordergrid = New System.Windows.Forms.DataGridView
        Me.DeleteIt = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.SortOrder = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.Buttondone = New System.Windows.Forms.Button
        Me.GroupBox_MainSetting.SuspendLayout()
        Me.GroupBox_OtherVariable.SuspendLayout()
        CType(Me.additionalvalue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox_DataOrder.SuspendLayout()
        CType(Me.sortordergrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.GroupBox_MainSetting.Location = New System.Drawing.Point(14, 14)
        Me.GroupBox_MainSetting.Name = "GroupBox_MainSetting"
        Me.GroupBox_MainSetting.Size = New System.Drawing.Size(454, 341)
        Me.GroupBox_MainSetting.TabIndex = 18
        Me.GroupBox_MainSetting.TabStop = False
        Me.GroupBox_MainSetting.Text = "Main Setting"
        '
        'exportdata_link
        '
        Me.exportdata_link.AutoSize = True
        Me.exportdata_link.ImeMode = System.Windows.Forms.ImeMode.On
        Me.exportdata_link.Location = New System.Drawing.Point(40, 284)
        Me.exportdata_link.Name = "exportdata_link"
        Me.exportdata_link.Size = New System.Drawing.Size(145, 13)
        Me.exportdata_link.TabIndex = 19
        Me.exportdata_link.TabStop = True
        Me.exportdata_link.Text = "Need to export the raw data?"
        '
        'Showrank_2
        '
        Me.Showrank_2.AutoSize = True
        Me.Showrank_2.ImeMode = System.Windows.Forms.ImeMode.On
        Me.Showrank_2.Location = New System.Drawing.Point(214, 162)
        Me.Showrank_2.Name = "Showrank_2"
        Me.Showrank_2.Size = New System.Drawing.Size(39, 17)
        Me.Showrank_2.TabIndex = 18
        Me.Showrank_2.Text = "No"
        Me.Showrank_2.UseVisualStyleBackColor = True
        '
        'showrank_1
        '
        Me.showrank_1.AutoSize = True
        Me.showrank_1.Checked = True
        Me.showrank_1.ImeMode = System.Windows.Forms.ImeMode.On
        Me.showrank_1.Location = New System.Drawing.Point(128, 160)
        Me.showrank_1.Name = "showrank_1"
        Me.showrank_1.Size = New System.Drawing.Size(43, 17)
        Me.showrank_1.TabIndex = 17
        Me.showrank_1.TabStop = True
        Me.showrank_1.Text = "Yes"
        Me.showrank_1.UseVisualStyleBackColor = True
        '
        'ListOrder_lb
        '
        Me.ListOrder_lb.AutoSize = True
        Me.ListOrder_lb.ImeMode = System.Windows.Forms.ImeMode.On
        Me.ListOrder_lb.Location = New System.Drawing.Point(18, 164)
        Me.ListOrder_lb.Name = "ListOrder_lb"
        Me.ListOrder_lb.Size = New System.Drawing.Size(80, 13)
        Me.ListOrder_lb.TabIndex = 16
        Me.ListOrder_lb.Text = "Show Ranking:"
        Me.ListOrder_lb.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'AutoPageSize
        '
        Me.AutoPageSize.AutoSize = True
        Me.AutoPageSize.ImeMode = System.Windows.Forms.ImeMode.On
        Me.AutoPageSize.Location = New System.Drawing.Point(265, 77)
        Me.AutoPageSize.Name = "AutoPageSize"
        Me.AutoPageSize.Size = New System.Drawing.Size(48, 17)
        Me.AutoPageSize.TabIndex = 15
        Me.AutoPageSize.Text = "Auto"
        Me.AutoPageSize.UseVisualStyleBackColor = True
        '
        'Identity
        '
        Me.Identity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Identity.FormattingEnabled = True
        Me.Identity.Location = New System.Drawing.Point(128, 115)
        Me.Identity.Name = "Identity"
        Me.Identity.Size = New System.Drawing.Size(121, 21)
        Me.Identity.TabIndex = 11
        '
        'outputtitle
        '
        Me.outputtitle.Location = New System.Drawing.Point(128, 36)
        Me.outputtitle.Name = "outputtitle"
        Me.outputtitle.Size = New System.Drawing.Size(238, 20)
        Me.outputtitle.TabIndex = 6
        '
        'Identity_lb
        '
        Me.Identity_lb.AutoSize = True
        Me.Identity_lb.ImeMode = System.Windows.Forms.ImeMode.On
        Me.Identity_lb.Location = New System.Drawing.Point(60, 118)
        Me.Identity_lb.Name = "Identity_lb"
        Me.Identity_lb.Size = New System.Drawing.Size(44, 13)
        Me.Identity_lb.TabIndex = 12
        Me.Identity_lb.Text = "Identity:"
        Me.Identity_lb.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ImeMode = System.Windows.Forms.ImeMode.On
        Me.Label10.Location = New System.Drawing.Point(75, 39)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(30, 13)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "Title:"
        '
        'PageSize_lb
        '
        Me.PageSize_lb.AutoSize = True
        Me.PageSize_lb.ImeMode = System.Windows.Forms.ImeMode.On
        Me.PageSize_lb.Location = New System.Drawing.Point(46, 79)
        Me.PageSize_lb.Name = "PageSize_lb"
        Me.PageSize_lb.Size = New System.Drawing.Size(55, 13)
        Me.PageSize_lb.TabIndex = 9
        Me.PageSize_lb.Text = "PageSize:"
        Me.PageSize_lb.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Button5
        '
        Me.Button5.ImeMode = System.Windows.Forms.ImeMode.On
        Me.Button5.Location = New System.Drawing.Point(372, 239)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(61, 23)
        Me.Button5.TabIndex = 4
        Me.Button5.Text = "Browse"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ImeMode = System.Windows.Forms.ImeMode.On
        Me.Label14.Location = New System.Drawing.Point(40, 243)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(60, 13)
        Me.Label14.TabIndex = 3
        Me.Label14.Text = "Save Path:"
        '
        'PageSize
        '
        Me.PageSize.Location = New System.Drawing.Point(128, 76)
        Me.PageSize.Name = "PageSize"
        Me.PageSize.Size = New System.Drawing.Size(121, 20)
        Me.PageSize.TabIndex = 10
        Me.PageSize.Text = "20"
        '
        'outputformat
        '
        Me.outputformat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.outputformat.FormattingEnabled = True
        Me.outputformat.Items.AddRange(New Object() {"PDF Files(*.pdf)", "HTML files(*.HTML)", "Excel files(*.XLS)"})
        Me.outputformat.Location = New System.Drawing.Point(127, 200)
        Me.outputformat.Name = "outputformat"
        Me.outputformat.Size = New System.Drawing.Size(121, 21)
        Me.outputformat.TabIndex = 2
        '
        'savepath
        '
        Me.savepath.Location = New System.Drawing.Point(127, 242)
        Me.savepath.Name = "savepath"
        Me.savepath.Size = New System.Drawing.Size(239, 20)
        Me.savepath.TabIndex = 0
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ImeMode = System.Windows.Forms.ImeMode.On
        Me.Label15.Location = New System.Drawing.Point(56, 203)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(42, 13)
        Me.Label15.TabIndex = 1
        Me.Label15.Text = "Format:"
        '
        'GroupBox_OtherVariable
        '
        Me.GroupBox_OtherVariable.Controls.Add(Me.additionalvalue)
        Me.GroupBox_OtherVariable.Location = New System.Drawing.Point(492, 182)
        Me.GroupBox_OtherVariable.Name = "GroupBox_OtherVariable"
        Me.GroupBox_OtherVariable.Size = New System.Drawing.Size(358, 171)
        Me.GroupBox_OtherVariable.TabIndex = 19
        Me.GroupBox_OtherVariable.TabStop = False
        Me.GroupBox_OtherVariable.Text = "Other Varibles:"
        '
        'additionalvalue
        '
        Me.additionalvalue.AllowUserToResizeColumns = False
        Me.additionalvalue.AllowUserToResizeRows = False
        Me.additionalvalue.BackgroundColor = System.Drawing.Color.White
        Me.additionalvalue.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.additionalvalue.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.deleteit2, Me.Column4})
        Me.additionalvalue.Location = New System.Drawing.Point(9, 20)
        Me.additionalvalue.Name = "additionalvalue"
        Me.additionalvalue.RowHeadersVisible = False
        Me.additionalvalue.RowTemplate.Height = 24
        Me.additionalvalue.Size = New System.Drawing.Size(343, 145)
        Me.additionalvalue.TabIndex = 13
        '
        'deleteit2
        '
        Me.deleteit2.HeaderText = "Delete"
        Me.deleteit2.Name = "deleteit2"
        Me.deleteit2.ReadOnly = True
        Me.deleteit2.Width = 40
        '
        'Column4
        '
        Me.Column4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column4.HeaderText = "VeribleName"
        Me.Column4.Name = "Column4"
        '
        'GroupBox_DataOrder
        '
        Me.GroupBox_DataOrder.Controls.Add(Me.sortordergrid)
        Me.GroupBox_DataOrder.Location = New System.Drawing.Point(492, 12)
        Me.GroupBox_DataOrder.Name = "GroupBox_DataOrder"
        Me.GroupBox_DataOrder.Size = New System.Drawing.Size(358, 164)
        Me.GroupBox_DataOrder.TabIndex = 20
        Me.GroupBox_DataOrder.TabStop = False
        Me.GroupBox_DataOrder.Text = "Data Order"
        '
        'sortordergrid
        '
        Me.sortordergrid.AllowUserToResizeColumns = False
        Me.sortordergrid.AllowUserToResizeRows = False
        Me.sortordergrid.BackgroundColor = System.Drawing.Color.White
        Me.sortordergrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.sortordergrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DeleteIt, Me.SortOrder})
        Me.sortordergrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.sortordergrid.Location = New System.Drawing.Point(9, 20)
        Me.sortordergrid.Name = "sortordergrid"
        Me.sortordergrid.RowHeadersVisible = False
        Me.sortordergrid.RowTemplate.Height = 24
        Me.sortordergrid.Size = New System.Drawing.Size(343, 129)
        Me.sortordergrid.TabIndex = 13
        '
        'DeleteIt
        '
        Me.DeleteIt.HeaderText = "Delete"
        Me.DeleteIt.Name = "DeleteIt"
        Me.DeleteIt.ReadOnly = True
        Me.DeleteIt.Width = 40
        '
        'SortOrder
        '
        Me.SortOrder.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.SortOrder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.SortOrder.HeaderText = "Order by"
        Me.SortOrder.Items.AddRange(New Object() {"Ascending", "Descending"})
        Me.SortOrder.Name = "SortOrder"
        '
        'Buttondone
        '
        Me.Buttondone.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Buttondone.Image = CType(resources.GetObject("Buttondone.Image"), System.Drawing.Image)
        Me.Buttondone.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Buttondone.ImeMode = System.Windows.Forms.ImeMode.On
        Me.Buttondone.Location = New System.Drawing.Point(752, 386)
        Me.Buttondone.Name = "Buttondone"
        Me.Buttondone.Size = New System.Drawing.Size(98, 42)
        Me.Buttondone.TabIndex = 35
        Me.Buttondone.Text = "Export"
        Me.Buttondone.UseVisualStyleBackColor = True
        '
        'ReportingManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Buttondone)
        Me.Controls.Add(Me.GroupBox_MainSetting)
        Me.Controls.Add(Me.GroupBox_OtherVariable)
        Me.Controls.Add(Me.GroupBox_DataOrder)
        Me.Name = "ReportingManager"
        Me.Size = New System.Drawing.Size(881, 455)
        Me.GroupBox_MainSetting.ResumeLayout(False)
        Me.GroupBox_MainSetting.PerformLayout()
        Me.GroupBox_OtherVariable.ResumeLayout(False)
        CType(Me.additionalvalue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox_DataOrder.ResumeLayout(False)
        CType(Me.sortordergrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox_MainSetting As System.Windows.Forms.GroupBox
    Friend WithEvents exportdata_link As System.Windows.Forms.LinkLabel
    Friend WithEvents Showrank_2 As System.Windows.Forms.RadioButton
    Friend WithEvents showrank_1 As System.Windows.Forms.RadioButton
    Friend WithEvents ListOrder_lb As System.Windows.Forms.Label
    Friend WithEvents AutoPageSize As System.Windows.Forms.CheckBox
    Friend WithEvents Identity As System.Windows.Forms.ComboBox
    Friend WithEvents outputtitle As System.Windows.Forms.TextBox
    Friend WithEvents Identity_lb As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents PageSize_lb As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents PageSize As System.Windows.Forms.TextBox
    Friend WithEvents outputformat As System.Windows.Forms.ComboBox
    Friend WithEvents savepath As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents GroupBox_OtherVariable As System.Windows.Forms.GroupBox
    Friend WithEvents additionalvalue As System.Windows.Forms.DataGridView
    Friend WithEvents deleteit2 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBox_DataOrder As System.Windows.Forms.GroupBox
    Friend WithEvents sortordergrid As System.Windows.Forms.DataGridView
    Friend WithEvents DeleteIt As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents SortOrder As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Buttondone As System.Windows.Forms.Button

End Class
