<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTempSave
#Region "Windows フォーム デザイナによって生成されたコード "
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
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents chkValue As System.Windows.Forms.CheckBox
	Public WithEvents txtNewSave As System.Windows.Forms.TextBox
	Public WithEvents optOverWrite As System.Windows.Forms.RadioButton
	Public WithEvents optNewSave As System.Windows.Forms.RadioButton
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me.chkValue = New System.Windows.Forms.CheckBox
		Me.txtNewSave = New System.Windows.Forms.TextBox
		Me.optOverWrite = New System.Windows.Forms.RadioButton
		Me.optNewSave = New System.Windows.Forms.RadioButton
		Me.SuspendLayout()
		Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCancel.Location = New System.Drawing.Point(176, 112)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
		Me.cmdCancel.TabIndex = 5
		Me.cmdCancel.Text = "キャンセル"
		Me.cmdCancel.UseVisualStyleBackColor = False
		Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
		Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdOK.Location = New System.Drawing.Point(80, 112)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdOK.Size = New System.Drawing.Size(73, 25)
		Me.cmdOK.TabIndex = 4
		Me.cmdOK.Text = "OK"
		Me.cmdOK.UseVisualStyleBackColor = False
		Me.chkValue.BackColor = System.Drawing.SystemColors.Control
		Me.chkValue.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkValue.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkValue.Location = New System.Drawing.Point(48, 80)
		Me.chkValue.Name = "chkValue"
		Me.chkValue.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkValue.Size = New System.Drawing.Size(129, 17)
		Me.chkValue.TabIndex = 3
		Me.chkValue.Text = "値も一緒に保存する"
		Me.chkValue.UseVisualStyleBackColor = False
		Me.txtNewSave.AcceptsReturn = True
		Me.txtNewSave.BackColor = System.Drawing.SystemColors.Window
		Me.txtNewSave.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtNewSave.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtNewSave.Location = New System.Drawing.Point(24, 32)
		Me.txtNewSave.MaxLength = 0
		Me.txtNewSave.Name = "txtNewSave"
		Me.txtNewSave.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtNewSave.Size = New System.Drawing.Size(297, 19)
		Me.txtNewSave.TabIndex = 2
		Me.txtNewSave.Text = "新たに保存するテンプレート名"
		Me.optOverWrite.BackColor = System.Drawing.SystemColors.Control
		Me.optOverWrite.Cursor = System.Windows.Forms.Cursors.Default
		Me.optOverWrite.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optOverWrite.Location = New System.Drawing.Point(8, 56)
		Me.optOverWrite.Name = "optOverWrite"
		Me.optOverWrite.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optOverWrite.Size = New System.Drawing.Size(233, 20)
		Me.optOverWrite.TabIndex = 1
		Me.optOverWrite.TabStop = True
		Me.optOverWrite.Text = "テンプレートの上書保存"
		Me.optOverWrite.UseVisualStyleBackColor = False
		Me.optNewSave.BackColor = System.Drawing.SystemColors.Control
		Me.optNewSave.Cursor = System.Windows.Forms.Cursors.Default
		Me.optNewSave.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optNewSave.Location = New System.Drawing.Point(8, 8)
		Me.optNewSave.Name = "optNewSave"
		Me.optNewSave.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optNewSave.Size = New System.Drawing.Size(169, 25)
		Me.optNewSave.TabIndex = 0
		Me.optNewSave.TabStop = True
		Me.optNewSave.Text = "新規テンプレートとして保存"
		Me.optNewSave.UseVisualStyleBackColor = False
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(331, 144)
		Me.Controls.Add(cmdCancel)
		Me.Controls.Add(cmdOK)
		Me.Controls.Add(chkValue)
		Me.Controls.Add(txtNewSave)
		Me.Controls.Add(optOverWrite)
		Me.Controls.Add(optNewSave)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(3, 14)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmTempSave"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "テンプレート保存"
		Me.TopMost = True
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
