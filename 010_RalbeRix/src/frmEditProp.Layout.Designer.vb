Partial Class frmEditProp
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me.tabProp = New System.Windows.Forms.TabControl
		Me._tabProp_TabPage0 = New System.Windows.Forms.TabPage
		Me.lblTemp_t = New System.Windows.Forms.Label
		Me.lstTemp = New System.Windows.Forms.ListView
		Me._lstTemp_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader
		Me.fraTemp = New System.Windows.Forms.GroupBox
		Me.cmdDelete_t = New System.Windows.Forms.Button
		Me.cmdAdd_t = New System.Windows.Forms.Button
		Me.txtTemp = New System.Windows.Forms.TextBox
		Me._tabProp_TabPage1 = New System.Windows.Forms.TabPage
		Me.TSyoki = New System.Windows.Forms.TextBox
		Me.lblProp_p = New System.Windows.Forms.Label
		Me.lblTemp_p = New System.Windows.Forms.Label
		Me.lblNew_p = New System.Windows.Forms.Label
		Me.lblSelect_p = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.cmbTemp = New System.Windows.Forms.ComboBox
		Me.lstProp = New System.Windows.Forms.ListView
		Me._lstProp_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader
		Me._lstProp_ColumnHeader_2 = New System.Windows.Forms.ColumnHeader
		Me.cmdUp_p = New System.Windows.Forms.Button
		Me.cmdDown_p = New System.Windows.Forms.Button
		Me.txtProp = New System.Windows.Forms.TextBox
		Me.lstSelect_P = New System.Windows.Forms.ListView
		Me._lstSelect_P_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader
		Me._lstSelect_P_ColumnHeader_2 = New System.Windows.Forms.ColumnHeader
		Me.cmdMoveL_p = New System.Windows.Forms.Button
		Me.cmdMoveR_p = New System.Windows.Forms.Button
		Me.cmdAdd_p = New System.Windows.Forms.Button
		Me.cmdDelete_p = New System.Windows.Forms.Button
		Me.CmbSyoki = New System.Windows.Forms.ComboBox
		Me._tabProp_TabPage2 = New System.Windows.Forms.TabPage
		Me.cmdDown_d = New System.Windows.Forms.Button
		Me.cmdUp_d = New System.Windows.Forms.Button
		Me.cmdDelete_d = New System.Windows.Forms.Button
		Me.cmdAdd_d = New System.Windows.Forms.Button
		Me.cmdMoveR_d = New System.Windows.Forms.Button
		Me.cmdMoveL_d = New System.Windows.Forms.Button
		Me.lstSelect_d = New System.Windows.Forms.ListView
		Me._lstSelect_d_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader
		Me.txtDefaultValue = New System.Windows.Forms.TextBox
		Me.lstDefault = New System.Windows.Forms.ListView
		Me._lstDefault_ColumnHeader_1 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
		Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
		Me.cmbProp = New System.Windows.Forms.ComboBox
		Me.lblSelect_d = New System.Windows.Forms.Label
		Me.lblNew_d = New System.Windows.Forms.Label
		Me.lblDefault_d = New System.Windows.Forms.Label
		Me.lblProp_d = New System.Windows.Forms.Label
		Me.tabProp.SuspendLayout()
		Me._tabProp_TabPage0.SuspendLayout()
		Me.fraTemp.SuspendLayout()
		Me._tabProp_TabPage1.SuspendLayout()
		Me._tabProp_TabPage2.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdCancel
		'
		Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Location = New System.Drawing.Point(501, 510)
		Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(119, 31)
		Me.cmdCancel.TabIndex = 8
		Me.cmdCancel.Text = "キャンセル"
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'cmdOK
		'
		Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Location = New System.Drawing.Point(373, 510)
		Me.cmdOK.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(119, 31)
		Me.cmdOK.TabIndex = 7
		Me.cmdOK.Text = "OK"
		Me.cmdOK.UseVisualStyleBackColor = False
		'
		'tabProp
		'
		Me.tabProp.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
		Me.tabProp.Controls.Add(Me._tabProp_TabPage0)
		Me.tabProp.Controls.Add(Me._tabProp_TabPage1)
		Me.tabProp.Controls.Add(Me._tabProp_TabPage2)
		Me.tabProp.ItemSize = New System.Drawing.Size(42, 18)
		Me.tabProp.Location = New System.Drawing.Point(11, 10)
		Me.tabProp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.tabProp.Name = "tabProp"
		Me.tabProp.SelectedIndex = 1
		Me.tabProp.Size = New System.Drawing.Size(609, 481)
		Me.tabProp.TabIndex = 2
		'
		'_tabProp_TabPage0
		'
		Me._tabProp_TabPage0.Controls.Add(Me.lblTemp_t)
		Me._tabProp_TabPage0.Controls.Add(Me.lstTemp)
		Me._tabProp_TabPage0.Controls.Add(Me.fraTemp)
		Me._tabProp_TabPage0.Location = New System.Drawing.Point(4, 22)
		Me._tabProp_TabPage0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._tabProp_TabPage0.Name = "_tabProp_TabPage0"
		Me._tabProp_TabPage0.Size = New System.Drawing.Size(601, 455)
		Me._tabProp_TabPage0.TabIndex = 0
		Me._tabProp_TabPage0.Text = "テンプレート"
		'
		'lblTemp_t
		'
		Me.lblTemp_t.BackColor = System.Drawing.SystemColors.Control
		Me.lblTemp_t.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTemp_t.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTemp_t.Location = New System.Drawing.Point(21, 50)
		Me.lblTemp_t.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblTemp_t.Name = "lblTemp_t"
		Me.lblTemp_t.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTemp_t.Size = New System.Drawing.Size(119, 16)
		Me.lblTemp_t.TabIndex = 1
		Me.lblTemp_t.Text = "テンプレート"
		'
		'lstTemp
		'
		Me.lstTemp.BackColor = System.Drawing.SystemColors.Window
		Me.lstTemp.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._lstTemp_ColumnHeader_1})
		Me.lstTemp.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lstTemp.FullRowSelect = True
		Me.lstTemp.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
		Me.lstTemp.Location = New System.Drawing.Point(21, 70)
		Me.lstTemp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.lstTemp.Name = "lstTemp"
		Me.lstTemp.Size = New System.Drawing.Size(245, 310)
		Me.lstTemp.TabIndex = 2
		Me.lstTemp.UseCompatibleStateImageBehavior = False
		Me.lstTemp.View = System.Windows.Forms.View.Details
		'
		'_lstTemp_ColumnHeader_1
		'
		Me._lstTemp_ColumnHeader_1.Width = 320
		'
		'fraTemp
		'
		Me.fraTemp.BackColor = System.Drawing.SystemColors.Control
		Me.fraTemp.Controls.Add(Me.cmdDelete_t)
		Me.fraTemp.Controls.Add(Me.cmdAdd_t)
		Me.fraTemp.Controls.Add(Me.txtTemp)
		Me.fraTemp.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraTemp.Location = New System.Drawing.Point(331, 60)
		Me.fraTemp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.fraTemp.Name = "fraTemp"
		Me.fraTemp.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.fraTemp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fraTemp.Size = New System.Drawing.Size(257, 321)
		Me.fraTemp.TabIndex = 3
		Me.fraTemp.TabStop = False
		Me.fraTemp.Text = "新規"
		'
		'cmdDelete_t
		'
		Me.cmdDelete_t.BackColor = System.Drawing.SystemColors.Control
		Me.cmdDelete_t.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdDelete_t.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdDelete_t.Location = New System.Drawing.Point(117, 280)
		Me.cmdDelete_t.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdDelete_t.Name = "cmdDelete_t"
		Me.cmdDelete_t.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdDelete_t.Size = New System.Drawing.Size(108, 31)
		Me.cmdDelete_t.TabIndex = 6
		Me.cmdDelete_t.Text = "削除"
		Me.cmdDelete_t.UseVisualStyleBackColor = False
		'
		'cmdAdd_t
		'
		Me.cmdAdd_t.BackColor = System.Drawing.SystemColors.Control
		Me.cmdAdd_t.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAdd_t.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAdd_t.Location = New System.Drawing.Point(117, 240)
		Me.cmdAdd_t.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdAdd_t.Name = "cmdAdd_t"
		Me.cmdAdd_t.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAdd_t.Size = New System.Drawing.Size(108, 31)
		Me.cmdAdd_t.TabIndex = 5
		Me.cmdAdd_t.Text = "追加"
		Me.cmdAdd_t.UseVisualStyleBackColor = False
		'
		'txtTemp
		'
		Me.txtTemp.AcceptsReturn = True
		Me.txtTemp.BackColor = System.Drawing.SystemColors.Window
		Me.txtTemp.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtTemp.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtTemp.Location = New System.Drawing.Point(11, 20)
		Me.txtTemp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.txtTemp.MaxLength = 0
		Me.txtTemp.Name = "txtTemp"
		Me.txtTemp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtTemp.Size = New System.Drawing.Size(235, 22)
		Me.txtTemp.TabIndex = 4
		Me.txtTemp.Text = "新規テンプレート名"
		'
		'_tabProp_TabPage1
		'
		Me._tabProp_TabPage1.Controls.Add(Me.TSyoki)
		Me._tabProp_TabPage1.Controls.Add(Me.lblProp_p)
		Me._tabProp_TabPage1.Controls.Add(Me.lblTemp_p)
		Me._tabProp_TabPage1.Controls.Add(Me.lblNew_p)
		Me._tabProp_TabPage1.Controls.Add(Me.lblSelect_p)
		Me._tabProp_TabPage1.Controls.Add(Me.Label1)
		Me._tabProp_TabPage1.Controls.Add(Me.cmbTemp)
		Me._tabProp_TabPage1.Controls.Add(Me.lstProp)
		Me._tabProp_TabPage1.Controls.Add(Me.cmdUp_p)
		Me._tabProp_TabPage1.Controls.Add(Me.cmdDown_p)
		Me._tabProp_TabPage1.Controls.Add(Me.txtProp)
		Me._tabProp_TabPage1.Controls.Add(Me.lstSelect_P)
		Me._tabProp_TabPage1.Controls.Add(Me.cmdMoveL_p)
		Me._tabProp_TabPage1.Controls.Add(Me.cmdMoveR_p)
		Me._tabProp_TabPage1.Controls.Add(Me.cmdAdd_p)
		Me._tabProp_TabPage1.Controls.Add(Me.cmdDelete_p)
		Me._tabProp_TabPage1.Controls.Add(Me.CmbSyoki)
		Me._tabProp_TabPage1.Location = New System.Drawing.Point(4, 22)
		Me._tabProp_TabPage1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._tabProp_TabPage1.Name = "_tabProp_TabPage1"
		Me._tabProp_TabPage1.Size = New System.Drawing.Size(601, 455)
		Me._tabProp_TabPage1.TabIndex = 1
		Me._tabProp_TabPage1.Text = "プロパティ"
		'
		'TSyoki
		'
		Me.TSyoki.AcceptsReturn = True
		Me.TSyoki.BackColor = System.Drawing.SystemColors.Window
		Me.TSyoki.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TSyoki.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TSyoki.Location = New System.Drawing.Point(341, 380)
		Me.TSyoki.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.TSyoki.MaxLength = 0
		Me.TSyoki.Name = "TSyoki"
		Me.TSyoki.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TSyoki.Size = New System.Drawing.Size(223, 22)
		Me.TSyoki.TabIndex = 39
		'
		'lblProp_p
		'
		Me.lblProp_p.BackColor = System.Drawing.SystemColors.Control
		Me.lblProp_p.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblProp_p.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblProp_p.Location = New System.Drawing.Point(21, 100)
		Me.lblProp_p.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblProp_p.Name = "lblProp_p"
		Me.lblProp_p.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblProp_p.Size = New System.Drawing.Size(119, 16)
		Me.lblProp_p.TabIndex = 9
		Me.lblProp_p.Text = "プロパティ"
		'
		'lblTemp_p
		'
		Me.lblTemp_p.BackColor = System.Drawing.SystemColors.Control
		Me.lblTemp_p.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTemp_p.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTemp_p.Location = New System.Drawing.Point(21, 40)
		Me.lblTemp_p.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblTemp_p.Name = "lblTemp_p"
		Me.lblTemp_p.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTemp_p.Size = New System.Drawing.Size(129, 16)
		Me.lblTemp_p.TabIndex = 10
		Me.lblTemp_p.Text = "テンプレート"
		'
		'lblNew_p
		'
		Me.lblNew_p.BackColor = System.Drawing.SystemColors.Control
		Me.lblNew_p.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblNew_p.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblNew_p.Location = New System.Drawing.Point(341, 40)
		Me.lblNew_p.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblNew_p.Name = "lblNew_p"
		Me.lblNew_p.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblNew_p.Size = New System.Drawing.Size(55, 16)
		Me.lblNew_p.TabIndex = 15
		Me.lblNew_p.Text = "新規"
		'
		'lblSelect_p
		'
		Me.lblSelect_p.BackColor = System.Drawing.SystemColors.Control
		Me.lblSelect_p.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSelect_p.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSelect_p.Location = New System.Drawing.Point(341, 100)
		Me.lblSelect_p.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblSelect_p.Name = "lblSelect_p"
		Me.lblSelect_p.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSelect_p.Size = New System.Drawing.Size(141, 16)
		Me.lblSelect_p.TabIndex = 17
		Me.lblSelect_p.Text = "選択リスト"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(341, 360)
		Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(161, 16)
		Me.Label1.TabIndex = 37
		Me.Label1.Text = "初期値"
		'
		'cmbTemp
		'
		Me.cmbTemp.BackColor = System.Drawing.SystemColors.Window
		Me.cmbTemp.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbTemp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbTemp.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbTemp.Location = New System.Drawing.Point(21, 60)
		Me.cmbTemp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmbTemp.Name = "cmbTemp"
		Me.cmbTemp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbTemp.Size = New System.Drawing.Size(245, 23)
		Me.cmbTemp.TabIndex = 11
		'
		'lstProp
		'
		Me.lstProp.BackColor = System.Drawing.SystemColors.Window
		Me.lstProp.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._lstProp_ColumnHeader_1, Me._lstProp_ColumnHeader_2})
		Me.lstProp.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lstProp.FullRowSelect = True
		Me.lstProp.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
		Me.lstProp.Location = New System.Drawing.Point(21, 120)
		Me.lstProp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.lstProp.MultiSelect = False
		Me.lstProp.Name = "lstProp"
		Me.lstProp.Size = New System.Drawing.Size(245, 260)
		Me.lstProp.TabIndex = 12
		Me.lstProp.UseCompatibleStateImageBehavior = False
		Me.lstProp.View = System.Windows.Forms.View.Details
		'
		'_lstProp_ColumnHeader_1
		'
		Me._lstProp_ColumnHeader_1.Width = 294
		'
		'_lstProp_ColumnHeader_2
		'
		Me._lstProp_ColumnHeader_2.Text = "type"
		Me._lstProp_ColumnHeader_2.Width = 0
		'
		'cmdUp_p
		'
		Me.cmdUp_p.BackColor = System.Drawing.SystemColors.Control
		Me.cmdUp_p.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdUp_p.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdUp_p.Location = New System.Drawing.Point(53, 400)
		Me.cmdUp_p.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdUp_p.Name = "cmdUp_p"
		Me.cmdUp_p.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdUp_p.Size = New System.Drawing.Size(87, 31)
		Me.cmdUp_p.TabIndex = 13
		Me.cmdUp_p.Text = "↑"
		Me.cmdUp_p.UseVisualStyleBackColor = False
		'
		'cmdDown_p
		'
		Me.cmdDown_p.BackColor = System.Drawing.SystemColors.Control
		Me.cmdDown_p.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdDown_p.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdDown_p.Location = New System.Drawing.Point(160, 400)
		Me.cmdDown_p.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdDown_p.Name = "cmdDown_p"
		Me.cmdDown_p.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdDown_p.Size = New System.Drawing.Size(87, 31)
		Me.cmdDown_p.TabIndex = 14
		Me.cmdDown_p.Text = "↓"
		Me.cmdDown_p.UseVisualStyleBackColor = False
		'
		'txtProp
		'
		Me.txtProp.AcceptsReturn = True
		Me.txtProp.BackColor = System.Drawing.SystemColors.Window
		Me.txtProp.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtProp.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtProp.Location = New System.Drawing.Point(341, 60)
		Me.txtProp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.txtProp.MaxLength = 0
		Me.txtProp.Name = "txtProp"
		Me.txtProp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtProp.Size = New System.Drawing.Size(245, 22)
		Me.txtProp.TabIndex = 16
		Me.txtProp.Text = "新規プロパティ追加"
		'
		'lstSelect_P
		'
		Me.lstSelect_P.BackColor = System.Drawing.SystemColors.Window
		Me.lstSelect_P.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._lstSelect_P_ColumnHeader_1, Me._lstSelect_P_ColumnHeader_2})
		Me.lstSelect_P.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lstSelect_P.FullRowSelect = True
		Me.lstSelect_P.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
		Me.lstSelect_P.Location = New System.Drawing.Point(344, 120)
		Me.lstSelect_P.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.lstSelect_P.MultiSelect = False
		Me.lstSelect_P.Name = "lstSelect_P"
		Me.lstSelect_P.Size = New System.Drawing.Size(245, 230)
		Me.lstSelect_P.TabIndex = 18
		Me.lstSelect_P.UseCompatibleStateImageBehavior = False
		Me.lstSelect_P.View = System.Windows.Forms.View.Details
		'
		'_lstSelect_P_ColumnHeader_1
		'
		Me._lstSelect_P_ColumnHeader_1.Width = 320
		'
		'_lstSelect_P_ColumnHeader_2
		'
		Me._lstSelect_P_ColumnHeader_2.Text = "type"
		Me._lstSelect_P_ColumnHeader_2.Width = 0
		'
		'cmdMoveL_p
		'
		Me.cmdMoveL_p.BackColor = System.Drawing.SystemColors.Control
		Me.cmdMoveL_p.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdMoveL_p.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdMoveL_p.Location = New System.Drawing.Point(285, 170)
		Me.cmdMoveL_p.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdMoveL_p.Name = "cmdMoveL_p"
		Me.cmdMoveL_p.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdMoveL_p.Size = New System.Drawing.Size(44, 41)
		Me.cmdMoveL_p.TabIndex = 19
		Me.cmdMoveL_p.Text = "<"
		Me.cmdMoveL_p.UseVisualStyleBackColor = False
		'
		'cmdMoveR_p
		'
		Me.cmdMoveR_p.BackColor = System.Drawing.SystemColors.Control
		Me.cmdMoveR_p.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdMoveR_p.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdMoveR_p.Location = New System.Drawing.Point(285, 250)
		Me.cmdMoveR_p.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdMoveR_p.Name = "cmdMoveR_p"
		Me.cmdMoveR_p.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdMoveR_p.Size = New System.Drawing.Size(44, 41)
		Me.cmdMoveR_p.TabIndex = 20
		Me.cmdMoveR_p.Text = ">"
		Me.cmdMoveR_p.UseVisualStyleBackColor = False
		'
		'cmdAdd_p
		'
		Me.cmdAdd_p.BackColor = System.Drawing.SystemColors.Control
		Me.cmdAdd_p.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAdd_p.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAdd_p.Location = New System.Drawing.Point(385, 414)
		Me.cmdAdd_p.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdAdd_p.Name = "cmdAdd_p"
		Me.cmdAdd_p.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAdd_p.Size = New System.Drawing.Size(97, 31)
		Me.cmdAdd_p.TabIndex = 21
		Me.cmdAdd_p.Text = "追加"
		Me.cmdAdd_p.UseVisualStyleBackColor = False
		'
		'cmdDelete_p
		'
		Me.cmdDelete_p.BackColor = System.Drawing.SystemColors.Control
		Me.cmdDelete_p.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdDelete_p.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdDelete_p.Location = New System.Drawing.Point(485, 412)
		Me.cmdDelete_p.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdDelete_p.Name = "cmdDelete_p"
		Me.cmdDelete_p.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdDelete_p.Size = New System.Drawing.Size(97, 31)
		Me.cmdDelete_p.TabIndex = 22
		Me.cmdDelete_p.Text = "削除"
		Me.cmdDelete_p.UseVisualStyleBackColor = False
		'
		'CmbSyoki
		'
		Me.CmbSyoki.BackColor = System.Drawing.SystemColors.Window
		Me.CmbSyoki.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmbSyoki.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CmbSyoki.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.CmbSyoki.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CmbSyoki.ImeMode = System.Windows.Forms.ImeMode.Off
		Me.CmbSyoki.Location = New System.Drawing.Point(341, 380)
		Me.CmbSyoki.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.CmbSyoki.Name = "CmbSyoki"
		Me.CmbSyoki.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmbSyoki.Size = New System.Drawing.Size(245, 23)
		Me.CmbSyoki.TabIndex = 38
		'
		'_tabProp_TabPage2
		'
		Me._tabProp_TabPage2.Controls.Add(Me.cmdDown_d)
		Me._tabProp_TabPage2.Controls.Add(Me.cmdUp_d)
		Me._tabProp_TabPage2.Controls.Add(Me.cmdDelete_d)
		Me._tabProp_TabPage2.Controls.Add(Me.cmdAdd_d)
		Me._tabProp_TabPage2.Controls.Add(Me.cmdMoveR_d)
		Me._tabProp_TabPage2.Controls.Add(Me.cmdMoveL_d)
		Me._tabProp_TabPage2.Controls.Add(Me.lstSelect_d)
		Me._tabProp_TabPage2.Controls.Add(Me.txtDefaultValue)
		Me._tabProp_TabPage2.Controls.Add(Me.lstDefault)
		Me._tabProp_TabPage2.Controls.Add(Me.cmbProp)
		Me._tabProp_TabPage2.Controls.Add(Me.lblSelect_d)
		Me._tabProp_TabPage2.Controls.Add(Me.lblNew_d)
		Me._tabProp_TabPage2.Controls.Add(Me.lblDefault_d)
		Me._tabProp_TabPage2.Controls.Add(Me.lblProp_d)
		Me._tabProp_TabPage2.Location = New System.Drawing.Point(4, 22)
		Me._tabProp_TabPage2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._tabProp_TabPage2.Name = "_tabProp_TabPage2"
		Me._tabProp_TabPage2.Size = New System.Drawing.Size(601, 455)
		Me._tabProp_TabPage2.TabIndex = 2
		Me._tabProp_TabPage2.Text = "初期値"
		'
		'cmdDown_d
		'
		Me.cmdDown_d.BackColor = System.Drawing.SystemColors.Control
		Me.cmdDown_d.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdDown_d.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdDown_d.Location = New System.Drawing.Point(161, 400)
		Me.cmdDown_d.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdDown_d.Name = "cmdDown_d"
		Me.cmdDown_d.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdDown_d.Size = New System.Drawing.Size(87, 31)
		Me.cmdDown_d.TabIndex = 38
		Me.cmdDown_d.Text = "↓"
		Me.cmdDown_d.UseVisualStyleBackColor = False
		'
		'cmdUp_d
		'
		Me.cmdUp_d.BackColor = System.Drawing.SystemColors.Control
		Me.cmdUp_d.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdUp_d.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdUp_d.Location = New System.Drawing.Point(44, 400)
		Me.cmdUp_d.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdUp_d.Name = "cmdUp_d"
		Me.cmdUp_d.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdUp_d.Size = New System.Drawing.Size(87, 31)
		Me.cmdUp_d.TabIndex = 37
		Me.cmdUp_d.Text = "↑"
		Me.cmdUp_d.UseVisualStyleBackColor = False
		'
		'cmdDelete_d
		'
		Me.cmdDelete_d.BackColor = System.Drawing.SystemColors.Control
		Me.cmdDelete_d.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdDelete_d.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdDelete_d.Location = New System.Drawing.Point(491, 400)
		Me.cmdDelete_d.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdDelete_d.Name = "cmdDelete_d"
		Me.cmdDelete_d.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdDelete_d.Size = New System.Drawing.Size(97, 31)
		Me.cmdDelete_d.TabIndex = 36
		Me.cmdDelete_d.Text = "削除"
		Me.cmdDelete_d.UseVisualStyleBackColor = False
		'
		'cmdAdd_d
		'
		Me.cmdAdd_d.BackColor = System.Drawing.SystemColors.Control
		Me.cmdAdd_d.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdAdd_d.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdAdd_d.Location = New System.Drawing.Point(384, 400)
		Me.cmdAdd_d.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdAdd_d.Name = "cmdAdd_d"
		Me.cmdAdd_d.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdAdd_d.Size = New System.Drawing.Size(97, 31)
		Me.cmdAdd_d.TabIndex = 35
		Me.cmdAdd_d.Text = "追加"
		Me.cmdAdd_d.UseVisualStyleBackColor = False
		'
		'cmdMoveR_d
		'
		Me.cmdMoveR_d.BackColor = System.Drawing.SystemColors.Control
		Me.cmdMoveR_d.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdMoveR_d.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdMoveR_d.Location = New System.Drawing.Point(285, 250)
		Me.cmdMoveR_d.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdMoveR_d.Name = "cmdMoveR_d"
		Me.cmdMoveR_d.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdMoveR_d.Size = New System.Drawing.Size(44, 41)
		Me.cmdMoveR_d.TabIndex = 34
		Me.cmdMoveR_d.Text = ">"
		Me.cmdMoveR_d.UseVisualStyleBackColor = False
		'
		'cmdMoveL_d
		'
		Me.cmdMoveL_d.BackColor = System.Drawing.SystemColors.Control
		Me.cmdMoveL_d.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdMoveL_d.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdMoveL_d.Location = New System.Drawing.Point(285, 170)
		Me.cmdMoveL_d.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdMoveL_d.Name = "cmdMoveL_d"
		Me.cmdMoveL_d.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdMoveL_d.Size = New System.Drawing.Size(44, 41)
		Me.cmdMoveL_d.TabIndex = 33
		Me.cmdMoveL_d.Text = "<"
		Me.cmdMoveL_d.UseVisualStyleBackColor = False
		'
		'lstSelect_d
		'
		Me.lstSelect_d.BackColor = System.Drawing.SystemColors.Window
		Me.lstSelect_d.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._lstSelect_d_ColumnHeader_1})
		Me.lstSelect_d.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lstSelect_d.FullRowSelect = True
		Me.lstSelect_d.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
		Me.lstSelect_d.Location = New System.Drawing.Point(341, 120)
		Me.lstSelect_d.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.lstSelect_d.MultiSelect = False
		Me.lstSelect_d.Name = "lstSelect_d"
		Me.lstSelect_d.Size = New System.Drawing.Size(245, 260)
		Me.lstSelect_d.TabIndex = 29
		Me.lstSelect_d.UseCompatibleStateImageBehavior = False
		Me.lstSelect_d.View = System.Windows.Forms.View.Details
		'
		'_lstSelect_d_ColumnHeader_1
		'
		Me._lstSelect_d_ColumnHeader_1.Width = 320
		'
		'txtDefaultValue
		'
		Me.txtDefaultValue.AcceptsReturn = True
		Me.txtDefaultValue.BackColor = System.Drawing.SystemColors.Window
		Me.txtDefaultValue.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtDefaultValue.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtDefaultValue.Location = New System.Drawing.Point(341, 60)
		Me.txtDefaultValue.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.txtDefaultValue.MaxLength = 0
		Me.txtDefaultValue.Name = "txtDefaultValue"
		Me.txtDefaultValue.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtDefaultValue.Size = New System.Drawing.Size(245, 22)
		Me.txtDefaultValue.TabIndex = 28
		Me.txtDefaultValue.Text = "新規初期値追加"
		'
		'lstDefault
		'
		Me.lstDefault.BackColor = System.Drawing.SystemColors.Window
		Me.lstDefault.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me._lstDefault_ColumnHeader_1, Me.ColumnHeader1, Me.ColumnHeader2})
		Me.lstDefault.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lstDefault.FullRowSelect = True
		Me.lstDefault.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
		Me.lstDefault.LabelWrap = False
		Me.lstDefault.Location = New System.Drawing.Point(21, 120)
		Me.lstDefault.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.lstDefault.MultiSelect = False
		Me.lstDefault.Name = "lstDefault"
		Me.lstDefault.Size = New System.Drawing.Size(245, 260)
		Me.lstDefault.TabIndex = 26
		Me.lstDefault.UseCompatibleStateImageBehavior = False
		Me.lstDefault.View = System.Windows.Forms.View.Details
		'
		'_lstDefault_ColumnHeader_1
		'
		Me._lstDefault_ColumnHeader_1.Width = 500
		'
		'ColumnHeader1
		'
		Me.ColumnHeader1.Width = 0
		'
		'ColumnHeader2
		'
		Me.ColumnHeader2.Width = 0
		'
		'cmbProp
		'
		Me.cmbProp.BackColor = System.Drawing.SystemColors.Window
		Me.cmbProp.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbProp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbProp.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbProp.Location = New System.Drawing.Point(21, 60)
		Me.cmbProp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmbProp.Name = "cmbProp"
		Me.cmbProp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbProp.Size = New System.Drawing.Size(245, 23)
		Me.cmbProp.TabIndex = 24
		'
		'lblSelect_d
		'
		Me.lblSelect_d.BackColor = System.Drawing.SystemColors.Control
		Me.lblSelect_d.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblSelect_d.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblSelect_d.Location = New System.Drawing.Point(341, 100)
		Me.lblSelect_d.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblSelect_d.Name = "lblSelect_d"
		Me.lblSelect_d.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblSelect_d.Size = New System.Drawing.Size(80, 16)
		Me.lblSelect_d.TabIndex = 30
		Me.lblSelect_d.Text = "選択リスト"
		'
		'lblNew_d
		'
		Me.lblNew_d.BackColor = System.Drawing.SystemColors.Control
		Me.lblNew_d.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblNew_d.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblNew_d.Location = New System.Drawing.Point(341, 40)
		Me.lblNew_d.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblNew_d.Name = "lblNew_d"
		Me.lblNew_d.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblNew_d.Size = New System.Drawing.Size(53, 16)
		Me.lblNew_d.TabIndex = 27
		Me.lblNew_d.Text = "新規"
		'
		'lblDefault_d
		'
		Me.lblDefault_d.BackColor = System.Drawing.SystemColors.Control
		Me.lblDefault_d.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblDefault_d.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblDefault_d.Location = New System.Drawing.Point(21, 100)
		Me.lblDefault_d.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblDefault_d.Name = "lblDefault_d"
		Me.lblDefault_d.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblDefault_d.Size = New System.Drawing.Size(119, 16)
		Me.lblDefault_d.TabIndex = 25
		Me.lblDefault_d.Text = "初期値"
		'
		'lblProp_d
		'
		Me.lblProp_d.BackColor = System.Drawing.SystemColors.Control
		Me.lblProp_d.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblProp_d.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblProp_d.Location = New System.Drawing.Point(21, 40)
		Me.lblProp_d.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.lblProp_d.Name = "lblProp_d"
		Me.lblProp_d.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblProp_d.Size = New System.Drawing.Size(76, 16)
		Me.lblProp_d.TabIndex = 23
		Me.lblProp_d.Text = "プロパティ"
		'
		'frmEditProp
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(627, 558)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.tabProp)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(3, 22)
		Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmEditProp"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "テンプレート編集"
		Me.tabProp.ResumeLayout(False)
		Me._tabProp_TabPage0.ResumeLayout(False)
		Me.fraTemp.ResumeLayout(False)
		Me.fraTemp.PerformLayout()
		Me._tabProp_TabPage1.ResumeLayout(False)
		Me._tabProp_TabPage1.PerformLayout()
		Me._tabProp_TabPage2.ResumeLayout(False)
		Me._tabProp_TabPage2.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
