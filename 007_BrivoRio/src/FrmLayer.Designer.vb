Partial Class FrmLayer
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmLayer))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Cmd_実行 = New System.Windows.Forms.Button()
        Me.Cmd_中止 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.OptD2 = New System.Windows.Forms.RadioButton()
        Me.OptD1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.OptS2 = New System.Windows.Forms.RadioButton()
        Me.OptS1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TZokusei = New System.Windows.Forms.TextBox()
        Me.OptL3 = New System.Windows.Forms.RadioButton()
        Me.OptL2 = New System.Windows.Forms.RadioButton()
        Me.OptL1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Cmd_実行
        '
        Me.Cmd_実行.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_実行.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_実行.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Cmd_実行, "Cmd_実行")
        Me.Cmd_実行.Name = "Cmd_実行"
        Me.Cmd_実行.UseVisualStyleBackColor = False
        '
        'Cmd_中止
        '
        Me.Cmd_中止.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_中止.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_中止.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cmd_中止.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.Cmd_中止, "Cmd_中止")
        Me.Cmd_中止.Name = "Cmd_中止"
        Me.Cmd_中止.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.OptD2)
        Me.GroupBox1.Controls.Add(Me.OptD1)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'OptD2
        '
        resources.ApplyResources(Me.OptD2, "OptD2")
        Me.OptD2.Name = "OptD2"
        Me.OptD2.TabStop = True
        Me.OptD2.UseCompatibleTextRendering = True
        Me.OptD2.UseVisualStyleBackColor = True
        '
        'OptD1
        '
        resources.ApplyResources(Me.OptD1, "OptD1")
        Me.OptD1.Checked = True
        Me.OptD1.Name = "OptD1"
        Me.OptD1.TabStop = True
        Me.OptD1.UseCompatibleTextRendering = True
        Me.OptD1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.OptS2)
        Me.GroupBox2.Controls.Add(Me.OptS1)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'OptS2
        '
        resources.ApplyResources(Me.OptS2, "OptS2")
        Me.OptS2.Name = "OptS2"
        Me.OptS2.TabStop = True
        Me.OptS2.UseCompatibleTextRendering = True
        Me.OptS2.UseVisualStyleBackColor = True
        '
        'OptS1
        '
        resources.ApplyResources(Me.OptS1, "OptS1")
        Me.OptS1.Checked = True
        Me.OptS1.Name = "OptS1"
        Me.OptS1.TabStop = True
        Me.OptS1.UseCompatibleTextRendering = True
        Me.OptS1.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TZokusei)
        Me.GroupBox3.Controls.Add(Me.OptL3)
        Me.GroupBox3.Controls.Add(Me.OptL2)
        Me.GroupBox3.Controls.Add(Me.OptL1)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'TZokusei
        '
        resources.ApplyResources(Me.TZokusei, "TZokusei")
        Me.TZokusei.Name = "TZokusei"
        '
        'OptL3
        '
        resources.ApplyResources(Me.OptL3, "OptL3")
        Me.OptL3.Name = "OptL3"
        Me.OptL3.TabStop = True
        Me.OptL3.UseCompatibleTextRendering = True
        Me.OptL3.UseVisualStyleBackColor = True
        '
        'OptL2
        '
        resources.ApplyResources(Me.OptL2, "OptL2")
        Me.OptL2.Name = "OptL2"
        Me.OptL2.TabStop = True
        Me.OptL2.UseCompatibleTextRendering = True
        Me.OptL2.UseVisualStyleBackColor = True
        '
        'OptL1
        '
        resources.ApplyResources(Me.OptL1, "OptL1")
        Me.OptL1.Checked = True
        Me.OptL1.Name = "OptL1"
        Me.OptL1.TabStop = True
        Me.OptL1.UseCompatibleTextRendering = True
        Me.OptL1.UseVisualStyleBackColor = True
        '
        'FrmLayer
        '
        Me.AcceptButton = Me.Cmd_実行
        Me.AllowDrop = True
        resources.ApplyResources(Me, "$this")
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.Cmd_中止
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Cmd_中止)
        Me.Controls.Add(Me.Cmd_実行)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmLayer"
        Me.ShowIcon = False
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Cmd_実行 As System.Windows.Forms.Button
    Public WithEvents Cmd_中止 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents OptD2 As System.Windows.Forms.RadioButton
    Friend WithEvents OptD1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents OptS2 As System.Windows.Forms.RadioButton
    Friend WithEvents OptS1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TZokusei As System.Windows.Forms.TextBox
    Friend WithEvents OptL3 As System.Windows.Forms.RadioButton
    Friend WithEvents OptL2 As System.Windows.Forms.RadioButton
    Friend WithEvents OptL1 As System.Windows.Forms.RadioButton
End Class
