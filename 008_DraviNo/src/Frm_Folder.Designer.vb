<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Folder
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームが Dispose をオーバーライドして後処理を実行するよう
	'Dispose は、コンポーネント一覧をクリーンアップするために
	'Windows フォーム デザイナによって必要とされます。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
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
	Public WithEvents PBar1 As System.Windows.Forms.ProgressBar
	Public WithEvents TextFolder As System.Windows.Forms.TextBox
	Public WithEvents Command3 As System.Windows.Forms.Button
	Public WithEvents Cmd_Cancel As System.Windows.Forms.Button
	Public WithEvents Cmd_OK As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.PBar1 = New System.Windows.Forms.ProgressBar
		Me.TextFolder = New System.Windows.Forms.TextBox
		Me.Command3 = New System.Windows.Forms.Button
		Me.Cmd_Cancel = New System.Windows.Forms.Button
		Me.Cmd_OK = New System.Windows.Forms.Button
		Me.Label1 = New System.Windows.Forms.Label
		Me.cmdOutFolder = New System.Windows.Forms.Button
		Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
		Me.Label2 = New System.Windows.Forms.Label
		Me.TextFile = New System.Windows.Forms.TextBox
		Me.LabelUC = New System.Windows.Forms.Label
		Me.SuspendLayout()
		Me.PBar1.Location = New System.Drawing.Point(16, 256)
		Me.PBar1.Name = "PBar1"
		Me.PBar1.Size = New System.Drawing.Size(353, 17)
		Me.PBar1.TabIndex = 7
		Me.PBar1.Visible = False
		Me.TextFolder.AcceptsReturn = True
		Me.TextFolder.BackColor = System.Drawing.SystemColors.Window
		Me.TextFolder.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextFolder.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.TextFolder.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TextFolder.Location = New System.Drawing.Point(95, 14)
		Me.TextFolder.MaxLength = 0
		Me.TextFolder.Name = "TextFolder"
		Me.TextFolder.ReadOnly = True
		Me.TextFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TextFolder.Size = New System.Drawing.Size(486, 20)
		Me.TextFolder.TabIndex = 6
		Me.TextFolder.Text = "Text1"
		Me.Command3.BackColor = System.Drawing.SystemColors.Control
		Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command3.Location = New System.Drawing.Point(259, 256)
		Me.Command3.Name = "Command3"
		Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command3.Size = New System.Drawing.Size(73, 25)
		Me.Command3.TabIndex = 5
		Me.Command3.Text = "ﾌｫﾙﾀﾞ作成"
		Me.Command3.UseVisualStyleBackColor = False
		Me.Cmd_Cancel.BackColor = System.Drawing.SystemColors.Control
		Me.Cmd_Cancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cmd_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cmd_Cancel.Location = New System.Drawing.Point(581, 83)
		Me.Cmd_Cancel.Name = "Cmd_Cancel"
		Me.Cmd_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cmd_Cancel.Size = New System.Drawing.Size(73, 25)
		Me.Cmd_Cancel.TabIndex = 4
		Me.Cmd_Cancel.Text = "ｷｬﾝｾﾙ"
		Me.Cmd_Cancel.UseVisualStyleBackColor = False
		Me.Cmd_OK.BackColor = System.Drawing.SystemColors.Control
		Me.Cmd_OK.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cmd_OK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cmd_OK.Location = New System.Drawing.Point(481, 83)
		Me.Cmd_OK.Name = "Cmd_OK"
		Me.Cmd_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cmd_OK.Size = New System.Drawing.Size(73, 25)
		Me.Cmd_OK.TabIndex = 3
		Me.Cmd_OK.Text = "OK"
		Me.Cmd_OK.UseVisualStyleBackColor = False
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(12, 16)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(77, 17)
		Me.Label1.TabIndex = 2
		Me.Label1.Text = "保存先フォルダ"
		Me.cmdOutFolder.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOutFolder.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOutFolder.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOutFolder.Location = New System.Drawing.Point(597, 12)
		Me.cmdOutFolder.Name = "cmdOutFolder"
		Me.cmdOutFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOutFolder.Size = New System.Drawing.Size(57, 24)
		Me.cmdOutFolder.TabIndex = 8
		Me.cmdOutFolder.Text = "参照"
		Me.cmdOutFolder.UseVisualStyleBackColor = False
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(12, 55)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(77, 17)
		Me.Label2.TabIndex = 9
		Me.Label2.Text = "保存ファイル名"
		Me.TextFile.AcceptsReturn = True
		Me.TextFile.BackColor = System.Drawing.SystemColors.Window
		Me.TextFile.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextFile.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.TextFile.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TextFile.Location = New System.Drawing.Point(95, 51)
		Me.TextFile.MaxLength = 0
		Me.TextFile.Multiline = True
		Me.TextFile.Name = "TextFile"
		Me.TextFile.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TextFile.Size = New System.Drawing.Size(233, 19)
		Me.TextFile.TabIndex = 10
		Me.TextFile.Text = "TextBox1"
		Me.LabelUC.BackColor = System.Drawing.SystemColors.Control
		Me.LabelUC.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabelUC.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LabelUC.Location = New System.Drawing.Point(334, 55)
		Me.LabelUC.Name = "LabelUC"
		Me.LabelUC.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabelUC.Size = New System.Drawing.Size(247, 19)
		Me.LabelUC.TabIndex = 11
		Me.LabelUC.Text = "（コンフィギュレーション特有：）"
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6, 12)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(666, 119)
		Me.Controls.Add(Me.LabelUC)
		Me.Controls.Add(Me.TextFile)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.cmdOutFolder)
		Me.Controls.Add(Me.PBar1)
		Me.Controls.Add(Me.TextFolder)
		Me.Controls.Add(Me.Command3)
		Me.Controls.Add(Me.Cmd_Cancel)
		Me.Controls.Add(Me.Cmd_OK)
		Me.Controls.Add(Me.Label1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(4, 23)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "Frm_Folder"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowIcon = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "プロパティ別名保存"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Public WithEvents cmdOutFolder As System.Windows.Forms.Button
	Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents TextFile As System.Windows.Forms.TextBox
	Public WithEvents LabelUC As System.Windows.Forms.Label
#End Region
End Class
