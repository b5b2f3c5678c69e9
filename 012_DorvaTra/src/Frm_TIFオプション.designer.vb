Partial Class Frm_TIFオプション
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Option1 = New System.Windows.Forms.RadioButton()
        Me.Option2 = New System.Windows.Forms.RadioButton()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Op_0 = New System.Windows.Forms.RadioButton()
        Me.Op_3 = New System.Windows.Forms.RadioButton()
        Me.Op_4 = New System.Windows.Forms.RadioButton()
        Me.Op_1 = New System.Windows.Forms.RadioButton()
        Me.Op_2 = New System.Windows.Forms.RadioButton()
        Me.CancelCmd = New System.Windows.Forms.Button()
        Me.OkCmd = New System.Windows.Forms.Button()
        Me.F_DXFDWG = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.T_Map = New System.Windows.Forms.TextBox()
        Me.Ch_Export = New System.Windows.Forms.CheckBox()
        Me.cmd_Setmap = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Ch_User = New System.Windows.Forms.CheckBox()
        Me.Ch_NotLayer = New System.Windows.Forms.CheckBox()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Ch_All = New System.Windows.Forms.CheckBox()
        Me.MSheet_1 = New System.Windows.Forms.RadioButton()
        Me.MSheet_2 = New System.Windows.Forms.RadioButton()
        Me.MSheet_0 = New System.Windows.Forms.RadioButton()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.SEOption2 = New System.Windows.Forms.RadioButton()
        Me.SEOption1 = New System.Windows.Forms.RadioButton()
        Me.ch_Scale = New System.Windows.Forms.CheckBox()
        Me.cmb_Font = New System.Windows.Forms.ComboBox()
        Me.cmb_LineType = New System.Windows.Forms.ComboBox()
        Me.cmb_Version = New System.Windows.Forms.ComboBox()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.Ch_hq = New System.Windows.Forms.CheckBox()
        Me.MDist = New System.Windows.Forms.TextBox()
        Me.Ch_Merge = New System.Windows.Forms.CheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.F_PDF = New System.Windows.Forms.GroupBox()
        Me.HqDpi2 = New System.Windows.Forms.ComboBox()
        Me.HqDpi1 = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.PDFCheck71 = New System.Windows.Forms.CheckBox()
        Me.PDFCheck61 = New System.Windows.Forms.CheckBox()
        Me.PDFCheck41 = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.PMSHeet_1 = New System.Windows.Forms.RadioButton()
        Me.PMSHeet_2 = New System.Windows.Forms.RadioButton()
        Me.PMSHeet_0 = New System.Windows.Forms.RadioButton()
        Me.PDFCheck51 = New System.Windows.Forms.CheckBox()
        Me.PDFCheck1 = New System.Windows.Forms.CheckBox()
        Me.PDFCheck31 = New System.Windows.Forms.CheckBox()
        Me.PDFCheck2 = New System.Windows.Forms.CheckBox()
        Me.F_TIFF = New System.Windows.Forms.GroupBox()
        Me.Check2 = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TMSheet_1 = New System.Windows.Forms.RadioButton()
        Me.TMSheet_2 = New System.Windows.Forms.RadioButton()
        Me.TMSheet_0 = New System.Windows.Forms.RadioButton()
        Me.Combo3 = New System.Windows.Forms.ComboBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Combo4 = New System.Windows.Forms.ComboBox()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Combo1 = New System.Windows.Forms.ComboBox()
        Me.Combo2 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.F_EDRAW = New System.Windows.Forms.GroupBox()
        Me.eDrawCk4 = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.EMSheet_1 = New System.Windows.Forms.RadioButton()
        Me.EMSheet_2 = New System.Windows.Forms.RadioButton()
        Me.EMSheet_0 = New System.Windows.Forms.RadioButton()
        Me.eDrawCk1 = New System.Windows.Forms.CheckBox()
        Me.eDrawCk2 = New System.Windows.Forms.CheckBox()
        Me.eDrawCk3 = New System.Windows.Forms.CheckBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Frame2.SuspendLayout()
        Me.F_DXFDWG.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.F_PDF.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.F_TIFF.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.F_EDRAW.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Option1
        '
        Me.Option1.BackColor = System.Drawing.SystemColors.Control
        Me.Option1.Checked = True
        Me.Option1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.Location = New System.Drawing.Point(30, 105)
        Me.Option1.Name = "Option1"
        Me.Option1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option1.Size = New System.Drawing.Size(145, 17)
        Me.Option1.TabIndex = 30
        Me.Option1.TabStop = True
        Me.Option1.Text = "ﾌｧｲﾙのｼｰﾄｻｲｽﾞで指定"
        Me.ToolTip1.SetToolTip(Me.Option1, "各ﾌｧｲﾙのｼｰﾄｻｲｽﾞで変換します")
        Me.Option1.UseVisualStyleBackColor = False
        '
        'Option2
        '
        Me.Option2.BackColor = System.Drawing.SystemColors.Control
        Me.Option2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option2.Location = New System.Drawing.Point(208, 105)
        Me.Option2.Name = "Option2"
        Me.Option2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option2.Size = New System.Drawing.Size(105, 17)
        Me.Option2.TabIndex = 32
        Me.Option2.TabStop = True
        Me.Option2.Text = "サイズ指定"
        Me.ToolTip1.SetToolTip(Me.Option2, "指定した同一ｻｲｽﾞで変換します")
        Me.Option2.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.Op_0)
        Me.Frame2.Controls.Add(Me.Op_3)
        Me.Frame2.Controls.Add(Me.Op_4)
        Me.Frame2.Controls.Add(Me.Op_1)
        Me.Frame2.Controls.Add(Me.Op_2)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(8, 8)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(395, 41)
        Me.Frame2.TabIndex = 24
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "変換形式"
        '
        'Op_0
        '
        Me.Op_0.BackColor = System.Drawing.SystemColors.Control
        Me.Op_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.Op_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Op_0.Location = New System.Drawing.Point(291, 16)
        Me.Op_0.Name = "Op_0"
        Me.Op_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Op_0.Size = New System.Drawing.Size(97, 17)
        Me.Op_0.TabIndex = 4
        Me.Op_0.TabStop = True
        Me.Op_0.Text = "eDrawings(2D)"
        Me.Op_0.UseVisualStyleBackColor = False
        '
        'Op_3
        '
        Me.Op_3.BackColor = System.Drawing.SystemColors.Control
        Me.Op_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Op_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Op_3.Location = New System.Drawing.Point(156, 16)
        Me.Op_3.Name = "Op_3"
        Me.Op_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Op_3.Size = New System.Drawing.Size(49, 17)
        Me.Op_3.TabIndex = 2
        Me.Op_3.TabStop = True
        Me.Op_3.Text = "TIFF"
        Me.Op_3.UseVisualStyleBackColor = False
        '
        'Op_4
        '
        Me.Op_4.BackColor = System.Drawing.SystemColors.Control
        Me.Op_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Op_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Op_4.Location = New System.Drawing.Point(228, 16)
        Me.Op_4.Name = "Op_4"
        Me.Op_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Op_4.Size = New System.Drawing.Size(49, 17)
        Me.Op_4.TabIndex = 3
        Me.Op_4.TabStop = True
        Me.Op_4.Text = "PDF"
        Me.Op_4.UseVisualStyleBackColor = False
        '
        'Op_1
        '
        Me.Op_1.BackColor = System.Drawing.SystemColors.Control
        Me.Op_1.Checked = True
        Me.Op_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Op_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Op_1.Location = New System.Drawing.Point(16, 16)
        Me.Op_1.Name = "Op_1"
        Me.Op_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Op_1.Size = New System.Drawing.Size(49, 17)
        Me.Op_1.TabIndex = 0
        Me.Op_1.TabStop = True
        Me.Op_1.Text = "DXF"
        Me.Op_1.UseVisualStyleBackColor = False
        '
        'Op_2
        '
        Me.Op_2.BackColor = System.Drawing.SystemColors.Control
        Me.Op_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Op_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Op_2.Location = New System.Drawing.Point(88, 16)
        Me.Op_2.Name = "Op_2"
        Me.Op_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Op_2.Size = New System.Drawing.Size(49, 17)
        Me.Op_2.TabIndex = 1
        Me.Op_2.TabStop = True
        Me.Op_2.Text = "DWG"
        Me.Op_2.UseVisualStyleBackColor = False
        '
        'CancelCmd
        '
        Me.CancelCmd.BackColor = System.Drawing.SystemColors.Control
        Me.CancelCmd.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelCmd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancelCmd.Location = New System.Drawing.Point(263, 540)
        Me.CancelCmd.Name = "CancelCmd"
        Me.CancelCmd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancelCmd.Size = New System.Drawing.Size(80, 27)
        Me.CancelCmd.TabIndex = 60
        Me.CancelCmd.Text = "キャンセル"
        Me.CancelCmd.UseVisualStyleBackColor = False
        '
        'OkCmd
        '
        Me.OkCmd.BackColor = System.Drawing.SystemColors.Control
        Me.OkCmd.Cursor = System.Windows.Forms.Cursors.Default
        Me.OkCmd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OkCmd.Location = New System.Drawing.Point(59, 540)
        Me.OkCmd.Name = "OkCmd"
        Me.OkCmd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OkCmd.Size = New System.Drawing.Size(80, 27)
        Me.OkCmd.TabIndex = 59
        Me.OkCmd.Text = "OK"
        Me.OkCmd.UseVisualStyleBackColor = False
        '
        'F_DXFDWG
        '
        Me.F_DXFDWG.BackColor = System.Drawing.SystemColors.Control
        Me.F_DXFDWG.Controls.Add(Me.GroupBox4)
        Me.F_DXFDWG.Controls.Add(Me.Frame3)
        Me.F_DXFDWG.Controls.Add(Me.Frame5)
        Me.F_DXFDWG.Controls.Add(Me.ch_Scale)
        Me.F_DXFDWG.Controls.Add(Me.cmb_Font)
        Me.F_DXFDWG.Controls.Add(Me.cmb_LineType)
        Me.F_DXFDWG.Controls.Add(Me.cmb_Version)
        Me.F_DXFDWG.Controls.Add(Me.Frame4)
        Me.F_DXFDWG.Controls.Add(Me.Label14)
        Me.F_DXFDWG.Controls.Add(Me.Label15)
        Me.F_DXFDWG.Controls.Add(Me.Label16)
        Me.F_DXFDWG.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F_DXFDWG.Location = New System.Drawing.Point(8, 55)
        Me.F_DXFDWG.Name = "F_DXFDWG"
        Me.F_DXFDWG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.F_DXFDWG.Size = New System.Drawing.Size(395, 470)
        Me.F_DXFDWG.TabIndex = 45
        Me.F_DXFDWG.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox4.Controls.Add(Me.T_Map)
        Me.GroupBox4.Controls.Add(Me.Ch_Export)
        Me.GroupBox4.Controls.Add(Me.cmd_Setmap)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.Ch_User)
        Me.GroupBox4.Controls.Add(Me.Ch_NotLayer)
        Me.GroupBox4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox4.Location = New System.Drawing.Point(16, 100)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox4.Size = New System.Drawing.Size(364, 103)
        Me.GroupBox4.TabIndex = 50
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "ユーザー定義設定で線属性を出力するための設定を行う "
        '
        'T_Map
        '
        Me.T_Map.AcceptsReturn = True
        Me.T_Map.BackColor = System.Drawing.SystemColors.Window
        Me.T_Map.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.T_Map.Enabled = False
        Me.T_Map.ForeColor = System.Drawing.SystemColors.WindowText
        Me.T_Map.Location = New System.Drawing.Point(23, 57)
        Me.T_Map.MaxLength = 0
        Me.T_Map.Name = "T_Map"
        Me.T_Map.ReadOnly = True
        Me.T_Map.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.T_Map.Size = New System.Drawing.Size(296, 19)
        Me.T_Map.TabIndex = 52
        '
        'Ch_Export
        '
        Me.Ch_Export.BackColor = System.Drawing.SystemColors.Control
        Me.Ch_Export.Cursor = System.Windows.Forms.Cursors.Default
        Me.Ch_Export.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Ch_Export.Location = New System.Drawing.Point(23, 77)
        Me.Ch_Export.Name = "Ch_Export"
        Me.Ch_Export.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Ch_Export.Size = New System.Drawing.Size(265, 26)
        Me.Ch_Export.TabIndex = 51
        Me.Ch_Export.Text = "すべてのレイヤーにあるエンティティをエクスポート"
        Me.Ch_Export.UseVisualStyleBackColor = False
        '
        'cmd_Setmap
        '
        Me.cmd_Setmap.BackColor = System.Drawing.SystemColors.Control
        Me.cmd_Setmap.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd_Setmap.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd_Setmap.Location = New System.Drawing.Point(321, 55)
        Me.cmd_Setmap.Margin = New System.Windows.Forms.Padding(0)
        Me.cmd_Setmap.Name = "cmd_Setmap"
        Me.cmd_Setmap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd_Setmap.Size = New System.Drawing.Size(39, 21)
        Me.cmd_Setmap.TabIndex = 50
        Me.cmd_Setmap.Text = "参照"
        Me.cmd_Setmap.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(23, 41)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(90, 16)
        Me.Label5.TabIndex = 49
        Me.Label5.Text = "マップファイル"
        '
        'Ch_User
        '
        Me.Ch_User.BackColor = System.Drawing.SystemColors.Control
        Me.Ch_User.Cursor = System.Windows.Forms.Cursors.Default
        Me.Ch_User.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Ch_User.Location = New System.Drawing.Point(24, 14)
        Me.Ch_User.Name = "Ch_User"
        Me.Ch_User.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Ch_User.Size = New System.Drawing.Size(65, 25)
        Me.Ch_User.TabIndex = 14
        Me.Ch_User.Text = "有効化"
        Me.Ch_User.UseVisualStyleBackColor = False
        '
        'Ch_NotLayer
        '
        Me.Ch_NotLayer.BackColor = System.Drawing.SystemColors.Control
        Me.Ch_NotLayer.Cursor = System.Windows.Forms.Cursors.Default
        Me.Ch_NotLayer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Ch_NotLayer.Location = New System.Drawing.Point(93, 17)
        Me.Ch_NotLayer.Name = "Ch_NotLayer"
        Me.Ch_NotLayer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Ch_NotLayer.Size = New System.Drawing.Size(265, 19)
        Me.Ch_NotLayer.TabIndex = 53
        Me.Ch_NotLayer.Text = "SolidWorksのレイヤにないエンティティのみマップ"
        Me.Ch_NotLayer.UseVisualStyleBackColor = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.Ch_All)
        Me.Frame3.Controls.Add(Me.MSheet_1)
        Me.Frame3.Controls.Add(Me.MSheet_2)
        Me.Frame3.Controls.Add(Me.MSheet_0)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(16, 216)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(364, 91)
        Me.Frame3.TabIndex = 49
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "複数の図面シート"
        '
        'Ch_All
        '
        Me.Ch_All.BackColor = System.Drawing.SystemColors.Control
        Me.Ch_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.Ch_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Ch_All.Location = New System.Drawing.Point(212, 52)
        Me.Ch_All.Name = "Ch_All"
        Me.Ch_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Ch_All.Size = New System.Drawing.Size(142, 33)
        Me.Ch_All.TabIndex = 21
        Me.Ch_All.Text = "すべての図面シートを  用紙範囲にエクスポート"
        Me.Ch_All.UseVisualStyleBackColor = False
        '
        'MSheet_1
        '
        Me.MSheet_1.AutoSize = True
        Me.MSheet_1.Location = New System.Drawing.Point(25, 40)
        Me.MSheet_1.Name = "MSheet_1"
        Me.MSheet_1.Size = New System.Drawing.Size(171, 16)
        Me.MSheet_1.TabIndex = 20
        Me.MSheet_1.TabStop = True
        Me.MSheet_1.Text = "全てのｼｰﾄを1つのﾌｧｲﾙへ出力"
        Me.MSheet_1.UseVisualStyleBackColor = True
        '
        'MSheet_2
        '
        Me.MSheet_2.AutoSize = True
        Me.MSheet_2.Location = New System.Drawing.Point(25, 62)
        Me.MSheet_2.Name = "MSheet_2"
        Me.MSheet_2.Size = New System.Drawing.Size(180, 16)
        Me.MSheet_2.TabIndex = 19
        Me.MSheet_2.TabStop = True
        Me.MSheet_2.Text = "全てのｼｰﾄを個々のﾌｧｲﾙへ出力"
        Me.MSheet_2.UseVisualStyleBackColor = True
        '
        'MSheet_0
        '
        Me.MSheet_0.AutoSize = True
        Me.MSheet_0.Location = New System.Drawing.Point(25, 18)
        Me.MSheet_0.Name = "MSheet_0"
        Me.MSheet_0.Size = New System.Drawing.Size(134, 16)
        Me.MSheet_0.TabIndex = 18
        Me.MSheet_0.TabStop = True
        Me.MSheet_0.Text = "ｱｸﾃｨﾌﾞなｼｰﾄのみ出力"
        Me.MSheet_0.UseVisualStyleBackColor = True
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.SEOption2)
        Me.Frame5.Controls.Add(Me.SEOption1)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(16, 396)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(365, 65)
        Me.Frame5.TabIndex = 16
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "スプラインエクスポートオプション"
        '
        'SEOption2
        '
        Me.SEOption2.BackColor = System.Drawing.SystemColors.Control
        Me.SEOption2.Cursor = System.Windows.Forms.Cursors.Default
        Me.SEOption2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SEOption2.Location = New System.Drawing.Point(24, 40)
        Me.SEOption2.Name = "SEOption2"
        Me.SEOption2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SEOption2.Size = New System.Drawing.Size(273, 17)
        Me.SEOption2.TabIndex = 18
        Me.SEOption2.TabStop = True
        Me.SEOption2.Text = "すべてのスプラインをポリラインとしてエクスポート"
        Me.SEOption2.UseVisualStyleBackColor = False
        '
        'SEOption1
        '
        Me.SEOption1.BackColor = System.Drawing.SystemColors.Control
        Me.SEOption1.Checked = True
        Me.SEOption1.Cursor = System.Windows.Forms.Cursors.Default
        Me.SEOption1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SEOption1.Location = New System.Drawing.Point(24, 16)
        Me.SEOption1.Name = "SEOption1"
        Me.SEOption1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SEOption1.Size = New System.Drawing.Size(273, 17)
        Me.SEOption1.TabIndex = 17
        Me.SEOption1.TabStop = True
        Me.SEOption1.Text = "すべてのスプラインをスプラインとしてエクスポート"
        Me.SEOption1.UseVisualStyleBackColor = False
        '
        'ch_Scale
        '
        Me.ch_Scale.BackColor = System.Drawing.SystemColors.Control
        Me.ch_Scale.Cursor = System.Windows.Forms.Cursors.Default
        Me.ch_Scale.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ch_Scale.Location = New System.Drawing.Point(261, 66)
        Me.ch_Scale.Name = "ch_Scale"
        Me.ch_Scale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ch_Scale.Size = New System.Drawing.Size(113, 25)
        Me.ch_Scale.TabIndex = 8
        Me.ch_Scale.Text = "1:1 スケール出力"
        Me.ch_Scale.UseVisualStyleBackColor = False
        '
        'cmb_Font
        '
        Me.cmb_Font.BackColor = System.Drawing.SystemColors.Window
        Me.cmb_Font.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmb_Font.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb_Font.Items.AddRange(New Object() {"TrueType", "AutoCAD STANDADのみ"})
        Me.cmb_Font.Location = New System.Drawing.Point(70, 44)
        Me.cmb_Font.Name = "cmb_Font"
        Me.cmb_Font.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmb_Font.Size = New System.Drawing.Size(169, 20)
        Me.cmb_Font.TabIndex = 6
        '
        'cmb_LineType
        '
        Me.cmb_LineType.BackColor = System.Drawing.SystemColors.Window
        Me.cmb_LineType.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmb_LineType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb_LineType.Items.AddRange(New Object() {"SolidWorks ﾕｰｻﾞｰ定義線種", "AutoCAD 標準線種"})
        Me.cmb_LineType.Location = New System.Drawing.Point(69, 68)
        Me.cmb_LineType.Name = "cmb_LineType"
        Me.cmb_LineType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmb_LineType.Size = New System.Drawing.Size(169, 20)
        Me.cmb_LineType.TabIndex = 7
        '
        'cmb_Version
        '
        Me.cmb_Version.BackColor = System.Drawing.SystemColors.Window
        Me.cmb_Version.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmb_Version.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmb_Version.Items.AddRange(New Object() {"R12", "R13", "R14", "R2000-2002", "R2004-2006", "R2007-2009", "R2010", "R2013", "R2018"})
        Me.cmb_Version.Location = New System.Drawing.Point(70, 20)
        Me.cmb_Version.Name = "cmb_Version"
        Me.cmb_Version.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmb_Version.Size = New System.Drawing.Size(105, 20)
        Me.cmb_Version.TabIndex = 5
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.Ch_hq)
        Me.Frame4.Controls.Add(Me.MDist)
        Me.Frame4.Controls.Add(Me.Ch_Merge)
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(16, 313)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(364, 68)
        Me.Frame4.TabIndex = 13
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "端点マージ"
        '
        'Ch_hq
        '
        Me.Ch_hq.BackColor = System.Drawing.SystemColors.Control
        Me.Ch_hq.Cursor = System.Windows.Forms.Cursors.Default
        Me.Ch_hq.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Ch_hq.Location = New System.Drawing.Point(24, 44)
        Me.Ch_hq.Name = "Ch_hq"
        Me.Ch_hq.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Ch_hq.Size = New System.Drawing.Size(193, 25)
        Me.Ch_hq.TabIndex = 66
        Me.Ch_hq.Text = "高品質ＤＷＧエクスポート"
        Me.Ch_hq.UseVisualStyleBackColor = False
        '
        'MDist
        '
        Me.MDist.AcceptsReturn = True
        Me.MDist.BackColor = System.Drawing.SystemColors.Window
        Me.MDist.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.MDist.Enabled = False
        Me.MDist.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MDist.Location = New System.Drawing.Point(128, 19)
        Me.MDist.MaxLength = 0
        Me.MDist.Name = "MDist"
        Me.MDist.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MDist.Size = New System.Drawing.Size(105, 19)
        Me.MDist.TabIndex = 15
        Me.MDist.Text = "0"
        '
        'Ch_Merge
        '
        Me.Ch_Merge.BackColor = System.Drawing.SystemColors.Control
        Me.Ch_Merge.Cursor = System.Windows.Forms.Cursors.Default
        Me.Ch_Merge.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Ch_Merge.Location = New System.Drawing.Point(24, 19)
        Me.Ch_Merge.Name = "Ch_Merge"
        Me.Ch_Merge.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Ch_Merge.Size = New System.Drawing.Size(97, 25)
        Me.Ch_Merge.TabIndex = 14
        Me.Ch_Merge.Text = "マージ有効化"
        Me.Ch_Merge.UseVisualStyleBackColor = False
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(16, 47)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(49, 17)
        Me.Label14.TabIndex = 48
        Me.Label14.Text = "フォント"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(14, 71)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(49, 17)
        Me.Label15.TabIndex = 47
        Me.Label15.Text = "線種"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(16, 23)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(65, 25)
        Me.Label16.TabIndex = 46
        Me.Label16.Text = "バージョン"
        '
        'F_PDF
        '
        Me.F_PDF.BackColor = System.Drawing.SystemColors.Control
        Me.F_PDF.Controls.Add(Me.HqDpi2)
        Me.F_PDF.Controls.Add(Me.HqDpi1)
        Me.F_PDF.Controls.Add(Me.Label10)
        Me.F_PDF.Controls.Add(Me.Label9)
        Me.F_PDF.Controls.Add(Me.PDFCheck71)
        Me.F_PDF.Controls.Add(Me.PDFCheck61)
        Me.F_PDF.Controls.Add(Me.PDFCheck41)
        Me.F_PDF.Controls.Add(Me.GroupBox3)
        Me.F_PDF.Controls.Add(Me.PDFCheck51)
        Me.F_PDF.Controls.Add(Me.PDFCheck1)
        Me.F_PDF.Controls.Add(Me.PDFCheck31)
        Me.F_PDF.Controls.Add(Me.PDFCheck2)
        Me.F_PDF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F_PDF.Location = New System.Drawing.Point(408, 55)
        Me.F_PDF.Name = "F_PDF"
        Me.F_PDF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.F_PDF.Size = New System.Drawing.Size(395, 470)
        Me.F_PDF.TabIndex = 49
        Me.F_PDF.TabStop = False
        '
        'HqDpi2
        '
        Me.HqDpi2.Enabled = False
        Me.HqDpi2.FormattingEnabled = True
        Me.HqDpi2.Location = New System.Drawing.Point(226, 231)
        Me.HqDpi2.Margin = New System.Windows.Forms.Padding(2)
        Me.HqDpi2.Name = "HqDpi2"
        Me.HqDpi2.Size = New System.Drawing.Size(92, 20)
        Me.HqDpi2.TabIndex = 29
        '
        'HqDpi1
        '
        Me.HqDpi1.Enabled = False
        Me.HqDpi1.FormattingEnabled = True
        Me.HqDpi1.Location = New System.Drawing.Point(226, 205)
        Me.HqDpi1.Margin = New System.Windows.Forms.Padding(2)
        Me.HqDpi1.Name = "HqDpi1"
        Me.HqDpi1.Size = New System.Drawing.Size(92, 20)
        Me.HqDpi1.TabIndex = 27
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Enabled = False
        Me.Label10.Location = New System.Drawing.Point(52, 234)
        Me.Label10.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(93, 12)
        Me.Label10.TabIndex = 28
        Me.Label10.Text = "ｼｬｰﾌﾟな OLE DPI"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Enabled = False
        Me.Label9.Location = New System.Drawing.Point(52, 207)
        Me.Label9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(149, 12)
        Me.Label9.TabIndex = 26
        Me.Label9.Text = "ｼｪｲﾃﾞｨﾝｸﾞ/ﾄﾞﾗﾌﾄｼﾞｵﾒﾄﾘ DPI"
        '
        'PDFCheck71
        '
        Me.PDFCheck71.AutoSize = True
        Me.PDFCheck71.Location = New System.Drawing.Point(40, 161)
        Me.PDFCheck71.Margin = New System.Windows.Forms.Padding(2)
        Me.PDFCheck71.Name = "PDFCheck71"
        Me.PDFCheck71.Size = New System.Drawing.Size(147, 16)
        Me.PDFCheck71.TabIndex = 24
        Me.PDFCheck71.Text = "高精度エッジシェイディング"
        Me.PDFCheck71.UseVisualStyleBackColor = True
        '
        'PDFCheck61
        '
        Me.PDFCheck61.AutoSize = True
        Me.PDFCheck61.Location = New System.Drawing.Point(40, 134)
        Me.PDFCheck61.Margin = New System.Windows.Forms.Padding(2)
        Me.PDFCheck61.Name = "PDFCheck61"
        Me.PDFCheck61.Size = New System.Drawing.Size(206, 16)
        Me.PDFCheck61.TabIndex = 23
        Me.PDFCheck61.Text = "印刷なしに指定されているレイヤを含む"
        Me.PDFCheck61.UseVisualStyleBackColor = True
        '
        'PDFCheck41
        '
        Me.PDFCheck41.AutoSize = True
        Me.PDFCheck41.Location = New System.Drawing.Point(40, 106)
        Me.PDFCheck41.Name = "PDFCheck41"
        Me.PDFCheck41.Size = New System.Drawing.Size(190, 16)
        Me.PDFCheck41.TabIndex = 22
        Me.PDFCheck41.Text = "指定プリンタの線の太さ設定を使用"
        Me.PDFCheck41.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox3.Controls.Add(Me.PMSHeet_1)
        Me.GroupBox3.Controls.Add(Me.PMSHeet_2)
        Me.GroupBox3.Controls.Add(Me.PMSHeet_0)
        Me.GroupBox3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox3.Location = New System.Drawing.Point(15, 256)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox3.Size = New System.Drawing.Size(366, 113)
        Me.GroupBox3.TabIndex = 60
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "複数の図面シート"
        '
        'PMSHeet_1
        '
        Me.PMSHeet_1.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.PMSHeet_1.AllowDrop = True
        Me.PMSHeet_1.AutoSize = True
        Me.PMSHeet_1.Location = New System.Drawing.Point(40, 48)
        Me.PMSHeet_1.Name = "PMSHeet_1"
        Me.PMSHeet_1.Size = New System.Drawing.Size(171, 16)
        Me.PMSHeet_1.TabIndex = 20
        Me.PMSHeet_1.TabStop = True
        Me.PMSHeet_1.Text = "全てのｼｰﾄを1つのﾌｧｲﾙへ出力"
        Me.PMSHeet_1.UseVisualStyleBackColor = True
        '
        'PMSHeet_2
        '
        Me.PMSHeet_2.AutoSize = True
        Me.PMSHeet_2.Location = New System.Drawing.Point(40, 78)
        Me.PMSHeet_2.Name = "PMSHeet_2"
        Me.PMSHeet_2.Size = New System.Drawing.Size(180, 16)
        Me.PMSHeet_2.TabIndex = 19
        Me.PMSHeet_2.TabStop = True
        Me.PMSHeet_2.Text = "全てのｼｰﾄを個々のﾌｧｲﾙへ出力"
        Me.PMSHeet_2.UseVisualStyleBackColor = True
        '
        'PMSHeet_0
        '
        Me.PMSHeet_0.AutoSize = True
        Me.PMSHeet_0.Location = New System.Drawing.Point(40, 21)
        Me.PMSHeet_0.Name = "PMSHeet_0"
        Me.PMSHeet_0.Size = New System.Drawing.Size(134, 16)
        Me.PMSHeet_0.TabIndex = 18
        Me.PMSHeet_0.TabStop = True
        Me.PMSHeet_0.Text = "ｱｸﾃｨﾌﾞなｼｰﾄのみ出力"
        Me.PMSHeet_0.UseVisualStyleBackColor = True
        '
        'PDFCheck51
        '
        Me.PDFCheck51.BackColor = System.Drawing.SystemColors.Control
        Me.PDFCheck51.Cursor = System.Windows.Forms.Cursors.Default
        Me.PDFCheck51.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PDFCheck51.Location = New System.Drawing.Point(40, 179)
        Me.PDFCheck51.Name = "PDFCheck51"
        Me.PDFCheck51.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PDFCheck51.Size = New System.Drawing.Size(201, 25)
        Me.PDFCheck51.TabIndex = 25
        Me.PDFCheck51.Text = "高精度ライン"
        Me.PDFCheck51.UseVisualStyleBackColor = False
        '
        'PDFCheck1
        '
        Me.PDFCheck1.BackColor = System.Drawing.SystemColors.Control
        Me.PDFCheck1.Cursor = System.Windows.Forms.Cursors.Default
        Me.PDFCheck1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PDFCheck1.Location = New System.Drawing.Point(40, 18)
        Me.PDFCheck1.Name = "PDFCheck1"
        Me.PDFCheck1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PDFCheck1.Size = New System.Drawing.Size(201, 25)
        Me.PDFCheck1.TabIndex = 19
        Me.PDFCheck1.Text = "ＰＤＦカラーエクスポート"
        Me.PDFCheck1.UseVisualStyleBackColor = False
        '
        'PDFCheck31
        '
        Me.PDFCheck31.BackColor = System.Drawing.SystemColors.Control
        Me.PDFCheck31.Cursor = System.Windows.Forms.Cursors.Default
        Me.PDFCheck31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PDFCheck31.Location = New System.Drawing.Point(40, 75)
        Me.PDFCheck31.Name = "PDFCheck31"
        Me.PDFCheck31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PDFCheck31.Size = New System.Drawing.Size(201, 25)
        Me.PDFCheck31.TabIndex = 21
        Me.PDFCheck31.Text = "ヘッダー／フッターを印刷"
        Me.PDFCheck31.UseVisualStyleBackColor = False
        '
        'PDFCheck2
        '
        Me.PDFCheck2.BackColor = System.Drawing.SystemColors.Control
        Me.PDFCheck2.Cursor = System.Windows.Forms.Cursors.Default
        Me.PDFCheck2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PDFCheck2.Location = New System.Drawing.Point(40, 44)
        Me.PDFCheck2.Name = "PDFCheck2"
        Me.PDFCheck2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PDFCheck2.Size = New System.Drawing.Size(201, 25)
        Me.PDFCheck2.TabIndex = 20
        Me.PDFCheck2.Text = "フォントを埋め込む"
        Me.PDFCheck2.UseVisualStyleBackColor = False
        '
        'F_TIFF
        '
        Me.F_TIFF.BackColor = System.Drawing.SystemColors.Control
        Me.F_TIFF.Controls.Add(Me.Check2)
        Me.F_TIFF.Controls.Add(Me.GroupBox2)
        Me.F_TIFF.Controls.Add(Me.Combo3)
        Me.F_TIFF.Controls.Add(Me.Frame1)
        Me.F_TIFF.Controls.Add(Me.Combo1)
        Me.F_TIFF.Controls.Add(Me.Option1)
        Me.F_TIFF.Controls.Add(Me.Option2)
        Me.F_TIFF.Controls.Add(Me.Combo2)
        Me.F_TIFF.Controls.Add(Me.Label1)
        Me.F_TIFF.Controls.Add(Me.Label2)
        Me.F_TIFF.Controls.Add(Me.Label3)
        Me.F_TIFF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F_TIFF.Location = New System.Drawing.Point(8, 573)
        Me.F_TIFF.Name = "F_TIFF"
        Me.F_TIFF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.F_TIFF.Size = New System.Drawing.Size(395, 470)
        Me.F_TIFF.TabIndex = 25
        Me.F_TIFF.TabStop = False
        '
        'Check2
        '
        Me.Check2.Location = New System.Drawing.Point(30, 140)
        Me.Check2.Margin = New System.Windows.Forms.Padding(2)
        Me.Check2.Name = "Check2"
        Me.Check2.Size = New System.Drawing.Size(235, 23)
        Me.Check2.TabIndex = 39
        Me.Check2.Text = "印刷なしに設定されているﾚｲﾔｰを含む"
        Me.Check2.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox2.Controls.Add(Me.TMSheet_1)
        Me.GroupBox2.Controls.Add(Me.TMSheet_2)
        Me.GroupBox2.Controls.Add(Me.TMSheet_0)
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox2.Location = New System.Drawing.Point(9, 312)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox2.Size = New System.Drawing.Size(382, 97)
        Me.GroupBox2.TabIndex = 59
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "複数の図面シート"
        '
        'TMSheet_1
        '
        Me.TMSheet_1.AllowDrop = True
        Me.TMSheet_1.AutoSize = True
        Me.TMSheet_1.Location = New System.Drawing.Point(43, 46)
        Me.TMSheet_1.Name = "TMSheet_1"
        Me.TMSheet_1.Size = New System.Drawing.Size(171, 16)
        Me.TMSheet_1.TabIndex = 20
        Me.TMSheet_1.TabStop = True
        Me.TMSheet_1.Text = "全てのｼｰﾄを1つのﾌｧｲﾙへ出力"
        Me.TMSheet_1.UseVisualStyleBackColor = True
        '
        'TMSheet_2
        '
        Me.TMSheet_2.AutoSize = True
        Me.TMSheet_2.Location = New System.Drawing.Point(43, 71)
        Me.TMSheet_2.Name = "TMSheet_2"
        Me.TMSheet_2.Size = New System.Drawing.Size(180, 16)
        Me.TMSheet_2.TabIndex = 19
        Me.TMSheet_2.TabStop = True
        Me.TMSheet_2.Text = "全てのｼｰﾄを個々のﾌｧｲﾙへ出力"
        Me.TMSheet_2.UseVisualStyleBackColor = True
        '
        'TMSheet_0
        '
        Me.TMSheet_0.AutoSize = True
        Me.TMSheet_0.Location = New System.Drawing.Point(43, 21)
        Me.TMSheet_0.Name = "TMSheet_0"
        Me.TMSheet_0.Size = New System.Drawing.Size(134, 16)
        Me.TMSheet_0.TabIndex = 18
        Me.TMSheet_0.TabStop = True
        Me.TMSheet_0.Text = "ｱｸﾃｨﾌﾞなｼｰﾄのみ出力"
        Me.TMSheet_0.UseVisualStyleBackColor = True
        '
        'Combo3
        '
        Me.Combo3.BackColor = System.Drawing.SystemColors.Window
        Me.Combo3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo3.Items.AddRange(New Object() {"50", "100", "200", "300", "400", "600", "720"})
        Me.Combo3.Location = New System.Drawing.Point(136, 64)
        Me.Combo3.Name = "Combo3"
        Me.Combo3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo3.Size = New System.Drawing.Size(176, 20)
        Me.Combo3.TabIndex = 29
        Me.Combo3.Text = "Combo3"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.Combo4)
        Me.Frame1.Controls.Add(Me.Check1)
        Me.Frame1.Controls.Add(Me.Text1)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.Controls.Add(Me.Label8)
        Me.Frame1.Controls.Add(Me.Label6)
        Me.Frame1.Controls.Add(Me.Label7)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(9, 200)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(380, 87)
        Me.Frame1.TabIndex = 40
        Me.Frame1.TabStop = False
        '
        'Combo4
        '
        Me.Combo4.BackColor = System.Drawing.SystemColors.Window
        Me.Combo4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo4.Items.AddRange(New Object() {"A-横", "A-縦", "B-横", "C-横", "D-横", "E-横", "A4-横", "A4-縦", "A3-横", "A2-横", "A1-横", "A0-横"})
        Me.Combo4.Location = New System.Drawing.Point(128, 24)
        Me.Combo4.Name = "Combo4"
        Me.Combo4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo4.Size = New System.Drawing.Size(176, 20)
        Me.Combo4.TabIndex = 33
        '
        'Check1
        '
        Me.Check1.BackColor = System.Drawing.SystemColors.Control
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.Location = New System.Drawing.Point(16, 56)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(137, 17)
        Me.Check1.TabIndex = 34
        Me.Check1.Text = "用紙サイズにフィット"
        Me.Check1.UseVisualStyleBackColor = False
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(224, 56)
        Me.Text1.MaxLength = 0
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(65, 19)
        Me.Text1.TabIndex = 35
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(24, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(81, 17)
        Me.Label4.TabIndex = 44
        Me.Label4.Text = "用紙サイズ"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(312, 112)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(25, 25)
        Me.Label8.TabIndex = 43
        Me.Label8.Text = "%"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(168, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(65, 17)
        Me.Label6.TabIndex = 42
        Me.Label6.Text = "スケール"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(296, 60)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(17, 17)
        Me.Label7.TabIndex = 41
        Me.Label7.Text = "%"
        '
        'Combo1
        '
        Me.Combo1.BackColor = System.Drawing.SystemColors.Window
        Me.Combo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo1.Items.AddRange(New Object() {"白黒(ﾊｲﾚﾍﾞﾙ)", "RGB ﾌﾙｶﾗｰ"})
        Me.Combo1.Location = New System.Drawing.Point(136, 16)
        Me.Combo1.Name = "Combo1"
        Me.Combo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo1.Size = New System.Drawing.Size(177, 20)
        Me.Combo1.TabIndex = 26
        '
        'Combo2
        '
        Me.Combo2.BackColor = System.Drawing.SystemColors.Window
        Me.Combo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo2.Items.AddRange(New Object() {"圧縮なし", "Packbits", "Group 4 Fax"})
        Me.Combo2.Location = New System.Drawing.Point(136, 40)
        Me.Combo2.Name = "Combo2"
        Me.Combo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo2.Size = New System.Drawing.Size(177, 20)
        Me.Combo2.TabIndex = 27
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(32, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(81, 17)
        Me.Label1.TabIndex = 31
        Me.Label1.Text = "イメージタイプ"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(32, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(81, 17)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "圧縮スキーム"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(32, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(81, 17)
        Me.Label3.TabIndex = 50
        Me.Label3.Text = "DPI"
        '
        'F_EDRAW
        '
        Me.F_EDRAW.BackColor = System.Drawing.SystemColors.Control
        Me.F_EDRAW.Controls.Add(Me.eDrawCk4)
        Me.F_EDRAW.Controls.Add(Me.GroupBox1)
        Me.F_EDRAW.Controls.Add(Me.eDrawCk1)
        Me.F_EDRAW.Controls.Add(Me.eDrawCk2)
        Me.F_EDRAW.Controls.Add(Me.eDrawCk3)
        Me.F_EDRAW.ForeColor = System.Drawing.SystemColors.ControlText
        Me.F_EDRAW.Location = New System.Drawing.Point(423, 573)
        Me.F_EDRAW.Name = "F_EDRAW"
        Me.F_EDRAW.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.F_EDRAW.Size = New System.Drawing.Size(395, 470)
        Me.F_EDRAW.TabIndex = 51
        Me.F_EDRAW.TabStop = False
        '
        'eDrawCk4
        '
        Me.eDrawCk4.AutoSize = True
        Me.eDrawCk4.Location = New System.Drawing.Point(57, 105)
        Me.eDrawCk4.Margin = New System.Windows.Forms.Padding(2)
        Me.eDrawCk4.Name = "eDrawCk4"
        Me.eDrawCk4.Size = New System.Drawing.Size(206, 16)
        Me.eDrawCk4.TabIndex = 56
        Me.eDrawCk4.Text = "印刷なしに指定されているレイヤを含む"
        Me.eDrawCk4.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.EMSheet_1)
        Me.GroupBox1.Controls.Add(Me.EMSheet_2)
        Me.GroupBox1.Controls.Add(Me.EMSheet_0)
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox1.Location = New System.Drawing.Point(14, 153)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(367, 112)
        Me.GroupBox1.TabIndex = 57
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "複数の図面シート"
        '
        'EMSheet_1
        '
        Me.EMSheet_1.AllowDrop = True
        Me.EMSheet_1.AutoSize = True
        Me.EMSheet_1.Location = New System.Drawing.Point(41, 47)
        Me.EMSheet_1.Name = "EMSheet_1"
        Me.EMSheet_1.Size = New System.Drawing.Size(171, 16)
        Me.EMSheet_1.TabIndex = 20
        Me.EMSheet_1.TabStop = True
        Me.EMSheet_1.Text = "全てのｼｰﾄを1つのﾌｧｲﾙへ出力"
        Me.EMSheet_1.UseVisualStyleBackColor = True
        '
        'EMSheet_2
        '
        Me.EMSheet_2.AutoSize = True
        Me.EMSheet_2.Location = New System.Drawing.Point(42, 73)
        Me.EMSheet_2.Name = "EMSheet_2"
        Me.EMSheet_2.Size = New System.Drawing.Size(180, 16)
        Me.EMSheet_2.TabIndex = 19
        Me.EMSheet_2.TabStop = True
        Me.EMSheet_2.Text = "全てのｼｰﾄを個々のﾌｧｲﾙへ出力"
        Me.EMSheet_2.UseVisualStyleBackColor = True
        '
        'EMSheet_0
        '
        Me.EMSheet_0.AutoSize = True
        Me.EMSheet_0.Location = New System.Drawing.Point(41, 21)
        Me.EMSheet_0.Name = "EMSheet_0"
        Me.EMSheet_0.Size = New System.Drawing.Size(134, 16)
        Me.EMSheet_0.TabIndex = 18
        Me.EMSheet_0.TabStop = True
        Me.EMSheet_0.Text = "ｱｸﾃｨﾌﾞなｼｰﾄのみ出力"
        Me.EMSheet_0.UseVisualStyleBackColor = True
        '
        'eDrawCk1
        '
        Me.eDrawCk1.BackColor = System.Drawing.SystemColors.Control
        Me.eDrawCk1.Cursor = System.Windows.Forms.Cursors.Default
        Me.eDrawCk1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.eDrawCk1.Location = New System.Drawing.Point(57, 40)
        Me.eDrawCk1.Name = "eDrawCk1"
        Me.eDrawCk1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.eDrawCk1.Size = New System.Drawing.Size(201, 25)
        Me.eDrawCk1.TabIndex = 52
        Me.eDrawCk1.Text = "eDrawingﾌｧｲﾙの測定開始"
        Me.eDrawCk1.UseVisualStyleBackColor = False
        '
        'eDrawCk2
        '
        Me.eDrawCk2.BackColor = System.Drawing.SystemColors.Control
        Me.eDrawCk2.Cursor = System.Windows.Forms.Cursors.Default
        Me.eDrawCk2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.eDrawCk2.Location = New System.Drawing.Point(24, 336)
        Me.eDrawCk2.Name = "eDrawCk2"
        Me.eDrawCk2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.eDrawCk2.Size = New System.Drawing.Size(289, 25)
        Me.eDrawCk2.TabIndex = 58
        Me.eDrawCk2.Text = "部品＆アセンブリのSTLエクスポートを許可"
        Me.eDrawCk2.UseVisualStyleBackColor = False
        Me.eDrawCk2.Visible = False
        '
        'eDrawCk3
        '
        Me.eDrawCk3.BackColor = System.Drawing.SystemColors.Control
        Me.eDrawCk3.Cursor = System.Windows.Forms.Cursors.Default
        Me.eDrawCk3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.eDrawCk3.Location = New System.Drawing.Point(57, 72)
        Me.eDrawCk3.Name = "eDrawCk3"
        Me.eDrawCk3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.eDrawCk3.Size = New System.Drawing.Size(201, 25)
        Me.eDrawCk3.TabIndex = 53
        Me.eDrawCk3.Text = "シェイディングデータを図面に保存"
        Me.eDrawCk3.UseVisualStyleBackColor = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Frm_TIFオプション
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(829, 767)
        Me.Controls.Add(Me.OkCmd)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.CancelCmd)
        Me.Controls.Add(Me.F_PDF)
        Me.Controls.Add(Me.F_TIFF)
        Me.Controls.Add(Me.F_EDRAW)
        Me.Controls.Add(Me.F_DXFDWG)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_TIFオプション"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "変換設定"
        Me.Frame2.ResumeLayout(False)
        Me.F_DXFDWG.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Frame5.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.F_PDF.ResumeLayout(False)
        Me.F_PDF.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.F_TIFF.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.F_EDRAW.ResumeLayout(False)
        Me.F_EDRAW.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
