<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_初期画面
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーは、was generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form は、dispose を上書きしてコンポーネントの一覧をクリーンアップします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナーで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents Cmd_Cancel1 As System.Windows.Forms.Button
	Public WithEvents T_Msg As System.Windows.Forms.TextBox
	Public WithEvents ImageList2 As System.Windows.Forms.ImageList
	Public WithEvents ImageList1 As System.Windows.Forms.ImageList
	Public WithEvents ListView1 As System.Windows.Forms.ListView
	Public WithEvents _Toolbar1_Button1 As System.Windows.Forms.ToolStripButton
	Public WithEvents _Toolbar1_Button2 As System.Windows.Forms.ToolStripButton
	Public WithEvents _Toolbar1_Button3 As System.Windows.Forms.ToolStripButton
	Public WithEvents _Toolbar1_Button5 As System.Windows.Forms.ToolStripButton
	Public WithEvents _Toolbar1_Button6 As System.Windows.Forms.ToolStripButton
	Public WithEvents _Toolbar1_Button7 As System.Windows.Forms.ToolStripButton
	Public WithEvents _Toolbar1_Button8 As System.Windows.Forms.ToolStripButton
	Public WithEvents _Toolbar1_Button9 As System.Windows.Forms.ToolStripButton
	Public WithEvents Toolbar1 As System.Windows.Forms.ToolStrip
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Line2 As System.Windows.Forms.Label
	Public WithEvents Line1 As System.Windows.Forms.Label
	Public WithEvents m11 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents m13 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents m14 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents m15 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents m16 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents m19 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents m17 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents m18 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents m1 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents M21 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents m21B As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents m22 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents m23 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents m2 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents m3 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
	'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
	'Windows フォーム デザイナーを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_初期画面))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Cmd_Cancel1 = New System.Windows.Forms.Button
        Me.T_Msg = New System.Windows.Forms.TextBox
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.Toolbar1 = New System.Windows.Forms.ToolStrip
        Me._Toolbar1_Button1 = New System.Windows.Forms.ToolStripButton
        Me._Toolbar1_Button2 = New System.Windows.Forms.ToolStripButton
        Me._Toolbar1_Button3 = New System.Windows.Forms.ToolStripButton
        Me._Toolbar1_Button4 = New System.Windows.Forms.ToolStripButton
        Me._Toolbar1_Button5 = New System.Windows.Forms.ToolStripButton
        Me._Toolbar1_Button10 = New System.Windows.Forms.ToolStripButton
        Me._Toolbar1_Button6 = New System.Windows.Forms.ToolStripButton
        Me._Toolbar1_Button7 = New System.Windows.Forms.ToolStripButton
        Me._Toolbar1_Button8 = New System.Windows.Forms.ToolStripButton
        Me._Toolbar1_Button9 = New System.Windows.Forms.ToolStripButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Line2 = New System.Windows.Forms.Label
        Me.Line1 = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me.m1 = New System.Windows.Forms.ToolStripMenuItem
        Me.m11 = New System.Windows.Forms.ToolStripMenuItem
        Me.m13 = New System.Windows.Forms.ToolStripMenuItem
        Me.m14 = New System.Windows.Forms.ToolStripMenuItem
        Me.m15 = New System.Windows.Forms.ToolStripSeparator
        Me.m16 = New System.Windows.Forms.ToolStripMenuItem
        Me.m19 = New System.Windows.Forms.ToolStripMenuItem
        Me.m17 = New System.Windows.Forms.ToolStripSeparator
        Me.m18 = New System.Windows.Forms.ToolStripMenuItem
        Me.m2 = New System.Windows.Forms.ToolStripMenuItem
        Me.M21 = New System.Windows.Forms.ToolStripMenuItem
        Me.m21B = New System.Windows.Forms.ToolStripMenuItem
        Me.m21C = New System.Windows.Forms.ToolStripMenuItem
        Me.m22 = New System.Windows.Forms.ToolStripMenuItem
        Me.m23 = New System.Windows.Forms.ToolStripMenuItem
        Me.m3 = New System.Windows.Forms.ToolStripMenuItem
        Me.m4 = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.P21 = New System.Windows.Forms.ToolStripMenuItem
        Me.P21B = New System.Windows.Forms.ToolStripMenuItem
        Me.P21C = New System.Windows.Forms.ToolStripMenuItem
        Me.P22 = New System.Windows.Forms.ToolStripMenuItem
        Me.P23 = New System.Windows.Forms.ToolStripMenuItem
        Me.Toolbar1.SuspendLayout()
        Me.MainMenu1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Cmd_Cancel1
        '
        Me.Cmd_Cancel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cmd_Cancel1.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_Cancel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_Cancel1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_Cancel1.Location = New System.Drawing.Point(661, 30)
        Me.Cmd_Cancel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Cmd_Cancel1.Name = "Cmd_Cancel1"
        Me.Cmd_Cancel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_Cancel1.Size = New System.Drawing.Size(108, 31)
        Me.Cmd_Cancel1.TabIndex = 9
        Me.Cmd_Cancel1.Text = "終了"
        Me.Cmd_Cancel1.UseVisualStyleBackColor = False
        '
        'T_Msg
        '
        Me.T_Msg.AcceptsReturn = True
        Me.T_Msg.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.T_Msg.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.T_Msg.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.T_Msg.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.T_Msg.ForeColor = System.Drawing.Color.Red
        Me.T_Msg.Location = New System.Drawing.Point(52, 251)
        Me.T_Msg.Margin = New System.Windows.Forms.Padding(4)
        Me.T_Msg.MaxLength = 0
        Me.T_Msg.Name = "T_Msg"
        Me.T_Msg.ReadOnly = True
        Me.T_Msg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.T_Msg.Size = New System.Drawing.Size(672, 27)
        Me.T_Msg.TabIndex = 8
        Me.T_Msg.Text = "印刷が終了するまでSolidworksを操作しないで下さい.。"
        Me.T_Msg.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.T_Msg.Visible = False
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageList2.Images.SetKeyName(0, "")
        Me.ImageList2.Images.SetKeyName(1, "")
        Me.ImageList2.Images.SetKeyName(2, "")
        Me.ImageList2.Images.SetKeyName(3, "")
        Me.ImageList2.Images.SetKeyName(4, "")
        Me.ImageList2.Images.SetKeyName(5, "")
        Me.ImageList2.Images.SetKeyName(6, "")
        Me.ImageList2.Images.SetKeyName(7, "")
        Me.ImageList2.Images.SetKeyName(8, "")
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.White
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        '
        'ListView1
        '
        Me.ListView1.AllowDrop = True
        Me.ListView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView1.BackColor = System.Drawing.SystemColors.Window
        Me.ListView1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListView1.FullRowSelect = True
        Me.ListView1.Location = New System.Drawing.Point(21, 100)
        Me.ListView1.Margin = New System.Windows.Forms.Padding(4)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(747, 409)
        Me.ListView1.SmallImageList = Me.ImageList1
        Me.ListView1.TabIndex = 2
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'Toolbar1
        '
        Me.Toolbar1.ImageList = Me.ImageList2
        Me.Toolbar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._Toolbar1_Button1, Me._Toolbar1_Button2, Me._Toolbar1_Button3, Me._Toolbar1_Button4, Me._Toolbar1_Button5, Me._Toolbar1_Button10, Me._Toolbar1_Button6, Me._Toolbar1_Button7, Me._Toolbar1_Button8, Me._Toolbar1_Button9})
        Me.Toolbar1.Location = New System.Drawing.Point(0, 28)
        Me.Toolbar1.Name = "Toolbar1"
        Me.Toolbar1.Size = New System.Drawing.Size(787, 29)
        Me.Toolbar1.TabIndex = 1
        '
        '_Toolbar1_Button1
        '
        Me._Toolbar1_Button1.AutoSize = False
        Me._Toolbar1_Button1.ImageIndex = 0
        Me._Toolbar1_Button1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._Toolbar1_Button1.Name = "_Toolbar1_Button1"
        Me._Toolbar1_Button1.Size = New System.Drawing.Size(27, 26)
        Me._Toolbar1_Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me._Toolbar1_Button1.ToolTipText = "新規印刷ｾｯﾄ"
        '
        '_Toolbar1_Button2
        '
        Me._Toolbar1_Button2.AutoSize = False
        Me._Toolbar1_Button2.ImageIndex = 4
        Me._Toolbar1_Button2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._Toolbar1_Button2.Name = "_Toolbar1_Button2"
        Me._Toolbar1_Button2.Size = New System.Drawing.Size(27, 26)
        Me._Toolbar1_Button2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me._Toolbar1_Button2.ToolTipText = "印刷ｾｯﾄを開く"
        '
        '_Toolbar1_Button3
        '
        Me._Toolbar1_Button3.AutoSize = False
        Me._Toolbar1_Button3.ImageIndex = 5
        Me._Toolbar1_Button3.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._Toolbar1_Button3.Name = "_Toolbar1_Button3"
        Me._Toolbar1_Button3.Size = New System.Drawing.Size(27, 26)
        Me._Toolbar1_Button3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me._Toolbar1_Button3.ToolTipText = "印刷ｾｯﾄを保存"
        '
        '_Toolbar1_Button4
        '
        Me._Toolbar1_Button4.AutoSize = False
        Me._Toolbar1_Button4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me._Toolbar1_Button4.Image = CType(resources.GetObject("_Toolbar1_Button4.Image"), System.Drawing.Image)
        Me._Toolbar1_Button4.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._Toolbar1_Button4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me._Toolbar1_Button4.Name = "_Toolbar1_Button4"
        Me._Toolbar1_Button4.Size = New System.Drawing.Size(27, 26)
        Me._Toolbar1_Button4.ToolTipText = "図面ファイルを追加"
        '
        '_Toolbar1_Button5
        '
        Me._Toolbar1_Button5.AutoSize = False
        Me._Toolbar1_Button5.ImageIndex = 2
        Me._Toolbar1_Button5.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._Toolbar1_Button5.Name = "_Toolbar1_Button5"
        Me._Toolbar1_Button5.Size = New System.Drawing.Size(27, 26)
        Me._Toolbar1_Button5.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me._Toolbar1_Button5.ToolTipText = "フォルダ単位追加"
        '
        '_Toolbar1_Button10
        '
        Me._Toolbar1_Button10.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me._Toolbar1_Button10.Image = CType(resources.GetObject("_Toolbar1_Button10.Image"), System.Drawing.Image)
        Me._Toolbar1_Button10.ImageTransparentColor = System.Drawing.Color.Magenta
        Me._Toolbar1_Button10.Name = "_Toolbar1_Button10"
        Me._Toolbar1_Button10.Size = New System.Drawing.Size(23, 26)
        Me._Toolbar1_Button10.Text = "WPDMから追加"
        '
        '_Toolbar1_Button6
        '
        Me._Toolbar1_Button6.AutoSize = False
        Me._Toolbar1_Button6.ImageIndex = 3
        Me._Toolbar1_Button6.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._Toolbar1_Button6.Name = "_Toolbar1_Button6"
        Me._Toolbar1_Button6.Size = New System.Drawing.Size(27, 26)
        Me._Toolbar1_Button6.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me._Toolbar1_Button6.ToolTipText = "図面解放"
        '
        '_Toolbar1_Button7
        '
        Me._Toolbar1_Button7.AutoSize = False
        Me._Toolbar1_Button7.ImageIndex = 6
        Me._Toolbar1_Button7.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._Toolbar1_Button7.Name = "_Toolbar1_Button7"
        Me._Toolbar1_Button7.Size = New System.Drawing.Size(27, 26)
        Me._Toolbar1_Button7.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me._Toolbar1_Button7.ToolTipText = "変換実行"
        Me._Toolbar1_Button7.Visible = False
        '
        '_Toolbar1_Button8
        '
        Me._Toolbar1_Button8.AutoSize = False
        Me._Toolbar1_Button8.ImageIndex = 8
        Me._Toolbar1_Button8.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._Toolbar1_Button8.Name = "_Toolbar1_Button8"
        Me._Toolbar1_Button8.Size = New System.Drawing.Size(27, 26)
        Me._Toolbar1_Button8.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me._Toolbar1_Button8.ToolTipText = "印刷実行"
        '
        '_Toolbar1_Button9
        '
        Me._Toolbar1_Button9.AutoSize = False
        Me._Toolbar1_Button9.ImageIndex = 7
        Me._Toolbar1_Button9.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me._Toolbar1_Button9.Name = "_Toolbar1_Button9"
        Me._Toolbar1_Button9.Size = New System.Drawing.Size(27, 26)
        Me._Toolbar1_Button9.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me._Toolbar1_Button9.ToolTipText = "CADで開く"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(100, 75)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(343, 21)
        Me.Label3.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(16, 75)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(76, 21)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "印刷セット"
        '
        'Line2
        '
        Me.Line2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Line2.Location = New System.Drawing.Point(-11, 0)
        Me.Line2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Line2.Name = "Line2"
        Me.Line2.Size = New System.Drawing.Size(1077, 1)
        Me.Line2.TabIndex = 10
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Line1.Location = New System.Drawing.Point(11, 0)
        Me.Line1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(949, 1)
        Me.Line1.TabIndex = 11
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m1, Me.m2, Me.m3, Me.m4})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.MainMenu1.Size = New System.Drawing.Size(787, 28)
        Me.MainMenu1.TabIndex = 12
        '
        'm1
        '
        Me.m1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m11, Me.m13, Me.m14, Me.m15, Me.m16, Me.m19, Me.m17, Me.m18})
        Me.m1.Name = "m1"
        Me.m1.Size = New System.Drawing.Size(53, 24)
        Me.m1.Text = "ﾌｧｲﾙ"
        '
        'm11
        '
        Me.m11.Name = "m11"
        Me.m11.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.m11.Size = New System.Drawing.Size(241, 24)
        Me.m11.Text = "新規印刷ｾｯﾄ(&N)"
        '
        'm13
        '
        Me.m13.Name = "m13"
        Me.m13.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.m13.Size = New System.Drawing.Size(241, 24)
        Me.m13.Text = "印刷ｾｯﾄを開く(&C)"
        '
        'm14
        '
        Me.m14.Name = "m14"
        Me.m14.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.m14.Size = New System.Drawing.Size(241, 24)
        Me.m14.Text = "印刷ｾｯﾄを保存(&S)"
        '
        'm15
        '
        Me.m15.Name = "m15"
        Me.m15.Size = New System.Drawing.Size(238, 6)
        '
        'm16
        '
        Me.m16.Enabled = False
        Me.m16.Name = "m16"
        Me.m16.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.m16.Size = New System.Drawing.Size(241, 24)
        Me.m16.Text = "変換実行(&H)"
        Me.m16.Visible = False
        '
        'm19
        '
        Me.m19.Name = "m19"
        Me.m19.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.m19.Size = New System.Drawing.Size(241, 24)
        Me.m19.Text = "印刷実行(&P)"
        '
        'm17
        '
        Me.m17.Name = "m17"
        Me.m17.Size = New System.Drawing.Size(238, 6)
        '
        'm18
        '
        Me.m18.Name = "m18"
        Me.m18.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.m18.Size = New System.Drawing.Size(241, 24)
        Me.m18.Text = "終了(&X)"
        '
        'm2
        '
        Me.m2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.M21, Me.m21B, Me.m21C, Me.m22, Me.m23})
        Me.m2.Name = "m2"
        Me.m2.Size = New System.Drawing.Size(51, 24)
        Me.m2.Text = "図面"
        '
        'M21
        '
        Me.M21.Name = "M21"
        Me.M21.Size = New System.Drawing.Size(182, 24)
        Me.M21.Text = "図面ﾌｧｲﾙを追加"
        '
        'm21B
        '
        Me.m21B.Name = "m21B"
        Me.m21B.Size = New System.Drawing.Size(182, 24)
        Me.m21B.Text = "フォルダ単位追加"
        '
        'm21C
        '
        Me.m21C.Name = "m21C"
        Me.m21C.Size = New System.Drawing.Size(182, 24)
        Me.m21C.Text = "WPDMから追加"
        '
        'm22
        '
        Me.m22.Name = "m22"
        Me.m22.Size = New System.Drawing.Size(182, 24)
        Me.m22.Text = "解放"
        '
        'm23
        '
        Me.m23.Name = "m23"
        Me.m23.Size = New System.Drawing.Size(182, 24)
        Me.m23.Text = "CADで開く"
        '
        'm3
        '
        Me.m3.Name = "m3"
        Me.m3.Size = New System.Drawing.Size(77, 24)
        Me.m3.Text = "ﾊﾞｰｼﾞｮﾝ"
        Me.m3.Visible = False
        '
        'm4
        '
        Me.m4.Name = "m4"
        Me.m4.Size = New System.Drawing.Size(96, 24)
        Me.m4.Text = "ログイン設定"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StatusStrip1.AutoSize = False
        Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(0, 0)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3})
        Me.StatusStrip1.Location = New System.Drawing.Point(11, 514)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(759, 39)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 13
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(739, 34)
        Me.ToolStripStatusLabel1.Spring = True
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.AutoSize = False
        Me.ToolStripStatusLabel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(85, 34)
        Me.ToolStripStatusLabel2.Text = "                    "
        Me.ToolStripStatusLabel2.Visible = False
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.AutoSize = False
        Me.ToolStripStatusLabel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(65, 34)
        Me.ToolStripStatusLabel3.Text = "              "
        Me.ToolStripStatusLabel3.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 10000
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P21, Me.P21B, Me.P21C, Me.P22, Me.P23})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(192, 124)
        '
        'P21
        '
        Me.P21.Name = "P21"
        Me.P21.Size = New System.Drawing.Size(191, 24)
        Me.P21.Text = "図面ファイルを追加"
        '
        'P21B
        '
        Me.P21B.Name = "P21B"
        Me.P21B.Size = New System.Drawing.Size(191, 24)
        Me.P21B.Text = "フォルダ単位追加"
        '
        'P21C
        '
        Me.P21C.Name = "P21C"
        Me.P21C.Size = New System.Drawing.Size(191, 24)
        Me.P21C.Text = "WPDMから追加"
        '
        'P22
        '
        Me.P22.Name = "P22"
        Me.P22.Size = New System.Drawing.Size(191, 24)
        Me.P22.Text = "開放"
        '
        'P23
        '
        Me.P23.Name = "P23"
        Me.P23.Size = New System.Drawing.Size(191, 24)
        Me.P23.Text = "ＣＡＤで開く"
        '
        'Frm_初期画面
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(787, 551)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.Cmd_Cancel1)
        Me.Controls.Add(Me.T_Msg)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.Toolbar1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Line2)
        Me.Controls.Add(Me.Line1)
        Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.Black
        Me.Location = New System.Drawing.Point(3, 49)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(781, 582)
        Me.Name = "Frm_初期画面"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SolidWorks連続印刷ツール"
        Me.Toolbar1.ResumeLayout(False)
        Me.Toolbar1.PerformLayout()
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

	End Sub
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents _Toolbar1_Button4 As System.Windows.Forms.ToolStripButton
    Public WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents P21 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P21B As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P22 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P23 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents m4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _Toolbar1_Button10 As System.Windows.Forms.ToolStripButton
    Friend WithEvents m21C As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents P21C As System.Windows.Forms.ToolStripMenuItem
#End Region
End Class
