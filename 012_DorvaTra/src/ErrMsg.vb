' Maps numeric message codes to user-facing texts for both conversion and printing callers. The
' texts are either shown in a message box or returned for logging. Only codes 1 and 6 set an icon
' and title. Other codes are shown with style 0 and an empty title, and codes without a case give
' an empty text.
Imports System.Windows.Forms

Public Module ErrMsg
    ''' <summary>
    ''' With DispF True, the text is shown and the caller receives an empty string. With False, the
    ''' text is returned, and Make_PDF places it after the file name and separator in its log line.
    ''' </summary>
    Public Function ErrCall(ByVal ErrNum As Integer, ByVal DispF As Boolean) As String
        Dim Buff As String = ""
        Dim MsgX As Integer = 0
        Dim TitleX As String = ""

        Select Case ErrNum
            Case 1
                Buff = "SolidWorksを起動してください"
                MsgX = MsgBoxStyle.Exclamation
                TitleX = "起動確認"
            Case 3
                Buff = "変換元のデータの構成ファイルが不完全です"
            Case 4
                Buff = "変換元のファイルが開けません"
            Case 5
                Buff = "シート名にファイル名として不正な文字があります"
            Case 6
                Buff = "不正な処理を検知しました"
                MsgX = MsgBoxStyle.Exclamation
                TitleX = "強制終了"
            Case 7
                Buff = "その図面は移動または削除されています"
            Case 8
                Buff = "変換元のファイルが開けません。ファイルのバージョンを確認して下さい"
            ' 9 to 13 are 013_VeldeTra's printing reasons (this module serves both parts).
            Case 9
                Buff = "図面ファイルが開けません。ファイルのバージョンを確認して下さい"
            Case 10
                Buff = "プリンタがインストールされていません"
            Case 11
                Buff = "シートサイズに対応する印刷設定がありません"
            Case 12
                Buff = "プリンタが設定されていません"
            Case 13
                Buff = "用紙サイズが設定されていません"
            Case 20
                Buff = "WorkgroupPDMから取得できません。"
        End Select
        If DispF = True Then
            ErrCall = ""
            MsgBox(Buff, MsgX, TitleX)
        Else
            ErrCall = Buff
        End If
    End Function
End Module
