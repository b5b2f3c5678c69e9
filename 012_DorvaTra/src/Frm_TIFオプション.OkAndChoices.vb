' Holds the conversion options dialog. Its OK button checks the chosen output format (DXF, DWG,
' TIFF, PDF or eDrawings) and its options against the SolidWorks version value SWVer. It then sets
' SolidWorks preferences and module-level state (g_Multi, g_LayerDel, Dstyle, FS, FileNo), writes
' the settings through SetINI and an OptionCheck routine, and closes itself. Next it converts each
' row of Frm_Main.ListView1 through Make_PDF, writing OK or NG in column 3 and a log file beside
' the program. The other handlers only show, hide or enable controls and reject invalid TIFF
' colour and compression pairs.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swpublished

Partial Friend Class Frm_TIFオプション
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns early on any failed check, before SolidWorks preferences, the log or the list are
    ''' touched. Once those checks pass, the preferences are set, the form is hidden and the list
    ''' statuses are reset, and all of that happens before the conversion loop starts.
    ''' </summary>
    Private Sub OkCmd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OkCmd.Click
        Dim F_Format As Short            '出力形式（1=DXF,2=DWG,3=TIFF,4=PDF,5=edrwg）
        Dim Fname1 As String 'フォルダ＆フルパスファイル名
        Dim Fname As String 'フォルダなしファイル名
        Dim TFD As String    '拡張子
        Dim MsgRes As Boolean '変換失敗有
        Dim Fso As String

        Dim Ret As Integer
        Dim MsgRet
        Dim iOrgUnit As Boolean
        Dim i As Integer
        Dim Max_List As Integer
        Dim Select_Folder As String
        Dim OrgPath As String
        Dim DLL_Msg As String
        Dim DLL_Sel As Integer
        Dim TIF_Slect(2) As Boolean
        Dim Ct As Integer

        DLL_Msg = ""


        ' With SWVer equal to 31, TIFF output with TMSheet_1 selected is refused at once, before
        ' any other check runs.
        If SWVer = 31 And (Op_3.Checked = True) And (TMSheet_1.Checked) Then
            MsgBox("SOLIDWORKS2023では「全てのシートを1つのファイルへ出力」以外を選択してください", MsgBoxStyle.Information, "連続変換ツール/TIFF変換")
            Exit Sub
        End If


        ' Stops when Frm_Main.fncCheckOpenFile reports False. The comment beside it says this
        ' check is for documents still open in SolidWorks.
        If Frm_Main.fncCheckOpenFile = False Then Exit Sub  'solidworks上に開いているファイルがないか確認する。
        '拡張子の設定
        TFD = ""
        If Op_1.Checked = True Then
            TFD = ".dxf"
        ElseIf Op_2.Checked = True Then
            TFD = ".dwg"
        ElseIf Op_3.Checked = True Then
            TFD = ".tif"
        ElseIf Op_4.Checked = True Then
            TFD = ".pdf"
        Else
            TFD = ".edrw"
        End If

        ' TFD holds only the extension for FileCheck. The same extension is set again later into
        ' the shared Dstyle, which is what Make_PDF receives.
        If FileCheck(TFD) = False Then
            Exit Sub
        End If

        ' When saving beside the source files, every row needs a folder in column 1. One blank row
        ' aborts the run, so later code under this option never sees a blank row.
        If Frm_Main.SaveCheck.Checked = True Then
            'チェックしている？
            Ct = 0
            For Ct = 0 To Frm_Main.ListView1.Items.Count - 1
                If Trim(Frm_Main.ListView1.Items(Ct).SubItems(1).Text) = "" Then
                    MsgBox("PDMWorksのファイルが選択されています。" & vbLf & _
                    "元データと同一フォルダへ保存ができません。", vbCritical, "保存先警告")
                    Exit Sub
                End If
            Next Ct
        End If


        ' g_Multi picks the sheet handling: 0 is the default, and 1 and 2 are set from the
        ' per-format sheet radio buttons. For TIFF, 2 means all sheets in one file; for eDrawings,
        ' EMSheet_1 gives 2 and EMSheet_2 gives 1.
        g_Multi = 0
        g_LayerDel = False

        Dim Frm_Main_Start As Date                      'ログに出力

        Frm_Main_Start = Now

        FS = CreateObject("Scripting.FileSystemObject")
        Fso = Frm_Main.Text1.Text

        If Op_1.Checked = True Then
            F_Format = 1            '１＝ＤＸＦ
            Dstyle = ".dxf"
            If MSheet_0.Checked Then
                g_Multi = 1
            End If
            If MSheet_1.Checked Then
                g_Multi = 2
            End If
        ElseIf Op_2.Checked = True Then
            F_Format = 2            '２＝ＤＷＧ
            Dstyle = ".dwg"
            If MSheet_0.Checked Then
                g_Multi = 1
            End If
            If MSheet_1.Checked Then
                g_Multi = 2
            End If
        ElseIf Op_3.Checked = True Then
            ' The count in Text1 is checked only while Text1 is enabled, which is while Check1 is
            ' unchecked. Val of empty or non-numeric text is 0, so "abc" is rejected the same as
            ' "".
            If Text1.Enabled = True And (Val(Text1.Text) < 1 Or Val(Text1.Text) > 1000 Or Text1.Text = "") Then
                MsgBox("1から1000までの整数を入力してください", MsgBoxStyle.Information)
                Text1.Focus()
                Exit Sub
            End If
            F_Format = 3            '３＝ＴＩＦ
            ' Sheet options apply only when Int(SWVer) is 18 or more. Below that g_Multi stays 0,
            ' and toggles 405 and 406 are not touched later.
            If Int(SWVer) >= 18 Then
                g_Multi = 0
                'SW2013    複数シート　単独　一種類であれば
                If TMSheet_2.Checked Then
                    g_Multi = 1
                End If
                ' Output of all sheets to one file refuses any target folder containing a space.
                ' That is column 1 of every row when saving beside the sources, otherwise the
                ' folder typed in Frm_Main.Text1.
                If TMSheet_1.Checked Then       '全シートを一つのファイルへ出力
                    '渡されたパスにスペースがはいっていないかチェックする
                    If Frm_Main.SaveCheck.Checked = True Then
                        'チェックしている？
                        For Each LISUBITEM As ListViewItem In Frm_Main.ListView1.Items
                            If InStr(LISUBITEM.SubItems(1).Text, " ") > 0 Then
                                MsgBox("全てのシートを一つのファイルに出力する場合は、半角スペースを含まないフォルダを指定してください", MsgBoxStyle.Information)
                                TMSheet_1.Focus()
                                Exit Sub
                            End If
                        Next
                    Else
                        If InStr(Fso, " ") > 0 Then
                            MsgBox("全てのシートを一つのファイルに出力する場合は、半角スペースを含まないフォルダを指定してください", MsgBoxStyle.Information)
                            TMSheet_1.Focus()
                            Exit Sub
                        End If
                    End If


                    g_Multi = 2
                End If
            End If
            Dstyle = ".tif"
        ElseIf Op_4.Checked = True Then
            F_Format = 4            '４＝ＰＤＦ
            Dstyle = ".pdf"
            g_Multi = 0
            If PMSHeet_1.Checked Then
                g_Multi = 1
            End If
            If PMSHeet_2.Checked Then
                g_Multi = 2
            End If
        Else
            F_Format = 5            '５＝eEdrawing
            g_Multi = 0
            If Int(SWVer) >= 16 Then
                If EMSheet_1.Checked Then
                    g_Multi = 2
                End If
                If EMSheet_2.Checked Then
                    g_Multi = 1
                End If
            End If
            Dstyle = ".edrw"
        End If
        'DXF DWG　の不可視レイヤの表示(DLL)
        If F_Format <= 2 Then
            If Ch_User.Checked = True And Trim(T_Map.Text) = "" Then
                MsgBox("マップファイルを指定してください", MsgBoxStyle.Information)
                Exit Sub
            End If
            If Frame4.Visible = True And Ch_Merge.CheckState = CheckState.Checked Then
                If Not IsNumeric(MDist.Text) Then
                    MsgBox("マージ間隔は数字で入力してください", MsgBoxStyle.Information)
                    MDist.Focus()
                    Exit Sub
                End If
            End If
        End If

        'TIFオプション2013
        If F_Format = 3 Then
            If Int(SWVer) >= 18 Then
                'SW2013オプションの設定をレジストリから
                TIF_Slect(0) = swApplication.GetUserPreferenceToggle(405)
                TIF_Slect(1) = swApplication.GetUserPreferenceToggle(406)

                If g_Multi = 2 Then
                    'ページごとに分割するオプションをTrue
                    swApplication.SetUserPreferenceToggle(405, True)
                Else
                    'ページごとのオプションをFlase
                    swApplication.SetUserPreferenceToggle(405, False)
                End If

                If Option2.Checked = True Then
                    swApplication.SetUserPreferenceToggle(406, False)
                Else
                    swApplication.SetUserPreferenceToggle(406, True)
                End If
            End If
        ElseIf F_Format = 5 Then
            If Int(SWVer) >= 16 Then
                If g_Multi = 2 Then
                    ' For eDrawings with Int(SWVer) of 16 or more, integer preference 237 gets 2
                    ' when g_Multi is 2 and 1 otherwise. Unlike the TIFF toggles, its earlier
                    ' value is not saved or restored.
                    swApplication.SetUserPreferenceIntegerValue(237, 2)        'SW2010オプションの設定をレジストリへ
                Else
                    swApplication.SetUserPreferenceIntegerValue(237, 1)        'SW2010オプションの設定をレジストリへ
                End If
            End If
        End If
        ' Toggle 90 is switched on for every format and is not reset afterwards.
        swApplication.SetUserPreferenceToggle(90, True)

        Me.Visible = False

        Frm_Main.T_Msg.Visible = True
        Dim Msg_Sv As String
        Msg_Sv = "変換が終了するまでSolidworksを操作しないで下さい。"
        Frm_Main.T_Msg.Text = Msg_Sv
        Frm_Main.Activate()
        Frm_Main.Refresh()

        '前回の結果を消す
        Max_List = Frm_Main.ListView1.Items.Count
        ' Column 3 holds the conversion status. Each row either has it blanked or gets a blank
        ' subitem inserted, so later writes by index 3 always find an existing cell.
        For i = 0 To Max_List - 1
            If Frm_Main.ListView1.Items(i).SubItems.Count > 3 Then
                Frm_Main.ListView1.Items(i).SubItems(3).Text = ""
            Else
                Frm_Main.ListView1.Items(i).SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, "")) '変換の状況
            End If
        Next

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' SetINI writes the settings for the chosen format and then one OptionCheck routine runs
        ' for that format. For PDF that call happens only when Int(SWVer) is above 13.
        SetINI(F_Format) 'iniファイルの作成
        If F_Format = 1 Or F_Format = 2 Then
            OptionCheck1()

        ElseIf F_Format = 3 Then
            OptionCheck3()
        ElseIf F_Format = 4 Then
            If Int(SWVer) > 13 Then
                OptionCheck2()
            End If
        Else
            OptionCheck4()
        End If
        ' Closing the form does not end this handler. The log and conversion steps below still run
        ' to completion.
        Me.Close()                              'フォームをクローズ

        'エラー発生したときの処理へ飛ぶ
        On Error GoTo Err_CLOSE

        'log出力
        FileNo = FreeFile()     'ファイル番号
        ' OpenMode.Output recreates the log on every run, so it holds only the latest batch.
        FileOpen(FileNo, My.Application.Info.DirectoryPath & "\連続変換.log", OpenMode.Output)
        PrintLine(FileNo, Frm_Main_Start & "　変換開始")
        'PDMWorksじゃない場合はフォルダを作成しない

        If Frm_Main.SaveCheck.Checked = False Then
            ' Normalises the typed folder so Fso ends with a backslash and Select_Folder has none,
            ' then creates the folder if it is missing. Example: "C:\out" gives Select_Folder
            ' "C:\out" and Fso "C:\out\".
            If Microsoft.VisualBasic.Right(Fso, 1) = "\" Then
                Select_Folder = Microsoft.VisualBasic.Left(Fso, Len(Fso) - 1)
            Else
                Select_Folder = Fso
                Fso = Fso & "\"
            End If
            If Not FS.FolderExists(Fso) Then '作成
                FS.CreateFolder(Fso) ' フォルダ作成
            End If
        Else
            ' Under the save-beside-source option, this loop only acts on a row with a blank
            ' folder column. It stops at the first such row.
            For Ct = 0 To Max_List - 1
                OrgPath = Frm_Main.ListView1.Items(Ct).SubItems(1).Text
                If Trim(OrgPath) = "" Then
                    'フルパス作成
                    If Microsoft.VisualBasic.Right(Fso, 1) = "\" Then
                        Select_Folder = Microsoft.VisualBasic.Left(Fso, Len(Fso) - 1)
                    Else
                        Select_Folder = Fso
                        Fso = Fso & "\"
                    End If
                    If Not FS.FolderExists(Fso) Then '作成
                        FS.CreateFolder(Fso) ' フォルダ作成
                    End If
                    Exit For
                End If
            Next Ct
        End If


        MsgRes = False                      '正常
        iOrgUnit = True
        '変換本体
        For i = 0 To Max_List - 1

            Fname = Frm_Main.ListView1.Items(i).Text                     '元ファイル名
            OrgPath = Frm_Main.ListView1.Items(i).SubItems(1).Text
            ' A row without a source folder is not converted. It is logged with the text from
            ' ErrCall(20, False) and then marked NG through DLL_Sel 0.
            If Trim(OrgPath) = "" Then 'PDMworks以外　OrgPath空白
                If iOrgUnit = True Then
                    iOrgUnit = False
                    On Error GoTo Err_Close
                End If

                ' Makes sure the name ends in .slddrw, compared without case. Example: "A.SLDDRW"
                ' is 8 characters and is left as is, while "Part1" is 5 characters and becomes
                ' "Part1.slddrw".
                If Len(Fname) > 7 Then
                    If UCase(Microsoft.VisualBasic.Right(Fname, 7)) <> ".SLDDRW" Then
                        Fname = Fname & ".slddrw"
                    End If
                Else
                    Fname = Fname & ".slddrw"
                End If

                DLL_Msg = "! " & Fname & "　;" & ErrCall(20, False)
                If DLL_Msg <> "" Then
                    PrintLine(FileNo, DLL_Msg)
                Else
                    PrintLine(FileNo, "! " & Fname & "　;" & "変換エラー")
                End If

                DLL_Sel = 0
            Else

                If Microsoft.VisualBasic.Right(OrgPath, 1) = "\" Then
                    Fname1 = OrgPath & Fname
                Else
                    Fname1 = OrgPath & "\" & Fname
                End If

                ' When saving beside the sources, the output folder is reset to each row's own
                ' folder. Otherwise every file goes to the folder typed in Frm_Main.Text1.
                If Frm_Main.SaveCheck.Checked = True Then
                    If Microsoft.VisualBasic.Right(OrgPath, 1) = "\" Then
                        Fso = OrgPath
                    Else
                        Fso = OrgPath & "\"
                    End If
                End If
                '３次元CAD変換元処理
                DLL_Sel = Make_PDF(Fname1, Fso, Fname, Dstyle)
            End If

            '変換ログ出力
            If DLL_Sel = 1 Then
                If Frm_Main.ListView1.Items(i).SubItems.Count > 3 Then
                    Frm_Main.ListView1.Items(i).SubItems(3).Text = "OK" '変換の状況
                Else
                    Frm_Main.ListView1.Items(i).SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, "OK")) '変換の状況
                End If
            ElseIf DLL_Sel = 0 Then
                ' A single failure sets MsgRes, which selects the failure wording in the closing
                ' message.
                MsgRes = True
                If Frm_Main.ListView1.Items(i).SubItems.Count > 3 Then
                    Frm_Main.ListView1.Items(i).SubItems(3).Text = "NG" '変換の状況
                Else
                    Frm_Main.ListView1.Items(i).SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, "NG")) '変換の状況
                End If
            ElseIf DLL_Sel = 3 Then
                ' A result of 3 stops the whole batch. Err_Close restores the TIFF toggles and
                ' toggle 305, hides the notice and closes every open file, but the end line is
                ' not logged and no result message is shown.
                GoTo Err_CLOSE
            End If
        Next i

        'log出力
        PrintLine(FileNo, Now & "　変換終了")
        ' Only after the log is closed are the TIFF toggles restored. Toggle 305 is also switched
        ' off when g_LayerDel was set during the run.
        FileClose(FileNo)

        'SolidWorks 2013 TIFオプション
        If F_Format = 3 Then
            If Int(SWVer) >= 18 Then
                swApplication.SetUserPreferenceToggle(406, TIF_Slect(1))
                swApplication.SetUserPreferenceToggle(405, TIF_Slect(0))
            End If
        End If

        If g_LayerDel = True Then
            swApplication.SetUserPreferenceToggle(305, False)
        End If

        ' From here on errors are ignored, so a failure in showing the message or opening the log
        ' cannot jump back into Err_Close.
        System.Windows.Forms.Cursor.Current = Cursors.Default
        On Error Resume Next
        Frm_Main.Activate()
        Frm_Main.T_Msg.Visible = False
        If MsgRes = True Then
            MsgRet = MsgBox("変換に失敗したファイルがあります" & Chr(13) & "変換ログを表示しますか？", vbYesNo + vbInformation, "終了通知")
        Else
            MsgRet = MsgBox("変換正常終了" & Chr(13) & "変換ログを表示しますか？", vbYesNo + vbInformation, "終了通知")
        End If

        If MsgRet = vbYes Then
            'ログを表示
            Ret = ShellExecute(0, _
             "open", _
             My.Application.Info.DirectoryPath & "\連続変換.log", _
             "", _
             "", _
             5)

        End If

        ''''' メニュープロパティ
        With Frm_Main
            ' Re-enables the menu items and toolbar buttons. With SWVer above 25, toolbar item 5
            ' is hidden even though it was just enabled.
            .m22.Enabled = True
            .m23.Enabled = True
            .Toolbar1.Items(5).Enabled = True
            .Toolbar1.Items(6).Enabled = True
            .Toolbar1.Items(7).Enabled = True
            .Toolbar1.Items(9).Enabled = True

            If SWVer > 25 Then
                .Toolbar1.Items(5).Visible = False
            End If
        End With

        FS = Nothing

        Exit Sub
        'エラー発生したときの処理
Err_Close:
        ' Reached through the error handler or a Make_PDF result of 3. It restores the same
        ' preferences and screen state as the normal end, then closes every open file number,
        ' including the log.
        If F_Format = 3 Then
            If Int(SWVer) >= 18 Then
                swApplication.SetUserPreferenceToggle(406, TIF_Slect(1))
                swApplication.SetUserPreferenceToggle(405, TIF_Slect(0))
            End If
        End If
        If g_LayerDel = True Then
            swApplication.SetUserPreferenceToggle(305, False)
        End If
        System.Windows.Forms.Cursor.Current = Cursors.Default
        Frm_Main.T_Msg.Visible = False

        'log出力
        FileClose()
        FS = Nothing

    End Sub


    ''' <summary>
    ''' Any state other than Unchecked disables Text1 and its labels and greys its background. The
    ''' count check in OkCmd_Click then skips Text1.
    ''' </summary>
    Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged
        If Check1.CheckState <> System.Windows.Forms.CheckState.Unchecked Then
            Label6.Enabled = False
            Text1.Enabled = False
            Text1.BackColor = System.Drawing.SystemColors.Menu
            Label7.Enabled = False
        Else
            Label6.Enabled = True
            Text1.Enabled = True
            Text1.BackColor = System.Drawing.SystemColors.Window
            Label7.Enabled = True
        End If
    End Sub

    Private Sub cmb_Version_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmb_Version.SelectedIndexChanged
        ' When the R12 version is selected, the font list is disabled.
        If cmb_Version.Text = "R12" Then
            cmb_Font.Enabled = False
            cmb_Font.BackColor = System.Drawing.SystemColors.Menu
        Else
            cmb_Font.Enabled = True
            cmb_Font.BackColor = System.Drawing.SystemColors.Window
        End If
    End Sub

    Private Sub Combo2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo2.SelectedIndexChanged
        ' Combo1 has the same rule as this handler, so changing either list enforces it. RGB full
        ' colour with Group 4 Fax is refused and the colour falls back to the high-level black and
        ' white entry.
        If Combo1.Text = "RGB フルカラー" And Combo2.Text = "Group 4 Fax" Then
            MsgBox("Group 4 Fax 圧縮スキームは、白黒イメージへのみ適用できます。", MsgBoxStyle.Exclamation)
            Combo1.Text = "白黒 (ハイレベル)"
        End If
    End Sub


    ''' <summary>
    ''' Index 3 shows the TIFF panel, 1 or 2 the DXF/DWG panel, 0 the eDrawings panel, and any other
    ''' value the PDF panel. Controls the detected version cannot use are hidden, and entries are
    ''' removed from cmb_Version.
    ''' </summary>
    Private Sub OP_Change(ByVal Index As Integer)
        If Index = 3 Then   ' TIFF
            F_TIFF.Visible = True
            F_DXFDWG.Visible = False
            F_PDF.Visible = False
            F_EDRAW.Visible = False
        ElseIf Index = 1 Or Index = 2 Then ' DXF DWG
            F_DXFDWG.Visible = True
            F_TIFF.Visible = False
            F_PDF.Visible = False
            F_EDRAW.Visible = False
            'SW2012/SW2013
            If Int(SWVer) <= 13 Then                'SW2008
                Frame3.Visible = False
                Frame4.Visible = False
                Frame5.Visible = False
                If cmb_Version.Items.Count > 4 Then
                    ' Removing index 5 before index 4 keeps index 4 pointing at the same entry.
                    ' The reverse order would shift the list and remove the wrong item.
                    cmb_Version.Items.RemoveAt(5)
                    cmb_Version.Items.RemoveAt(4)
                End If
            ElseIf Int(SWVer) = 14 Then              'SW2009
                Frame4.Visible = False
                Frame5.Visible = False
                If cmb_Version.Items.Count > 5 Then
                    cmb_Version.Items.RemoveAt(5)
                End If
            Else                                    'SW2010以降
                If Int(SWVer) < 18 Then             'SW2013以外
                    If cmb_Version.Items.Count > 6 Then
                        'CAD_R27以降(2016)
                        cmb_Version.Items.RemoveAt(6)
                    End If
                End If
            End If

        ElseIf Index = 0 Then '.edrawings
            F_EDRAW.Visible = True
            F_DXFDWG.Visible = False
            F_TIFF.Visible = False
            F_PDF.Visible = False
        Else ' PDF
            F_DXFDWG.Visible = False
            F_TIFF.Visible = False
            F_PDF.Visible = True
            F_EDRAW.Visible = False
            ' With Int(SWVer) of 13 or less, the five extra PDF checkboxes are hidden.
            If Int(SWVer) <= 13 Then
                'ソフトSWの場合は削除
                PDFCheck1.Visible = False
                PDFCheck2.Visible = False
                PDFCheck31.Visible = False
                PDFCheck41.Visible = False
                PDFCheck51.Visible = False
            End If
        End If
    End Sub

    Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option1.CheckedChanged
        ' Option1 and Option2 are kept mutually exclusive by hand. Choosing Option1 disables
        ' Combo4 and Label4.
        If eventSender.Checked Then
            Option1.Checked = True
            Option2.Checked = False
            Combo4.Enabled = False
            Combo4.BackColor = System.Drawing.SystemColors.Menu
            Label4.Enabled = False
        End If
    End Sub

    Private Sub Option2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option2.CheckedChanged
        If eventSender.Checked Then
            Option1.Checked = False
            Option2.Checked = True
            Combo4.Enabled = True
            Combo4.BackColor = System.Drawing.SystemColors.Window
            Label4.Enabled = True
            ' Re-enables Check1 and re-runs its handler, so Text1 and its labels match Check1's
            ' current state again.
            Check1.Enabled = True
            Check1_CheckStateChanged(Check1, New System.EventArgs())
        End If
    End Sub

    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
        If Combo1.Text = "RGB フルカラー" And Combo2.Text = "Group 4 Fax" Then
            MsgBox("Group 4 Fax 圧縮スキームは、白黒イメージへのみ適用できます。", MsgBoxStyle.Exclamation)
            Combo1.Text = "白黒 (ハイレベル)"
        End If
    End Sub

    Private Sub CancelCmd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelCmd.Click
        Me.Close()                              'フォームをクローズ
    End Sub

    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Enter with a value from 0 to 1000 moves focus to OK; anything else shows the message and
        ' keeps focus. Every key is passed on unchanged, since KeyAscii is only changed back to
        ' the same character.
        If KeyAscii = 13 Then
            If Val(Text1.Text) < 0 Or Val(Text1.Text) > 1000 Then
                MsgBox("1から1000までの整数を入力してください", MsgBoxStyle.Information)
                Text1.Focus()
            Else
                OkCmd.Focus()
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
End Class
