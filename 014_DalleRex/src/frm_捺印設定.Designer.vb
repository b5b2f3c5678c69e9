<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_捺印設定
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents _cmbNData4_3 As System.Windows.Forms.ComboBox
	Public WithEvents _cmbNData4_2 As System.Windows.Forms.ComboBox
	Public WithEvents _cmbNData4_1 As System.Windows.Forms.ComboBox
	Public WithEvents _cmbNData4_0 As System.Windows.Forms.ComboBox
	Public WithEvents _cmdNdata3_3 As System.Windows.Forms.ComboBox
	Public WithEvents _cmdNdata3_2 As System.Windows.Forms.ComboBox
	Public WithEvents _cmdNdata3_1 As System.Windows.Forms.ComboBox
	Public WithEvents _cmdNdata3_0 As System.Windows.Forms.ComboBox
	Public WithEvents _cmdNdata2_3 As System.Windows.Forms.Button
	Public WithEvents _cmdNdata2_2 As System.Windows.Forms.Button
	Public WithEvents _cmdNdata2_1 As System.Windows.Forms.Button
	Public WithEvents _cmdNdata2_0 As System.Windows.Forms.Button
	Public WithEvents _txtNdata2_3 As System.Windows.Forms.TextBox
	Public WithEvents _txtNdata2_2 As System.Windows.Forms.TextBox
	Public WithEvents _txtNdata2_1 As System.Windows.Forms.TextBox
	Public WithEvents _txtNdata2_0 As System.Windows.Forms.TextBox
	Public WithEvents _cmdNData1_3 As System.Windows.Forms.ComboBox
	Public WithEvents _cmdNData1_2 As System.Windows.Forms.ComboBox
	Public WithEvents _cmdNData1_1 As System.Windows.Forms.ComboBox
	Public WithEvents _cmdNData1_0 As System.Windows.Forms.ComboBox
	Public WithEvents _chkNatuin_3 As System.Windows.Forms.CheckBox
	Public WithEvents _chkNatuin_2 As System.Windows.Forms.CheckBox
	Public WithEvents _chkNatuin_1 As System.Windows.Forms.CheckBox
	Public WithEvents _chkNatuin_0 As System.Windows.Forms.CheckBox
	Public WithEvents _Label1_3 As System.Windows.Forms.Label
	Public WithEvents _Label1_2 As System.Windows.Forms.Label
	Public WithEvents _Label1_1 As System.Windows.Forms.Label
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents cmdReference As System.Windows.Forms.Button
	Public WithEvents txtPath As System.Windows.Forms.TextBox
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Label1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents chkNatuin As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
	Public WithEvents cmbNData4 As Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray
	Public WithEvents cmdNData1 As Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray
	Public WithEvents cmdNdata2 As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
	Public WithEvents cmdNdata3 As Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray
	Public WithEvents txtNdata2 As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.Frame3 = New System.Windows.Forms.GroupBox
		Me._cmdNData1_3 = New System.Windows.Forms.ComboBox
		Me._cmdNData1_2 = New System.Windows.Forms.ComboBox
		Me._cmdNData1_1 = New System.Windows.Forms.ComboBox
		Me._cmbNData4_3 = New System.Windows.Forms.ComboBox
		Me._cmbNData4_2 = New System.Windows.Forms.ComboBox
		Me._cmbNData4_1 = New System.Windows.Forms.ComboBox
		Me._cmbNData4_0 = New System.Windows.Forms.ComboBox
		Me._cmdNdata3_3 = New System.Windows.Forms.ComboBox
		Me._cmdNdata3_2 = New System.Windows.Forms.ComboBox
		Me._cmdNdata3_1 = New System.Windows.Forms.ComboBox
		Me._cmdNdata3_0 = New System.Windows.Forms.ComboBox
		Me._cmdNdata2_3 = New System.Windows.Forms.Button
		Me._cmdNdata2_2 = New System.Windows.Forms.Button
		Me._cmdNdata2_1 = New System.Windows.Forms.Button
		Me._cmdNdata2_0 = New System.Windows.Forms.Button
		Me._txtNdata2_3 = New System.Windows.Forms.TextBox
		Me._txtNdata2_2 = New System.Windows.Forms.TextBox
		Me._txtNdata2_1 = New System.Windows.Forms.TextBox
		Me._txtNdata2_0 = New System.Windows.Forms.TextBox
		Me._cmdNData1_0 = New System.Windows.Forms.ComboBox
		Me._chkNatuin_3 = New System.Windows.Forms.CheckBox
		Me._chkNatuin_2 = New System.Windows.Forms.CheckBox
		Me._chkNatuin_1 = New System.Windows.Forms.CheckBox
		Me._chkNatuin_0 = New System.Windows.Forms.CheckBox
		Me._Label1_3 = New System.Windows.Forms.Label
		Me._Label1_2 = New System.Windows.Forms.Label
		Me._Label1_1 = New System.Windows.Forms.Label
		Me._Label1_0 = New System.Windows.Forms.Label
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.cmdReference = New System.Windows.Forms.Button
		Me.txtPath = New System.Windows.Forms.TextBox
		Me.Label1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
		Me.chkNatuin = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(components)
		Me.cmbNData4 = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(components)
		Me.cmdNData1 = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(components)
		Me.cmdNdata2 = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(components)
		Me.cmdNdata3 = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(components)
		Me.txtNdata2 = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(components)
		Me.CmdTuika = New System.Windows.Forms.Button
		Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
		Me.GroupBox1 = New System.Windows.Forms.GroupBox
		Me.Rd_PDF = New System.Windows.Forms.RadioButton
		Me.Rd_TIFF = New System.Windows.Forms.RadioButton
		Me.GroupBox2 = New System.Windows.Forms.GroupBox
		Me.MSheet_1 = New System.Windows.Forms.RadioButton
		Me.MSheet_2 = New System.Windows.Forms.RadioButton
		Me.MSheet_0 = New System.Windows.Forms.RadioButton
		Me.Frame2.SuspendLayout()
		Me.Frame3.SuspendLayout()
		Me.Frame1.SuspendLayout()
		CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkNatuin, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cmbNData4, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cmdNData1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cmdNdata2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cmdNdata3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtNdata2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GroupBox1.SuspendLayout()
		Me.GroupBox2.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdCancel
		'
		Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Location = New System.Drawing.Point(474, 402)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(81, 33)
		Me.cmdCancel.TabIndex = 3
		Me.cmdCancel.Text = "キャンセル"
		Me.cmdCancel.UseVisualStyleBackColor = False
		'
		'cmdOK
		'
		Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Location = New System.Drawing.Point(474, 348)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(81, 33)
		Me.cmdOK.TabIndex = 2
		Me.cmdOK.Text = "OK"
		Me.cmdOK.UseVisualStyleBackColor = False
		'
		'Frame2
		'
		Me.Frame2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(Me.Frame3)
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(8, 64)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(562, 218)
		Me.Frame2.TabIndex = 1
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "捺印設定"
		'
		'Frame3
		'
		Me.Frame3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Frame3.BackColor = System.Drawing.SystemColors.Control
		Me.Frame3.Controls.Add(Me._cmdNData1_3)
		Me.Frame3.Controls.Add(Me._cmdNData1_2)
		Me.Frame3.Controls.Add(Me._cmdNData1_1)
		Me.Frame3.Controls.Add(Me._cmbNData4_3)
		Me.Frame3.Controls.Add(Me._cmbNData4_2)
		Me.Frame3.Controls.Add(Me._cmbNData4_1)
		Me.Frame3.Controls.Add(Me._cmbNData4_0)
		Me.Frame3.Controls.Add(Me._cmdNdata3_3)
		Me.Frame3.Controls.Add(Me._cmdNdata3_2)
		Me.Frame3.Controls.Add(Me._cmdNdata3_1)
		Me.Frame3.Controls.Add(Me._cmdNdata3_0)
		Me.Frame3.Controls.Add(Me._cmdNdata2_3)
		Me.Frame3.Controls.Add(Me._cmdNdata2_2)
		Me.Frame3.Controls.Add(Me._cmdNdata2_1)
		Me.Frame3.Controls.Add(Me._cmdNdata2_0)
		Me.Frame3.Controls.Add(Me._txtNdata2_3)
		Me.Frame3.Controls.Add(Me._txtNdata2_2)
		Me.Frame3.Controls.Add(Me._txtNdata2_1)
		Me.Frame3.Controls.Add(Me._txtNdata2_0)
		Me.Frame3.Controls.Add(Me._cmdNData1_0)
		Me.Frame3.Controls.Add(Me._chkNatuin_3)
		Me.Frame3.Controls.Add(Me._chkNatuin_2)
		Me.Frame3.Controls.Add(Me._chkNatuin_1)
		Me.Frame3.Controls.Add(Me._chkNatuin_0)
		Me.Frame3.Controls.Add(Me._Label1_3)
		Me.Frame3.Controls.Add(Me._Label1_2)
		Me.Frame3.Controls.Add(Me._Label1_1)
		Me.Frame3.Controls.Add(Me._Label1_0)
		Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame3.Location = New System.Drawing.Point(8, 24)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame3.Size = New System.Drawing.Size(546, 179)
		Me.Frame3.TabIndex = 0
		Me.Frame3.TabStop = False
		Me.Frame3.Text = "捺印情報"
		'
		'_cmdNData1_3
		'
		Me._cmdNData1_3.BackColor = System.Drawing.SystemColors.Window
		Me._cmdNData1_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmdNData1_3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cmdNData1_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmdNData1.SetIndex(Me._cmdNData1_3, CType(3, Short))
		Me._cmdNData1_3.Location = New System.Drawing.Point(92, 141)
		Me._cmdNData1_3.Name = "_cmdNData1_3"
		Me._cmdNData1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmdNData1_3.Size = New System.Drawing.Size(162, 20)
		Me._cmdNData1_3.TabIndex = 21
		'
		'_cmdNData1_2
		'
		Me._cmdNData1_2.BackColor = System.Drawing.SystemColors.Window
		Me._cmdNData1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmdNData1_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cmdNData1_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmdNData1.SetIndex(Me._cmdNData1_2, CType(2, Short))
		Me._cmdNData1_2.Location = New System.Drawing.Point(92, 101)
		Me._cmdNData1_2.Name = "_cmdNData1_2"
		Me._cmdNData1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmdNData1_2.Size = New System.Drawing.Size(162, 20)
		Me._cmdNData1_2.TabIndex = 15
		'
		'_cmdNData1_1
		'
		Me._cmdNData1_1.BackColor = System.Drawing.SystemColors.Window
		Me._cmdNData1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmdNData1_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cmdNData1_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmdNData1.SetIndex(Me._cmdNData1_1, CType(1, Short))
		Me._cmdNData1_1.Location = New System.Drawing.Point(92, 61)
		Me._cmdNData1_1.Name = "_cmdNData1_1"
		Me._cmdNData1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmdNData1_1.Size = New System.Drawing.Size(162, 20)
		Me._cmdNData1_1.TabIndex = 9
		'
		'_cmbNData4_3
		'
		Me._cmbNData4_3.BackColor = System.Drawing.SystemColors.Window
		Me._cmbNData4_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmbNData4_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbNData4.SetIndex(Me._cmbNData4_3, CType(3, Short))
		Me._cmbNData4_3.Location = New System.Drawing.Point(402, 140)
		Me._cmbNData4_3.Name = "_cmbNData4_3"
		Me._cmbNData4_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmbNData4_3.Size = New System.Drawing.Size(137, 20)
		Me._cmbNData4_3.TabIndex = 24
		Me._cmbNData4_3.Text = "cmbNData4"
		'
		'_cmbNData4_2
		'
		Me._cmbNData4_2.BackColor = System.Drawing.SystemColors.Window
		Me._cmbNData4_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmbNData4_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbNData4.SetIndex(Me._cmbNData4_2, CType(2, Short))
		Me._cmbNData4_2.Location = New System.Drawing.Point(402, 102)
		Me._cmbNData4_2.Name = "_cmbNData4_2"
		Me._cmbNData4_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmbNData4_2.Size = New System.Drawing.Size(137, 20)
		Me._cmbNData4_2.TabIndex = 18
		Me._cmbNData4_2.Text = "cmbNData4"
		'
		'_cmbNData4_1
		'
		Me._cmbNData4_1.BackColor = System.Drawing.SystemColors.Window
		Me._cmbNData4_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmbNData4_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbNData4.SetIndex(Me._cmbNData4_1, CType(1, Short))
		Me._cmbNData4_1.Location = New System.Drawing.Point(402, 63)
		Me._cmbNData4_1.Name = "_cmbNData4_1"
		Me._cmbNData4_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmbNData4_1.Size = New System.Drawing.Size(137, 20)
		Me._cmbNData4_1.TabIndex = 12
		Me._cmbNData4_1.Text = "cmbNData4"
		'
		'_cmbNData4_0
		'
		Me._cmbNData4_0.BackColor = System.Drawing.SystemColors.Window
		Me._cmbNData4_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmbNData4_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbNData4.SetIndex(Me._cmbNData4_0, CType(0, Short))
		Me._cmbNData4_0.Location = New System.Drawing.Point(402, 20)
		Me._cmbNData4_0.Name = "_cmbNData4_0"
		Me._cmbNData4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmbNData4_0.Size = New System.Drawing.Size(137, 20)
		Me._cmbNData4_0.TabIndex = 5
		Me._cmbNData4_0.Text = "cmbNData4"
		'
		'_cmdNdata3_3
		'
		Me._cmdNdata3_3.BackColor = System.Drawing.SystemColors.Window
		Me._cmdNdata3_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmdNdata3_3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cmdNdata3_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmdNdata3.SetIndex(Me._cmdNdata3_3, CType(3, Short))
		Me._cmdNdata3_3.Location = New System.Drawing.Point(402, 141)
		Me._cmdNdata3_3.Name = "_cmdNdata3_3"
		Me._cmdNdata3_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmdNdata3_3.Size = New System.Drawing.Size(137, 20)
		Me._cmdNdata3_3.TabIndex = 25
		'
		'_cmdNdata3_2
		'
		Me._cmdNdata3_2.BackColor = System.Drawing.SystemColors.Window
		Me._cmdNdata3_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmdNdata3_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cmdNdata3_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmdNdata3.SetIndex(Me._cmdNdata3_2, CType(2, Short))
		Me._cmdNdata3_2.Location = New System.Drawing.Point(402, 101)
		Me._cmdNdata3_2.Name = "_cmdNdata3_2"
		Me._cmdNdata3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmdNdata3_2.Size = New System.Drawing.Size(137, 20)
		Me._cmdNdata3_2.TabIndex = 19
		'
		'_cmdNdata3_1
		'
		Me._cmdNdata3_1.BackColor = System.Drawing.SystemColors.Window
		Me._cmdNdata3_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmdNdata3_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cmdNdata3_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmdNdata3.SetIndex(Me._cmdNdata3_1, CType(1, Short))
		Me._cmdNdata3_1.Location = New System.Drawing.Point(402, 63)
		Me._cmdNdata3_1.Name = "_cmdNdata3_1"
		Me._cmdNdata3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmdNdata3_1.Size = New System.Drawing.Size(137, 20)
		Me._cmdNdata3_1.TabIndex = 13
		'
		'_cmdNdata3_0
		'
		Me._cmdNdata3_0.BackColor = System.Drawing.SystemColors.Window
		Me._cmdNdata3_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmdNdata3_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cmdNdata3_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmdNdata3.SetIndex(Me._cmdNdata3_0, CType(0, Short))
		Me._cmdNdata3_0.Location = New System.Drawing.Point(402, 20)
		Me._cmdNdata3_0.Name = "_cmdNdata3_0"
		Me._cmdNdata3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmdNdata3_0.Size = New System.Drawing.Size(137, 20)
		Me._cmdNdata3_0.TabIndex = 6
		'
		'_cmdNdata2_3
		'
		Me._cmdNdata2_3.BackColor = System.Drawing.SystemColors.Control
		Me._cmdNdata2_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmdNdata2_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdNdata2.SetIndex(Me._cmdNdata2_3, CType(3, Short))
		Me._cmdNdata2_3.Location = New System.Drawing.Point(368, 142)
		Me._cmdNdata2_3.Name = "_cmdNdata2_3"
		Me._cmdNdata2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmdNdata2_3.Size = New System.Drawing.Size(17, 17)
		Me._cmdNdata2_3.TabIndex = 23
		Me._cmdNdata2_3.Text = "..."
		Me._cmdNdata2_3.UseVisualStyleBackColor = False
		'
		'_cmdNdata2_2
		'
		Me._cmdNdata2_2.BackColor = System.Drawing.SystemColors.Control
		Me._cmdNdata2_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmdNdata2_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdNdata2.SetIndex(Me._cmdNdata2_2, CType(2, Short))
		Me._cmdNdata2_2.Location = New System.Drawing.Point(368, 101)
		Me._cmdNdata2_2.Name = "_cmdNdata2_2"
		Me._cmdNdata2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmdNdata2_2.Size = New System.Drawing.Size(17, 17)
		Me._cmdNdata2_2.TabIndex = 17
		Me._cmdNdata2_2.Text = "..."
		Me._cmdNdata2_2.UseVisualStyleBackColor = False
		'
		'_cmdNdata2_1
		'
		Me._cmdNdata2_1.BackColor = System.Drawing.SystemColors.Control
		Me._cmdNdata2_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmdNdata2_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdNdata2.SetIndex(Me._cmdNdata2_1, CType(1, Short))
		Me._cmdNdata2_1.Location = New System.Drawing.Point(368, 64)
		Me._cmdNdata2_1.Name = "_cmdNdata2_1"
		Me._cmdNdata2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmdNdata2_1.Size = New System.Drawing.Size(17, 17)
		Me._cmdNdata2_1.TabIndex = 11
		Me._cmdNdata2_1.Text = "..."
		Me._cmdNdata2_1.UseVisualStyleBackColor = False
		'
		'_cmdNdata2_0
		'
		Me._cmdNdata2_0.BackColor = System.Drawing.SystemColors.Control
		Me._cmdNdata2_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmdNdata2_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdNdata2.SetIndex(Me._cmdNdata2_0, CType(0, Short))
		Me._cmdNdata2_0.Location = New System.Drawing.Point(368, 22)
		Me._cmdNdata2_0.Name = "_cmdNdata2_0"
		Me._cmdNdata2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmdNdata2_0.Size = New System.Drawing.Size(17, 17)
		Me._cmdNdata2_0.TabIndex = 4
		Me._cmdNdata2_0.Text = "..."
		Me._cmdNdata2_0.UseVisualStyleBackColor = False
		'
		'_txtNdata2_3
		'
		Me._txtNdata2_3.AcceptsReturn = True
		Me._txtNdata2_3.BackColor = System.Drawing.SystemColors.Window
		Me._txtNdata2_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtNdata2_3.Enabled = False
		Me._txtNdata2_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtNdata2.SetIndex(Me._txtNdata2_3, CType(3, Short))
		Me._txtNdata2_3.Location = New System.Drawing.Point(273, 141)
		Me._txtNdata2_3.MaxLength = 0
		Me._txtNdata2_3.Name = "_txtNdata2_3"
		Me._txtNdata2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtNdata2_3.Size = New System.Drawing.Size(89, 19)
		Me._txtNdata2_3.TabIndex = 22
		'
		'_txtNdata2_2
		'
		Me._txtNdata2_2.AcceptsReturn = True
		Me._txtNdata2_2.BackColor = System.Drawing.SystemColors.Window
		Me._txtNdata2_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtNdata2_2.Enabled = False
		Me._txtNdata2_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtNdata2.SetIndex(Me._txtNdata2_2, CType(2, Short))
		Me._txtNdata2_2.Location = New System.Drawing.Point(273, 101)
		Me._txtNdata2_2.MaxLength = 0
		Me._txtNdata2_2.Name = "_txtNdata2_2"
		Me._txtNdata2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtNdata2_2.Size = New System.Drawing.Size(89, 19)
		Me._txtNdata2_2.TabIndex = 16
		'
		'_txtNdata2_1
		'
		Me._txtNdata2_1.AcceptsReturn = True
		Me._txtNdata2_1.BackColor = System.Drawing.SystemColors.Window
		Me._txtNdata2_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtNdata2_1.Enabled = False
		Me._txtNdata2_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtNdata2.SetIndex(Me._txtNdata2_1, CType(1, Short))
		Me._txtNdata2_1.Location = New System.Drawing.Point(273, 61)
		Me._txtNdata2_1.MaxLength = 0
		Me._txtNdata2_1.Name = "_txtNdata2_1"
		Me._txtNdata2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtNdata2_1.Size = New System.Drawing.Size(89, 19)
		Me._txtNdata2_1.TabIndex = 10
		'
		'_txtNdata2_0
		'
		Me._txtNdata2_0.AcceptsReturn = True
		Me._txtNdata2_0.BackColor = System.Drawing.SystemColors.Window
		Me._txtNdata2_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._txtNdata2_0.Enabled = False
		Me._txtNdata2_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtNdata2.SetIndex(Me._txtNdata2_0, CType(0, Short))
		Me._txtNdata2_0.Location = New System.Drawing.Point(273, 20)
		Me._txtNdata2_0.MaxLength = 0
		Me._txtNdata2_0.Name = "_txtNdata2_0"
		Me._txtNdata2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._txtNdata2_0.Size = New System.Drawing.Size(89, 19)
		Me._txtNdata2_0.TabIndex = 3
		'
		'_cmdNData1_0
		'
		Me._cmdNData1_0.BackColor = System.Drawing.SystemColors.Window
		Me._cmdNData1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmdNData1_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cmdNData1_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmdNData1.SetIndex(Me._cmdNData1_0, CType(0, Short))
		Me._cmdNData1_0.Location = New System.Drawing.Point(92, 20)
		Me._cmdNData1_0.Name = "_cmdNData1_0"
		Me._cmdNData1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmdNData1_0.Size = New System.Drawing.Size(162, 20)
		Me._cmdNData1_0.TabIndex = 2
		'
		'_chkNatuin_3
		'
		Me._chkNatuin_3.BackColor = System.Drawing.SystemColors.Control
		Me._chkNatuin_3.Checked = True
		Me._chkNatuin_3.CheckState = System.Windows.Forms.CheckState.Checked
		Me._chkNatuin_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkNatuin_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkNatuin.SetIndex(Me._chkNatuin_3, CType(3, Short))
		Me._chkNatuin_3.Location = New System.Drawing.Point(24, 144)
		Me._chkNatuin_3.Name = "_chkNatuin_3"
		Me._chkNatuin_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkNatuin_3.Size = New System.Drawing.Size(17, 17)
		Me._chkNatuin_3.TabIndex = 19
		Me._chkNatuin_3.UseVisualStyleBackColor = False
		'
		'_chkNatuin_2
		'
		Me._chkNatuin_2.BackColor = System.Drawing.SystemColors.Control
		Me._chkNatuin_2.Checked = True
		Me._chkNatuin_2.CheckState = System.Windows.Forms.CheckState.Checked
		Me._chkNatuin_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkNatuin_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkNatuin.SetIndex(Me._chkNatuin_2, CType(2, Short))
		Me._chkNatuin_2.Location = New System.Drawing.Point(24, 104)
		Me._chkNatuin_2.Name = "_chkNatuin_2"
		Me._chkNatuin_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkNatuin_2.Size = New System.Drawing.Size(17, 17)
		Me._chkNatuin_2.TabIndex = 13
		Me._chkNatuin_2.UseVisualStyleBackColor = False
		'
		'_chkNatuin_1
		'
		Me._chkNatuin_1.BackColor = System.Drawing.SystemColors.Control
		Me._chkNatuin_1.Checked = True
		Me._chkNatuin_1.CheckState = System.Windows.Forms.CheckState.Checked
		Me._chkNatuin_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkNatuin_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkNatuin.SetIndex(Me._chkNatuin_1, CType(1, Short))
		Me._chkNatuin_1.Location = New System.Drawing.Point(24, 64)
		Me._chkNatuin_1.Name = "_chkNatuin_1"
		Me._chkNatuin_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkNatuin_1.Size = New System.Drawing.Size(17, 17)
		Me._chkNatuin_1.TabIndex = 7
		Me._chkNatuin_1.UseVisualStyleBackColor = False
		'
		'_chkNatuin_0
		'
		Me._chkNatuin_0.BackColor = System.Drawing.SystemColors.Control
		Me._chkNatuin_0.Checked = True
		Me._chkNatuin_0.CheckState = System.Windows.Forms.CheckState.Checked
		Me._chkNatuin_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._chkNatuin_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkNatuin.SetIndex(Me._chkNatuin_0, CType(0, Short))
		Me._chkNatuin_0.Location = New System.Drawing.Point(24, 24)
		Me._chkNatuin_0.Name = "_chkNatuin_0"
		Me._chkNatuin_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chkNatuin_0.Size = New System.Drawing.Size(17, 17)
		Me._chkNatuin_0.TabIndex = 1
		Me._chkNatuin_0.UseVisualStyleBackColor = False
		'
		'_Label1_3
		'
		Me._Label1_3.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.SetIndex(Me._Label1_3, CType(3, Short))
		Me._Label1_3.Location = New System.Drawing.Point(48, 145)
		Me._Label1_3.Name = "_Label1_3"
		Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_3.Size = New System.Drawing.Size(49, 17)
		Me._Label1_3.TabIndex = 20
		Me._Label1_3.Text = "捺印４"
		'
		'_Label1_2
		'
		Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.SetIndex(Me._Label1_2, CType(2, Short))
		Me._Label1_2.Location = New System.Drawing.Point(47, 105)
		Me._Label1_2.Name = "_Label1_2"
		Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_2.Size = New System.Drawing.Size(49, 17)
		Me._Label1_2.TabIndex = 14
		Me._Label1_2.Text = "捺印３"
		'
		'_Label1_1
		'
		Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.SetIndex(Me._Label1_1, CType(1, Short))
		Me._Label1_1.Location = New System.Drawing.Point(48, 66)
		Me._Label1_1.Name = "_Label1_1"
		Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_1.Size = New System.Drawing.Size(49, 17)
		Me._Label1_1.TabIndex = 8
		Me._Label1_1.Text = "捺印２"
		'
		'_Label1_0
		'
		Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.SetIndex(Me._Label1_0, CType(0, Short))
		Me._Label1_0.Location = New System.Drawing.Point(48, 25)
		Me._Label1_0.Name = "_Label1_0"
		Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label1_0.Size = New System.Drawing.Size(38, 20)
		Me._Label1_0.TabIndex = 6
		Me._Label1_0.Text = "捺印1"
		'
		'Frame1
		'
		Me.Frame1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.cmdReference)
		Me.Frame1.Controls.Add(Me.txtPath)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(8, 8)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(562, 49)
		Me.Frame1.TabIndex = 0
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "保存先"
		'
		'cmdReference
		'
		Me.cmdReference.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdReference.BackColor = System.Drawing.SystemColors.Control
		Me.cmdReference.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdReference.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdReference.Location = New System.Drawing.Point(481, 16)
		Me.cmdReference.Name = "cmdReference"
		Me.cmdReference.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdReference.Size = New System.Drawing.Size(57, 25)
		Me.cmdReference.TabIndex = 2
		Me.cmdReference.Text = "参照"
		Me.cmdReference.UseVisualStyleBackColor = False
		'
		'txtPath
		'
		Me.txtPath.AcceptsReturn = True
		Me.txtPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtPath.BackColor = System.Drawing.SystemColors.Window
		Me.txtPath.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPath.Enabled = False
		Me.txtPath.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txtPath.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPath.Location = New System.Drawing.Point(8, 16)
		Me.txtPath.MaxLength = 0
		Me.txtPath.Name = "txtPath"
		Me.txtPath.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPath.Size = New System.Drawing.Size(466, 22)
		Me.txtPath.TabIndex = 1
		'
		'CmdTuika
		'
		Me.CmdTuika.BackColor = System.Drawing.SystemColors.Control
		Me.CmdTuika.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdTuika.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdTuika.Location = New System.Drawing.Point(192, 376)
		Me.CmdTuika.Name = "CmdTuika"
		Me.CmdTuika.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdTuika.Size = New System.Drawing.Size(81, 33)
		Me.CmdTuika.TabIndex = 4
		Me.CmdTuika.Text = "追加捺印"
		Me.CmdTuika.UseVisualStyleBackColor = False
		Me.CmdTuika.Visible = False
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.Rd_PDF)
		Me.GroupBox1.Controls.Add(Me.Rd_TIFF)
		Me.GroupBox1.Location = New System.Drawing.Point(12, 288)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(220, 54)
		Me.GroupBox1.TabIndex = 5
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "出力形式"
		'
		'Rd_PDF
		'
		Me.Rd_PDF.AutoSize = True
		Me.Rd_PDF.Location = New System.Drawing.Point(126, 24)
		Me.Rd_PDF.Name = "Rd_PDF"
		Me.Rd_PDF.Size = New System.Drawing.Size(49, 16)
		Me.Rd_PDF.TabIndex = 1
		Me.Rd_PDF.TabStop = True
		Me.Rd_PDF.Text = "ＰＤＦ"
		Me.Rd_PDF.UseVisualStyleBackColor = True
		'
		'Rd_TIFF
		'
		Me.Rd_TIFF.AutoSize = True
		Me.Rd_TIFF.Location = New System.Drawing.Point(29, 24)
		Me.Rd_TIFF.Name = "Rd_TIFF"
		Me.Rd_TIFF.Size = New System.Drawing.Size(49, 16)
		Me.Rd_TIFF.TabIndex = 0
		Me.Rd_TIFF.TabStop = True
		Me.Rd_TIFF.Text = "ＴＩＦＦ"
		Me.Rd_TIFF.UseVisualStyleBackColor = True
		'
		'GroupBox2
		'
		Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
		Me.GroupBox2.Controls.Add(Me.MSheet_1)
		Me.GroupBox2.Controls.Add(Me.MSheet_2)
		Me.GroupBox2.Controls.Add(Me.MSheet_0)
		Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.GroupBox2.Location = New System.Drawing.Point(16, 348)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.GroupBox2.Size = New System.Drawing.Size(265, 91)
		Me.GroupBox2.TabIndex = 50
		Me.GroupBox2.TabStop = False
		Me.GroupBox2.Text = "複数の図面シート"
		'
		'MSheet_1
		'
		Me.MSheet_1.AutoSize = True
		Me.MSheet_1.Checked = True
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
		Me.MSheet_0.Text = "ｱｸﾃｨﾌﾞなｼｰﾄのみ出力"
		Me.MSheet_0.UseVisualStyleBackColor = True
		'
		'frm_捺印設定
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(581, 456)
		Me.Controls.Add(Me.GroupBox2)
		Me.Controls.Add(Me.GroupBox1)
		Me.Controls.Add(Me.CmdTuika)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.Frame1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Location = New System.Drawing.Point(3, 29)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frm_捺印設定"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "TIFF/PDF変換捺印"
		Me.TopMost = True
		Me.Frame2.ResumeLayout(False)
		Me.Frame3.ResumeLayout(False)
		Me.Frame3.PerformLayout()
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkNatuin, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cmbNData4, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cmdNData1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cmdNdata2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cmdNdata3, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtNdata2, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox1.PerformLayout()
		Me.GroupBox2.ResumeLayout(False)
		Me.GroupBox2.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Public WithEvents CmdTuika As System.Windows.Forms.Button
	Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents Rd_PDF As System.Windows.Forms.RadioButton
	Friend WithEvents Rd_TIFF As System.Windows.Forms.RadioButton
    Public WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents MSheet_1 As System.Windows.Forms.RadioButton
    Friend WithEvents MSheet_2 As System.Windows.Forms.RadioButton
    Friend WithEvents MSheet_0 As System.Windows.Forms.RadioButton
#End Region 
End Class
