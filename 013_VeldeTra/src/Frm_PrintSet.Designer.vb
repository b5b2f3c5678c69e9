<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_PrintSet
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	Public WithEvents Command3 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents CancelCmd As System.Windows.Forms.Button
	Public WithEvents OkCmd As System.Windows.Forms.Button
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナーを使用して変更可能です。  
	'コード エディターを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.Command3 = New System.Windows.Forms.Button
		Me.Command2 = New System.Windows.Forms.Button
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.ZOCheck = New System.Windows.Forms.CheckBox
		Me.GRCheck = New System.Windows.Forms.CheckBox
		Me.UpDown1 = New System.Windows.Forms.NumericUpDown
		Me.OptSheet2 = New System.Windows.Forms.RadioButton
		Me.OptSheet1 = New System.Windows.Forms.RadioButton
		Me.CheckOpen = New System.Windows.Forms.CheckBox
		Me.BGCheck = New System.Windows.Forms.CheckBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label10 = New System.Windows.Forms.Label
		Me.CancelCmd = New System.Windows.Forms.Button
		Me.OkCmd = New System.Windows.Forms.Button
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label18 = New System.Windows.Forms.Label
		Me.Label17 = New System.Windows.Forms.Label
		Me.Label16 = New System.Windows.Forms.Label
		Me.Label15 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.DevCombo1 = New System.Windows.Forms.ComboBox
		Me.SizCombo1 = New System.Windows.Forms.ComboBox
		Me.TorCombo1 = New System.Windows.Forms.ComboBox
		Me.DevCombo2 = New System.Windows.Forms.ComboBox
		Me.SizCombo2 = New System.Windows.Forms.ComboBox
		Me.TorCombo2 = New System.Windows.Forms.ComboBox
		Me.DevCombo3 = New System.Windows.Forms.ComboBox
		Me.SizCombo3 = New System.Windows.Forms.ComboBox
		Me.TorCombo3 = New System.Windows.Forms.ComboBox
		Me.DevCombo4 = New System.Windows.Forms.ComboBox
		Me.SizCombo4 = New System.Windows.Forms.ComboBox
		Me.TorCombo4 = New System.Windows.Forms.ComboBox
		Me.DevCombo5 = New System.Windows.Forms.ComboBox
		Me.SizCombo5 = New System.Windows.Forms.ComboBox
		Me.TorCombo5 = New System.Windows.Forms.ComboBox
		Me.DevCombo6 = New System.Windows.Forms.ComboBox
		Me.SizCombo6 = New System.Windows.Forms.ComboBox
		Me.TorCombo6 = New System.Windows.Forms.ComboBox
		Me.Cmd_Syosai1 = New System.Windows.Forms.Button
		Me.Cmd_Syosai2 = New System.Windows.Forms.Button
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.Cmd_Syosai6 = New System.Windows.Forms.Button
		Me.Cmd_Syosai5 = New System.Windows.Forms.Button
		Me.Cmd_Syosai4 = New System.Windows.Forms.Button
		Me.Cmd_Syosai3 = New System.Windows.Forms.Button
		Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
		Me.Frame1.SuspendLayout()
		CType(Me.UpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Frame2.SuspendLayout()
		Me.SuspendLayout()
		'
		'Command3
		'
		Me.Command3.BackColor = System.Drawing.SystemColors.Control
		Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command3.Location = New System.Drawing.Point(349, 430)
		Me.Command3.Margin = New System.Windows.Forms.Padding(4)
		Me.Command3.Name = "Command3"
		Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command3.Size = New System.Drawing.Size(107, 34)
		Me.Command3.TabIndex = 5
		Me.Command3.Text = "設定保存"
		Me.Command3.UseVisualStyleBackColor = False
		'
		'Command2
		'
		Me.Command2.BackColor = System.Drawing.SystemColors.Control
		Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command2.Location = New System.Drawing.Point(629, 15)
		Me.Command2.Margin = New System.Windows.Forms.Padding(4)
		Me.Command2.Name = "Command2"
		Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command2.Size = New System.Drawing.Size(160, 31)
		Me.Command2.TabIndex = 1
		Me.Command2.Text = "ﾕｰｻﾞｰ定義ｻｲｽﾞ"
		Me.Command2.UseVisualStyleBackColor = False
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.ZOCheck)
		Me.Frame1.Controls.Add(Me.GRCheck)
		Me.Frame1.Controls.Add(Me.UpDown1)
		Me.Frame1.Controls.Add(Me.OptSheet2)
		Me.Frame1.Controls.Add(Me.OptSheet1)
		Me.Frame1.Controls.Add(Me.CheckOpen)
		Me.Frame1.Controls.Add(Me.BGCheck)
		Me.Frame1.Controls.Add(Me.Label1)
		Me.Frame1.Controls.Add(Me.Label10)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(21, 281)
		Me.Frame1.Margin = New System.Windows.Forms.Padding(4)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(4)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(768, 141)
		Me.Frame1.TabIndex = 3
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "出力設定"
		'
		'ZOCheck
		'
		Me.ZOCheck.AutoSize = True
		Me.ZOCheck.Location = New System.Drawing.Point(513, 76)
		Me.ZOCheck.Name = "ZOCheck"
		Me.ZOCheck.Size = New System.Drawing.Size(121, 19)
		Me.ZOCheck.TabIndex = 7
		Me.ZOCheck.Text = "ゾーン線の印刷"
		Me.ZOCheck.UseVisualStyleBackColor = True
		'
		'GRCheck
		'
		Me.GRCheck.AutoSize = True
		Me.GRCheck.Location = New System.Drawing.Point(513, 51)
		Me.GRCheck.Name = "GRCheck"
		Me.GRCheck.Size = New System.Drawing.Size(112, 19)
		Me.GRCheck.TabIndex = 6
		Me.GRCheck.Text = "グリッドの印刷"
		Me.GRCheck.UseVisualStyleBackColor = True
		'
		'UpDown1
		'
		Me.UpDown1.Location = New System.Drawing.Point(159, 68)
		Me.UpDown1.Margin = New System.Windows.Forms.Padding(4)
		Me.UpDown1.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
		Me.UpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
		Me.UpDown1.Name = "UpDown1"
		Me.UpDown1.Size = New System.Drawing.Size(85, 22)
		Me.UpDown1.TabIndex = 3
		Me.UpDown1.Value = New Decimal(New Integer() {1, 0, 0, 0})
		'
		'OptSheet2
		'
		Me.OptSheet2.AutoSize = True
		Me.OptSheet2.Location = New System.Drawing.Point(375, 24)
		Me.OptSheet2.Margin = New System.Windows.Forms.Padding(4)
		Me.OptSheet2.Name = "OptSheet2"
		Me.OptSheet2.Size = New System.Drawing.Size(139, 19)
		Me.OptSheet2.TabIndex = 4
		Me.OptSheet2.TabStop = True
		Me.OptSheet2.Text = "アクティブシートのみ"
		Me.OptSheet2.UseVisualStyleBackColor = True
		'
		'OptSheet1
		'
		Me.OptSheet1.AutoSize = True
		Me.OptSheet1.Location = New System.Drawing.Point(160, 24)
		Me.OptSheet1.Margin = New System.Windows.Forms.Padding(4)
		Me.OptSheet1.Name = "OptSheet1"
		Me.OptSheet1.Size = New System.Drawing.Size(78, 19)
		Me.OptSheet1.TabIndex = 1
		Me.OptSheet1.TabStop = True
		Me.OptSheet1.Text = "全シート"
		Me.OptSheet1.UseVisualStyleBackColor = True
		'
		'CheckOpen
		'
		Me.CheckOpen.AutoSize = True
		Me.CheckOpen.Location = New System.Drawing.Point(375, 114)
		Me.CheckOpen.Margin = New System.Windows.Forms.Padding(4)
		Me.CheckOpen.Name = "CheckOpen"
		Me.CheckOpen.Size = New System.Drawing.Size(208, 19)
		Me.CheckOpen.TabIndex = 8
		Me.CheckOpen.Text = "クイックビュー（図面オープン時）"
		Me.CheckOpen.UseVisualStyleBackColor = True
		'
		'BGCheck
		'
		Me.BGCheck.AutoSize = True
		Me.BGCheck.Location = New System.Drawing.Point(375, 51)
		Me.BGCheck.Margin = New System.Windows.Forms.Padding(4)
		Me.BGCheck.Name = "BGCheck"
		Me.BGCheck.Size = New System.Drawing.Size(101, 19)
		Me.BGCheck.TabIndex = 5
		Me.BGCheck.Text = "背景の印刷"
		Me.BGCheck.UseVisualStyleBackColor = True
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(43, 26)
		Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(87, 24)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "出力シート"
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.SystemColors.Control
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label10.Location = New System.Drawing.Point(43, 70)
		Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(108, 24)
		Me.Label10.TabIndex = 2
		Me.Label10.Text = "印刷部数"
		'
		'CancelCmd
		'
		Me.CancelCmd.BackColor = System.Drawing.SystemColors.Control
		Me.CancelCmd.Cursor = System.Windows.Forms.Cursors.Default
		Me.CancelCmd.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CancelCmd.Location = New System.Drawing.Point(573, 430)
		Me.CancelCmd.Margin = New System.Windows.Forms.Padding(4)
		Me.CancelCmd.Name = "CancelCmd"
		Me.CancelCmd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CancelCmd.Size = New System.Drawing.Size(107, 34)
		Me.CancelCmd.TabIndex = 6
		Me.CancelCmd.Text = "キャンセル"
		Me.CancelCmd.UseVisualStyleBackColor = False
		'
		'OkCmd
		'
		Me.OkCmd.BackColor = System.Drawing.SystemColors.Control
		Me.OkCmd.Cursor = System.Windows.Forms.Cursors.Default
		Me.OkCmd.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OkCmd.Location = New System.Drawing.Point(125, 430)
		Me.OkCmd.Margin = New System.Windows.Forms.Padding(4)
		Me.OkCmd.Name = "OkCmd"
		Me.OkCmd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OkCmd.Size = New System.Drawing.Size(107, 34)
		Me.OkCmd.TabIndex = 4
		Me.OkCmd.Text = "OK"
		Me.OkCmd.UseVisualStyleBackColor = False
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(8, 186)
		Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(55, 21)
		Me.Label2.TabIndex = 71
		Me.Label2.Text = "A4P:"
		'
		'Label18
		'
		Me.Label18.BackColor = System.Drawing.SystemColors.Control
		Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label18.Location = New System.Drawing.Point(11, 52)
		Me.Label18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label18.Name = "Label18"
		Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label18.Size = New System.Drawing.Size(55, 21)
		Me.Label18.TabIndex = 36
		Me.Label18.Text = "A1:"
		'
		'Label17
		'
		Me.Label17.BackColor = System.Drawing.SystemColors.Control
		Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label17.Location = New System.Drawing.Point(11, 85)
		Me.Label17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label17.Name = "Label17"
		Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label17.Size = New System.Drawing.Size(76, 21)
		Me.Label17.TabIndex = 37
		Me.Label17.Text = "A2:"
		'
		'Label16
		'
		Me.Label16.BackColor = System.Drawing.SystemColors.Control
		Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label16.Location = New System.Drawing.Point(11, 122)
		Me.Label16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label16.Name = "Label16"
		Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label16.Size = New System.Drawing.Size(55, 31)
		Me.Label16.TabIndex = 38
		Me.Label16.Text = "A3:"
		'
		'Label15
		'
		Me.Label15.BackColor = System.Drawing.SystemColors.Control
		Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label15.Location = New System.Drawing.Point(11, 154)
		Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label15.Name = "Label15"
		Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label15.Size = New System.Drawing.Size(55, 21)
		Me.Label15.TabIndex = 39
		Me.Label15.Text = "A4:"
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.SystemColors.Control
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(11, 24)
		Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(33, 21)
		Me.Label6.TabIndex = 40
		Me.Label6.Text = "A0"
		'
		'DevCombo1
		'
		Me.DevCombo1.FormattingEnabled = True
		Me.DevCombo1.Location = New System.Drawing.Point(45, 20)
		Me.DevCombo1.Margin = New System.Windows.Forms.Padding(4)
		Me.DevCombo1.Name = "DevCombo1"
		Me.DevCombo1.Size = New System.Drawing.Size(320, 23)
		Me.DevCombo1.TabIndex = 0
		Me.DevCombo1.Tag = "0"
		'
		'SizCombo1
		'
		Me.SizCombo1.FormattingEnabled = True
		Me.SizCombo1.Location = New System.Drawing.Point(375, 20)
		Me.SizCombo1.Margin = New System.Windows.Forms.Padding(4)
		Me.SizCombo1.Name = "SizCombo1"
		Me.SizCombo1.Size = New System.Drawing.Size(151, 23)
		Me.SizCombo1.TabIndex = 1
		'
		'TorCombo1
		'
		Me.TorCombo1.FormattingEnabled = True
		Me.TorCombo1.Location = New System.Drawing.Point(535, 20)
		Me.TorCombo1.Margin = New System.Windows.Forms.Padding(4)
		Me.TorCombo1.Name = "TorCombo1"
		Me.TorCombo1.Size = New System.Drawing.Size(169, 23)
		Me.TorCombo1.TabIndex = 2
		'
		'DevCombo2
		'
		Me.DevCombo2.FormattingEnabled = True
		Me.DevCombo2.Location = New System.Drawing.Point(45, 52)
		Me.DevCombo2.Margin = New System.Windows.Forms.Padding(4)
		Me.DevCombo2.Name = "DevCombo2"
		Me.DevCombo2.Size = New System.Drawing.Size(320, 23)
		Me.DevCombo2.TabIndex = 4
		Me.DevCombo2.Tag = "1"
		'
		'SizCombo2
		'
		Me.SizCombo2.FormattingEnabled = True
		Me.SizCombo2.Location = New System.Drawing.Point(375, 52)
		Me.SizCombo2.Margin = New System.Windows.Forms.Padding(4)
		Me.SizCombo2.Name = "SizCombo2"
		Me.SizCombo2.Size = New System.Drawing.Size(151, 23)
		Me.SizCombo2.TabIndex = 5
		'
		'TorCombo2
		'
		Me.TorCombo2.FormattingEnabled = True
		Me.TorCombo2.Location = New System.Drawing.Point(535, 52)
		Me.TorCombo2.Margin = New System.Windows.Forms.Padding(4)
		Me.TorCombo2.Name = "TorCombo2"
		Me.TorCombo2.Size = New System.Drawing.Size(169, 23)
		Me.TorCombo2.TabIndex = 6
		'
		'DevCombo3
		'
		Me.DevCombo3.FormattingEnabled = True
		Me.DevCombo3.Location = New System.Drawing.Point(45, 85)
		Me.DevCombo3.Margin = New System.Windows.Forms.Padding(4)
		Me.DevCombo3.Name = "DevCombo3"
		Me.DevCombo3.Size = New System.Drawing.Size(320, 23)
		Me.DevCombo3.TabIndex = 8
		Me.DevCombo3.Tag = "2"
		'
		'SizCombo3
		'
		Me.SizCombo3.FormattingEnabled = True
		Me.SizCombo3.Location = New System.Drawing.Point(375, 85)
		Me.SizCombo3.Margin = New System.Windows.Forms.Padding(4)
		Me.SizCombo3.Name = "SizCombo3"
		Me.SizCombo3.Size = New System.Drawing.Size(151, 23)
		Me.SizCombo3.TabIndex = 9
		'
		'TorCombo3
		'
		Me.TorCombo3.FormattingEnabled = True
		Me.TorCombo3.Location = New System.Drawing.Point(535, 85)
		Me.TorCombo3.Margin = New System.Windows.Forms.Padding(4)
		Me.TorCombo3.Name = "TorCombo3"
		Me.TorCombo3.Size = New System.Drawing.Size(169, 23)
		Me.TorCombo3.TabIndex = 10
		'
		'DevCombo4
		'
		Me.DevCombo4.FormattingEnabled = True
		Me.DevCombo4.Location = New System.Drawing.Point(45, 118)
		Me.DevCombo4.Margin = New System.Windows.Forms.Padding(4)
		Me.DevCombo4.Name = "DevCombo4"
		Me.DevCombo4.Size = New System.Drawing.Size(320, 23)
		Me.DevCombo4.TabIndex = 12
		Me.DevCombo4.Tag = "3"
		'
		'SizCombo4
		'
		Me.SizCombo4.FormattingEnabled = True
		Me.SizCombo4.Location = New System.Drawing.Point(375, 118)
		Me.SizCombo4.Margin = New System.Windows.Forms.Padding(4)
		Me.SizCombo4.Name = "SizCombo4"
		Me.SizCombo4.Size = New System.Drawing.Size(151, 23)
		Me.SizCombo4.TabIndex = 13
		'
		'TorCombo4
		'
		Me.TorCombo4.FormattingEnabled = True
		Me.TorCombo4.Location = New System.Drawing.Point(535, 118)
		Me.TorCombo4.Margin = New System.Windows.Forms.Padding(4)
		Me.TorCombo4.Name = "TorCombo4"
		Me.TorCombo4.Size = New System.Drawing.Size(169, 23)
		Me.TorCombo4.TabIndex = 14
		'
		'DevCombo5
		'
		Me.DevCombo5.FormattingEnabled = True
		Me.DevCombo5.Location = New System.Drawing.Point(45, 150)
		Me.DevCombo5.Margin = New System.Windows.Forms.Padding(4)
		Me.DevCombo5.Name = "DevCombo5"
		Me.DevCombo5.Size = New System.Drawing.Size(320, 23)
		Me.DevCombo5.TabIndex = 16
		Me.DevCombo5.Tag = "4"
		'
		'SizCombo5
		'
		Me.SizCombo5.FormattingEnabled = True
		Me.SizCombo5.Location = New System.Drawing.Point(375, 150)
		Me.SizCombo5.Margin = New System.Windows.Forms.Padding(4)
		Me.SizCombo5.Name = "SizCombo5"
		Me.SizCombo5.Size = New System.Drawing.Size(151, 23)
		Me.SizCombo5.TabIndex = 17
		'
		'TorCombo5
		'
		Me.TorCombo5.FormattingEnabled = True
		Me.TorCombo5.Location = New System.Drawing.Point(535, 150)
		Me.TorCombo5.Margin = New System.Windows.Forms.Padding(4)
		Me.TorCombo5.Name = "TorCombo5"
		Me.TorCombo5.Size = New System.Drawing.Size(169, 23)
		Me.TorCombo5.TabIndex = 18
		'
		'DevCombo6
		'
		Me.DevCombo6.FormattingEnabled = True
		Me.DevCombo6.Location = New System.Drawing.Point(45, 182)
		Me.DevCombo6.Margin = New System.Windows.Forms.Padding(4)
		Me.DevCombo6.Name = "DevCombo6"
		Me.DevCombo6.Size = New System.Drawing.Size(320, 23)
		Me.DevCombo6.TabIndex = 20
		Me.DevCombo6.Tag = "5"
		'
		'SizCombo6
		'
		Me.SizCombo6.FormattingEnabled = True
		Me.SizCombo6.Location = New System.Drawing.Point(375, 182)
		Me.SizCombo6.Margin = New System.Windows.Forms.Padding(4)
		Me.SizCombo6.Name = "SizCombo6"
		Me.SizCombo6.Size = New System.Drawing.Size(151, 23)
		Me.SizCombo6.TabIndex = 21
		'
		'TorCombo6
		'
		Me.TorCombo6.FormattingEnabled = True
		Me.TorCombo6.Location = New System.Drawing.Point(535, 182)
		Me.TorCombo6.Margin = New System.Windows.Forms.Padding(4)
		Me.TorCombo6.Name = "TorCombo6"
		Me.TorCombo6.Size = New System.Drawing.Size(169, 23)
		Me.TorCombo6.TabIndex = 22
		'
		'Cmd_Syosai1
		'
		Me.Cmd_Syosai1.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Cmd_Syosai1.Location = New System.Drawing.Point(713, 22)
		Me.Cmd_Syosai1.Margin = New System.Windows.Forms.Padding(4)
		Me.Cmd_Syosai1.Name = "Cmd_Syosai1"
		Me.Cmd_Syosai1.Size = New System.Drawing.Size(47, 22)
		Me.Cmd_Syosai1.TabIndex = 3
		Me.Cmd_Syosai1.Tag = "0"
		Me.Cmd_Syosai1.Text = "詳細"
		Me.Cmd_Syosai1.UseVisualStyleBackColor = True
		'
		'Cmd_Syosai2
		'
		Me.Cmd_Syosai2.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Cmd_Syosai2.Location = New System.Drawing.Point(713, 52)
		Me.Cmd_Syosai2.Margin = New System.Windows.Forms.Padding(4)
		Me.Cmd_Syosai2.Name = "Cmd_Syosai2"
		Me.Cmd_Syosai2.Size = New System.Drawing.Size(47, 22)
		Me.Cmd_Syosai2.TabIndex = 7
		Me.Cmd_Syosai2.Tag = "1"
		Me.Cmd_Syosai2.Text = "詳細"
		Me.Cmd_Syosai2.UseVisualStyleBackColor = True
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(Me.Cmd_Syosai6)
		Me.Frame2.Controls.Add(Me.Cmd_Syosai5)
		Me.Frame2.Controls.Add(Me.Cmd_Syosai4)
		Me.Frame2.Controls.Add(Me.Cmd_Syosai3)
		Me.Frame2.Controls.Add(Me.Cmd_Syosai2)
		Me.Frame2.Controls.Add(Me.Cmd_Syosai1)
		Me.Frame2.Controls.Add(Me.TorCombo6)
		Me.Frame2.Controls.Add(Me.SizCombo6)
		Me.Frame2.Controls.Add(Me.DevCombo6)
		Me.Frame2.Controls.Add(Me.TorCombo5)
		Me.Frame2.Controls.Add(Me.SizCombo5)
		Me.Frame2.Controls.Add(Me.DevCombo5)
		Me.Frame2.Controls.Add(Me.TorCombo4)
		Me.Frame2.Controls.Add(Me.SizCombo4)
		Me.Frame2.Controls.Add(Me.DevCombo4)
		Me.Frame2.Controls.Add(Me.TorCombo3)
		Me.Frame2.Controls.Add(Me.SizCombo3)
		Me.Frame2.Controls.Add(Me.DevCombo3)
		Me.Frame2.Controls.Add(Me.TorCombo2)
		Me.Frame2.Controls.Add(Me.SizCombo2)
		Me.Frame2.Controls.Add(Me.DevCombo2)
		Me.Frame2.Controls.Add(Me.TorCombo1)
		Me.Frame2.Controls.Add(Me.SizCombo1)
		Me.Frame2.Controls.Add(Me.DevCombo1)
		Me.Frame2.Controls.Add(Me.Label6)
		Me.Frame2.Controls.Add(Me.Label15)
		Me.Frame2.Controls.Add(Me.Label16)
		Me.Frame2.Controls.Add(Me.Label17)
		Me.Frame2.Controls.Add(Me.Label18)
		Me.Frame2.Controls.Add(Me.Label2)
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(21, 50)
		Me.Frame2.Margin = New System.Windows.Forms.Padding(4)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(4)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(768, 224)
		Me.Frame2.TabIndex = 2
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "出力先／用紙ｻｲｽﾞ／給紙"
		'
		'Cmd_Syosai6
		'
		Me.Cmd_Syosai6.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Cmd_Syosai6.Location = New System.Drawing.Point(713, 182)
		Me.Cmd_Syosai6.Margin = New System.Windows.Forms.Padding(4)
		Me.Cmd_Syosai6.Name = "Cmd_Syosai6"
		Me.Cmd_Syosai6.Size = New System.Drawing.Size(47, 22)
		Me.Cmd_Syosai6.TabIndex = 23
		Me.Cmd_Syosai6.Tag = "5"
		Me.Cmd_Syosai6.Text = "詳細"
		Me.Cmd_Syosai6.UseVisualStyleBackColor = True
		'
		'Cmd_Syosai5
		'
		Me.Cmd_Syosai5.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Cmd_Syosai5.Location = New System.Drawing.Point(713, 150)
		Me.Cmd_Syosai5.Margin = New System.Windows.Forms.Padding(4)
		Me.Cmd_Syosai5.Name = "Cmd_Syosai5"
		Me.Cmd_Syosai5.Size = New System.Drawing.Size(47, 22)
		Me.Cmd_Syosai5.TabIndex = 19
		Me.Cmd_Syosai5.Tag = "4"
		Me.Cmd_Syosai5.Text = "詳細"
		Me.Cmd_Syosai5.UseVisualStyleBackColor = True
		'
		'Cmd_Syosai4
		'
		Me.Cmd_Syosai4.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Cmd_Syosai4.Location = New System.Drawing.Point(713, 118)
		Me.Cmd_Syosai4.Margin = New System.Windows.Forms.Padding(4)
		Me.Cmd_Syosai4.Name = "Cmd_Syosai4"
		Me.Cmd_Syosai4.Size = New System.Drawing.Size(47, 22)
		Me.Cmd_Syosai4.TabIndex = 15
		Me.Cmd_Syosai4.Tag = "3"
		Me.Cmd_Syosai4.Text = "詳細"
		Me.Cmd_Syosai4.UseVisualStyleBackColor = True
		'
		'Cmd_Syosai3
		'
		Me.Cmd_Syosai3.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Cmd_Syosai3.Location = New System.Drawing.Point(713, 84)
		Me.Cmd_Syosai3.Margin = New System.Windows.Forms.Padding(4)
		Me.Cmd_Syosai3.Name = "Cmd_Syosai3"
		Me.Cmd_Syosai3.Size = New System.Drawing.Size(47, 22)
		Me.Cmd_Syosai3.TabIndex = 11
		Me.Cmd_Syosai3.Tag = "2"
		Me.Cmd_Syosai3.Text = "詳細"
		Me.Cmd_Syosai3.UseVisualStyleBackColor = True
		'
		'Frm_PrintSet
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.AutoScroll = True
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(805, 478)
		Me.ControlBox = False
		Me.Controls.Add(Me.Command3)
		Me.Controls.Add(Me.Command2)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.CancelCmd)
		Me.Controls.Add(Me.OkCmd)
		Me.Controls.Add(Me.Frame2)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Location = New System.Drawing.Point(3, 22)
		Me.Margin = New System.Windows.Forms.Padding(4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "Frm_PrintSet"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "印刷設定"
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		CType(Me.UpDown1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Frame2.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents OptSheet2 As System.Windows.Forms.RadioButton
	Friend WithEvents OptSheet1 As System.Windows.Forms.RadioButton
	Friend WithEvents CheckOpen As System.Windows.Forms.CheckBox
	Friend WithEvents UpDown1 As System.Windows.Forms.NumericUpDown
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label18 As System.Windows.Forms.Label
	Public WithEvents Label17 As System.Windows.Forms.Label
	Public WithEvents Label16 As System.Windows.Forms.Label
	Public WithEvents Label15 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents DevCombo1 As System.Windows.Forms.ComboBox
	Friend WithEvents SizCombo1 As System.Windows.Forms.ComboBox
	Friend WithEvents TorCombo1 As System.Windows.Forms.ComboBox
	Friend WithEvents DevCombo2 As System.Windows.Forms.ComboBox
	Friend WithEvents SizCombo2 As System.Windows.Forms.ComboBox
	Friend WithEvents TorCombo2 As System.Windows.Forms.ComboBox
	Friend WithEvents DevCombo3 As System.Windows.Forms.ComboBox
	Friend WithEvents SizCombo3 As System.Windows.Forms.ComboBox
	Friend WithEvents TorCombo3 As System.Windows.Forms.ComboBox
	Friend WithEvents DevCombo4 As System.Windows.Forms.ComboBox
	Friend WithEvents SizCombo4 As System.Windows.Forms.ComboBox
	Friend WithEvents TorCombo4 As System.Windows.Forms.ComboBox
	Friend WithEvents DevCombo5 As System.Windows.Forms.ComboBox
	Friend WithEvents SizCombo5 As System.Windows.Forms.ComboBox
	Friend WithEvents TorCombo5 As System.Windows.Forms.ComboBox
	Friend WithEvents DevCombo6 As System.Windows.Forms.ComboBox
	Friend WithEvents SizCombo6 As System.Windows.Forms.ComboBox
	Friend WithEvents TorCombo6 As System.Windows.Forms.ComboBox
	Friend WithEvents Cmd_Syosai1 As System.Windows.Forms.Button
	Friend WithEvents Cmd_Syosai2 As System.Windows.Forms.Button
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Friend WithEvents Cmd_Syosai6 As System.Windows.Forms.Button
	Friend WithEvents Cmd_Syosai5 As System.Windows.Forms.Button
	Friend WithEvents Cmd_Syosai4 As System.Windows.Forms.Button
	Friend WithEvents Cmd_Syosai3 As System.Windows.Forms.Button
	Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
	Public WithEvents ZOCheck As System.Windows.Forms.CheckBox
	Public WithEvents GRCheck As System.Windows.Forms.CheckBox
	Public WithEvents BGCheck As System.Windows.Forms.CheckBox
#End Region 
End Class
