<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmUserSize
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextW1 = New System.Windows.Forms.TextBox
        Me.TextH1 = New System.Windows.Forms.TextBox
        Me.YSCombo1 = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.YSCombo2 = New System.Windows.Forms.ComboBox
        Me.TextH2 = New System.Windows.Forms.TextBox
        Me.TextW2 = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.YSCombo3 = New System.Windows.Forms.ComboBox
        Me.TextH3 = New System.Windows.Forms.TextBox
        Me.TextW3 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.YSCombo4 = New System.Windows.Forms.ComboBox
        Me.TextH4 = New System.Windows.Forms.TextBox
        Me.TextW4 = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.YSCombo5 = New System.Windows.Forms.ComboBox
        Me.TextH5 = New System.Windows.Forms.TextBox
        Me.TextW5 = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.YSCombo6 = New System.Windows.Forms.ComboBox
        Me.TextH6 = New System.Windows.Forms.TextBox
        Me.TextW6 = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.cmd_OK = New System.Windows.Forms.Button
        Me.cmd__Cancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "ｼｰﾄｻｲｽﾞ横（Ｗ）"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(105, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "ｼｰﾄｻｲｽﾞ縦（Ｈ）"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(210, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 12)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "出力サイズ"
        '
        'TextW1
        '
        Me.TextW1.Location = New System.Drawing.Point(15, 42)
        Me.TextW1.Name = "TextW1"
        Me.TextW1.Size = New System.Drawing.Size(70, 19)
        Me.TextW1.TabIndex = 0
        '
        'TextH1
        '
        Me.TextH1.Location = New System.Drawing.Point(110, 42)
        Me.TextH1.Name = "TextH1"
        Me.TextH1.Size = New System.Drawing.Size(70, 19)
        Me.TextH1.TabIndex = 1
        '
        'YSCombo1
        '
        Me.YSCombo1.FormattingEnabled = True
        Me.YSCombo1.Items.AddRange(New Object() {"A0", "A1", "A2", "A3", "A4", "A4P", " "})
        Me.YSCombo1.Location = New System.Drawing.Point(205, 41)
        Me.YSCombo1.Name = "YSCombo1"
        Me.YSCombo1.Size = New System.Drawing.Size(76, 20)
        Me.YSCombo1.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(91, 45)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 12)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "×"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(185, 45)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(17, 12)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "＝"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(185, 76)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(17, 12)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "＝"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(91, 76)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(17, 12)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "×"
        '
        'YSCombo2
        '
        Me.YSCombo2.FormattingEnabled = True
        Me.YSCombo2.Items.AddRange(New Object() {"A0", "A1", "A2", "A3", "A4", "A4P", " "})
        Me.YSCombo2.Location = New System.Drawing.Point(205, 72)
        Me.YSCombo2.Name = "YSCombo2"
        Me.YSCombo2.Size = New System.Drawing.Size(76, 20)
        Me.YSCombo2.TabIndex = 5
        '
        'TextH2
        '
        Me.TextH2.Location = New System.Drawing.Point(110, 73)
        Me.TextH2.Name = "TextH2"
        Me.TextH2.Size = New System.Drawing.Size(70, 19)
        Me.TextH2.TabIndex = 4
        '
        'TextW2
        '
        Me.TextW2.Location = New System.Drawing.Point(15, 73)
        Me.TextW2.Name = "TextW2"
        Me.TextW2.Size = New System.Drawing.Size(70, 19)
        Me.TextW2.TabIndex = 3
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(91, 107)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(17, 12)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "×"
        '
        'YSCombo3
        '
        Me.YSCombo3.FormattingEnabled = True
        Me.YSCombo3.Items.AddRange(New Object() {"A0", "A1", "A2", "A3", "A4", "A4P", " ", ""})
        Me.YSCombo3.Location = New System.Drawing.Point(205, 103)
        Me.YSCombo3.Name = "YSCombo3"
        Me.YSCombo3.Size = New System.Drawing.Size(76, 20)
        Me.YSCombo3.TabIndex = 8
        '
        'TextH3
        '
        Me.TextH3.Location = New System.Drawing.Point(110, 104)
        Me.TextH3.Name = "TextH3"
        Me.TextH3.Size = New System.Drawing.Size(70, 19)
        Me.TextH3.TabIndex = 7
        '
        'TextW3
        '
        Me.TextW3.Location = New System.Drawing.Point(15, 104)
        Me.TextW3.Name = "TextW3"
        Me.TextW3.Size = New System.Drawing.Size(70, 19)
        Me.TextW3.TabIndex = 6
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(185, 107)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(17, 12)
        Me.Label10.TabIndex = 22
        Me.Label10.Text = "＝"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(91, 138)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(17, 12)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "×"
        '
        'YSCombo4
        '
        Me.YSCombo4.FormattingEnabled = True
        Me.YSCombo4.Items.AddRange(New Object() {"A0", "A1", "A2", "A3", "A4", "A4P", " "})
        Me.YSCombo4.Location = New System.Drawing.Point(205, 134)
        Me.YSCombo4.Name = "YSCombo4"
        Me.YSCombo4.Size = New System.Drawing.Size(76, 20)
        Me.YSCombo4.TabIndex = 11
        '
        'TextH4
        '
        Me.TextH4.Location = New System.Drawing.Point(110, 135)
        Me.TextH4.Name = "TextH4"
        Me.TextH4.Size = New System.Drawing.Size(70, 19)
        Me.TextH4.TabIndex = 10
        '
        'TextW4
        '
        Me.TextW4.Location = New System.Drawing.Point(15, 135)
        Me.TextW4.Name = "TextW4"
        Me.TextW4.Size = New System.Drawing.Size(70, 19)
        Me.TextW4.TabIndex = 9
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(182, 169)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(17, 12)
        Me.Label12.TabIndex = 27
        Me.Label12.Text = "＝"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(91, 169)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(17, 12)
        Me.Label13.TabIndex = 26
        Me.Label13.Text = "×"
        '
        'YSCombo5
        '
        Me.YSCombo5.FormattingEnabled = True
        Me.YSCombo5.Items.AddRange(New Object() {"A0", "A1", "A2", "A3", "A4", "A4P", " "})
        Me.YSCombo5.Location = New System.Drawing.Point(205, 165)
        Me.YSCombo5.Name = "YSCombo5"
        Me.YSCombo5.Size = New System.Drawing.Size(76, 20)
        Me.YSCombo5.TabIndex = 14
        '
        'TextH5
        '
        Me.TextH5.Location = New System.Drawing.Point(110, 166)
        Me.TextH5.Name = "TextH5"
        Me.TextH5.Size = New System.Drawing.Size(70, 19)
        Me.TextH5.TabIndex = 13
        '
        'TextW5
        '
        Me.TextW5.Location = New System.Drawing.Point(15, 166)
        Me.TextW5.Name = "TextW5"
        Me.TextW5.Size = New System.Drawing.Size(70, 19)
        Me.TextW5.TabIndex = 12
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(182, 200)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(17, 12)
        Me.Label14.TabIndex = 32
        Me.Label14.Text = "＝"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(91, 200)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(17, 12)
        Me.Label15.TabIndex = 31
        Me.Label15.Text = "×"
        '
        'YSCombo6
        '
        Me.YSCombo6.FormattingEnabled = True
        Me.YSCombo6.Items.AddRange(New Object() {"A0", "A1", "A2", "A3", "A4", "A4P", " "})
        Me.YSCombo6.Location = New System.Drawing.Point(205, 196)
        Me.YSCombo6.Name = "YSCombo6"
        Me.YSCombo6.Size = New System.Drawing.Size(76, 20)
        Me.YSCombo6.TabIndex = 17
        '
        'TextH6
        '
        Me.TextH6.Location = New System.Drawing.Point(110, 197)
        Me.TextH6.Name = "TextH6"
        Me.TextH6.Size = New System.Drawing.Size(70, 19)
        Me.TextH6.TabIndex = 16
        '
        'TextW6
        '
        Me.TextW6.Location = New System.Drawing.Point(15, 197)
        Me.TextW6.Name = "TextW6"
        Me.TextW6.Size = New System.Drawing.Size(70, 19)
        Me.TextW6.TabIndex = 15
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(185, 138)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(17, 12)
        Me.Label16.TabIndex = 33
        Me.Label16.Text = "＝"
        '
        'cmd_OK
        '
        Me.cmd_OK.Location = New System.Drawing.Point(54, 230)
        Me.cmd_OK.Name = "cmd_OK"
        Me.cmd_OK.Size = New System.Drawing.Size(66, 26)
        Me.cmd_OK.TabIndex = 18
        Me.cmd_OK.Text = "ＯＫ"
        Me.cmd_OK.UseVisualStyleBackColor = True
        '
        'cmd__Cancel
        '
        Me.cmd__Cancel.Location = New System.Drawing.Point(184, 230)
        Me.cmd__Cancel.Name = "cmd__Cancel"
        Me.cmd__Cancel.Size = New System.Drawing.Size(66, 26)
        Me.cmd__Cancel.TabIndex = 19
        Me.cmd__Cancel.Text = "ｷｬﾝｾﾙ"
        Me.cmd__Cancel.UseVisualStyleBackColor = True
        '
        'FrmUserSize
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(301, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmd__Cancel)
        Me.Controls.Add(Me.cmd_OK)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.YSCombo6)
        Me.Controls.Add(Me.TextH6)
        Me.Controls.Add(Me.TextW6)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.YSCombo5)
        Me.Controls.Add(Me.TextH5)
        Me.Controls.Add(Me.TextW5)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.YSCombo4)
        Me.Controls.Add(Me.TextH4)
        Me.Controls.Add(Me.TextW4)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.YSCombo3)
        Me.Controls.Add(Me.TextH3)
        Me.Controls.Add(Me.TextW3)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.YSCombo2)
        Me.Controls.Add(Me.TextH2)
        Me.Controls.Add(Me.TextW2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.YSCombo1)
        Me.Controls.Add(Me.TextH1)
        Me.Controls.Add(Me.TextW1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmUserSize"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ﾕｰｻﾞｰ定義ｻｲｽﾞ設定"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextW1 As System.Windows.Forms.TextBox
    Friend WithEvents TextH1 As System.Windows.Forms.TextBox
    Friend WithEvents YSCombo1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents YSCombo2 As System.Windows.Forms.ComboBox
    Friend WithEvents TextH2 As System.Windows.Forms.TextBox
    Friend WithEvents TextW2 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents YSCombo3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextH3 As System.Windows.Forms.TextBox
    Friend WithEvents TextW3 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents YSCombo4 As System.Windows.Forms.ComboBox
    Friend WithEvents TextH4 As System.Windows.Forms.TextBox
    Friend WithEvents TextW4 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents YSCombo5 As System.Windows.Forms.ComboBox
    Friend WithEvents TextH5 As System.Windows.Forms.TextBox
    Friend WithEvents TextW5 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents YSCombo6 As System.Windows.Forms.ComboBox
    Friend WithEvents TextH6 As System.Windows.Forms.TextBox
    Friend WithEvents TextW6 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cmd_OK As System.Windows.Forms.Button
    Friend WithEvents cmd__Cancel As System.Windows.Forms.Button
End Class
