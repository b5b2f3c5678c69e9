<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FCsvOut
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
        Me.txtCSVFile = New System.Windows.Forms.TextBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.txtCSVFolder = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.Ck_Head = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'txtCSVFile
        '
        Me.txtCSVFile.AcceptsReturn = True
        Me.txtCSVFile.BackColor = System.Drawing.SystemColors.Window
        Me.txtCSVFile.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCSVFile.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtCSVFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCSVFile.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCSVFile.Location = New System.Drawing.Point(135, 64)
        Me.txtCSVFile.MaxLength = 0
        Me.txtCSVFile.Name = "txtCSVFile"
        Me.txtCSVFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCSVFile.Size = New System.Drawing.Size(150, 19)
        Me.txtCSVFile.TabIndex = 10
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(330, 103)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(81, 25)
        Me.cmdOK.TabIndex = 12
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(450, 103)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(81, 25)
        Me.cmdCancel.TabIndex = 13
        Me.cmdCancel.Text = "ｷｬﾝｾﾙ"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'txtCSVFolder
        '
        Me.txtCSVFolder.AcceptsReturn = True
        Me.txtCSVFolder.BackColor = System.Drawing.SystemColors.Window
        Me.txtCSVFolder.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCSVFolder.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtCSVFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCSVFolder.Location = New System.Drawing.Point(135, 28)
        Me.txtCSVFolder.MaxLength = 0
        Me.txtCSVFolder.Name = "txtCSVFolder"
        Me.txtCSVFolder.ReadOnly = True
        Me.txtCSVFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCSVFolder.Size = New System.Drawing.Size(334, 19)
        Me.txtCSVFolder.TabIndex = 9
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(22, 67)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(117, 18)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "ＣＳＶファイル名："
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(46, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(107, 19)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "保存フォルダ："
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(484, 26)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(47, 22)
        Me.Button1.TabIndex = 17
        Me.Button1.Text = "参　照"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Ck_Head
        '
        Me.Ck_Head.AutoSize = True
        Me.Ck_Head.Location = New System.Drawing.Point(327, 66)
        Me.Ck_Head.Name = "Ck_Head"
        Me.Ck_Head.Size = New System.Drawing.Size(84, 16)
        Me.Ck_Head.TabIndex = 19
        Me.Ck_Head.Text = "ヘッダー出力"
        Me.Ck_Head.UseVisualStyleBackColor = True
        '
        'FCsvOut
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(557, 145)
        Me.ControlBox = False
        Me.Controls.Add(Me.Ck_Head)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.txtCSVFile)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.txtCSVFolder)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FCsvOut"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ＣＳＶ出力"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents txtCSVFile As System.Windows.Forms.TextBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents txtCSVFolder As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents Ck_Head As System.Windows.Forms.CheckBox
End Class
