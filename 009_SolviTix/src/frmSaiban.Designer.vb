<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmSaiban
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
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
	'Windows フォーム デザイナーで必要です。
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents AutoNoK As System.Windows.Forms.TextBox
	Public WithEvents cmbDAIBUNRUI As System.Windows.Forms.ComboBox
	Public WithEvents cmdKaihan As System.Windows.Forms.Button
	Public WithEvents cmdAutoNo As System.Windows.Forms.Button
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdCANCEL As System.Windows.Forms.Button
	Public WithEvents txtZUMENBANGOU As System.Windows.Forms.TextBox
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
	'Windows フォーム デザイナーを使用して変更できます。  
	'コード エディターを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.AutoNoK = New System.Windows.Forms.TextBox()
        Me.cmbDAIBUNRUI = New System.Windows.Forms.ComboBox()
        Me.cmdKaihan = New System.Windows.Forms.Button()
        Me.cmdAutoNo = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCANCEL = New System.Windows.Forms.Button()
        Me.txtZUMENBANGOU = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtKAIHAN = New System.Windows.Forms.TextBox()
        Me.TextDAIBUNRUI = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'AutoNoK
        '
        Me.AutoNoK.AcceptsReturn = True
        Me.AutoNoK.BackColor = System.Drawing.SystemColors.Window
        Me.AutoNoK.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.AutoNoK.ForeColor = System.Drawing.SystemColors.WindowText
        Me.AutoNoK.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.AutoNoK.Location = New System.Drawing.Point(179, 194)
        Me.AutoNoK.MaxLength = 11
        Me.AutoNoK.Name = "AutoNoK"
        Me.AutoNoK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AutoNoK.Size = New System.Drawing.Size(19, 19)
        Me.AutoNoK.TabIndex = 12
        Me.AutoNoK.Text = "9999999999"
        Me.AutoNoK.Visible = False
        '
        'cmbDAIBUNRUI
        '
        Me.cmbDAIBUNRUI.BackColor = System.Drawing.SystemColors.Window
        Me.cmbDAIBUNRUI.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbDAIBUNRUI.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDAIBUNRUI.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbDAIBUNRUI.Location = New System.Drawing.Point(124, 60)
        Me.cmbDAIBUNRUI.Name = "cmbDAIBUNRUI"
        Me.cmbDAIBUNRUI.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbDAIBUNRUI.Size = New System.Drawing.Size(233, 20)
        Me.cmbDAIBUNRUI.TabIndex = 1
        '
        'cmdKaihan
        '
        Me.cmdKaihan.BackColor = System.Drawing.SystemColors.Control
        Me.cmdKaihan.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdKaihan.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdKaihan.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdKaihan.Location = New System.Drawing.Point(159, 133)
        Me.cmdKaihan.Name = "cmdKaihan"
        Me.cmdKaihan.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdKaihan.Size = New System.Drawing.Size(45, 25)
        Me.cmdKaihan.TabIndex = 5
        Me.cmdKaihan.Text = "改版"
        Me.cmdKaihan.UseVisualStyleBackColor = False
        '
        'cmdAutoNo
        '
        Me.cmdAutoNo.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAutoNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAutoNo.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdAutoNo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAutoNo.Location = New System.Drawing.Point(257, 20)
        Me.cmdAutoNo.Name = "cmdAutoNo"
        Me.cmdAutoNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAutoNo.Size = New System.Drawing.Size(45, 25)
        Me.cmdAutoNo.TabIndex = 3
        Me.cmdAutoNo.Text = "採番"
        Me.cmdAutoNo.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(48, 174)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(104, 28)
        Me.cmdOK.TabIndex = 6
        Me.cmdOK.Text = "ﾌﾟﾛﾊﾟﾃｨ更新"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCANCEL
        '
        Me.cmdCANCEL.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCANCEL.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCANCEL.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdCANCEL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCANCEL.Location = New System.Drawing.Point(250, 174)
        Me.cmdCANCEL.Name = "cmdCANCEL"
        Me.cmdCANCEL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCANCEL.Size = New System.Drawing.Size(107, 28)
        Me.cmdCANCEL.TabIndex = 7
        Me.cmdCANCEL.Text = "取消"
        Me.cmdCANCEL.UseVisualStyleBackColor = False
        '
        'txtZUMENBANGOU
        '
        Me.txtZUMENBANGOU.AcceptsReturn = True
        Me.txtZUMENBANGOU.BackColor = System.Drawing.SystemColors.Window
        Me.txtZUMENBANGOU.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtZUMENBANGOU.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtZUMENBANGOU.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtZUMENBANGOU.Location = New System.Drawing.Point(125, 24)
        Me.txtZUMENBANGOU.MaxLength = 11
        Me.txtZUMENBANGOU.Name = "txtZUMENBANGOU"
        Me.txtZUMENBANGOU.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtZUMENBANGOU.Size = New System.Drawing.Size(126, 19)
        Me.txtZUMENBANGOU.TabIndex = 2
        Me.txtZUMENBANGOU.Text = "9999999999"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Silver
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(125, 97)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(127, 23)
        Me.Label5.TabIndex = 8
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(46, 99)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(79, 15)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "分類ｺｰﾄﾞ："
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(65, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(60, 15)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "分  類："
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(86, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(39, 15)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Ｎｏ："
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(45, 137)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(80, 15)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "改版番号："
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TxtKAIHAN
        '
        Me.TxtKAIHAN.AcceptsReturn = True
        Me.TxtKAIHAN.BackColor = System.Drawing.SystemColors.Window
        Me.TxtKAIHAN.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtKAIHAN.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtKAIHAN.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TxtKAIHAN.Location = New System.Drawing.Point(125, 137)
        Me.TxtKAIHAN.MaxLength = 11
        Me.TxtKAIHAN.Name = "TxtKAIHAN"
        Me.TxtKAIHAN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtKAIHAN.Size = New System.Drawing.Size(28, 19)
        Me.TxtKAIHAN.TabIndex = 4
        Me.TxtKAIHAN.Text = "99"
        '
        'TextDAIBUNRUI
        '
        Me.TextDAIBUNRUI.AcceptsReturn = True
        Me.TextDAIBUNRUI.BackColor = System.Drawing.SystemColors.Window
        Me.TextDAIBUNRUI.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextDAIBUNRUI.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextDAIBUNRUI.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.TextDAIBUNRUI.Location = New System.Drawing.Point(125, 61)
        Me.TextDAIBUNRUI.MaxLength = 20
        Me.TextDAIBUNRUI.Name = "TextDAIBUNRUI"
        Me.TextDAIBUNRUI.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextDAIBUNRUI.Size = New System.Drawing.Size(233, 19)
        Me.TextDAIBUNRUI.TabIndex = 14
        Me.TextDAIBUNRUI.Visible = False
        '
        'frmSaiban
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(378, 211)
        Me.Controls.Add(Me.TxtKAIHAN)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.AutoNoK)
        Me.Controls.Add(Me.cmbDAIBUNRUI)
        Me.Controls.Add(Me.cmdKaihan)
        Me.Controls.Add(Me.cmdAutoNo)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCANCEL)
        Me.Controls.Add(Me.txtZUMENBANGOU)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextDAIBUNRUI)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(4, 23)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmＳａｉｂａｎ"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "採番ツール"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
	Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents TxtKAIHAN As System.Windows.Forms.TextBox
    Public WithEvents TextDAIBUNRUI As System.Windows.Forms.TextBox
#End Region
End Class
