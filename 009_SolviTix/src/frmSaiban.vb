''' <summary>
''' Assigns a drawing number and revision letter to the active document of swApplication and writes
''' them back to it. On load, the form reads category name/code pairs from cFncGetCombDatas into
''' G_DAIBUNRUIS and the combo box, reads number and revision settings from the server profile file,
''' and fills the fields from cFncGetPropertyASM. The auto-number button gets a number from
''' cFncGetAutoNo and splices it into the category code at its '*' position. The revision button
''' steps the revision letter through a configured sequence, and OK checks the number against Label5
''' and AutoNoK before storing it with cFncPutPropertyASM. TextDAIBUNRUI holds the last committed
''' category, and comparing the combo text with it decides which buttons are enabled. bolAutoNo and
''' bolKaihan make a repeated button press ask for confirmation.
''' </summary>
Friend Class frmSaiban
    Inherits System.Windows.Forms.Form
    Public PV_ATAMA As String
    Public lblcode As String
    ''' <summary>
    ''' Holds the name/code pairs one position behind the combo items, because item 0 of the combo
    ''' is a blank entry added in the load handler.
    ''' </summary>
    Dim G_DAIBUNRUIS() As typeDaibunrui
    Public bolAutoNo As Boolean
    Public bolKaihan As Boolean

    Private Sub cmbDAIBUNRUI_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbDAIBUNRUI.SelectedIndexChanged
        ' When nothing is selected, the blank entry is chosen, which raises this handler again
        ' with index 0.
        If (cmbDAIBUNRUI.SelectedIndex < 0) Then cmbDAIBUNRUI.SelectedIndex = 0
        If (cmbDAIBUNRUI.SelectedIndex > 0) Then
            ' Combo index n maps to G_DAIBUNRUIS(n - 1); for example, index 3 takes
            ' G_DAIBUNRUIS(2).strCode. The blank entry clears Label5 but leaves lblcode at its
            ' previous value.
            lblcode = G_DAIBUNRUIS(cmbDAIBUNRUI.SelectedIndex - 1).strCode
            Label5.Text = lblcode
        Else
            Label5.Text = ""
        End If

        ' 「分類」情報が変更された
        If TextDAIBUNRUI.Text <> cmbDAIBUNRUI.Text Then
            ' 'コンボボックスの選択中の項目を変更後、改版を作るボタンを押下することが 前提なので OK ボタンは押下不可
            cmdOK.Enabled = False
            ' 'コンボボックスの選択中の項目を変更後、採番しなおす 可能性があるので 採番ボタンは押下可
            cmdAutoNo.Enabled = True
            ' 'コンボボックスの選択中の項目を変更後、改版すると 改版ボタンを押した時の計算がおかしくなる可能性があるので 改版ボタンは押下不可
            cmdKaihan.Enabled = False
        Else
            'コンボボックスの選択項目を元の項目にもどした または 採番ボタン・改版ボタンを実行した
            cmdOK.Enabled = True
            cmdKaihan.Enabled = True
        End If
    End Sub
    Private Sub cmdAutoNo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAutoNo.Click
        Dim strHEAD As String
        Dim strTMP As String
        Dim iCHK As Integer
        Dim vAns As Object

        If bolAutoNo Then
            vAns = MsgBox("採番ボタンは既に実行済みです。もう一度実行しますか？", MsgBoxStyle.YesNo, "自動採番")

            If vAns = MsgBoxResult.No Then Exit Sub
        End If
        'ATAMAの初期化
        PV_ATAMA = ""
        ' G_AutoNO is cleared before the lookup, and G_BCODE keeps the code that the '*' splice
        ' below works on.
        G_AutoNO = ""
        G_BCODE = lblcode
        '分類コード
        If Trim(cmbDAIBUNRUI.Text) = "" Then
            Exit Sub
        End If
        '自動採番取得
        If cFncGetAutoNo("自動採番", PV_ATAMA & lblcode, G_AutoNO, CShort(Val(AutoNoK.Text))) <> 0 Then
            MsgBox("初期設定ファイルがありません")
            Exit Sub
        End If
        ' The '*' marks where the number goes. With G_AutoNO "0012": "AB" gives "AB0012", "*AB"
        ' gives "0012AB", "AB*" gives "AB0012", and "AB*C" (iCHK 3, head "AB", tail "C") gives
        ' "AB0012C".
        iCHK = InStr(G_BCODE, "*", CompareMethod.Binary)
        If iCHK <= 0 Then
            txtZUMENBANGOU.Text = G_BCODE & G_AutoNO
        ElseIf iCHK = 1 Then
            strTMP = Microsoft.VisualBasic.Right(G_BCODE, Len(G_BCODE) - 1)
            txtZUMENBANGOU.Text = G_AutoNO & strTMP
        ElseIf iCHK = Len(G_BCODE) Then
            strTMP = Microsoft.VisualBasic.Left(G_BCODE, Len(G_BCODE) - 1)
            txtZUMENBANGOU.Text = strTMP & G_AutoNO
        Else
            strHEAD = Microsoft.VisualBasic.Left(G_BCODE, iCHK - 1)
            strTMP = Microsoft.VisualBasic.Right(G_BCODE, Len(G_BCODE) - iCHK)
            txtZUMENBANGOU.Text = strHEAD & G_AutoNO & strTMP
        End If

        '改版、OKクリア
        TxtKAIHAN.Text = ""
        ' A new number clears the revision. Syncing TextDAIBUNRUI with the combo means the combo
        ' handler sees no pending category change, so OK and revision are re-enabled.
        bolKaihan = False
        TextDAIBUNRUI.Text = cmbDAIBUNRUI.Text
        cmdKaihan.Enabled = True
        cmdOK.Enabled = True
        bolAutoNo = True
    End Sub
    Private Sub cmdCANCEL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCANCEL.Click
        ' An enabled OK button stands for unsaved edits. Only then does cancelling ask for
        ' confirmation.
        If cmdOK.Enabled Then
            Dim vAns As Object
            vAns = MsgBox("変更内容を保存せずに終了しようとしています。続行しますか？", MsgBoxStyle.YesNo, "自動採番")
            If vAns = MsgBoxResult.Yes Then Me.Close()
        Else
            Me.Close()
        End If
    End Sub
    Private Sub cmdKaihan_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdKaihan.Click
        Dim strATAMA As String
        Dim strHEAD As String
        Dim iCHK As Short
        Dim vAns As Object

        If bolKaihan Then
            vAns = MsgBox("改版ボタンは既に実行済みです。もう一度実行しますか？", MsgBoxStyle.YesNo, "自動採番")

            If vAns = MsgBoxResult.No Then Exit Sub
        End If
        'ATAMAの初期化
        strATAMA = ""
        If Trim(txtZUMENBANGOU.Text) = "" Then
            Exit Sub
        End If
        '改版取得
        If cFncGetAutoEDANO("自動採番", "改版", strATAMA) <> 0 Then
            MsgBox("初期設定ファイルを確認して下さい")
            Exit Sub
        End If

        strHEAD = Trim(TxtKAIHAN.Text)
        ' The search is case-insensitive, and the character after the match becomes the new
        ' revision. With sequence "ABC", "B" (iCHK 2) gives "C", and "C" (iCHK 3, the length)
        ' wraps to 0 and gives "A". A revision not in the sequence gives 0 and the first
        ' character. An empty revision makes InStr return 1, giving the second character.
        iCHK = InStr(1, strATAMA, strHEAD, CompareMethod.Text)
        If iCHK = Len(strATAMA) Then iCHK = 0
        TxtKAIHAN.Text = Mid(strATAMA, iCHK + 1, 1)
        'OK解除
        cmdOK.Enabled = True
        ' A second press asks first, because each press advances the letter again.
        bolKaihan = True
    End Sub
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim iCHK As Short
        Dim strATAMA As String
        Dim iEDABAN As Short
        Dim strEDABAN As String
        Dim uTemp As typeASB

        Dim strTMP As String
        Dim strHEAD As String
        Dim strTEIN As String

        '改版ＯＫ
        strATAMA = ""
        If cFncGetAutoEDANO("自動採番", "改版", strATAMA) <> 0 Then
            MsgBox("初期設定ファイルを確認して下さい")
            Exit Sub
        End If
        'チェック
        iCHK = InStr(Label5.Text, "*", CompareMethod.Binary)
        If iCHK <= 0 Then
            'すてコードがない場合
            If Len(txtZUMENBANGOU.Text) <> (Len(Label5.Text) + Val(AutoNoK.Text)) Then
                MsgBox("図面番号の書式が正しくありません。", MsgBoxStyle.Critical, "自動採番")
                Exit Sub
            End If
        Else
            'すてコードがある場合
            If Len(txtZUMENBANGOU.Text) <> (Len(Label5.Text) + Val(AutoNoK.Text) - 1) Then
                MsgBox("図面番号の書式が正しくありません。", MsgBoxStyle.Critical, "自動採番")
                Exit Sub
            End If
        End If

        ' With an empty Label5, iCHK is 0, the length must equal the digit count alone, and the
        ' code-position checks are skipped.
        If Label5.Text <> "" Then
            'まず数をみる
            iEDABAN = Len(Label5.Text)
            If iCHK = 0 Then
                If Microsoft.VisualBasic.Left(txtZUMENBANGOU.Text, iEDABAN) <> Label5.Text Then
                    MsgBox("図面番号の先頭が分類ｺｰﾄﾞから始まっていません。", MsgBoxStyle.Critical, "自動採番")
                    Exit Sub
                End If
            ElseIf iCHK = Len(Label5.Text) Then
                strTEIN = Microsoft.VisualBasic.Left(Label5.Text, Len(Label5.Text) - 1)
                If Microsoft.VisualBasic.Left(txtZUMENBANGOU.Text, iEDABAN - 1) <> strTEIN Then
                    MsgBox("図面番号の先頭が分類ｺｰﾄﾞから始まっていません。", MsgBoxStyle.Critical, "自動採番")
                    Exit Sub
                End If
            ElseIf iCHK = 1 Then
                strTEIN = Microsoft.VisualBasic.Right(Label5.Text, Len(Label5.Text) - 1)
                If Microsoft.VisualBasic.Right(txtZUMENBANGOU.Text, iEDABAN - 1) <> strTEIN Then
                    MsgBox("図面番号の最後が分類ｺｰﾄﾞで終わっていません。", MsgBoxStyle.Critical, "自動採番")
                    Exit Sub
                End If
            Else
                strHEAD = Microsoft.VisualBasic.Left(Label5.Text, iCHK - 1)
                strTMP = Microsoft.VisualBasic.Right(Label5.Text, Len(Label5.Text) - iCHK)
                If Microsoft.VisualBasic.Left(txtZUMENBANGOU.Text, Len(strHEAD)) <> strHEAD Then
                    MsgBox("図面番号の書式が分類ｺｰﾄﾞと一致していません。", MsgBoxStyle.Critical, "自動採番")
                    Exit Sub
                End If
                If Microsoft.VisualBasic.Right(txtZUMENBANGOU.Text, Len(strTMP)) <> strTMP Then
                    MsgBox("図面番号の書式が分類ｺｰﾄﾞと一致していません。", MsgBoxStyle.Critical, "自動採番")
                    Exit Sub
                End If
            End If
        End If

        'TXT_一の位の値+1を探す
        strEDABAN = Microsoft.VisualBasic.Right$(txtZUMENBANGOU.Text, 1)
        iCHK = InStr(1, strATAMA, strEDABAN, CompareMethod.Text)
        If iCHK = Len(strATAMA) Then iCHK = 0

        '設定
        uTemp.strBUNRUI = cmbDAIBUNRUI.Text
        uTemp.strZUMENBANGOU = txtZUMENBANGOU.Text
        uTemp.strKAIHAN = TxtKAIHAN.Text

        ' On failure the form stays open, so the user can retry or cancel.
        If cFncPutPropertyASM(swApplication.ActiveDoc, "1", uTemp) <> 0 Then
            MsgBox("情報が登録できませんでした")
        Else
            Me.Close()
        End If
    End Sub
    Private Sub frmKOUNYUUASM_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim iret As Short
        Dim iCnt As Short
        Dim iRet2 As Short
        Dim iRet3 As Short
        Dim strBuf As String
        Dim sDaibunrui() As String
        Dim strSVPROFILE As String
        Dim strPICDIR As String
        Dim rasb As typeASB
        Dim vBuf As Object

        rasb = New typeASB
        strSVPROFILE = ""
        strPICDIR = ""
        '初期設定ファイルから図面番号情報を設定
        sDaibunrui = Nothing
        ' Return codes 1, -1 and -2 each show their own message and close the form. Any other
        ' value fills the form.
        iRet3 = cFncGetCombDatas("分類", sDaibunrui)
        'キャンセル
        If iRet3 = 1 Then
            MsgBox("分類情報が取得できませんでした。", MsgBoxStyle.OkOnly)
            Me.Close()
        ElseIf iRet3 = -1 Then
            MsgBox("サーバー情報が読み込めませんでした。", MsgBoxStyle.OkOnly)
            Me.Close()
        ElseIf iRet3 = -2 Then
            MsgBox("指定されたサーバー環境ファイルが見つかりませんでした。", MsgBoxStyle.OkOnly)
            Me.Close()
        Else
            Me.Visible = True
            Erase G_DAIBUNRUIS
            For iCnt = 0 To UBound(sDaibunrui)
                ' Each entry is split at commas, with field 0 taken as the name and field 1 as the
                ' code.
                vBuf = Split(sDaibunrui(iCnt), ",")
                ReDim Preserve G_DAIBUNRUIS(iCnt)
                ' strName = 0 番目、strCode 1 番目
                G_DAIBUNRUIS(iCnt).strName = CStr(vBuf(0))
                G_DAIBUNRUIS(iCnt).strCode = CStr(vBuf(1))
            Next
            cmbDAIBUNRUI.Items.Clear()
            ' The blank first item creates the one-place offset that the combo handler subtracts.
            cmbDAIBUNRUI.Items.Add("")
            For iCnt = 0 To UBound(sDaibunrui)
                cmbDAIBUNRUI.Items.Add(G_DAIBUNRUIS(iCnt).strName)
            Next
            cmbDAIBUNRUI.SelectedIndex = 0
            '自動採番
            If cFncGetSVINIFileName(strSVPROFILE) = False Then Exit Sub
            strPICDIR = strSVPROFILE
            '符号の取得
            lblcode = G_DAIBUNRUIS(cmbDAIBUNRUI.SelectedIndex).strCode
            ' Each setting is read into a 255-character buffer of Chr(0) and cut at the first
            ' Chr(0). strSVPROFILE is restored from strPICDIR before every read.
            strBuf = New String(Chr(0), 255)
            iRet2 = GetPrivateProfileString("自動採番", "改版使用", "", strBuf, 255, strSVPROFILE)
            strBuf = Microsoft.VisualBasic.Left(strBuf, InStr(strBuf, Chr(0), CompareMethod.Binary) - 1)
            ' The revision button, box and label are hidden unless 改版使用 is exactly "1". The raw
            ' value goes into EDABAN_SW.
            If strBuf <> "1" Then
                cmdKaihan.Visible = False
                TxtKAIHAN.Visible = False
                Label6.Visible = False
            End If
            EDABAN_SW = strBuf
            strSVPROFILE = strPICDIR
            strBuf = New String(Chr(0), 255)
            iRet2 = GetPrivateProfileString("自動採番", "桁数", "", strBuf, 255, strSVPROFILE)
            strBuf = Microsoft.VisualBasic.Left(strBuf, InStr(strBuf, Chr(0), CompareMethod.Binary) - 1)
            ' AutoNoK's digit count feeds both number generation and the length check in OK.
            AutoNoK.Text = strBuf
            strSVPROFILE = strPICDIR
            strBuf = New String(Chr(0), 255)
            iRet2 = GetPrivateProfileString("属性名", "分類", "", strBuf, 255, strSVPROFILE)
            strBuf = Microsoft.VisualBasic.Left(strBuf, InStr(strBuf, Chr(0), CompareMethod.Binary) - 1)
            D_PROP_BUNRUI_ASB = strBuf
            strSVPROFILE = strPICDIR
            strBuf = New String(Chr(0), 255)
            iRet2 = GetPrivateProfileString("属性名", "図面番号", "", strBuf, 255, strSVPROFILE)
            strBuf = Microsoft.VisualBasic.Left(strBuf, InStr(strBuf, Chr(0), CompareMethod.Binary) - 1)
            D_PROP_ZUMENBANGOU_ASB = strBuf
            strSVPROFILE = strPICDIR
            strBuf = New String(Chr(0), 255)
            iRet2 = GetPrivateProfileString("属性名", "改版", "", strBuf, 255, strSVPROFILE)
            strBuf = Microsoft.VisualBasic.Left(strBuf, InStr(strBuf, Chr(0), CompareMethod.Binary) - 1)
            D_PROP_KAIHAN_ASB = strBuf

            ' 大部品の設定
            iret = cFncGetPropertyASM(swApplication.ActiveDoc, rasb)
            TextDAIBUNRUI.Text = rasb.strBUNRUI
            cmbDAIBUNRUI.Text = rasb.strBUNRUI
            txtZUMENBANGOU.Text = rasb.strZUMENBANGOU
            TxtKAIHAN.Text = rasb.strKAIHAN

            If cmbDAIBUNRUI.Text = "" Then
                cmdAutoNo.Enabled = False
                cmdKaihan.Enabled = False
            End If

            ' OK starts disabled, so closing straight after load asks nothing. Only the combo
            ' handler or the buttons enable it.
            cmdOK.Enabled = False

            bolAutoNo = False
            bolKaihan = False

        End If
    End Sub

    Private Sub txtZUMENBANGOU_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtZUMENBANGOU.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Enter moves focus to the next control through a Tab keystroke. The key becomes Chr(0)
        ' and is marked handled, so the text box does not receive it.
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
End Class
