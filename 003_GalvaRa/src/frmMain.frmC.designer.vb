Partial Class frmMainC
#Region "Windows フォーム デザイナーで生成されたコード "
	'フォームは Dispose をオーバーライドしてコンポーネント一覧をクリーンアップします。
	Overloads Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Private WithEvents folderMenuItem As System.Windows.Forms.MenuItem
	Private WithEvents closeMenuItem As System.Windows.Forms.MenuItem
	Private WithEvents openMenuItem As System.Windows.Forms.MenuItem
	Public WithEvents _tabProperty_TabPage2 As System.Windows.Forms.TabPage
	Public WithEvents cmdConfigToUserDef As System.Windows.Forms.Button
    Public WithEvents lblAuthor As System.Windows.Forms.Label
    Public WithEvents _tabProperty_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents cmdUserDefToConfig As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents txtOutputFilename As System.Windows.Forms.TextBox
    Public WithEvents txtOutFolder As System.Windows.Forms.TextBox
    Public WithEvents ImageList1 As System.Windows.Forms.ImageList
    Public WithEvents tabProperty As System.Windows.Forms.TabControl
    Public WithEvents _tabProperty_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents txtSubject As System.Windows.Forms.TextBox
    Public WithEvents txtTitle As System.Windows.Forms.TextBox
    Public WithEvents txtComment As System.Windows.Forms.TextBox
    Public WithEvents txtKeyword As System.Windows.Forms.TextBox
    Public WithEvents txtAuthor As System.Windows.Forms.TextBox
    Public WithEvents lblSubject As System.Windows.Forms.Label
    Public WithEvents lblTitle As System.Windows.Forms.Label
    Public WithEvents lblComment As System.Windows.Forms.Label
    Public WithEvents lblKeyword As System.Windows.Forms.Label
    Protected WithEvents cmdExecute As System.Windows.Forms.Button
    Public WithEvents cmdOutFolder As System.Windows.Forms.Button
    Public WithEvents lblInputFile As System.Windows.Forms.Label
    Public WithEvents lblOutputFile As System.Windows.Forms.Label
    Public WithEvents lblOutFolder As System.Windows.Forms.Label
    Public WithEvents tvConfig As System.Windows.Forms.TreeView
    Public WithEvents lblInputFilenameDisplay As System.Windows.Forms.Label
    Public WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Public WithEvents cmdModify As System.Windows.Forms.Button
    Friend WithEvents fgUserDefProp As System.Windows.Forms.DataGridView
	Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents fgConfigProp As System.Windows.Forms.DataGridView
    Friend WithEvents fgConfigPropM As System.Windows.Forms.DataGridView
    Friend WithEvents UserPropNo As System.Windows.Forms.TextBox
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UserSW As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CAllUD As System.Windows.Forms.CheckBox
    Friend WithEvents CAllUD2 As System.Windows.Forms.CheckBox
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FolderBrowserDialog2 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents CB_SKT As System.Windows.Forms.CheckBox
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して修正できます。  
    'コード エディタを使って修正しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainC))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me._tabProperty_TabPage2 = New System.Windows.Forms.TabPage()
        Me.CAllUD = New System.Windows.Forms.CheckBox()
        Me.cmdConfigToUserDef = New System.Windows.Forms.Button()
        Me.fgConfigProp = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fgConfigPropM = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UserSW = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblAuthor = New System.Windows.Forms.Label()
        Me._tabProperty_TabPage1 = New System.Windows.Forms.TabPage()
        Me.CAllUD2 = New System.Windows.Forms.CheckBox()
        Me.UserPropNo = New System.Windows.Forms.TextBox()
        Me.fgUserDefProp = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdUserDefToConfig = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.txtOutputFilename = New System.Windows.Forms.TextBox()
        Me.txtOutFolder = New System.Windows.Forms.TextBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.tabProperty = New System.Windows.Forms.TabControl()
        Me._tabProperty_TabPage0 = New System.Windows.Forms.TabPage()
        Me.txtSubject = New System.Windows.Forms.TextBox()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.txtComment = New System.Windows.Forms.TextBox()
        Me.txtKeyword = New System.Windows.Forms.TextBox()
        Me.txtAuthor = New System.Windows.Forms.TextBox()
        Me.lblSubject = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblComment = New System.Windows.Forms.Label()
        Me.lblKeyword = New System.Windows.Forms.Label()
        Me.cmdExecute = New System.Windows.Forms.Button()
        Me.cmdOutFolder = New System.Windows.Forms.Button()
        Me.lblInputFile = New System.Windows.Forms.Label()
        Me.lblOutputFile = New System.Windows.Forms.Label()
        Me.lblOutFolder = New System.Windows.Forms.Label()
        Me.tvConfig = New System.Windows.Forms.TreeView()
        Me.lblInputFilenameDisplay = New System.Windows.Forms.Label()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdModify = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CB_SKT = New System.Windows.Forms.CheckBox()
        Me.FolderBrowserDialog2 = New System.Windows.Forms.FolderBrowserDialog()
        Me._tabProperty_TabPage2.SuspendLayout()
        CType(Me.fgConfigProp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fgConfigPropM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._tabProperty_TabPage1.SuspendLayout()
        CType(Me.fgUserDefProp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabProperty.SuspendLayout()
        Me._tabProperty_TabPage0.SuspendLayout()
        Me.SuspendLayout()
        '
        '_tabProperty_TabPage2
        '
        Me._tabProperty_TabPage2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._tabProperty_TabPage2.Controls.Add(Me.CAllUD)
        Me._tabProperty_TabPage2.Controls.Add(Me.cmdConfigToUserDef)
        Me._tabProperty_TabPage2.Controls.Add(Me.fgConfigProp)
        Me._tabProperty_TabPage2.Controls.Add(Me.fgConfigPropM)
        Me._tabProperty_TabPage2.Location = New System.Drawing.Point(4, 22)
        Me._tabProperty_TabPage2.Name = "_tabProperty_TabPage2"
        Me._tabProperty_TabPage2.Size = New System.Drawing.Size(573, 408)
        Me._tabProperty_TabPage2.TabIndex = 2
        Me._tabProperty_TabPage2.Text = "ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ特有"
        '
        'CAllUD
        '
        Me.CAllUD.AutoSize = True
        Me.CAllUD.Location = New System.Drawing.Point(223, 356)
        Me.CAllUD.Name = "CAllUD"
        Me.CAllUD.Size = New System.Drawing.Size(139, 19)
        Me.CAllUD.TabIndex = 2
        Me.CAllUD.Text = "全ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ"
        Me.CAllUD.UseVisualStyleBackColor = True
        '
        'cmdConfigToUserDef
        '
        Me.cmdConfigToUserDef.BackColor = System.Drawing.SystemColors.Control
        Me.cmdConfigToUserDef.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdConfigToUserDef.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdConfigToUserDef.Location = New System.Drawing.Point(400, 350)
        Me.cmdConfigToUserDef.Name = "cmdConfigToUserDef"
        Me.cmdConfigToUserDef.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdConfigToUserDef.Size = New System.Drawing.Size(147, 31)
        Me.cmdConfigToUserDef.TabIndex = 3
        Me.cmdConfigToUserDef.Text = "ユーザ定義に移動"
        Me.cmdConfigToUserDef.UseVisualStyleBackColor = False
        '
        'fgConfigProp
        '
        Me.fgConfigProp.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.fgConfigProp.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3})
        Me.fgConfigProp.Location = New System.Drawing.Point(21, 19)
        Me.fgConfigProp.Name = "fgConfigProp"
        Me.fgConfigProp.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.fgConfigProp.RowTemplate.Height = 18
        Me.fgConfigProp.Size = New System.Drawing.Size(526, 306)
        Me.fgConfigProp.TabIndex = 0
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "プロパティ名"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "タイプ"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 70
        '
        'DataGridViewTextBoxColumn3
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewTextBoxColumn3.HeaderText = "値/テキスト表現"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Width = 200
        '
        'fgConfigPropM
        '
        Me.fgConfigPropM.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.fgConfigPropM.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.UserSW})
        Me.fgConfigPropM.Location = New System.Drawing.Point(21, 51)
        Me.fgConfigPropM.Name = "fgConfigPropM"
        Me.fgConfigPropM.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.fgConfigPropM.RowTemplate.Height = 18
        Me.fgConfigPropM.Size = New System.Drawing.Size(526, 307)
        Me.fgConfigPropM.TabIndex = 1
        Me.fgConfigPropM.Visible = False
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "プロパティ名"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "タイプ"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.Width = 70
        '
        'DataGridViewTextBoxColumn7
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn7.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewTextBoxColumn7.HeaderText = "値／テキスト表現"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.Width = 200
        '
        'UserSW
        '
        Me.UserSW.HeaderText = "UserSW"
        Me.UserSW.Name = "UserSW"
        '
        'lblAuthor
        '
        Me.lblAuthor.BackColor = System.Drawing.SystemColors.Control
        Me.lblAuthor.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAuthor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAuthor.Location = New System.Drawing.Point(13, 18)
        Me.lblAuthor.Name = "lblAuthor"
        Me.lblAuthor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAuthor.Size = New System.Drawing.Size(79, 21)
        Me.lblAuthor.TabIndex = 5
        Me.lblAuthor.Text = "作成者"
        '
        '_tabProperty_TabPage1
        '
        Me._tabProperty_TabPage1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._tabProperty_TabPage1.Controls.Add(Me.CAllUD2)
        Me._tabProperty_TabPage1.Controls.Add(Me.UserPropNo)
        Me._tabProperty_TabPage1.Controls.Add(Me.fgUserDefProp)
        Me._tabProperty_TabPage1.Controls.Add(Me.cmdUserDefToConfig)
        Me._tabProperty_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me._tabProperty_TabPage1.Name = "_tabProperty_TabPage1"
        Me._tabProperty_TabPage1.Size = New System.Drawing.Size(573, 408)
        Me._tabProperty_TabPage1.TabIndex = 1
        Me._tabProperty_TabPage1.Text = "ﾕｰｻﾞ定義"
        '
        'CAllUD2
        '
        Me.CAllUD2.AutoSize = True
        Me.CAllUD2.Location = New System.Drawing.Point(147, 359)
        Me.CAllUD2.Name = "CAllUD2"
        Me.CAllUD2.Size = New System.Drawing.Size(139, 19)
        Me.CAllUD2.TabIndex = 1
        Me.CAllUD2.Text = "全ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ"
        Me.CAllUD2.UseVisualStyleBackColor = True
        '
        'UserPropNo
        '
        Me.UserPropNo.Location = New System.Drawing.Point(46, 342)
        Me.UserPropNo.Name = "UserPropNo"
        Me.UserPropNo.Size = New System.Drawing.Size(66, 22)
        Me.UserPropNo.TabIndex = 27
        Me.UserPropNo.Visible = False
        '
        'fgUserDefProp
        '
        Me.fgUserDefProp.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.fgUserDefProp.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3})
        Me.fgUserDefProp.Location = New System.Drawing.Point(21, 19)
        Me.fgUserDefProp.Name = "fgUserDefProp"
        Me.fgUserDefProp.ReadOnly = True
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.fgUserDefProp.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.fgUserDefProp.RowTemplate.Height = 18
        Me.fgUserDefProp.Size = New System.Drawing.Size(526, 306)
        Me.fgUserDefProp.TabIndex = 0
        '
        'Column1
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle1
        Me.Column1.HeaderText = "プロパティ名"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column2
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle6
        Me.Column2.HeaderText = "タイプ"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column2.Width = 70
        '
        'Column3
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle7
        Me.Column3.HeaderText = "値/テキスト表現"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column3.Width = 200
        '
        'cmdUserDefToConfig
        '
        Me.cmdUserDefToConfig.BackColor = System.Drawing.SystemColors.Control
        Me.cmdUserDefToConfig.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdUserDefToConfig.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdUserDefToConfig.Location = New System.Drawing.Point(328, 352)
        Me.cmdUserDefToConfig.Name = "cmdUserDefToConfig"
        Me.cmdUserDefToConfig.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdUserDefToConfig.Size = New System.Drawing.Size(231, 32)
        Me.cmdUserDefToConfig.TabIndex = 2
        Me.cmdUserDefToConfig.Text = "ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ特有に戻す"
        Me.cmdUserDefToConfig.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(1176, 635)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(113, 51)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "キャンセル"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'txtOutputFilename
        '
        Me.txtOutputFilename.AcceptsReturn = True
        Me.txtOutputFilename.BackColor = System.Drawing.SystemColors.Window
        Me.txtOutputFilename.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOutputFilename.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOutputFilename.Location = New System.Drawing.Point(879, 535)
        Me.txtOutputFilename.MaxLength = 0
        Me.txtOutputFilename.Name = "txtOutputFilename"
        Me.txtOutputFilename.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOutputFilename.Size = New System.Drawing.Size(326, 22)
        Me.txtOutputFilename.TabIndex = 2
        Me.txtOutputFilename.Visible = False
        '
        'txtOutFolder
        '
        Me.txtOutFolder.AcceptsReturn = True
        Me.txtOutFolder.BackColor = System.Drawing.SystemColors.Window
        Me.txtOutFolder.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOutFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOutFolder.Location = New System.Drawing.Point(140, 652)
        Me.txtOutFolder.MaxLength = 0
        Me.txtOutFolder.Name = "txtOutFolder"
        Me.txtOutFolder.ReadOnly = True
        Me.txtOutFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOutFolder.Size = New System.Drawing.Size(539, 22)
        Me.txtOutFolder.TabIndex = 4
        Me.txtOutFolder.Text = "C:\Program Files\SolidWorks\data\templates"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        '
        'tabProperty
        '
        Me.tabProperty.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.tabProperty.Controls.Add(Me._tabProperty_TabPage0)
        Me.tabProperty.Controls.Add(Me._tabProperty_TabPage1)
        Me.tabProperty.Controls.Add(Me._tabProperty_TabPage2)
        Me.tabProperty.ItemSize = New System.Drawing.Size(42, 18)
        Me.tabProperty.Location = New System.Drawing.Point(714, 15)
        Me.tabProperty.Name = "tabProperty"
        Me.tabProperty.SelectedIndex = 2
        Me.tabProperty.Size = New System.Drawing.Size(581, 434)
        Me.tabProperty.TabIndex = 1
        Me.tabProperty.TabStop = False
        '
        '_tabProperty_TabPage0
        '
        Me._tabProperty_TabPage0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._tabProperty_TabPage0.Controls.Add(Me.txtSubject)
        Me._tabProperty_TabPage0.Controls.Add(Me.txtTitle)
        Me._tabProperty_TabPage0.Controls.Add(Me.txtComment)
        Me._tabProperty_TabPage0.Controls.Add(Me.txtKeyword)
        Me._tabProperty_TabPage0.Controls.Add(Me.txtAuthor)
        Me._tabProperty_TabPage0.Controls.Add(Me.lblSubject)
        Me._tabProperty_TabPage0.Controls.Add(Me.lblTitle)
        Me._tabProperty_TabPage0.Controls.Add(Me.lblComment)
        Me._tabProperty_TabPage0.Controls.Add(Me.lblKeyword)
        Me._tabProperty_TabPage0.Controls.Add(Me.lblAuthor)
        Me._tabProperty_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._tabProperty_TabPage0.Name = "_tabProperty_TabPage0"
        Me._tabProperty_TabPage0.Size = New System.Drawing.Size(573, 408)
        Me._tabProperty_TabPage0.TabIndex = 0
        Me._tabProperty_TabPage0.Text = "文書情報"
        '
        'txtSubject
        '
        Me.txtSubject.AcceptsReturn = True
        Me.txtSubject.BackColor = System.Drawing.SystemColors.Window
        Me.txtSubject.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSubject.Enabled = False
        Me.txtSubject.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSubject.Location = New System.Drawing.Point(113, 348)
        Me.txtSubject.MaxLength = 0
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSubject.Size = New System.Drawing.Size(450, 22)
        Me.txtSubject.TabIndex = 14
        '
        'txtTitle
        '
        Me.txtTitle.AcceptsReturn = True
        Me.txtTitle.BackColor = System.Drawing.SystemColors.Window
        Me.txtTitle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTitle.Enabled = False
        Me.txtTitle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTitle.Location = New System.Drawing.Point(113, 308)
        Me.txtTitle.MaxLength = 0
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTitle.Size = New System.Drawing.Size(450, 22)
        Me.txtTitle.TabIndex = 12
        '
        'txtComment
        '
        Me.txtComment.AcceptsReturn = True
        Me.txtComment.BackColor = System.Drawing.SystemColors.Window
        Me.txtComment.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtComment.Enabled = False
        Me.txtComment.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtComment.Location = New System.Drawing.Point(113, 98)
        Me.txtComment.MaxLength = 0
        Me.txtComment.Multiline = True
        Me.txtComment.Name = "txtComment"
        Me.txtComment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtComment.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtComment.Size = New System.Drawing.Size(450, 191)
        Me.txtComment.TabIndex = 10
        '
        'txtKeyword
        '
        Me.txtKeyword.AcceptsReturn = True
        Me.txtKeyword.BackColor = System.Drawing.SystemColors.Window
        Me.txtKeyword.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtKeyword.Enabled = False
        Me.txtKeyword.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtKeyword.Location = New System.Drawing.Point(113, 58)
        Me.txtKeyword.MaxLength = 0
        Me.txtKeyword.Name = "txtKeyword"
        Me.txtKeyword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtKeyword.Size = New System.Drawing.Size(450, 22)
        Me.txtKeyword.TabIndex = 8
        '
        'txtAuthor
        '
        Me.txtAuthor.AcceptsReturn = True
        Me.txtAuthor.BackColor = System.Drawing.SystemColors.Window
        Me.txtAuthor.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAuthor.Enabled = False
        Me.txtAuthor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAuthor.Location = New System.Drawing.Point(113, 18)
        Me.txtAuthor.MaxLength = 0
        Me.txtAuthor.Name = "txtAuthor"
        Me.txtAuthor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAuthor.Size = New System.Drawing.Size(450, 22)
        Me.txtAuthor.TabIndex = 6
        '
        'lblSubject
        '
        Me.lblSubject.BackColor = System.Drawing.SystemColors.Control
        Me.lblSubject.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSubject.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSubject.Location = New System.Drawing.Point(13, 358)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSubject.Size = New System.Drawing.Size(124, 31)
        Me.lblSubject.TabIndex = 13
        Me.lblSubject.Text = "主旨"
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.SystemColors.Control
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(13, 318)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle.Size = New System.Drawing.Size(91, 31)
        Me.lblTitle.TabIndex = 11
        Me.lblTitle.Text = "タイトル"
        '
        'lblComment
        '
        Me.lblComment.BackColor = System.Drawing.SystemColors.Control
        Me.lblComment.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblComment.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblComment.Location = New System.Drawing.Point(13, 138)
        Me.lblComment.Name = "lblComment"
        Me.lblComment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblComment.Size = New System.Drawing.Size(79, 21)
        Me.lblComment.TabIndex = 9
        Me.lblComment.Text = "コメント"
        '
        'lblKeyword
        '
        Me.lblKeyword.BackColor = System.Drawing.SystemColors.Control
        Me.lblKeyword.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblKeyword.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblKeyword.Location = New System.Drawing.Point(13, 68)
        Me.lblKeyword.Name = "lblKeyword"
        Me.lblKeyword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblKeyword.Size = New System.Drawing.Size(113, 31)
        Me.lblKeyword.TabIndex = 7
        Me.lblKeyword.Text = "キーワード"
        '
        'cmdExecute
        '
        Me.cmdExecute.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExecute.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExecute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExecute.Location = New System.Drawing.Point(1043, 635)
        Me.cmdExecute.Name = "cmdExecute"
        Me.cmdExecute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExecute.Size = New System.Drawing.Size(113, 51)
        Me.cmdExecute.TabIndex = 6
        Me.cmdExecute.Text = "実行"
        Me.cmdExecute.UseVisualStyleBackColor = False
        '
        'cmdOutFolder
        '
        Me.cmdOutFolder.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOutFolder.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOutFolder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOutFolder.Location = New System.Drawing.Point(700, 645)
        Me.cmdOutFolder.Name = "cmdOutFolder"
        Me.cmdOutFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOutFolder.Size = New System.Drawing.Size(80, 30)
        Me.cmdOutFolder.TabIndex = 5
        Me.cmdOutFolder.Text = "参照"
        Me.cmdOutFolder.UseVisualStyleBackColor = False
        '
        'lblInputFile
        '
        Me.lblInputFile.BackColor = System.Drawing.SystemColors.Control
        Me.lblInputFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblInputFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInputFile.Location = New System.Drawing.Point(728, 485)
        Me.lblInputFile.Name = "lblInputFile"
        Me.lblInputFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInputFile.Size = New System.Drawing.Size(147, 21)
        Me.lblInputFile.TabIndex = 3
        Me.lblInputFile.Text = "現在のファイル名："
        Me.lblInputFile.Visible = False
        '
        'lblOutputFile
        '
        Me.lblOutputFile.BackColor = System.Drawing.SystemColors.Control
        Me.lblOutputFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOutputFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOutputFile.Location = New System.Drawing.Point(711, 539)
        Me.lblOutputFile.Name = "lblOutputFile"
        Me.lblOutputFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOutputFile.Size = New System.Drawing.Size(170, 31)
        Me.lblOutputFile.TabIndex = 39
        Me.lblOutputFile.Text = "出力ファイル名変更："
        Me.lblOutputFile.Visible = False
        '
        'lblOutFolder
        '
        Me.lblOutFolder.BackColor = System.Drawing.SystemColors.Control
        Me.lblOutFolder.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOutFolder.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOutFolder.Location = New System.Drawing.Point(17, 655)
        Me.lblOutFolder.Name = "lblOutFolder"
        Me.lblOutFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOutFolder.Size = New System.Drawing.Size(124, 31)
        Me.lblOutFolder.TabIndex = 31
        Me.lblOutFolder.Text = "出力先フォルダ："
        '
        'tvConfig
        '
        Me.tvConfig.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvConfig.Indent = 24
        Me.tvConfig.LabelEdit = True
        Me.tvConfig.Location = New System.Drawing.Point(17, 15)
        Me.tvConfig.Name = "tvConfig"
        Me.tvConfig.Size = New System.Drawing.Size(662, 571)
        Me.tvConfig.TabIndex = 0
        '
        'lblInputFilenameDisplay
        '
        Me.lblInputFilenameDisplay.BackColor = System.Drawing.SystemColors.Control
        Me.lblInputFilenameDisplay.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblInputFilenameDisplay.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInputFilenameDisplay.Location = New System.Drawing.Point(879, 484)
        Me.lblInputFilenameDisplay.Name = "lblInputFilenameDisplay"
        Me.lblInputFilenameDisplay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInputFilenameDisplay.Size = New System.Drawing.Size(416, 21)
        Me.lblInputFilenameDisplay.TabIndex = 37
        Me.lblInputFilenameDisplay.Text = "選択ファイル名"
        Me.lblInputFilenameDisplay.Visible = False
        '
        'cmdModify
        '
        Me.cmdModify.BackColor = System.Drawing.SystemColors.Control
        Me.cmdModify.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdModify.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdModify.Location = New System.Drawing.Point(879, 582)
        Me.cmdModify.Name = "cmdModify"
        Me.cmdModify.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdModify.Size = New System.Drawing.Size(69, 32)
        Me.cmdModify.TabIndex = 3
        Me.cmdModify.Text = "変更"
        Me.cmdModify.UseVisualStyleBackColor = False
        Me.cmdModify.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(907, 510)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(30, 21)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "↓"
        Me.Label1.Visible = False
        '
        'CB_SKT
        '
        Me.CB_SKT.AutoSize = True
        Me.CB_SKT.Checked = True
        Me.CB_SKT.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CB_SKT.Location = New System.Drawing.Point(1102, 589)
        Me.CB_SKT.Name = "CB_SKT"
        Me.CB_SKT.Size = New System.Drawing.Size(165, 19)
        Me.CB_SKT.TabIndex = 40
        Me.CB_SKT.Text = "設計テーブル同時更新"
        Me.CB_SKT.UseVisualStyleBackColor = True
        Me.CB_SKT.Visible = False
        '
        'frmMainC
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 15)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1302, 698)
        Me.Controls.Add(Me.CB_SKT)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdModify)
        Me.Controls.Add(Me.txtOutputFilename)
        Me.Controls.Add(Me.txtOutFolder)
        Me.Controls.Add(Me.tabProperty)
        Me.Controls.Add(Me.cmdExecute)
        Me.Controls.Add(Me.cmdOutFolder)
        Me.Controls.Add(Me.lblInputFile)
        Me.Controls.Add(Me.lblOutputFile)
        Me.Controls.Add(Me.lblOutFolder)
        Me.Controls.Add(Me.tvConfig)
        Me.Controls.Add(Me.lblInputFilenameDisplay)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(4, 23)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMainC"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ分解ツール"
        Me._tabProperty_TabPage2.ResumeLayout(False)
        Me._tabProperty_TabPage2.PerformLayout()
        CType(Me.fgConfigProp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fgConfigPropM, System.ComponentModel.ISupportInitialize).EndInit()
        Me._tabProperty_TabPage1.ResumeLayout(False)
        Me._tabProperty_TabPage1.PerformLayout()
        CType(Me.fgUserDefProp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabProperty.ResumeLayout(False)
        Me._tabProperty_TabPage0.ResumeLayout(False)
        Me._tabProperty_TabPage0.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
