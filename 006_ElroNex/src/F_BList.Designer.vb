<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_BList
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Opt_Start = New System.Windows.Forms.RadioButton
        Me.Opt_include = New System.Windows.Forms.RadioButton
        Me.Opt_End = New System.Windows.Forms.RadioButton
        Me.Opt_equal = New System.Windows.Forms.RadioButton
        Me.Text_BName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Cmd_Sansyo = New System.Windows.Forms.Button
        Me.Cmd_Kernsaku = New System.Windows.Forms.Button
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.部品ファイル名 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ﾚﾍﾞﾙ = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ｲﾝｽﾀﾝｽNo = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.状態 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.表示 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.Cmd_Tikan = New System.Windows.Forms.Button
        Me.Cmd_Canvel = New System.Windows.Forms.Button
        Me.Cmd_Sakujyo = New System.Windows.Forms.Button
        Me.Cmd_Kirikae = New System.Windows.Forms.Button
        Me.Cmd_Config = New System.Windows.Forms.Button
        Me.ｲﾝｽﾀﾝｽ = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Opt_Start)
        Me.GroupBox1.Controls.Add(Me.Opt_include)
        Me.GroupBox1.Controls.Add(Me.Opt_End)
        Me.GroupBox1.Controls.Add(Me.Opt_equal)
        Me.GroupBox1.Location = New System.Drawing.Point(17, 41)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(327, 43)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "検索条件"
        '
        'Opt_Start
        '
        Me.Opt_Start.BackColor = System.Drawing.SystemColors.Control
        Me.Opt_Start.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt_Start.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt_Start.Location = New System.Drawing.Point(101, 13)
        Me.Opt_Start.Name = "Opt_Start"
        Me.Opt_Start.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt_Start.Size = New System.Drawing.Size(70, 22)
        Me.Opt_Start.TabIndex = 1
        Me.Opt_Start.TabStop = True
        Me.Opt_Start.Tag = "2"
        Me.Opt_Start.Text = "始まる"
        Me.Opt_Start.UseVisualStyleBackColor = False
        '
        'Opt_include
        '
        Me.Opt_include.BackColor = System.Drawing.SystemColors.Control
        Me.Opt_include.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt_include.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt_include.Location = New System.Drawing.Point(267, 12)
        Me.Opt_include.Name = "Opt_include"
        Me.Opt_include.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt_include.Size = New System.Drawing.Size(54, 25)
        Me.Opt_include.TabIndex = 3
        Me.Opt_include.TabStop = True
        Me.Opt_include.Tag = "4"
        Me.Opt_include.Text = "含む"
        Me.Opt_include.UseVisualStyleBackColor = False
        '
        'Opt_End
        '
        Me.Opt_End.BackColor = System.Drawing.SystemColors.Control
        Me.Opt_End.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt_End.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt_End.Location = New System.Drawing.Point(184, 12)
        Me.Opt_End.Name = "Opt_End"
        Me.Opt_End.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt_End.Size = New System.Drawing.Size(67, 25)
        Me.Opt_End.TabIndex = 2
        Me.Opt_End.TabStop = True
        Me.Opt_End.Tag = "3"
        Me.Opt_End.Text = "終わる"
        Me.Opt_End.UseVisualStyleBackColor = False
        '
        'Opt_equal
        '
        Me.Opt_equal.BackColor = System.Drawing.SystemColors.Control
        Me.Opt_equal.Checked = True
        Me.Opt_equal.Cursor = System.Windows.Forms.Cursors.Default
        Me.Opt_equal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Opt_equal.Location = New System.Drawing.Point(18, 14)
        Me.Opt_equal.Name = "Opt_equal"
        Me.Opt_equal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Opt_equal.Size = New System.Drawing.Size(61, 25)
        Me.Opt_equal.TabIndex = 0
        Me.Opt_equal.TabStop = True
        Me.Opt_equal.Tag = "1"
        Me.Opt_equal.Text = "等しい"
        Me.Opt_equal.UseVisualStyleBackColor = False
        '
        'Text_BName
        '
        Me.Text_BName.AcceptsReturn = True
        Me.Text_BName.BackColor = System.Drawing.SystemColors.Window
        Me.Text_BName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text_BName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text_BName.Location = New System.Drawing.Point(89, 12)
        Me.Text_BName.MaxLength = 0
        Me.Text_BName.Name = "Text_BName"
        Me.Text_BName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text_BName.Size = New System.Drawing.Size(255, 19)
        Me.Text_BName.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(15, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(81, 19)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "構成部品名"
        '
        'Cmd_Sansyo
        '
        Me.Cmd_Sansyo.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_Sansyo.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_Sansyo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_Sansyo.Location = New System.Drawing.Point(350, 9)
        Me.Cmd_Sansyo.Name = "Cmd_Sansyo"
        Me.Cmd_Sansyo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_Sansyo.Size = New System.Drawing.Size(49, 25)
        Me.Cmd_Sansyo.TabIndex = 1
        Me.Cmd_Sansyo.Text = "参照"
        Me.Cmd_Sansyo.UseVisualStyleBackColor = False
        '
        'Cmd_Kernsaku
        '
        Me.Cmd_Kernsaku.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_Kernsaku.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_Kernsaku.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_Kernsaku.Location = New System.Drawing.Point(350, 51)
        Me.Cmd_Kernsaku.Name = "Cmd_Kernsaku"
        Me.Cmd_Kernsaku.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_Kernsaku.Size = New System.Drawing.Size(49, 25)
        Me.Cmd_Kernsaku.TabIndex = 3
        Me.Cmd_Kernsaku.Text = "検索"
        Me.Cmd_Kernsaku.UseVisualStyleBackColor = False
        '
        'ListView1
        '
        Me.ListView1.CheckBoxes = True
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.部品ファイル名, Me.ﾚﾍﾞﾙ, Me.ｲﾝｽﾀﾝｽNo, Me.状態, Me.表示, Me.ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ, Me.ｲﾝｽﾀﾝｽ})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.Location = New System.Drawing.Point(17, 90)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(635, 414)
        Me.ListView1.TabIndex = 4
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        '部品ファイル名
        '
        Me.部品ファイル名.Text = "部品ファイル名"
        Me.部品ファイル名.Width = 180
        '
        'ﾚﾍﾞﾙ
        '
        Me.ﾚﾍﾞﾙ.Text = "ﾚﾍﾞﾙ"
        Me.ﾚﾍﾞﾙ.Width = 40
        '
        'ｲﾝｽﾀﾝｽNo
        '
        Me.ｲﾝｽﾀﾝｽNo.Text = "ｲﾝｽﾀﾝｽNo"
        Me.ｲﾝｽﾀﾝｽNo.Width = 70
        '
        '状態
        '
        Me.状態.Text = "状態"
        Me.状態.Width = 120
        '
        '表示
        '
        Me.表示.Text = "表示"
        '
        'ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ
        '
        Me.ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ.Text = "ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ"
        Me.ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ.Width = 130
        '
        'Cmd_Tikan
        '
        Me.Cmd_Tikan.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_Tikan.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_Tikan.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_Tikan.Location = New System.Drawing.Point(20, 523)
        Me.Cmd_Tikan.Name = "Cmd_Tikan"
        Me.Cmd_Tikan.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_Tikan.Size = New System.Drawing.Size(73, 33)
        Me.Cmd_Tikan.TabIndex = 5
        Me.Cmd_Tikan.Text = "置　換"
        Me.Cmd_Tikan.UseVisualStyleBackColor = False
        '
        'Cmd_Canvel
        '
        Me.Cmd_Canvel.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_Canvel.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_Canvel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_Canvel.Location = New System.Drawing.Point(579, 523)
        Me.Cmd_Canvel.Name = "Cmd_Canvel"
        Me.Cmd_Canvel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_Canvel.Size = New System.Drawing.Size(73, 33)
        Me.Cmd_Canvel.TabIndex = 9
        Me.Cmd_Canvel.Text = "終 了"
        Me.Cmd_Canvel.UseVisualStyleBackColor = False
        '
        'Cmd_Sakujyo
        '
        Me.Cmd_Sakujyo.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_Sakujyo.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_Sakujyo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_Sakujyo.Location = New System.Drawing.Point(118, 523)
        Me.Cmd_Sakujyo.Name = "Cmd_Sakujyo"
        Me.Cmd_Sakujyo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_Sakujyo.Size = New System.Drawing.Size(73, 33)
        Me.Cmd_Sakujyo.TabIndex = 6
        Me.Cmd_Sakujyo.Text = "削　除"
        Me.Cmd_Sakujyo.UseVisualStyleBackColor = False
        '
        'Cmd_Kirikae
        '
        Me.Cmd_Kirikae.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_Kirikae.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_Kirikae.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_Kirikae.Location = New System.Drawing.Point(216, 523)
        Me.Cmd_Kirikae.Name = "Cmd_Kirikae"
        Me.Cmd_Kirikae.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_Kirikae.Size = New System.Drawing.Size(73, 33)
        Me.Cmd_Kirikae.TabIndex = 7
        Me.Cmd_Kirikae.Text = "状態切替"
        Me.Cmd_Kirikae.UseVisualStyleBackColor = False
        '
        'Cmd_Config
        '
        Me.Cmd_Config.BackColor = System.Drawing.SystemColors.Control
        Me.Cmd_Config.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cmd_Config.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cmd_Config.Location = New System.Drawing.Point(314, 523)
        Me.Cmd_Config.Name = "Cmd_Config"
        Me.Cmd_Config.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cmd_Config.Size = New System.Drawing.Size(73, 33)
        Me.Cmd_Config.TabIndex = 8
        Me.Cmd_Config.Text = "　ｺﾝﾌｨｷﾞｭ　ﾚｰｼｮﾝ変更"
        Me.Cmd_Config.UseVisualStyleBackColor = False
        '
        'ｲﾝｽﾀﾝｽ
        '
        Me.ｲﾝｽﾀﾝｽ.Text = "ｲﾝｽﾀﾝｽ"
        Me.ｲﾝｽﾀﾝｽ.Width = 0
        '
        'F_BList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(669, 568)
        Me.Controls.Add(Me.Cmd_Config)
        Me.Controls.Add(Me.Cmd_Kirikae)
        Me.Controls.Add(Me.Cmd_Sakujyo)
        Me.Controls.Add(Me.Cmd_Tikan)
        Me.Controls.Add(Me.Cmd_Canvel)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.Cmd_Kernsaku)
        Me.Controls.Add(Me.Cmd_Sansyo)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Text_BName)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_BList"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "構成編集"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents Opt_Start As System.Windows.Forms.RadioButton
    Public WithEvents Opt_include As System.Windows.Forms.RadioButton
    Public WithEvents Opt_End As System.Windows.Forms.RadioButton
    Public WithEvents Opt_equal As System.Windows.Forms.RadioButton
    Public WithEvents Text_BName As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Cmd_Kernsaku As System.Windows.Forms.Button
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents 部品ファイル名 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ｲﾝｽﾀﾝｽNo As System.Windows.Forms.ColumnHeader
    Friend WithEvents 状態 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ As System.Windows.Forms.ColumnHeader
    Public WithEvents Cmd_Tikan As System.Windows.Forms.Button
    Public WithEvents Cmd_Canvel As System.Windows.Forms.Button
    Public WithEvents Cmd_Sakujyo As System.Windows.Forms.Button
    Public WithEvents Cmd_Kirikae As System.Windows.Forms.Button
    Public WithEvents Cmd_Config As System.Windows.Forms.Button
    Protected WithEvents Cmd_Sansyo As System.Windows.Forms.Button
    Friend WithEvents 表示 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ﾚﾍﾞﾙ As System.Windows.Forms.ColumnHeader
    Friend WithEvents ｲﾝｽﾀﾝｽ As System.Windows.Forms.ColumnHeader
End Class
