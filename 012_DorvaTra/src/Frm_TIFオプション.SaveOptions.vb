' Carries the dialog's export settings to two places. SetINI saves the control values for one
' output format as keys in the Option section of SetDefault.ini. OptionCheck1, OptionCheck2 and
' OptionCheck4 push the same controls straight into swApplication as numbered user preferences,
' for the 2D file, PDF and ePRT/eDRW outputs named in their own headings. Each routine only reads
' the form's controls and writes outward; none reads the INI file or the preferences back. SWVer
' gates some items: SetINI writes EXAllin only when it is at least 20, and OptionCheck2 sends
' several PDF items only above 26. OptionCheck1 also sets the shared g_OpNum and can set
' g_LayerDel.
Partial Friend Class Frm_TIFオプション
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Chooses a branch by I. The values 3, 2, 1 and 5 each write their own key set, and any other
    ''' value, such as 4 or 0, falls to the last branch. Every branch first records the format in
    ''' the Format key and then writes plain strings. Control text is stored without any check, so
    ''' an empty or odd combo or text box is saved as it stands. CheckState values become their
    ''' numeric text through CStr, so Checked is stored as "1".
    ''' </summary>
    Private Sub SetINI(ByVal I As Short)

        Dim Str_Key As String
        Dim ShtSet As Short
        Dim sTemp As Short '2009.03.14 DPI設定追加
        '2014.9.1 ID517対応 TIF、JPEGなしの設定追加
        If I = 3 Then

            Str_Key = "Format"
            ' Every write goes to SetDefault.ini in the folder of the running executable, under
            ' the Option section, and the path is rebuilt on each call.
            GetIniInfo.WriteValueString("Option", Str_Key, CStr(3), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Str_Key = "Image3"
            GetIniInfo.WriteValueString("Option", Str_Key, Combo1.Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Str_Key = "Press3"
            GetIniInfo.WriteValueString("Option", Str_Key, Combo2.Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
            ' Option3 stores 2 when Option2 is checked and 1 otherwise; CShort of the literal just
            ' yields that number.
            If Option2.Checked = True Then
                sTemp = CShort("2")
            Else
                sTemp = CShort("1")
            End If
            Str_Key = "Option3"
            GetIniInfo.WriteValueString("Option", Str_Key, CStr(sTemp), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Str_Key = "DPI3"
            GetIniInfo.WriteValueString("Option", Str_Key, Combo3.Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Str_Key = "SheetSize3"
            GetIniInfo.WriteValueString("Option", Str_Key, Combo4.Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")

            Str_Key = "FCheck3"
            ' FCheck3 and ICheck3 store the CheckState number, so an Indeterminate box is saved as
            ' 2.
            GetIniInfo.WriteValueString("Option", Str_Key, CStr(Check1.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Str_Key = "ICheck3"
            GetIniInfo.WriteValueString("Option", Str_Key, CStr(Check2.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Str_Key = "Scale3"
            GetIniInfo.WriteValueString("Option", Str_Key, Text1.Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")

            ' Msheet3 gets 0 for TMSheet_0, 1 for TMSheet_1, and 2 when neither is checked.
            ' TMSheet_0 is tested first, so it wins if both were checked.
            If TMSheet_0.Checked Then
                Str_Key = "Msheet3"
                GetIniInfo.WriteValueString("Option", Str_Key, "0", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            ElseIf TMSheet_1.Checked Then
                Str_Key = "Msheet3"
                GetIniInfo.WriteValueString("Option", Str_Key, "1", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Else
                Str_Key = "Msheet3"
                GetIniInfo.WriteValueString("Option", Str_Key, "2", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            End If

        ElseIf I = 2 Then

            ' Branches 2 and 1 write the same keys from the same controls and differ only in the
            ' Format value, so a change to one key set has to be made in both.
            Str_Key = "Format"
            GetIniInfo.WriteValueString("Option", Str_Key, CStr(2), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Str_Key = "Version1"
            GetIniInfo.WriteValueString("Option", Str_Key, cmb_Version.Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Str_Key = "Font1"
            GetIniInfo.WriteValueString("Option", Str_Key, cmb_Font.Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Str_Key = "LineType1"
            GetIniInfo.WriteValueString("Option", Str_Key, cmb_LineType.Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Str_Key = "Scale1"
            GetIniInfo.WriteValueString("Option", Str_Key, CStr(ch_Scale.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            ' MSheet1 stores 1 for MSheet_1, 2 for MSheet_0 and 0 when neither is checked.
            If MSheet_1.Checked Then
                ShtSet = 1
            ElseIf MSheet_0.Checked Then
                ShtSet = 2
            Else
                ShtSet = 0
            End If
            Str_Key = "MSheet1"
            GetIniInfo.WriteValueString("Option", Str_Key, CStr(ShtSet), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Str_Key = "TMerge"
            GetIniInfo.WriteValueString("Option", Str_Key, CStr(Ch_Merge.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Str_Key = "TMergeDist"
            GetIniInfo.WriteValueString("Option", Str_Key, MDist.Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
            ' EXSpline holds 0 when SEOption1 is checked and 1 otherwise.
            If SEOption1.Checked Then
                Str_Key = "EXSpline"
                GetIniInfo.WriteValueString("Option", Str_Key, "0", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Else
                Str_Key = "EXSpline"
                GetIniInfo.WriteValueString("Option", Str_Key, "1", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            End If
            ' EXHighQ is written only while Ch_hq is enabled; when it is disabled, this call
            ' writes nothing for that key.
            If Ch_hq.Enabled = True Then
                Str_Key = "EXHighQ"
                GetIniInfo.WriteValueString("Option", Str_Key, CStr(Ch_hq.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            End If
            If Ch_User.Checked = True Then
                Str_Key = "DXFMapUse"
                GetIniInfo.WriteValueString("Option", Str_Key, "1", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Else
                Str_Key = "DXFMapUse"
                GetIniInfo.WriteValueString("Option", Str_Key, "0", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            End If
            ' DXFExLayer is stored inverted: a checked Ch_Export writes 0 and an unchecked one
            ' writes 1, whereas DXFMapUse and DXFNotLayer write 1 for checked.
            If Ch_Export.Checked = True Then
                Str_Key = "DXFExLayer"
                GetIniInfo.WriteValueString("Option", Str_Key, "0", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Else
                Str_Key = "DXFExLayer"
                GetIniInfo.WriteValueString("Option", Str_Key, "1", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            End If
            If Ch_NotLayer.Checked Then
                Str_Key = "DXFNotLayer"
                GetIniInfo.WriteValueString("Option", Str_Key, "1", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Else
                Str_Key = "DXFNotLayer"
                GetIniInfo.WriteValueString("Option", Str_Key, "0", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            End If
            ' EXAllin is written only when SWVer is 20 or more; for lower values this call writes
            ' nothing for it.
            If SWVer >= 20 Then
                Str_Key = "EXAllin"
                GetIniInfo.WriteValueString("Option", Str_Key, CStr(Ch_All.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            End If

        ElseIf I = 1 Then

            Str_Key = "Format"
            GetIniInfo.WriteValueString("Option", Str_Key, CStr(1), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Str_Key = "Version1"
            GetIniInfo.WriteValueString("Option", Str_Key, cmb_Version.Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Str_Key = "Font1"
            GetIniInfo.WriteValueString("Option", Str_Key, cmb_Font.Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Str_Key = "LineType1"
            GetIniInfo.WriteValueString("Option", Str_Key, cmb_LineType.Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Str_Key = "Scale1"
            GetIniInfo.WriteValueString("Option", Str_Key, CStr(ch_Scale.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            If MSheet_1.Checked Then
                ShtSet = 1
            ElseIf MSheet_0.Checked Then
                ShtSet = 2
            Else
                ShtSet = 0
            End If
            Str_Key = "MSheet1"
            GetIniInfo.WriteValueString("Option", Str_Key, CStr(ShtSet), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Str_Key = "TMerge"
            GetIniInfo.WriteValueString("Option", Str_Key, CStr(Ch_Merge.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Str_Key = "TMergeDist"
            GetIniInfo.WriteValueString("Option", Str_Key, MDist.Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
            If SEOption1.Checked Then
                Str_Key = "EXSpline"
                GetIniInfo.WriteValueString("Option", Str_Key, "0", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Else
                Str_Key = "EXSpline"
                GetIniInfo.WriteValueString("Option", Str_Key, "1", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            End If
            If Ch_hq.Enabled = True Then
                Str_Key = "EXHighQ"
                GetIniInfo.WriteValueString("Option", Str_Key, CStr(Ch_hq.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            End If
            If Ch_User.Checked = True Then
                Str_Key = "DXFMapUse"
                GetIniInfo.WriteValueString("Option", Str_Key, "1", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Else
                Str_Key = "DXFMapUse"
                GetIniInfo.WriteValueString("Option", Str_Key, "0", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            End If
            If Ch_Export.Checked = True Then
                Str_Key = "DXFExLayer"
                GetIniInfo.WriteValueString("Option", Str_Key, "0", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Else
                Str_Key = "DXFExLayer"
                GetIniInfo.WriteValueString("Option", Str_Key, "1", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            End If
            If Ch_NotLayer.Checked Then
                Str_Key = "DXFNotLayer"
                GetIniInfo.WriteValueString("Option", Str_Key, "1", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Else
                Str_Key = "DXFNotLayer"
                GetIniInfo.WriteValueString("Option", Str_Key, "0", My.Application.Info.DirectoryPath & "\SetDefault.ini")
            End If
            If SWVer >= 20 Then
                Str_Key = "EXAllin"
                GetIniInfo.WriteValueString("Option", Str_Key, CStr(Ch_All.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            End If

        ElseIf I = 5 Then

            ' The I = 5 branch saves the four eDrawCk check states, then the EMSheet choice under
            ' Msheet4: 1 for EMSheet_1, 2 for EMSheet_2 and 0 otherwise.
            Str_Key = "Format"
            GetIniInfo.WriteValueString("Option", Str_Key, CStr(5), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Str_Key = "EDrawOpt1"
            GetIniInfo.WriteValueString("Option", Str_Key, CStr(eDrawCk1.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Str_Key = "EDrawOpt2"
            GetIniInfo.WriteValueString("Option", Str_Key, CStr(eDrawCk2.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Str_Key = "EDrawOpt3"
            GetIniInfo.WriteValueString("Option", Str_Key, CStr(eDrawCk3.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Str_Key = "EDrawOpt4"
            GetIniInfo.WriteValueString("Option", Str_Key, CStr(eDrawCk4.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")

            If EMSheet_1.Checked Then
                ShtSet = 1
            ElseIf EMSheet_2.Checked Then
                ShtSet = 2
            Else
                ShtSet = 0
            End If
            Str_Key = "Msheet4"
            GetIniInfo.WriteValueString("Option", Str_Key, CStr(ShtSet), My.Application.Info.DirectoryPath & "\SetDefault.ini")

        Else

            Str_Key = "Format"
            GetIniInfo.WriteValueString("Option", Str_Key, CStr(4), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Str_Key = "PDFOpt1"
            GetIniInfo.WriteValueString("Option", Str_Key, CStr(PDFCheck1.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Str_Key = "PDFOpt2"
            GetIniInfo.WriteValueString("Option", Str_Key, CStr(PDFCheck2.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Str_Key = "PDFOpt3"
            GetIniInfo.WriteValueString("Option", Str_Key, CStr(PDFCheck31.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Str_Key = "PDFOpt4"
            GetIniInfo.WriteValueString("Option", Str_Key, CStr(PDFCheck41.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Str_Key = "PDFOpt5"
            GetIniInfo.WriteValueString("Option", Str_Key, CStr(PDFCheck51.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Str_Key = "PDFOpt6"
            GetIniInfo.WriteValueString("Option", Str_Key, CStr(PDFCheck61.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Str_Key = "PDFOpt7"
            GetIniInfo.WriteValueString("Option", Str_Key, CStr(PDFCheck71.CheckState), My.Application.Info.DirectoryPath & "\SetDefault.ini")

            Str_Key = "HQDPI1"
            GetIniInfo.WriteValueString("Option", Str_Key, HqDpi1.Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
            Str_Key = "HQDPI2"
            GetIniInfo.WriteValueString("Option", Str_Key, HqDpi2.Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")

            If PMSHeet_1.Checked Then
                ShtSet = 1
            ElseIf PMSHeet_2.Checked Then
                ShtSet = 2
            Else
                ShtSet = 0
            End If
            Str_Key = "Msheet2"
            GetIniInfo.WriteValueString("Option", Str_Key, CStr(ShtSet), My.Application.Info.DirectoryPath & "\SetDefault.ini")

        End If

    End Sub

    ''' <summary>
    ''' Applies the 2D file export options from the form to swApplication, one preference per call,
    ''' and sets g_OpNum to 1 before anything else. Groups whose frame or control is disabled are
    ''' not sent, so the application keeps its own values for them.
    ''' </summary>
    Sub OptionCheck1()

        '２次元ファイル		

        '//=============================================
        '// Check Box & Edit Box の動作

        g_OpNum = 1

        Dim vFontscale As String
        Dim vLinescale As String
        Dim ShtSet As Short
        Dim iChk As Integer
        Dim VerNo As String

        ' Maps the version text to an index from 0 to 8: R12 is 0 and R2013 is 7, and any other
        ' text, including an empty box, gives 8. For example, R2004-2006 yields 4, which is then
        ' sent as integer preference 0.
        If cmb_Version.Text = "R12" Then
            VerNo = CStr(0)
        ElseIf cmb_Version.Text = "R13" Then
            VerNo = CStr(1)
        ElseIf cmb_Version.Text = "R14" Then
            VerNo = CStr(2)
        ElseIf cmb_Version.Text = "R2000-2002" Then
            VerNo = CStr(3)
        ElseIf cmb_Version.Text = "R2004-2006" Then
            VerNo = CStr(4)
        ElseIf cmb_Version.Text = "R2007-2009" Then
            VerNo = CStr(5)
        ElseIf cmb_Version.Text = "R2010" Then
            VerNo = CStr(6)
        ElseIf cmb_Version.Text = "R2013" Then
            VerNo = CStr(7)
        Else
            VerNo = CStr(8)
        End If


        'DXF/DWG Export Versionの設定
        ok = swApplication.SetUserPreferenceIntegerValue(0, CInt(VerNo))

        If cmb_Font.Text = "TrueType" Then
            vFontscale = CStr(1)
        Else
            vFontscale = CStr(0)
        End If

        ' Preference 1 is skipped when the version index is 0, that is for R12. Every other
        ' version sends 1 for TrueType and 0 for any other font text.
        If CDbl(VerNo) <> 0 Then
            'フォントマップの設定
            ok = swApplication.SetUserPreferenceIntegerValue(1, CInt(vFontscale))
        End If

        '2009.2.24 ライン種別追加
        If cmb_LineType.Text Like "AutoCAD*" Then
            vLinescale = CStr(0)
        Else
            vLinescale = CStr(1)
        End If

        ' Preference 135 gets 0 when the line type text begins with AutoCAD and 1 otherwise, empty
        ' text included.
        ok = swApplication.SetUserPreferenceIntegerValue(135, CInt(vLinescale))

        '線幅をスケールに対しスケール設定
        If ch_Scale.CheckState = CheckState.Checked Then
            iChk = 1
        Else
            iChk = 0
        End If

        ' Preference 136 gets 1 only for Checked; an Indeterminate box counts as 0 here.
        ok = swApplication.SetUserPreferenceIntegerValue(136, iChk)

        'シート
        If Frame3.Enabled = True Then
            ' The sheet choice reaches preference 253 only while Frame3 is enabled, and 0 is sent
            ' when neither button is checked.
            If MSheet_2.Checked Then
                ShtSet = 1
            ElseIf MSheet_1.Checked Then
                ShtSet = 2
            Else
                ShtSet = 0
            End If
            ok = swApplication.SetUserPreferenceIntegerValue(253, ShtSet)
        End If

        '結合
        If Frame4.Enabled = True Then
            ' The merge distance is sent only when merging is on. With empty or non-numeric
            ' MDist text, toggle 316 and the distance keep the application's current values.
            If Ch_Merge.CheckState = CheckState.Unchecked Then
                swApplication.SetUserPreferenceToggle(316, False)
            ElseIf IsNumeric(MDist.Text) Then
                swApplication.SetUserPreferenceToggle(316, True)
                ok = swApplication.SetUserPreferenceDoubleValue(85, CDbl(MDist.Text))
            End If
        End If

        'スプライン
        If Frame5.Enabled = True Then
            ' Toggle 358 follows SEOption1 while Frame5 is enabled; with the frame disabled the
            ' toggle is not sent at all.
            If SEOption1.Checked = True Then
                swApplication.SetUserPreferenceToggle(358, True)
            Else
                swApplication.SetUserPreferenceToggle(358, False)
            End If
        End If

        'Ellips
        If Ch_hq.Enabled = True Then

            ' Toggle 400 is sent only while Ch_hq is enabled, and only Checked turns it on;
            ' Indeterminate sends False.
            If Ch_hq.CheckState = CheckState.Checked Then
                swApplication.SetUserPreferenceToggle(400, True)
            Else
                swApplication.SetUserPreferenceToggle(400, False)
            End If

        End If

        'ファンクション
        If Ch_All.Enabled = True Then
            ' Toggle 484 follows the same rule with Ch_All: it is sent only while the box is
            ' enabled, and only Checked turns it on.
            If Ch_All.CheckState = CheckState.Checked Then
                swApplication.SetUserPreferenceToggle(484, True)
            Else
                swApplication.SetUserPreferenceToggle(484, False)
            End If

        End If

        'レイヤーマッピングファイル

        If Ch_User.Checked = True Then  'レイヤーマッピングファイル使用する

            ' With a mapping file in use, toggle 8 is turned on and toggles 452 and 305 are set
            ' from Ch_Export and Ch_NotLayer. The map path in T_Map is then passed as string list
            ' value 0. When Ch_User is unchecked, only toggle 8 is turned off and the rest are
            ' left alone.
            swApplication.SetUserPreferenceToggle(8, True)
            '◆ｿﾘｯﾄﾞﾓﾃﾞﾙのﾚｲﾔｰ削除を"でない"としている場合は、ﾚｲﾔｰマッピングの編集が行えるように設定 Ver6.26
            'Ver6.31(2007/9/26) ForumID:246の対応
            If Ch_Export.Checked Then
                swApplication.SetUserPreferenceToggle(452, True)
            Else
                swApplication.SetUserPreferenceToggle(452, False)
            End If

            '-----------------------------------------------------------------------------------------
            'ID192対応 2012.11.16
            'Ver6.34(2007/9/27) 開発アドバイス№5：レイヤー編　取得(直接取得)		
            If Ch_NotLayer.Checked = True Then
                ' Toggle 305 ends up on unless Ch_NotLayer is unchecked and Ch_Export is checked.
                ' When neither box is checked, g_LayerDel is also set to True; nothing here sets
                ' it back to False, so it keeps that value for later calls.
                swApplication.SetUserPreferenceToggle(305, True)
            ElseIf Ch_Export.Checked = True Then
                swApplication.SetUserPreferenceToggle(305, False)
            Else
                g_LayerDel = True
                swApplication.SetUserPreferenceToggle(305, True)
            End If
            '----------------------------------------------------------------------------------------

            '2010(Ver18)は、マップファイルパス保持不具合がある為暫定対応を施す
            swApplication.SetUserPreferenceStringListValue(0, T_Map.Text)

        Else
            swApplication.SetUserPreferenceToggle(8, False)
        End If


    End Sub

    ''' <summary>
    ''' Sends the PDF check boxes to swApplication as toggles. Every box counts as on unless it is
    ''' Unchecked, so an Indeterminate box turns its toggle on. PDFCheck1 to PDFCheck41 and
    ''' PDFCheck61 are sent on every call, while the other items depend on SWVer.
    ''' </summary>
    Sub OptionCheck2()


        'PDFファイル		

        '//=============================================
        '// Check Box & Edit Box の動作

        If PDFCheck1.CheckState = CheckState.Unchecked Then
            swApplication.SetUserPreferenceToggle(323, False)
        Else
            swApplication.SetUserPreferenceToggle(323, True)
        End If
        If PDFCheck2.CheckState = CheckState.Unchecked Then
            swApplication.SetUserPreferenceToggle(324, False)
        Else
            swApplication.SetUserPreferenceToggle(324, True)
        End If
        If PDFCheck31.CheckState = CheckState.Unchecked Then
            swApplication.SetUserPreferenceToggle(326, False)
        Else
            swApplication.SetUserPreferenceToggle(326, True)
        End If
        If PDFCheck41.CheckState = CheckState.Unchecked Then
            swApplication.SetUserPreferenceToggle(327, False)
        Else
            swApplication.SetUserPreferenceToggle(327, True)
        End If

        ' Toggles 325 and 720 and both DPI values are sent only when SWVer is above 26; otherwise
        ' the application keeps its own values. Empty or non-numeric HqDpi text is not sent, and
        ' CInt rounds fractional text to even, so "300.5" becomes 300.
        If SWVer > 26 Then

            If PDFCheck51.CheckState = CheckState.Unchecked Then
                swApplication.SetUserPreferenceToggle(325, False)
            Else
                swApplication.SetUserPreferenceToggle(325, True)
            End If

            '## 2013/11/18 SolidWorksの仕様で解像度のmax2400まで
            If IsNumeric(HqDpi1.Text) Then ok = swApplication.SetUserPreferenceIntegerValue(534, CInt(HqDpi1.Text))
            ' Text that passes IsNumeric but lies outside the Integer range, such as 1E10, makes
            ' CInt throw OverflowException instead of being skipped. Values in range are sent as
            ' they are.
            If IsNumeric(HqDpi2.Text) Then ok = swApplication.SetUserPreferenceIntegerValue(535, CInt(HqDpi2.Text))

            If PDFCheck71.CheckState = CheckState.Unchecked Then
                swApplication.SetUserPreferenceToggle(720, False)
            Else
                swApplication.SetUserPreferenceToggle(720, True)
            End If

        End If

        ' Toggle 581 is sent whatever SWVer is, after the version-gated block.
        If PDFCheck61.CheckState = CheckState.Unchecked Then
            swApplication.SetUserPreferenceToggle(581, False)
        Else
            swApplication.SetUserPreferenceToggle(581, True)
        End If


    End Sub

    ''' <summary>
    ''' Sends the four eDrawCk check boxes as toggles 212, 221, 218 and 582, in that order. Any
    ''' state other than Unchecked, Indeterminate included, turns the toggle on, and every call
    ''' sends all four regardless of SWVer.
    ''' </summary>
    Sub OptionCheck4()


        'ePRT/eDRW		

        '//=============================================
        '// Check Box & Edit Box の動作

        If eDrawCk1.CheckState = CheckState.Unchecked Then
            swApplication.SetUserPreferenceToggle(212, False)
        Else
            swApplication.SetUserPreferenceToggle(212, True)
        End If

        If eDrawCk2.CheckState = CheckState.Unchecked Then
            swApplication.SetUserPreferenceToggle(221, False)
        Else
            swApplication.SetUserPreferenceToggle(221, True)
        End If

        If eDrawCk3.CheckState = CheckState.Unchecked Then
            swApplication.SetUserPreferenceToggle(218, False)
        Else
            swApplication.SetUserPreferenceToggle(218, True)
        End If

        '2015.3.20 Add ID857 Add option item
        If eDrawCk4.CheckState = CheckState.Unchecked Then
            swApplication.SetUserPreferenceToggle(582, False)
        Else
            swApplication.SetUserPreferenceToggle(582, True)
        End If

    End Sub


End Class
