' The main window's controls (the part did not hold this form): those the part's code uses and a button a job.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMain
	Inherits System.Windows.Forms.Form
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Private components As System.ComponentModel.IContainer
	Public WithEvents optUser As System.Windows.Forms.RadioButton
	Public WithEvents optConfig As System.Windows.Forms.RadioButton
	Public WithEvents cmbConfig As System.Windows.Forms.ComboBox
	Public WithEvents lblTConfig As System.Windows.Forms.Label
	Public WithEvents TConfig As System.Windows.Forms.TextBox
	Public WithEvents lblTemp As System.Windows.Forms.Label
	Public WithEvents cmbTemp As System.Windows.Forms.ComboBox
	Public WithEvents lstProp As System.Windows.Forms.ListView
	Public WithEvents cmdRead As System.Windows.Forms.Button
	Public WithEvents cmdWrite As System.Windows.Forms.Button
	Public WithEvents cmdWriteAdd As System.Windows.Forms.Button
	Public WithEvents cmdEdit As System.Windows.Forms.Button
	Public WithEvents cmdTempSave As System.Windows.Forms.Button
	Public WithEvents cmdClose As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.optUser = New System.Windows.Forms.RadioButton
		Me.optConfig = New System.Windows.Forms.RadioButton
		Me.cmbConfig = New System.Windows.Forms.ComboBox
		Me.lblTConfig = New System.Windows.Forms.Label
		Me.TConfig = New System.Windows.Forms.TextBox
		Me.lblTemp = New System.Windows.Forms.Label
		Me.cmbTemp = New System.Windows.Forms.ComboBox
		Me.lstProp = New System.Windows.Forms.ListView
		Me.cmdRead = New System.Windows.Forms.Button
		Me.cmdWrite = New System.Windows.Forms.Button
		Me.cmdWriteAdd = New System.Windows.Forms.Button
		Me.cmdEdit = New System.Windows.Forms.Button
		Me.cmdTempSave = New System.Windows.Forms.Button
		Me.cmdClose = New System.Windows.Forms.Button
		Me.SuspendLayout()
		Me.optUser.Location = New System.Drawing.Point(12, 10) : Me.optUser.Size = New System.Drawing.Size(150, 20)
		Me.optUser.Name = "optUser" : Me.optUser.Text = "ファイル プロパティ" : Me.optUser.Checked = True
		Me.optConfig.Location = New System.Drawing.Point(12, 34) : Me.optConfig.Size = New System.Drawing.Size(150, 20)
		Me.optConfig.Name = "optConfig" : Me.optConfig.Text = "コンフィギュレーション"
		Me.cmbConfig.Location = New System.Drawing.Point(168, 34) : Me.cmbConfig.Size = New System.Drawing.Size(200, 20)
		Me.cmbConfig.Name = "cmbConfig"
		Me.lblTConfig.Location = New System.Drawing.Point(12, 62) : Me.lblTConfig.Size = New System.Drawing.Size(150, 20)
		Me.lblTConfig.Name = "lblTConfig" : Me.lblTConfig.Text = "書込先 (空白は全て)"
		Me.TConfig.Location = New System.Drawing.Point(168, 60) : Me.TConfig.Size = New System.Drawing.Size(200, 19)
		Me.TConfig.Name = "TConfig"
		Me.lblTemp.Location = New System.Drawing.Point(12, 90) : Me.lblTemp.Size = New System.Drawing.Size(150, 20)
		Me.lblTemp.Name = "lblTemp" : Me.lblTemp.Text = "テンプレート"
		Me.cmbTemp.Location = New System.Drawing.Point(168, 88) : Me.cmbTemp.Size = New System.Drawing.Size(200, 20)
		Me.cmbTemp.Name = "cmbTemp" : Me.cmbTemp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.lstProp.Location = New System.Drawing.Point(12, 116) : Me.lstProp.Size = New System.Drawing.Size(480, 220)
		Me.lstProp.Name = "lstProp" : Me.lstProp.View = System.Windows.Forms.View.Details
		Me.lstProp.FullRowSelect = True : Me.lstProp.HideSelection = False : Me.lstProp.MultiSelect = False
		Me.lstProp.Columns.Add("名前", 130) : Me.lstProp.Columns.Add("値", 130)
		Me.lstProp.Columns.Add("タイプ", 60) : Me.lstProp.Columns.Add("評価値", 130)
		Me.cmdRead.Location = New System.Drawing.Point(12, 376) : Me.cmdRead.Size = New System.Drawing.Size(76, 25)
		Me.cmdRead.Name = "cmdRead" : Me.cmdRead.Text = "読込"
		Me.cmdWrite.Location = New System.Drawing.Point(94, 376) : Me.cmdWrite.Size = New System.Drawing.Size(76, 25)
		Me.cmdWrite.Name = "cmdWrite" : Me.cmdWrite.Text = "置換書込"
		Me.cmdWriteAdd.Location = New System.Drawing.Point(176, 376) : Me.cmdWriteAdd.Size = New System.Drawing.Size(76, 25)
		Me.cmdWriteAdd.Name = "cmdWriteAdd" : Me.cmdWriteAdd.Text = "追加書込"
		Me.cmdEdit.Location = New System.Drawing.Point(258, 376) : Me.cmdEdit.Size = New System.Drawing.Size(90, 25)
		Me.cmdEdit.Name = "cmdEdit" : Me.cmdEdit.Text = "テンプレート編集"
		Me.cmdTempSave.Location = New System.Drawing.Point(354, 376) : Me.cmdTempSave.Size = New System.Drawing.Size(90, 25)
		Me.cmdTempSave.Name = "cmdTempSave" : Me.cmdTempSave.Text = "テンプレート保存"
		Me.cmdClose.Location = New System.Drawing.Point(450, 376) : Me.cmdClose.Size = New System.Drawing.Size(60, 25)
		Me.cmdClose.Name = "cmdClose" : Me.cmdClose.Text = "閉じる"
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(520, 412)
		Me.Controls.AddRange(New System.Windows.Forms.Control() {optUser, optConfig, cmbConfig, lblTConfig, TConfig, lblTemp, cmbTemp, lstProp, cmdRead, cmdWrite, cmdWriteAdd, cmdEdit, cmdTempSave, cmdClose})
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FrmMain"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "プロパティ管理"
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
