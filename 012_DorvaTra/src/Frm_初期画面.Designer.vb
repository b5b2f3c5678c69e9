' The main window of 連続変換 (Frm_初期画面), missing from this part and written for it on the model of the sibling
' part's list window (013_VeldeTra): only what the conversion jobs use. Toolbar1 keeps the indices the
' conversion code enables: 5 (hidden slot), 6 remove, 7 (hidden slot), 9 open in CAD.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_初期画面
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
    Public WithEvents Cmd_Cancel1 As System.Windows.Forms.Button
    Public WithEvents Cmd_Folder As System.Windows.Forms.Button
    Public WithEvents T_Msg As System.Windows.Forms.TextBox
    Public WithEvents ListView1 As System.Windows.Forms.ListView
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents SaveCheck As System.Windows.Forms.CheckBox
    Public WithEvents Toolbar1 As System.Windows.Forms.ToolStrip
    Public WithEvents _Toolbar1_Button1 As System.Windows.Forms.ToolStripButton
    Public WithEvents _Toolbar1_Button2 As System.Windows.Forms.ToolStripButton
    Public WithEvents _Toolbar1_Button3 As System.Windows.Forms.ToolStripButton
    Public WithEvents _Toolbar1_Button4 As System.Windows.Forms.ToolStripButton
    Public WithEvents _Toolbar1_Sep5 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents _Toolbar1_Sep6 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents _Toolbar1_Button7 As System.Windows.Forms.ToolStripButton
    Public WithEvents _Toolbar1_Sep8 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents _Toolbar1_Button9 As System.Windows.Forms.ToolStripButton
    Public WithEvents _Toolbar1_Button10 As System.Windows.Forms.ToolStripButton
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Public WithEvents m1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents m11 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents m19 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents m18 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents m2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents M21 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents m21B As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents m22 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents m23 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Public WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Cmd_Cancel1 = New System.Windows.Forms.Button
        Me.Cmd_Folder = New System.Windows.Forms.Button
        Me.T_Msg = New System.Windows.Forms.TextBox
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.Label1 = New System.Windows.Forms.Label
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.SaveCheck = New System.Windows.Forms.CheckBox
        Me.Toolbar1 = New System.Windows.Forms.ToolStrip
        Me._Toolbar1_Button1 = New System.Windows.Forms.ToolStripButton("新規")
        Me._Toolbar1_Button2 = New System.Windows.Forms.ToolStripButton("ファイル追加")
        Me._Toolbar1_Button3 = New System.Windows.Forms.ToolStripButton("フォルダ追加")
        Me._Toolbar1_Button4 = New System.Windows.Forms.ToolStripButton("保存先")
        Me._Toolbar1_Sep5 = New System.Windows.Forms.ToolStripSeparator
        Me._Toolbar1_Sep6 = New System.Windows.Forms.ToolStripSeparator
        Me._Toolbar1_Button7 = New System.Windows.Forms.ToolStripButton("解放")
        Me._Toolbar1_Sep8 = New System.Windows.Forms.ToolStripSeparator
        Me._Toolbar1_Button9 = New System.Windows.Forms.ToolStripButton("変換実行")
        Me._Toolbar1_Button10 = New System.Windows.Forms.ToolStripButton("CADで開く")
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me.m1 = New System.Windows.Forms.ToolStripMenuItem("ファイル(&F)")
        Me.m11 = New System.Windows.Forms.ToolStripMenuItem("新規(&N)")
        Me.m19 = New System.Windows.Forms.ToolStripMenuItem("変換実行(&C)...")
        Me.m18 = New System.Windows.Forms.ToolStripMenuItem("終了(&X)")
        Me.m2 = New System.Windows.Forms.ToolStripMenuItem("編集(&E)")
        Me.M21 = New System.Windows.Forms.ToolStripMenuItem("図面ファイルを追加(&A)...")
        Me.m21B = New System.Windows.Forms.ToolStripMenuItem("フォルダ単位追加(&B)...")
        Me.m22 = New System.Windows.Forms.ToolStripMenuItem("解放(&D)")
        Me.m23 = New System.Windows.Forms.ToolStripMenuItem("CADで開く(&O)")
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.SuspendLayout()
        '
        Me.m1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m11, Me.m19, Me.m18})
        Me.m2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.M21, Me.m21B, Me.m22, Me.m23})
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m1, Me.m2})
        Me.MainMenu1.Name = "MainMenu1"
        '
        ' Index: 0 new, 1 add file, 2 add folder, 3 output folder, 4 separator, 5 hidden slot, 6 remove,
        ' 7 hidden slot, 8 convert, 9 open in CAD.
        Me.Toolbar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._Toolbar1_Button1, Me._Toolbar1_Button2, Me._Toolbar1_Button3, Me._Toolbar1_Button4, Me._Toolbar1_Sep5, Me._Toolbar1_Sep6, Me._Toolbar1_Button7, Me._Toolbar1_Sep8, Me._Toolbar1_Button9, Me._Toolbar1_Button10})
        Me.Toolbar1.Name = "Toolbar1"
        Me._Toolbar1_Sep6.Visible = False
        Me._Toolbar1_Sep8.Visible = False
        '
        Me.Label1.Location = New System.Drawing.Point(16, 62)
        Me.Label1.Size = New System.Drawing.Size(60, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "保存先"
        '
        Me.Text1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Text1.Location = New System.Drawing.Point(80, 60)
        Me.Text1.Size = New System.Drawing.Size(560, 23)
        Me.Text1.Name = "Text1"
        Me.Text1.TabIndex = 1
        '
        Me.Cmd_Folder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cmd_Folder.Location = New System.Drawing.Point(648, 58)
        Me.Cmd_Folder.Size = New System.Drawing.Size(120, 27)
        Me.Cmd_Folder.Name = "Cmd_Folder"
        Me.Cmd_Folder.TabIndex = 2
        Me.Cmd_Folder.Text = "参照..."
        '
        Me.SaveCheck.Location = New System.Drawing.Point(80, 88)
        Me.SaveCheck.Size = New System.Drawing.Size(400, 23)
        Me.SaveCheck.Name = "SaveCheck"
        Me.SaveCheck.TabIndex = 3
        Me.SaveCheck.Text = "元の図面と同じフォルダに保存する"
        '
        Me.ListView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(16, 118)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(752, 380)
        Me.ListView1.TabIndex = 4
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        Me.T_Msg.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.T_Msg.BackColor = System.Drawing.Color.FromArgb(255, 255, 192)
        Me.T_Msg.ForeColor = System.Drawing.Color.Red
        Me.T_Msg.Location = New System.Drawing.Point(52, 280)
        Me.T_Msg.Name = "T_Msg"
        Me.T_Msg.ReadOnly = True
        Me.T_Msg.Size = New System.Drawing.Size(672, 27)
        Me.T_Msg.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.T_Msg.Visible = False
        '
        Me.Cmd_Cancel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cmd_Cancel1.Location = New System.Drawing.Point(660, 508)
        Me.Cmd_Cancel1.Name = "Cmd_Cancel1"
        Me.Cmd_Cancel1.Size = New System.Drawing.Size(108, 31)
        Me.Cmd_Cancel1.TabIndex = 5
        Me.Cmd_Cancel1.Text = "終了"
        '
        Me.OpenFileDialog1.Filter = "SolidWorks図面(*.slddrw)|*.slddrw"
        Me.OpenFileDialog1.Multiselect = True
        '
        Me.ClientSize = New System.Drawing.Size(784, 548)
        ' The smallest size the user can drag the window to; it opens at the recorded size once one is recorded.
        Me.MinimumSize = New System.Drawing.Size(600, 400)
        Me.Controls.Add(Me.T_Msg)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.SaveCheck)
        Me.Controls.Add(Me.Cmd_Folder)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Cmd_Cancel1)
        Me.Controls.Add(Me.Toolbar1)
        Me.Controls.Add(Me.MainMenu1)
        Me.MainMenuStrip = Me.MainMenu1
        Me.Name = "Frm_初期画面"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "連続変換"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
