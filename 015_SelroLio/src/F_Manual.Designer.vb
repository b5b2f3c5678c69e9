<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Manual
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
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.RadioButton7 = New System.Windows.Forms.RadioButton()
        Me.RadioButton8 = New System.Windows.Forms.RadioButton()
        Me.RadioButton9 = New System.Windows.Forms.RadioButton()
        Me.RadioButton10 = New System.Windows.Forms.RadioButton()
        Me.RadioButton11 = New System.Windows.Forms.RadioButton()
        Me.RadioButton12 = New System.Windows.Forms.RadioButton()
        Me.RadioButton13 = New System.Windows.Forms.RadioButton()
        Me.RadioButton14 = New System.Windows.Forms.RadioButton()
        Me.RadioButton15 = New System.Windows.Forms.RadioButton()
        Me.RadioButton16 = New System.Windows.Forms.RadioButton()
        Me.RadioButton17 = New System.Windows.Forms.RadioButton()
        Me.RadioButton18 = New System.Windows.Forms.RadioButton()
        Me.RadioButton19 = New System.Windows.Forms.RadioButton()
        Me.RadioButton20 = New System.Windows.Forms.RadioButton()
        Me.RadioButton21 = New System.Windows.Forms.RadioButton()
        Me.RadioButton22 = New System.Windows.Forms.RadioButton()
        Me.RadioButton23 = New System.Windows.Forms.RadioButton()
        Me.RadioButton24 = New System.Windows.Forms.RadioButton()
        Me.RadioButton25 = New System.Windows.Forms.RadioButton()
        Me.RadioButton26 = New System.Windows.Forms.RadioButton()
        Me.RadioButton27 = New System.Windows.Forms.RadioButton()
        Me.RadioButton28 = New System.Windows.Forms.RadioButton()
        Me.RadioButton29 = New System.Windows.Forms.RadioButton()
        Me.RadioButton30 = New System.Windows.Forms.RadioButton()
        Me.RadioButton31 = New System.Windows.Forms.RadioButton()
        Me.RadioButton32 = New System.Windows.Forms.RadioButton()
        Me.RadioButton33 = New System.Windows.Forms.RadioButton()
        Me.RadioButton34 = New System.Windows.Forms.RadioButton()
        Me.RadioButton35 = New System.Windows.Forms.RadioButton()
        Me.RadioButton36 = New System.Windows.Forms.RadioButton()
        Me.RadioButton37 = New System.Windows.Forms.RadioButton()
        Me.RadioButton38 = New System.Windows.Forms.RadioButton()
        Me.RadioButton39 = New System.Windows.Forms.RadioButton()
        Me.RadioButton40 = New System.Windows.Forms.RadioButton()
        Me.RadioButton41 = New System.Windows.Forms.RadioButton()
        Me.RadioButton42 = New System.Windows.Forms.RadioButton()
        Me.RadioButton43 = New System.Windows.Forms.RadioButton()
        Me.RadioButton44 = New System.Windows.Forms.RadioButton()
        Me.RadioButton45 = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button2
        '
        Me.Button2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Button2.Location = New System.Drawing.Point(526, 8)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(77, 32)
        Me.Button2.TabIndex = 23
        Me.Button2.Text = "ｷｬﾝｾﾙ"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Button1.Location = New System.Drawing.Point(385, 8)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(77, 32)
        Me.Button1.TabIndex = 22
        Me.Button1.Text = "表　示"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(32, 31)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(74, 16)
        Me.RadioButton1.TabIndex = 34
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "流用コピー"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(32, 72)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(141, 16)
        Me.RadioButton2.TabIndex = 35
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "コンフィギュレーション分解"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(32, 110)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(91, 16)
        Me.RadioButton3.TabIndex = 36
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "プロパティ管理"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(32, 147)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(91, 16)
        Me.RadioButton4.TabIndex = 37
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "プロパティ編集"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(32, 185)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(71, 16)
        Me.RadioButton5.TabIndex = 38
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.Text = "公差設定"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Location = New System.Drawing.Point(32, 224)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(75, 16)
        Me.RadioButton6.TabIndex = 39
        Me.RadioButton6.TabStop = True
        Me.RadioButton6.Text = "レイヤ振分"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'RadioButton7
        '
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Location = New System.Drawing.Point(32, 261)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(71, 16)
        Me.RadioButton7.TabIndex = 40
        Me.RadioButton7.TabStop = True
        Me.RadioButton7.Text = "自動採番"
        Me.RadioButton7.UseVisualStyleBackColor = True
        '
        'RadioButton8
        '
        Me.RadioButton8.AutoSize = True
        Me.RadioButton8.Location = New System.Drawing.Point(32, 300)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(115, 16)
        Me.RadioButton8.TabIndex = 41
        Me.RadioButton8.TabStop = True
        Me.RadioButton8.Text = "プロパティ別名保存"
        Me.RadioButton8.UseVisualStyleBackColor = True
        '
        'RadioButton9
        '
        Me.RadioButton9.AutoSize = True
        Me.RadioButton9.Location = New System.Drawing.Point(32, 338)
        Me.RadioButton9.Name = "RadioButton9"
        Me.RadioButton9.Size = New System.Drawing.Size(71, 16)
        Me.RadioButton9.TabIndex = 42
        Me.RadioButton9.TabStop = True
        Me.RadioButton9.Text = "連続変換"
        Me.RadioButton9.UseVisualStyleBackColor = True
        '
        'RadioButton10
        '
        Me.RadioButton10.AutoSize = True
        Me.RadioButton10.Location = New System.Drawing.Point(32, 376)
        Me.RadioButton10.Name = "RadioButton10"
        Me.RadioButton10.Size = New System.Drawing.Size(71, 16)
        Me.RadioButton10.TabIndex = 43
        Me.RadioButton10.TabStop = True
        Me.RadioButton10.Text = "連続印刷"
        Me.RadioButton10.UseVisualStyleBackColor = True
        '
        'RadioButton11
        '
        Me.RadioButton11.AutoSize = True
        Me.RadioButton11.Location = New System.Drawing.Point(264, 31)
        Me.RadioButton11.Name = "RadioButton11"
        Me.RadioButton11.Size = New System.Drawing.Size(95, 16)
        Me.RadioButton11.TabIndex = 53
        Me.RadioButton11.TabStop = True
        Me.RadioButton11.Text = "TIFF変換捺印"
        Me.RadioButton11.UseVisualStyleBackColor = True
        '
        'RadioButton12
        '
        Me.RadioButton12.AutoSize = True
        Me.RadioButton12.Location = New System.Drawing.Point(264, 72)
        Me.RadioButton12.Name = "RadioButton12"
        Me.RadioButton12.Size = New System.Drawing.Size(81, 16)
        Me.RadioButton12.TabIndex = 52
        Me.RadioButton12.TabStop = True
        Me.RadioButton12.Text = "スケッチ作成"
        Me.RadioButton12.UseVisualStyleBackColor = True
        '
        'RadioButton13
        '
        Me.RadioButton13.AutoSize = True
        Me.RadioButton13.Location = New System.Drawing.Point(264, 110)
        Me.RadioButton13.Name = "RadioButton13"
        Me.RadioButton13.Size = New System.Drawing.Size(71, 16)
        Me.RadioButton13.TabIndex = 51
        Me.RadioButton13.TabStop = True
        Me.RadioButton13.Text = "構成編集"
        Me.RadioButton13.UseVisualStyleBackColor = True
        '
        'RadioButton14
        '
        Me.RadioButton14.AutoSize = True
        Me.RadioButton14.Location = New System.Drawing.Point(264, 147)
        Me.RadioButton14.Name = "RadioButton14"
        Me.RadioButton14.Size = New System.Drawing.Size(141, 16)
        Me.RadioButton14.TabIndex = 50
        Me.RadioButton14.TabStop = True
        Me.RadioButton14.Text = "簡易コストシミュレーション"
        Me.RadioButton14.UseVisualStyleBackColor = True
        '
        'RadioButton15
        '
        Me.RadioButton15.AutoSize = True
        Me.RadioButton15.Location = New System.Drawing.Point(264, 185)
        Me.RadioButton15.Name = "RadioButton15"
        Me.RadioButton15.Size = New System.Drawing.Size(119, 16)
        Me.RadioButton15.TabIndex = 49
        Me.RadioButton15.TabStop = True
        Me.RadioButton15.Text = "穴寸法テキスト編集"
        Me.RadioButton15.UseVisualStyleBackColor = True
        '
        'RadioButton16
        '
        Me.RadioButton16.AutoSize = True
        Me.RadioButton16.Location = New System.Drawing.Point(264, 224)
        Me.RadioButton16.Name = "RadioButton16"
        Me.RadioButton16.Size = New System.Drawing.Size(106, 16)
        Me.RadioButton16.TabIndex = 48
        Me.RadioButton16.TabStop = True
        Me.RadioButton16.Text = "ボルト位置チェック"
        Me.RadioButton16.UseVisualStyleBackColor = True
        '
        'RadioButton17
        '
        Me.RadioButton17.AutoSize = True
        Me.RadioButton17.Location = New System.Drawing.Point(264, 261)
        Me.RadioButton17.Name = "RadioButton17"
        Me.RadioButton17.Size = New System.Drawing.Size(94, 16)
        Me.RadioButton17.TabIndex = 47
        Me.RadioButton17.TabStop = True
        Me.RadioButton17.Text = "ボルト径チェック"
        Me.RadioButton17.UseVisualStyleBackColor = True
        '
        'RadioButton18
        '
        Me.RadioButton18.AutoSize = True
        Me.RadioButton18.Location = New System.Drawing.Point(264, 300)
        Me.RadioButton18.Name = "RadioButton18"
        Me.RadioButton18.Size = New System.Drawing.Size(119, 16)
        Me.RadioButton18.TabIndex = 46
        Me.RadioButton18.TabStop = True
        Me.RadioButton18.Text = "図面属性一括変更"
        Me.RadioButton18.UseVisualStyleBackColor = True
        '
        'RadioButton19
        '
        Me.RadioButton19.AutoSize = True
        Me.RadioButton19.Location = New System.Drawing.Point(264, 338)
        Me.RadioButton19.Name = "RadioButton19"
        Me.RadioButton19.Size = New System.Drawing.Size(71, 16)
        Me.RadioButton19.TabIndex = 45
        Me.RadioButton19.TabStop = True
        Me.RadioButton19.Text = "DSM作成"
        Me.RadioButton19.UseVisualStyleBackColor = True
        '
        'RadioButton20
        '
        Me.RadioButton20.AutoSize = True
        Me.RadioButton20.Location = New System.Drawing.Point(265, 376)
        Me.RadioButton20.Name = "RadioButton20"
        Me.RadioButton20.Size = New System.Drawing.Size(88, 16)
        Me.RadioButton20.TabIndex = 44
        Me.RadioButton20.TabStop = True
        Me.RadioButton20.Text = "連続変換３Ｄ"
        Me.RadioButton20.UseVisualStyleBackColor = True
        '
        'RadioButton21
        '
        Me.RadioButton21.AutoSize = True
        Me.RadioButton21.Location = New System.Drawing.Point(455, 31)
        Me.RadioButton21.Name = "RadioButton21"
        Me.RadioButton21.Size = New System.Drawing.Size(59, 16)
        Me.RadioButton21.TabIndex = 63
        Me.RadioButton21.TabStop = True
        Me.RadioButton21.Text = "予備21"
        Me.RadioButton21.UseVisualStyleBackColor = True
        Me.RadioButton21.Visible = False
        '
        'RadioButton22
        '
        Me.RadioButton22.AutoSize = True
        Me.RadioButton22.Location = New System.Drawing.Point(455, 72)
        Me.RadioButton22.Name = "RadioButton22"
        Me.RadioButton22.Size = New System.Drawing.Size(59, 16)
        Me.RadioButton22.TabIndex = 62
        Me.RadioButton22.TabStop = True
        Me.RadioButton22.Text = "予備22"
        Me.RadioButton22.UseVisualStyleBackColor = True
        Me.RadioButton22.Visible = False
        '
        'RadioButton23
        '
        Me.RadioButton23.AutoSize = True
        Me.RadioButton23.Location = New System.Drawing.Point(455, 110)
        Me.RadioButton23.Name = "RadioButton23"
        Me.RadioButton23.Size = New System.Drawing.Size(59, 16)
        Me.RadioButton23.TabIndex = 61
        Me.RadioButton23.TabStop = True
        Me.RadioButton23.Text = "予備23"
        Me.RadioButton23.UseVisualStyleBackColor = True
        Me.RadioButton23.Visible = False
        '
        'RadioButton24
        '
        Me.RadioButton24.AutoSize = True
        Me.RadioButton24.Location = New System.Drawing.Point(455, 147)
        Me.RadioButton24.Name = "RadioButton24"
        Me.RadioButton24.Size = New System.Drawing.Size(59, 16)
        Me.RadioButton24.TabIndex = 60
        Me.RadioButton24.TabStop = True
        Me.RadioButton24.Text = "予備24"
        Me.RadioButton24.UseVisualStyleBackColor = True
        Me.RadioButton24.Visible = False
        '
        'RadioButton25
        '
        Me.RadioButton25.AutoSize = True
        Me.RadioButton25.Location = New System.Drawing.Point(455, 185)
        Me.RadioButton25.Name = "RadioButton25"
        Me.RadioButton25.Size = New System.Drawing.Size(59, 16)
        Me.RadioButton25.TabIndex = 59
        Me.RadioButton25.TabStop = True
        Me.RadioButton25.Text = "予備25"
        Me.RadioButton25.UseVisualStyleBackColor = True
        Me.RadioButton25.Visible = False
        '
        'RadioButton26
        '
        Me.RadioButton26.AutoSize = True
        Me.RadioButton26.Location = New System.Drawing.Point(455, 224)
        Me.RadioButton26.Name = "RadioButton26"
        Me.RadioButton26.Size = New System.Drawing.Size(59, 16)
        Me.RadioButton26.TabIndex = 58
        Me.RadioButton26.TabStop = True
        Me.RadioButton26.Text = "予備26"
        Me.RadioButton26.UseVisualStyleBackColor = True
        Me.RadioButton26.Visible = False
        '
        'RadioButton27
        '
        Me.RadioButton27.AutoSize = True
        Me.RadioButton27.Location = New System.Drawing.Point(455, 261)
        Me.RadioButton27.Name = "RadioButton27"
        Me.RadioButton27.Size = New System.Drawing.Size(59, 16)
        Me.RadioButton27.TabIndex = 57
        Me.RadioButton27.TabStop = True
        Me.RadioButton27.Text = "予備27"
        Me.RadioButton27.UseVisualStyleBackColor = True
        Me.RadioButton27.Visible = False
        '
        'RadioButton28
        '
        Me.RadioButton28.AutoSize = True
        Me.RadioButton28.Location = New System.Drawing.Point(455, 300)
        Me.RadioButton28.Name = "RadioButton28"
        Me.RadioButton28.Size = New System.Drawing.Size(59, 16)
        Me.RadioButton28.TabIndex = 56
        Me.RadioButton28.TabStop = True
        Me.RadioButton28.Text = "予備28"
        Me.RadioButton28.UseVisualStyleBackColor = True
        Me.RadioButton28.Visible = False
        '
        'RadioButton29
        '
        Me.RadioButton29.AutoSize = True
        Me.RadioButton29.Location = New System.Drawing.Point(455, 338)
        Me.RadioButton29.Name = "RadioButton29"
        Me.RadioButton29.Size = New System.Drawing.Size(59, 16)
        Me.RadioButton29.TabIndex = 55
        Me.RadioButton29.TabStop = True
        Me.RadioButton29.Text = "予備29"
        Me.RadioButton29.UseVisualStyleBackColor = True
        Me.RadioButton29.Visible = False
        '
        'RadioButton30
        '
        Me.RadioButton30.AutoSize = True
        Me.RadioButton30.Location = New System.Drawing.Point(456, 376)
        Me.RadioButton30.Name = "RadioButton30"
        Me.RadioButton30.Size = New System.Drawing.Size(59, 16)
        Me.RadioButton30.TabIndex = 54
        Me.RadioButton30.TabStop = True
        Me.RadioButton30.Text = "予備30"
        Me.RadioButton30.UseVisualStyleBackColor = True
        Me.RadioButton30.Visible = False
        '
        'RadioButton31
        '
        Me.RadioButton31.AutoSize = True
        Me.RadioButton31.Location = New System.Drawing.Point(547, 31)
        Me.RadioButton31.Name = "RadioButton31"
        Me.RadioButton31.Size = New System.Drawing.Size(59, 16)
        Me.RadioButton31.TabIndex = 73
        Me.RadioButton31.TabStop = True
        Me.RadioButton31.Text = "予備31"
        Me.RadioButton31.UseVisualStyleBackColor = True
        Me.RadioButton31.Visible = False
        '
        'RadioButton32
        '
        Me.RadioButton32.AutoSize = True
        Me.RadioButton32.Location = New System.Drawing.Point(547, 72)
        Me.RadioButton32.Name = "RadioButton32"
        Me.RadioButton32.Size = New System.Drawing.Size(59, 16)
        Me.RadioButton32.TabIndex = 72
        Me.RadioButton32.TabStop = True
        Me.RadioButton32.Text = "予備32"
        Me.RadioButton32.UseVisualStyleBackColor = True
        Me.RadioButton32.Visible = False
        '
        'RadioButton33
        '
        Me.RadioButton33.AutoSize = True
        Me.RadioButton33.Location = New System.Drawing.Point(547, 110)
        Me.RadioButton33.Name = "RadioButton33"
        Me.RadioButton33.Size = New System.Drawing.Size(59, 16)
        Me.RadioButton33.TabIndex = 71
        Me.RadioButton33.TabStop = True
        Me.RadioButton33.Text = "予備33"
        Me.RadioButton33.UseVisualStyleBackColor = True
        Me.RadioButton33.Visible = False
        '
        'RadioButton34
        '
        Me.RadioButton34.AutoSize = True
        Me.RadioButton34.Location = New System.Drawing.Point(547, 147)
        Me.RadioButton34.Name = "RadioButton34"
        Me.RadioButton34.Size = New System.Drawing.Size(59, 16)
        Me.RadioButton34.TabIndex = 70
        Me.RadioButton34.TabStop = True
        Me.RadioButton34.Text = "予備34"
        Me.RadioButton34.UseVisualStyleBackColor = True
        Me.RadioButton34.Visible = False
        '
        'RadioButton35
        '
        Me.RadioButton35.AutoSize = True
        Me.RadioButton35.Location = New System.Drawing.Point(547, 185)
        Me.RadioButton35.Name = "RadioButton35"
        Me.RadioButton35.Size = New System.Drawing.Size(59, 16)
        Me.RadioButton35.TabIndex = 69
        Me.RadioButton35.TabStop = True
        Me.RadioButton35.Text = "予備35"
        Me.RadioButton35.UseVisualStyleBackColor = True
        Me.RadioButton35.Visible = False
        '
        'RadioButton36
        '
        Me.RadioButton36.AutoSize = True
        Me.RadioButton36.Location = New System.Drawing.Point(547, 224)
        Me.RadioButton36.Name = "RadioButton36"
        Me.RadioButton36.Size = New System.Drawing.Size(59, 16)
        Me.RadioButton36.TabIndex = 68
        Me.RadioButton36.TabStop = True
        Me.RadioButton36.Text = "予備36"
        Me.RadioButton36.UseVisualStyleBackColor = True
        Me.RadioButton36.Visible = False
        '
        'RadioButton37
        '
        Me.RadioButton37.AutoSize = True
        Me.RadioButton37.Location = New System.Drawing.Point(547, 261)
        Me.RadioButton37.Name = "RadioButton37"
        Me.RadioButton37.Size = New System.Drawing.Size(59, 16)
        Me.RadioButton37.TabIndex = 67
        Me.RadioButton37.TabStop = True
        Me.RadioButton37.Text = "予備37"
        Me.RadioButton37.UseVisualStyleBackColor = True
        Me.RadioButton37.Visible = False
        '
        'RadioButton38
        '
        Me.RadioButton38.AutoSize = True
        Me.RadioButton38.Location = New System.Drawing.Point(547, 300)
        Me.RadioButton38.Name = "RadioButton38"
        Me.RadioButton38.Size = New System.Drawing.Size(59, 16)
        Me.RadioButton38.TabIndex = 66
        Me.RadioButton38.TabStop = True
        Me.RadioButton38.Text = "予備38"
        Me.RadioButton38.UseVisualStyleBackColor = True
        Me.RadioButton38.Visible = False
        '
        'RadioButton39
        '
        Me.RadioButton39.AutoSize = True
        Me.RadioButton39.Location = New System.Drawing.Point(547, 338)
        Me.RadioButton39.Name = "RadioButton39"
        Me.RadioButton39.Size = New System.Drawing.Size(59, 16)
        Me.RadioButton39.TabIndex = 65
        Me.RadioButton39.TabStop = True
        Me.RadioButton39.Text = "予備39"
        Me.RadioButton39.UseVisualStyleBackColor = True
        Me.RadioButton39.Visible = False
        '
        'RadioButton40
        '
        Me.RadioButton40.AutoSize = True
        Me.RadioButton40.Location = New System.Drawing.Point(548, 376)
        Me.RadioButton40.Name = "RadioButton40"
        Me.RadioButton40.Size = New System.Drawing.Size(59, 16)
        Me.RadioButton40.TabIndex = 64
        Me.RadioButton40.TabStop = True
        Me.RadioButton40.Text = "予備40"
        Me.RadioButton40.UseVisualStyleBackColor = True
        Me.RadioButton40.Visible = False
        '
        'RadioButton41
        '
        Me.RadioButton41.AutoSize = True
        Me.RadioButton41.Location = New System.Drawing.Point(608, 31)
        Me.RadioButton41.Name = "RadioButton41"
        Me.RadioButton41.Size = New System.Drawing.Size(59, 16)
        Me.RadioButton41.TabIndex = 78
        Me.RadioButton41.TabStop = True
        Me.RadioButton41.Text = "予備41"
        Me.RadioButton41.UseVisualStyleBackColor = True
        Me.RadioButton41.Visible = False
        '
        'RadioButton42
        '
        Me.RadioButton42.AutoSize = True
        Me.RadioButton42.Location = New System.Drawing.Point(608, 72)
        Me.RadioButton42.Name = "RadioButton42"
        Me.RadioButton42.Size = New System.Drawing.Size(59, 16)
        Me.RadioButton42.TabIndex = 77
        Me.RadioButton42.TabStop = True
        Me.RadioButton42.Text = "予備42"
        Me.RadioButton42.UseVisualStyleBackColor = True
        Me.RadioButton42.Visible = False
        '
        'RadioButton43
        '
        Me.RadioButton43.AutoSize = True
        Me.RadioButton43.Location = New System.Drawing.Point(608, 110)
        Me.RadioButton43.Name = "RadioButton43"
        Me.RadioButton43.Size = New System.Drawing.Size(59, 16)
        Me.RadioButton43.TabIndex = 76
        Me.RadioButton43.TabStop = True
        Me.RadioButton43.Text = "予備43"
        Me.RadioButton43.UseVisualStyleBackColor = True
        Me.RadioButton43.Visible = False
        '
        'RadioButton44
        '
        Me.RadioButton44.AutoSize = True
        Me.RadioButton44.Location = New System.Drawing.Point(608, 147)
        Me.RadioButton44.Name = "RadioButton44"
        Me.RadioButton44.Size = New System.Drawing.Size(59, 16)
        Me.RadioButton44.TabIndex = 75
        Me.RadioButton44.TabStop = True
        Me.RadioButton44.Text = "予備44"
        Me.RadioButton44.UseVisualStyleBackColor = True
        Me.RadioButton44.Visible = False
        '
        'RadioButton45
        '
        Me.RadioButton45.AutoSize = True
        Me.RadioButton45.Location = New System.Drawing.Point(608, 185)
        Me.RadioButton45.Name = "RadioButton45"
        Me.RadioButton45.Size = New System.Drawing.Size(59, 16)
        Me.RadioButton45.TabIndex = 74
        Me.RadioButton45.TabStop = True
        Me.RadioButton45.Text = "予備45"
        Me.RadioButton45.UseVisualStyleBackColor = True
        Me.RadioButton45.Visible = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Button2, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Button1, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 425)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(706, 48)
        Me.TableLayoutPanel1.TabIndex = 79
        '
        'F_Manual
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(706, 473)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.RadioButton41)
        Me.Controls.Add(Me.RadioButton42)
        Me.Controls.Add(Me.RadioButton43)
        Me.Controls.Add(Me.RadioButton44)
        Me.Controls.Add(Me.RadioButton45)
        Me.Controls.Add(Me.RadioButton31)
        Me.Controls.Add(Me.RadioButton32)
        Me.Controls.Add(Me.RadioButton33)
        Me.Controls.Add(Me.RadioButton34)
        Me.Controls.Add(Me.RadioButton35)
        Me.Controls.Add(Me.RadioButton36)
        Me.Controls.Add(Me.RadioButton37)
        Me.Controls.Add(Me.RadioButton38)
        Me.Controls.Add(Me.RadioButton39)
        Me.Controls.Add(Me.RadioButton40)
        Me.Controls.Add(Me.RadioButton21)
        Me.Controls.Add(Me.RadioButton22)
        Me.Controls.Add(Me.RadioButton23)
        Me.Controls.Add(Me.RadioButton24)
        Me.Controls.Add(Me.RadioButton25)
        Me.Controls.Add(Me.RadioButton26)
        Me.Controls.Add(Me.RadioButton27)
        Me.Controls.Add(Me.RadioButton28)
        Me.Controls.Add(Me.RadioButton29)
        Me.Controls.Add(Me.RadioButton30)
        Me.Controls.Add(Me.RadioButton11)
        Me.Controls.Add(Me.RadioButton12)
        Me.Controls.Add(Me.RadioButton13)
        Me.Controls.Add(Me.RadioButton14)
        Me.Controls.Add(Me.RadioButton15)
        Me.Controls.Add(Me.RadioButton16)
        Me.Controls.Add(Me.RadioButton17)
        Me.Controls.Add(Me.RadioButton18)
        Me.Controls.Add(Me.RadioButton19)
        Me.Controls.Add(Me.RadioButton20)
        Me.Controls.Add(Me.RadioButton10)
        Me.Controls.Add(Me.RadioButton9)
        Me.Controls.Add(Me.RadioButton8)
        Me.Controls.Add(Me.RadioButton7)
        Me.Controls.Add(Me.RadioButton6)
        Me.Controls.Add(Me.RadioButton5)
        Me.Controls.Add(Me.RadioButton4)
        Me.Controls.Add(Me.RadioButton3)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_Manual"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "コレクションキットマニュアル表示"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton10 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton11 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton12 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton13 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton14 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton15 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton16 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton17 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton18 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton19 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton20 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton21 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton22 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton23 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton24 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton25 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton26 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton27 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton28 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton29 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton30 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton31 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton32 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton33 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton34 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton35 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton36 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton37 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton38 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton39 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton40 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton41 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton42 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton43 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton44 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton45 As System.Windows.Forms.RadioButton
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
End Class
