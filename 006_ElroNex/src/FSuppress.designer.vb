<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FSuppress
    Inherits System.Windows.Forms.Form

    'Form は Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Opt03 As System.Windows.Forms.RadioButton
    Public WithEvents Opt05 As System.Windows.Forms.RadioButton
    Public WithEvents Opt02 As System.Windows.Forms.RadioButton
    Public WithEvents Opt04 As System.Windows.Forms.RadioButton
    Public WithEvents Opt01 As System.Windows.Forms.RadioButton
    Public WithEvents Command10 As System.Windows.Forms.Button
    Public WithEvents Cmd_OK As System.Windows.Forms.Button
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Opt03 = New System.Windows.Forms.RadioButton()
        Me.Opt05 = New System.Windows.Forms.RadioButton()
        Me.Opt02 = New System.Windows.Forms.RadioButton()
        Me.Opt04 = New System.Windows.Forms.RadioButton()
        Me.Opt01 = New System.Windows.Forms.RadioButton()
        Me.Command10 = New System.Windows.Forms.Button()
        Me.Cmd_OK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Opt03
        '
        Me.Opt03.BackColor = System.Drawing.SystemColors.Control
        Me.Opt03.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt03.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt03.Location = New System.Drawing.Point(197, 12)
        Me.Opt03.Name = "Opt03"
        Me.Opt03.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt03.Size = New System.Drawing.Size(81, 25)
        Me.Opt03.TabIndex = 2
        Me.Opt03.TabStop = True
        Me.Opt03.Tag = "2"
        Me.Opt03.Text = "ﾗｲﾄｳェｲﾄ"
        Me.Opt03.UseVisualStyleBackColor = False
        '
        'Opt05
        '
        Me.Opt05.BackColor = System.Drawing.SystemColors.Control
        Me.Opt05.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt05.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt05.Location = New System.Drawing.Point(371, 12)
        Me.Opt05.Name = "Opt05"
        Me.Opt05.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt05.Size = New System.Drawing.Size(63, 25)
        Me.Opt05.TabIndex = 4
        Me.Opt05.TabStop = True
        Me.Opt05.Tag = "5"
        Me.Opt05.Text = "表示"
        Me.Opt05.UseVisualStyleBackColor = False
        '
        'Opt02
        '
        Me.Opt02.BackColor = System.Drawing.SystemColors.Control
        Me.Opt02.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt02.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt02.Location = New System.Drawing.Point(91, 5)
        Me.Opt02.Name = "Opt02"
        Me.Opt02.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt02.Size = New System.Drawing.Size(91, 39)
        Me.Opt02.TabIndex = 1
        Me.Opt02.TabStop = True
        Me.Opt02.Tag = "4"
        Me.Opt02.Text = "ライトウェイト/抑制解除"
        Me.Opt02.UseVisualStyleBackColor = False
        '
        'Opt04
        '
        Me.Opt04.BackColor = System.Drawing.SystemColors.Control
        Me.Opt04.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt04.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt04.Location = New System.Drawing.Point(284, 12)
        Me.Opt04.Name = "Opt04"
        Me.Opt04.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt04.Size = New System.Drawing.Size(81, 25)
        Me.Opt04.TabIndex = 3
        Me.Opt04.TabStop = True
        Me.Opt04.Tag = "3"
        Me.Opt04.Text = "非表示"
        Me.Opt04.UseVisualStyleBackColor = False
        '
        'Opt01
        '
        Me.Opt01.BackColor = System.Drawing.SystemColors.Control
        Me.Opt01.Checked = True
        Me.Opt01.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt01.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt01.Location = New System.Drawing.Point(23, 12)
        Me.Opt01.Name = "Opt01"
        Me.Opt01.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt01.Size = New System.Drawing.Size(58, 25)
        Me.Opt01.TabIndex = 0
        Me.Opt01.TabStop = True
        Me.Opt01.Tag = "1"
        Me.Opt01.Text = "抑制"
        Me.Opt01.UseVisualStyleBackColor = False
        '
        'Command10
        '
        Me.Command10.BackColor = System.Drawing.SystemColors.Control
        Me.Command10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command10.Location = New System.Drawing.Point(284, 57)
        Me.Command10.Name = "Command10"
        Me.Command10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command10.Size = New System.Drawing.Size(73, 33)
        Me.Command10.TabIndex = 6
        Me.Command10.Text = "キャンセル"
        Me.Command10.UseVisualStyleBackColor = False
        '
        'Cmd_OK
        '
        Me.Cmd_OK.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_OK.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_OK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_OK.Location = New System.Drawing.Point(109, 57)
        Me.Cmd_OK.Name = "Cmd_OK"
        Me.Cmd_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_OK.Size = New System.Drawing.Size(73, 33)
        Me.Cmd_OK.TabIndex = 5
        Me.Cmd_OK.Text = "実　行"
        Me.Cmd_OK.UseVisualStyleBackColor = False
        '
        'FSuppress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(456, 110)
        Me.Controls.Add(Me.Opt03)
        Me.Controls.Add(Me.Opt05)
        Me.Controls.Add(Me.Opt02)
        Me.Controls.Add(Me.Opt04)
        Me.Controls.Add(Me.Opt01)
        Me.Controls.Add(Me.Command10)
        Me.Controls.Add(Me.Cmd_OK)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(4, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FSuppress"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "状態切替"
        Me.ResumeLayout(False)

    End Sub
End Class
