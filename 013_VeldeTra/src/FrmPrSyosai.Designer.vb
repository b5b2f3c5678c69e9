<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPrSyosai
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CB_HQ = New System.Windows.Forms.CheckBox()
        Me.UpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Opt_Scl2 = New System.Windows.Forms.RadioButton()
        Me.Opt_Scl1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Opt_Color3 = New System.Windows.Forms.RadioButton()
        Me.Opt_Color2 = New System.Windows.Forms.RadioButton()
        Me.Opt_Color1 = New System.Windows.Forms.RadioButton()
        Me.cmd__Cancel = New System.Windows.Forms.Button()
        Me.cmd_OK = New System.Windows.Forms.Button()
        Me.SSW = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.UpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CB_HQ)
        Me.GroupBox1.Controls.Add(Me.UpDown1)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Opt_Scl2)
        Me.GroupBox1.Controls.Add(Me.Opt_Scl1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(167, 106)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "解像度とスケール"
        '
        'CB_HQ
        '
        Me.CB_HQ.AutoSize = True
        Me.CB_HQ.Location = New System.Drawing.Point(7, 74)
        Me.CB_HQ.Name = "CB_HQ"
        Me.CB_HQ.Size = New System.Drawing.Size(60, 16)
        Me.CB_HQ.TabIndex = 4
        Me.CB_HQ.Text = "高品質"
        Me.CB_HQ.UseVisualStyleBackColor = True
        '
        'UpDown1
        '
        Me.UpDown1.Location = New System.Drawing.Point(73, 42)
        Me.UpDown1.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.UpDown1.Name = "UpDown1"
        Me.UpDown1.Size = New System.Drawing.Size(59, 19)
        Me.UpDown1.TabIndex = 3
        Me.UpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UpDown1.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(138, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(17, 12)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "％"
        '
        'Opt_Scl2
        '
        Me.Opt_Scl2.AutoSize = True
        Me.Opt_Scl2.Location = New System.Drawing.Point(6, 45)
        Me.Opt_Scl2.Name = "Opt_Scl2"
        Me.Opt_Scl2.Size = New System.Drawing.Size(61, 16)
        Me.Opt_Scl2.TabIndex = 2
        Me.Opt_Scl2.TabStop = True
        Me.Opt_Scl2.Text = "スケール"
        Me.Opt_Scl2.UseVisualStyleBackColor = True
        '
        'Opt_Scl1
        '
        Me.Opt_Scl1.AutoSize = True
        Me.Opt_Scl1.Location = New System.Drawing.Point(6, 18)
        Me.Opt_Scl1.Name = "Opt_Scl1"
        Me.Opt_Scl1.Size = New System.Drawing.Size(115, 16)
        Me.Opt_Scl1.TabIndex = 1
        Me.Opt_Scl1.TabStop = True
        Me.Opt_Scl1.Text = "用紙サイズにフィット"
        Me.Opt_Scl1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Opt_Color3)
        Me.GroupBox2.Controls.Add(Me.Opt_Color2)
        Me.GroupBox2.Controls.Add(Me.Opt_Color1)
        Me.GroupBox2.Location = New System.Drawing.Point(195, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(141, 106)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "図面の色"
        '
        'Opt_Color3
        '
        Me.Opt_Color3.AutoSize = True
        Me.Opt_Color3.Location = New System.Drawing.Point(18, 74)
        Me.Opt_Color3.Name = "Opt_Color3"
        Me.Opt_Color3.Size = New System.Drawing.Size(47, 16)
        Me.Opt_Color3.TabIndex = 2
        Me.Opt_Color3.TabStop = True
        Me.Opt_Color3.Text = "白黒"
        Me.Opt_Color3.UseVisualStyleBackColor = True
        '
        'Opt_Color2
        '
        Me.Opt_Color2.AutoSize = True
        Me.Opt_Color2.Location = New System.Drawing.Point(18, 46)
        Me.Opt_Color2.Name = "Opt_Color2"
        Me.Opt_Color2.Size = New System.Drawing.Size(101, 16)
        Me.Opt_Color2.TabIndex = 1
        Me.Opt_Color2.TabStop = True
        Me.Opt_Color2.Text = "色／ｸﾞﾚｲｽｹｰﾙ"
        Me.Opt_Color2.UseVisualStyleBackColor = True
        '
        'Opt_Color1
        '
        Me.Opt_Color1.AutoSize = True
        Me.Opt_Color1.Location = New System.Drawing.Point(18, 18)
        Me.Opt_Color1.Name = "Opt_Color1"
        Me.Opt_Color1.Size = New System.Drawing.Size(47, 16)
        Me.Opt_Color1.TabIndex = 0
        Me.Opt_Color1.TabStop = True
        Me.Opt_Color1.Text = "自動"
        Me.Opt_Color1.UseVisualStyleBackColor = True
        '
        'cmd__Cancel
        '
        Me.cmd__Cancel.Location = New System.Drawing.Point(195, 133)
        Me.cmd__Cancel.Name = "cmd__Cancel"
        Me.cmd__Cancel.Size = New System.Drawing.Size(66, 26)
        Me.cmd__Cancel.TabIndex = 3
        Me.cmd__Cancel.Text = "ｷｬﾝｾﾙ"
        Me.cmd__Cancel.UseVisualStyleBackColor = True
        '
        'cmd_OK
        '
        Me.cmd_OK.Location = New System.Drawing.Point(67, 133)
        Me.cmd_OK.Name = "cmd_OK"
        Me.cmd_OK.Size = New System.Drawing.Size(66, 26)
        Me.cmd_OK.TabIndex = 2
        Me.cmd_OK.Text = "ＯＫ"
        Me.cmd_OK.UseVisualStyleBackColor = True
        '
        'SSW
        '
        Me.SSW.Location = New System.Drawing.Point(302, 135)
        Me.SSW.Name = "SSW"
        Me.SSW.Size = New System.Drawing.Size(33, 19)
        Me.SSW.TabIndex = 4
        Me.SSW.Visible = False
        '
        'FrmPrSyosai
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(349, 174)
        Me.ControlBox = False
        Me.Controls.Add(Me.SSW)
        Me.Controls.Add(Me.cmd__Cancel)
        Me.Controls.Add(Me.cmd_OK)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmPrSyosai"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "印刷詳細設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.UpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Opt_Scl2 As System.Windows.Forms.RadioButton
    Friend WithEvents Opt_Scl1 As System.Windows.Forms.RadioButton
    Friend WithEvents UpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Opt_Color3 As System.Windows.Forms.RadioButton
    Friend WithEvents Opt_Color2 As System.Windows.Forms.RadioButton
    Friend WithEvents Opt_Color1 As System.Windows.Forms.RadioButton
    Friend WithEvents cmd__Cancel As System.Windows.Forms.Button
    Friend WithEvents cmd_OK As System.Windows.Forms.Button
    Friend WithEvents SSW As System.Windows.Forms.TextBox
    Friend WithEvents CB_HQ As System.Windows.Forms.CheckBox
End Class
