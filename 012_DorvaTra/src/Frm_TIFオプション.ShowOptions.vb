' Fills the export-option dialog's lists and loads saved settings from SetDefault.ini, beside the
' executable, into its controls when the form is shown. It keeps dependent controls enabled or
' disabled as boxes change, and writes the TIFF choices into SolidWorks user preferences. The
' Shown handler must call Add_Item before assigning combo text. It sets g_LoadSW to True only at
' its very end, so the format option-button handler ignores every change made while loading.
' OptionCheck3 maps the exact item strings from Add_Item to integers, so both lists of literals
' must stay identical.
Option Explicit On 

Imports SolidWorks.Interop.sldworks
Imports System.Runtime.InteropServices

Partial Friend Class Frm_TIFオプション
    Inherits System.Windows.Forms.Form

    'チェックされている場合
    Sub OptionCheck3()

        ' Reads the TIFF controls, converts each to an integer and writes it with
        ' SetUserPreferenceIntegerValue, leaving the last result in the shared ok. It also records
        ' g_OpNum and g_opSP for other code. Image, Msheet, PSize and i are all Short, since
        ' VB.NET gives every name in the list the trailing type.
        Dim Image, Msheet, PSize, i As Short
        Dim ICh, FCh As Boolean

        ' Marks option set 3 as the one last applied.
        g_OpNum = 3
        
        'イメージオプション
        If Combo1.Text = "RGB フルカラー" Then
            Image = 1
        ElseIf Combo1.Text = "ｸﾞﾚｲｽｹｰﾙ" Then
            Image = 2
        Else
            ' Covers "白黒 (ハイレベル)" and any text not in the list, since only exact item texts are
            ' matched.
            Image = 0
        End If

        ok = swApplication.SetUserPreferenceIntegerValue(7, Image)

        'プレスセッティング
        If Combo2.Text = "Group 4 Fax" Then
            Msheet = 2
        ElseIf Combo2.Text = "Packbits" Then
            Msheet = 1
        Else
            ' Covers "圧縮なし" and any other text.
            Msheet = 0
        End If

        ok = swApplication.SetUserPreferenceIntegerValue(8, Msheet)

        'DPI
        If Combo3.Text <> "" Then
            ' A non-numeric entry makes this conversion throw; only an empty box falls to the
            ' default of 50.
            i = CType(Combo3.Text, Short)
        Else
            i = 50      'デフォルト
        End If

        ok = swApplication.SetUserPreferenceIntegerValue(9, i)


        '保存オプション
        Dim keisha As Short
        ' Option2 selects the appending mode, and only in that mode is the paper size written
        ' below.
        If Option2.Checked = True Then
            keisha = 1  '継ぎ足し
        Else
            keisha = 0
        End If

        '全ページ
        ok = swApplication.SetUserPreferenceIntegerValue(6, 1)

        ' Stored globally so code elsewhere can see the chosen save mode.
        g_opSP = keisha

        If Check2.Checked Then
            ICh = True
        Else
            ICh = False
        End If

        ' In VB, CInt of a Boolean gives -1 for True and 0 for False, so the preference receives
        ' -1 when Check2 is ticked.
        ok = swApplication.SetUserPreferenceIntegerValue(583, CInt(ICh))


        '印刷サイズ
        With Combo4
            ' If the text matches none of these, PSize keeps its initial 0, the same value as
            ' "A-横".
            If .Text = "A-横" Then
                PSize = 0  '横
            ElseIf .Text = "A-縦" Then
                PSize = 1  '縦
            ElseIf .Text = "B-横" Then
                PSize = 2  '横
            ElseIf .Text = "C-横" Then
                PSize = 3  '横
            ElseIf .Text = "D-横" Then
                PSize = 4  '横
            ElseIf .Text = "E-横" Then
                PSize = 5  '横
            ElseIf .Text = "A4-横" Then
                PSize = 6
            ElseIf .Text = "A4-縦" Then
                PSize = 7
            ElseIf .Text = "A3-横" Then
                PSize = 8
            ElseIf .Text = "A2-横" Then
                PSize = 9  '横
            ElseIf .Text = "A1-横" Then
                PSize = 10  '横
            ElseIf .Text = "A0-横" Then
                PSize = 11  '横
            End If
        End With


        'オプション
        If Check1.CheckState Then
            ' CheckState converts to Boolean as nonzero, so both Checked and Indeterminate count
            ' as ticked.
            FCh = True
        Else
            FCh = False
        End If

        If keisha = 1 Then
            ' Written only in appending mode; otherwise the computed PSize is not used.
            ok = swApplication.SetUserPreferenceIntegerValue(10, PSize)
        End If

        'フィットシートは全ページオプション
        If FCh = False Then
            ' Toggle 28 follows Check1 directly: off in this branch, on in the other.
            swApplication.SetUserPreferenceToggle(28, False)
            ' Text1 is read only in this branch, and non-numeric text makes CType throw before
            ' anything is written.
            ok = swApplication.SetUserPreferenceIntegerValue(11, CType(Text1.Text, Integer))
        Else
            swApplication.SetUserPreferenceToggle(28, True)
        End If

    End Sub



    'アイテム追加
    Sub Add_Item()

        ' Only the four TIFF combos are emptied first; HqDpi1 and HqDpi2 are not, so each call
        ' appends four more entries to those two.
        Combo1.Items.Clear()
        Combo2.Items.Clear()
        Combo3.Items.Clear()
        Combo4.Items.Clear()

        ' These texts must match the literals OptionCheck3 compares against. The first item has no
        ' match there and maps to 0.
        Combo1.Items.Add("白黒 (ハイレベル)")
        Combo1.Items.Add("RGB フルカラー")
        Combo1.Items.Add("ｸﾞﾚｲｽｹｰﾙ")

        Combo2.Items.Add("圧縮なし")
        Combo2.Items.Add("Packbits")
        Combo2.Items.Add("Group 4 Fax")

        ' DPI entries are plain numbers so OptionCheck3 can convert the chosen text directly to
        ' Short.
        With Combo3
            .Items.Add("50")
            .Items.Add("72")
            .Items.Add("100")
            .Items.Add("150")
            .Items.Add("200")
            .Items.Add("240")
            .Items.Add("300")
            .Items.Add("360")
            .Items.Add("400")
            .Items.Add("600")
            .Items.Add("720")
            .Items.Add("800")
            .Items.Add("1200")
            .Items.Add("1440")
            .Items.Add("2880")
        End With

        ' OptionCheck3 matches these by text, not index: "A-横" maps to 0 and "A0-横" to 11.
        With Combo4
            .Items.Add("A-横")
            .Items.Add("A-縦")
            .Items.Add("B-横")
            .Items.Add("C-横")
            .Items.Add("D-横")
            .Items.Add("E-横")
            .Items.Add("A4-横")
            .Items.Add("A4-縦")
            .Items.Add("A3-横")
            .Items.Add("A2-横")
            .Items.Add("A1-横")
            .Items.Add("A0-横")
        End With

        '追加 2015/10/15
        With HqDpi1
            ' Two lists with identical choices, hidden below SWVer 27 and enabled only while
            ' PDFCheck51 is ticked.
            .Items.Add("96")
            .Items.Add("200")
            .Items.Add("300")
            .Items.Add("600")
        End With

        With HqDpi2
            .Items.Add("96")
            .Items.Add("200")
            .Items.Add("300")
            .Items.Add("600")
        End With

    End Sub


    Private Sub OP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        Op_0.CheckedChanged, Op_1.CheckedChanged, Op_2.CheckedChanged, Op_3.CheckedChanged, Op_4.CheckedChanged

        ' Changes made during Shown are ignored until g_LoadSW is set at its end; Shown calls
        ' OP_Change itself instead.
        If g_LoadSW = False Then Exit Sub

        ' A radio switch raises this once for the button being cleared and once for the one being
        ' set, so only the newly checked button acts.
        If sender.checked = True Then
            Dim tmp_name As String
            Dim LangNum As Integer
            tmp_name = sender.name
            ' The number comes from the last character of the control name. For example, Op_3
            ' gives 3 and Op_0 gives 0.
            LangNum = Val(Microsoft.VisualBasic.Right(tmp_name, 1))

            OP_Change(LangNum)
        End If
    End Sub
    
    Private Sub Frm_TIFオプション_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Dim Item1, Item2, LineType, StrScale As Object
        Dim vItigu, vsLang As Object
        Dim vsDefaultPass, vnOption3, vlOption32 As String
        Dim IntVersion2 As Object
        Dim Check1, Check2, Check3 As String
        Dim vMsheet1 As String
        Dim vMsheet2 As Object
        Dim vDps, vPress, vlchkColor, vlchkRes, vlchkFin As Object
        Dim vSheet As Object
        Dim vDps2 As String
        Dim vPDFCheck1, vPDFCheck2, vPDFCheck3, vPDFCheck4, vPDFCheck5, vPDFCheck6, vPDFCheck7 As String

        ' The lists must be filled first so the Text assignments below can select matching items.
        Call Add_Item()

        '''''''''''''''''''''''''
        '共通データ取得
        '''''''''''''''''''''''''
        'ファイルフォーマット
        vItigu = GetIniInfo.GetIniString("Option", "Format", My.Application.Info.DirectoryPath & "\SetDefault.ini")

        'バージョン
        IntVersion2 = GetIniInfo.GetIniString("Option", "Version1", My.Application.Info.DirectoryPath & "\SetDefault.ini")

        'フォント
        Item1 = GetIniInfo.GetIniString("Option", "Font1", My.Application.Info.DirectoryPath & "\SetDefault.ini")

        'ラインタイプスケール
        LineType = GetIniInfo.GetIniString("Option", "LineType1", My.Application.Info.DirectoryPath & "\SetDefault.ini")

        'ラインタイプをスケールにあわせるチェック
        StrScale = GetIniInfo.GetIniString("Option", "Scale1", My.Application.Info.DirectoryPath & "\SetDefault.ini")

        'マルチシート
        vMsheet1 = GetIniInfo.GetIniString("Option", "MSheet1", My.Application.Info.DirectoryPath & "\SetDefault.ini")

        'テキスト統合
        vsLang = GetIniInfo.GetIniString("Option", "TMerge", My.Application.Info.DirectoryPath & "\SetDefault.ini")

        '最大距離
        Item2 = GetIniInfo.GetIniString("Option", "TMergeDist", My.Application.Info.DirectoryPath & "\SetDefault.ini")

        '滑らかピース保存
        vsDefaultPass = GetIniInfo.GetIniString("Option", "EXSpline", My.Application.Info.DirectoryPath & "\SetDefault.ini")

        '全ページエクスポート
        vnOption3 = GetIniInfo.GetIniString("Option", "EXAllin", My.Application.Info.DirectoryPath & "\SetDefault.ini")

        '高品質イメージエクスポート
        vlOption32 = GetIniInfo.GetIniString("Option", "EXHighQ", My.Application.Info.DirectoryPath & "\SetDefault.ini")

        'DXFレイヤー変換
        Check1 = GetIniInfo.GetIniString("Option", "DXFMapUse", My.Application.Info.DirectoryPath & "\SetDefault.ini")

        'DXFレイヤー以外を出力
        Check2 = GetIniInfo.GetIniString("Option", "DXFExLayer", My.Application.Info.DirectoryPath & "\SetDefault.ini")

        'DXFレイヤー以外を変換しないチェック
        Check3 = GetIniInfo.GetIniString("Option", "DXFNotLayer", My.Application.Info.DirectoryPath & "\SetDefault.ini")

        ' Called directly so the version-dependent handling runs even when assigning Text raised
        ' no selection change.
        cmb_Version.Text = IntVersion2
        Call cmb_Version_SelectedIndexChanged(cmb_Version, New System.EventArgs())

        cmb_Font.Text = Item1
        cmb_LineType.Text = LineType
        If StrScale = "1" Then
            Me.ch_Scale.CheckState = CheckState.Checked
        End If
        ' The mapping runs in reverse here: "0" selects MSheet_2 and "2" selects MSheet_0. Any
        ' other value, including "1", selects MSheet_1.
        If vMsheet1 = "0" Then
            MSheet_2.Checked = True
        ElseIf vMsheet1 = "2" Then
            MSheet_0.Checked = True
        Else
            MSheet_1.Checked = True
        End If


        MDist.Text = Item2


        '統合
        If vsLang = "1" Then
            ' The merge distance and the high-quality box are usable only while merging is on.
            Me.Ch_Merge.CheckState = CheckState.Checked
            Me.MDist.Enabled = True
            Me.Ch_hq.Enabled = True
        Else
            Me.Ch_Merge.CheckState = CheckState.Unchecked
            Me.MDist.Enabled = False
            Me.Ch_hq.Enabled = False
        End If

        '滑らかピース
        If vsDefaultPass = "0" Then
            Me.SEOption1.Checked = True
        Else
            Me.SEOption2.Checked = True
        End If

        '全ページ
        If SWVer >= 20 Then
            ' Below SWVer 20 the box stays disabled and the stored value is not applied.
            Me.Ch_All.Enabled = True
            If vnOption3 = "0" Then
                Me.Ch_All.CheckState = CheckState.Unchecked        'チェックなし
            Else
                Me.Ch_All.CheckState = CheckState.Checked
            End If

        Else
            Me.Ch_All.Enabled = False       'V20より前は使用不可
        End If


        '高品質イメージ
        If vlOption32 = "0" Then
            Me.Ch_hq.CheckState = CheckState.Unchecked
        Else
            Me.Ch_hq.CheckState = CheckState.Checked
        End If

        'DXFレイヤー変換
        If Check1 = "0" Then
            ' Setting the opposite state first guarantees a CheckedChanged event.
            ' Ch_User_CheckedChanged then runs for the final state and sets the map controls, even
            ' if the designer state already matched.
            Me.Ch_User.CheckState = CheckState.Checked          'デフォルトで ｮｷをいれるため'
            'イベントブロックのため同様の処理を行う
            Me.Ch_User.CheckState = CheckState.Unchecked
        Else
            Me.Ch_User.CheckState = CheckState.Unchecked          'デフォルトで ｮｷをいれるため'
            'イベントブロックのため同様の処理を行う
            Me.Ch_User.CheckState = CheckState.Checked
        End If

        'DXFレイヤー以外を出力
        If Check2 = "0" Then
            ' Inverted: a stored "0" ticks the box.
            Me.Ch_Export.CheckState = CheckState.Checked
        Else
            Me.Ch_Export.CheckState = CheckState.Unchecked
        End If


        '可能であればデフォルトフォルダをセットを読む
        Dim vDefa As Object
        Dim U_Map As String
        ' The list comes back as one string of entries separated by line feeds, and only its first
        ' entry is kept. For example, "a" & vbLf & "b" is written back as "a" & vbLf, and "a" is
        ' shown in T_Map.
        vDefa = swApplication.GetUserPreferenceStringListValue(0)

        ' When the list is blank, the Else branch clears the path box and leaves the preference
        ' untouched.
        If Trim(vDefa) <> "" Then
            Dim Defa As Object
            Defa = Split(vDefa, vbLf)
            swApplication.SetUserPreferenceStringListValue(0, Defa(0) & vbLf)
            U_Map = Defa(0)
            T_Map.Text = U_Map
        Else
            T_Map.Text = ""

        End If

        '無視レイヤー以外を変換
        If Check3 = "0" Then
            Me.Ch_NotLayer.CheckState = CheckState.Unchecked
        Else
            Me.Ch_NotLayer.CheckState = CheckState.Checked
        End If

        Dim vYes As Object
        Dim vPDFOpt2 As Object
        Dim vPDFOpt3 As Object
        Dim vPDFOpt4 As Object
        Dim vHqDpi1, vHqDpi2 As Object

        ' vMsheet1 is reused for Msheet2, Msheet3 and Msheet4 in turn, so each value must be
        ' applied before the next read overwrites it.
        vYes = GetIniInfo.GetIniString("Option", "PDFOpt1", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        vPDFOpt2 = GetIniInfo.GetIniString("Option", "PDFOpt2", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        vPDFOpt3 = GetIniInfo.GetIniString("Option", "PDFOpt3", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        vPDFOpt4 = GetIniInfo.GetIniString("Option", "PDFOpt4", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        vPDFCheck5 = GetIniInfo.GetIniString("Option", "PDFOpt5", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        vHqDpi1 = GetIniInfo.GetIniString("Option", "HQDPI1", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        vHqDpi2 = GetIniInfo.GetIniString("Option", "HQDPI2", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        vPDFCheck7 = GetIniInfo.GetIniString("Option", "PDFOpt7", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        vPDFCheck6 = GetIniInfo.GetIniString("Option", "PDFOpt6", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        vMsheet1 = GetIniInfo.GetIniString("Option", "Msheet2", My.Application.Info.DirectoryPath & "\SetDefault.ini")


        ' Each box is only ever ticked here, never cleared, so any value other than "1" leaves the
        ' designer state.
        If vYes = "1" Then PDFCheck1.CheckState = CheckState.Checked
        If vPDFOpt2 = "1" Then PDFCheck2.CheckState = CheckState.Checked
        If vPDFOpt3 = "1" Then PDFCheck31.CheckState = CheckState.Checked
        If vPDFOpt4 = "1" Then PDFCheck41.CheckState = CheckState.Checked
        If vPDFCheck5 = "1" Then PDFCheck51.CheckState = CheckState.Checked       '追加2015/10/08
        If vPDFCheck6 = "1" Then PDFCheck61.CheckState = CheckState.Checked       '追加2015/10/08
        If vPDFCheck7 = "1" Then PDFCheck71.CheckState = CheckState.Checked       '追加2015/10/08

        ' Unlike the MSheet group, this group maps directly; anything other than "0" or "1"
        ' chooses PMSHeet_2.
        If vMsheet1 = "0" Then
            PMSHeet_0.Checked = True
        ElseIf vMsheet1 = "1" Then
            PMSHeet_1.Checked = True
        Else
            PMSHeet_2.Checked = True
        End If

        HqDpi1.Text = vHqDpi1
        HqDpi2.Text = vHqDpi2

        ' Before SWVer 27 the high-quality DPI controls are hidden, although their values were
        ' still loaded above.
        If SWVer < 27 Then
            PDFCheck51.Visible = False
            Label9.Visible = False
            Label10.Visible = False
            HqDpi1.Visible = False
            HqDpi2.Visible = False
            PDFCheck71.Visible = False
        End If

        'TIFF
        vSheet = GetIniInfo.GetIniString("Option", "Image3", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        ' Key names differ from variable names here. For example, Option3 goes to vlchkColor, DPI3
        ' to vlchkFin and SheetSize3 to vDps.
        vPress = GetIniInfo.GetIniString("Option", "Press3", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        vlchkColor = GetIniInfo.GetIniString("Option", "Option3", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        vlchkRes = GetIniInfo.GetIniString("Option", "ICheck3", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        vlchkFin = GetIniInfo.GetIniString("Option", "DPI3", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        vDps = GetIniInfo.GetIniString("Option", "SheetSize3", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        vMsheet2 = GetIniInfo.GetIniString("Option", "FCheck3", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        vDps2 = GetIniInfo.GetIniString("Option", "Scale3", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        vMsheet1 = GetIniInfo.GetIniString("Option", "Msheet3", My.Application.Info.DirectoryPath & "\SetDefault.ini")

        'イメージオプション
        Combo1.Text = vSheet

        'プレスセッティング
        Combo2.Text = vPress


        '保存オプション
        If vlchkColor = "2" Then
            ' Called directly because setting Checked raises no event when the button was already
            ' checked.
            Option2.Checked = True
            Option2_CheckedChanged(Option2, New System.EventArgs())

            'イベントブロックのため同様の処理を行う
        Else
            ' Any value other than "2" chooses Option1, the non-appending mode in OptionCheck3.
            Option1.Checked = True
            Option1_CheckedChanged(Option1, New System.EventArgs())

        End If

        '全ページ図面（最初に）
        If vlchkRes = "1" Then
            Me.Check2.CheckState = CheckState.Checked
        End If

        '    DPI
        Combo3.Text = vlchkFin

        '印刷サイズ
        Combo4.Text = vDps

        'オプション
        If vMsheet2 = "1" Then
            Me.Check1.CheckState = CheckState.Checked
        End If

        ' Text1 receives the scale as text; OptionCheck3 converts it back with CType when
        ' fit-to-sheet is off.
        Text1.Text = vDps2
        'マルチシート
        If vMsheet1 = "0" Then
            TMSheet_0.Checked = True
        ElseIf vMsheet1 = "1" Then
            TMSheet_1.Checked = True
        Else
            TMSheet_2.Checked = True
        End If

        '追加 date:99/07/16
        vPDFCheck1 = GetIniInfo.GetIniString("Option", "EDrawOpt1", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        vPDFCheck2 = GetIniInfo.GetIniString("Option", "EDrawOpt2", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        vPDFCheck3 = GetIniInfo.GetIniString("Option", "EDrawOpt3", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        vPDFCheck4 = GetIniInfo.GetIniString("Option", "EDrawOpt4", My.Application.Info.DirectoryPath & "\SetDefault.ini")
        vMsheet1 = GetIniInfo.GetIniString("Option", "Msheet4", My.Application.Info.DirectoryPath & "\SetDefault.ini")

        If vPDFCheck1 = "1" Then eDrawCk1.CheckState = CheckState.Checked
        If vPDFCheck2 = "1" Then eDrawCk2.CheckState = CheckState.Checked
        If vPDFCheck3 = "1" Then eDrawCk3.CheckState = CheckState.Checked
        If vPDFCheck4 = "1" Then eDrawCk4.CheckState = CheckState.Checked

        If vMsheet1 = "0" Then
            EMSheet_0.Checked = True
        ElseIf vMsheet1 = "1" Then
            EMSheet_1.Checked = True
        Else
            EMSheet_2.Checked = True
        End If

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '範囲チェック
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        If vItigu < "1" Or vItigu > "5" Then
            vItigu = "1"
        End If

        '''''''''''''''''''''''''''''''''''''
        'オプションの属性設定
        '''''''''''''''''''''''''''''''''''''

        F_DXFDWG.Top = 56
        ' All four option frames get the same position, so they occupy one place on the form.
        F_DXFDWG.Left = 8

        F_PDF.Top = 56
        F_PDF.Left = 8

        F_TIFF.Top = 56
        F_TIFF.Left = 8

        F_EDRAW.Top = 56
        F_EDRAW.Left = 8


        ' Called directly because OP_CheckedChanged still ignores events until g_LoadSW is set.
        Call OP_Change(CType(vItigu, Short))

        ' Format 5 is shown by Op_0, and formats 1 to 4 by Op_1 to Op_4; any other value selects
        ' Op_1.
        Select Case CType(vItigu, Short)
            Case 5
                Op_0.Checked = True
            Case 1
                Op_1.Checked = True
            Case 2
                Op_2.Checked = True
            Case 3
                Op_3.Checked = True
            Case 4
                Op_4.Checked = True
            Case Else
                Op_1.Checked = True
        End Select

        ' Only from here on do option-button changes reach OP_Change.
        g_LoadSW = True

    End Sub

    Private Sub Ch_User_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ch_User.CheckedChanged
        ' Ch_Export is enabled only while Ch_User is ticked and Ch_NotLayer is not, the same rule
        ' Ch_NotLayer_CheckedChanged applies.
        If Ch_User.Checked = True Then
            Label5.Enabled = True
            T_Map.Enabled = True
            cmd_Setmap.Enabled = True
            Ch_NotLayer.Enabled = True
            If Ch_NotLayer.Checked = False Then
                Ch_Export.Enabled = True
            Else
                Ch_Export.Enabled = False
            End If
        Else
            Ch_Export.Enabled = False
            Label5.Enabled = False
            T_Map.Enabled = False
            cmd_Setmap.Enabled = False
            Ch_NotLayer.Enabled = False
            Ch_Export.Enabled = False
        End If


    End Sub

    Private Sub cmd_Setmap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Setmap.Click


        'ダイアログのタイトルを指定する
        OpenFileDialog1.Filter = "すべてのファイル(*.*)|*.*"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.Title = "ファイルを開く"

        '最初のフォルダを指定
        OpenFileDialog1.RestoreDirectory = True
        OpenFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath

        '複数選択の場合は、true を指定します(デフォルトはfalse/単一選択)
        OpenFileDialog1.Multiselect = False

        ' Cleared so no earlier choice is preselected in the dialog.
        OpenFileDialog1.FileName = ""

        'ファイルが存在しないときに警告する
        OpenFileDialog1.CheckFileExists = True
        'パスが存在しないときに警告する
        OpenFileDialog1.CheckPathExists = True

        'ダイアログを表示する
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' On cancel or an empty name, T_Map keeps its previous path.
            If OpenFileDialog1.FileName = "" Then
                Exit Sub
            End If
            T_Map.Text = OpenFileDialog1.FileName
        End If


    End Sub

    Private Sub Ch_NotLayer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ch_NotLayer.CheckedChanged
        ' Applies only the Ch_Export rule. Ch_User_CheckedChanged applies the same rule and also
        ' checks Ch_User.
        If Ch_NotLayer.Checked = True Then
            Ch_Export.Enabled = False
        Else
            Ch_Export.Enabled = True
        End If
    End Sub

    Private Sub PDFCheck51_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PDFCheck51.CheckedChanged
        ' The two DPI combos and their labels follow this box. When Shown ticks it, this runs and
        ' enables them.
        If PDFCheck51.Checked = True Then
            Label9.Enabled = True
            Label10.Enabled = True
            HqDpi1.Enabled = True
            HqDpi2.Enabled = True
        Else
            Label9.Enabled = False
            Label10.Enabled = False
            HqDpi1.Enabled = False
            HqDpi2.Enabled = False
        End If


    End Sub


End Class
