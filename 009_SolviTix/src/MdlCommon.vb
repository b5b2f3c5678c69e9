' Filters keystrokes for text boxes and reads and updates a shared server-side INI file through
' the ANSI profile-string functions of the Windows API. The server INI path is not fixed.
' cFncGetSVINIFileName reads it from the client INI beside the executable, and each INI helper
' calls it first and returns -1 when that entry is blank. The helpers then read a single value,
' read and increment a zero-padded counter, check that the file exists, or collect a numbered list
' of entries. All of them share the same buffer handling: a 255-character string of NULs is filled
' by the API and cut at the first NUL.
Option Explicit On

Imports System.Runtime.InteropServices
Module MdlCommon
    Public Enum TextBoxType
        TBT_NUMBER = 0      '０～９
        TBT_ALPHABET = 1    'A～Z,ア～ン
        TBT_ALPHABET_NUMBER = 2      '０～９,A～Z,ア～ン
        TBT_BUHIN = 3       '部品番号～
        TBT_REALNUMBER = 4  '実数
        TBT_HANKAKU = 5
    End Enum
    Public g_SwVer As String                    ' ＳＷバージョン


    Public G_AutoNO As String '（追加分）
    Public G_BCODE As String '（追加分）

    '
    ' Windows API
    '
    Private Const HWND_TOPMOST As Short = -1
    Private Const SWP_NOSIZE As Short = &H1S
    Private Const SWP_NOMOVE As Short = &H2S

    Private Declare Function SetWindowPos Lib "user32" _
    (ByVal hWnd As Integer, ByVal hWndInsertAfter As Integer, _
     ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, _
     ByVal cy As Integer, ByVal wFlags As Integer) As Integer

    ''' <summary>
    ''' ANSI variant; callers pass a pre-filled 255-character buffer and nSize 255, then trim it at
    ''' the first NUL to get the value.
    ''' </summary>
    Public Declare Function GetPrivateProfileString Lib "kernel32.dll" Alias "GetPrivateProfileStringA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpAppName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer
    Public Declare Function WritePrivateProfileString Lib "KERNEL32" Alias "WritePrivateProfileStringA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpApplicationName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpString As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer


    'キー押下イベント制御(Editコントロール用)
    ' 入力値 KeyAscii によって TextBoxType に応じた入力制限
    ' を実施する
    '----------------------------------------------------------------------------------
    '機能:キー入力の制御をした際に呼び出される
    '-------------------------------------------------------------------------------
    '引数:KeyAscii    入力されたキーコード
    'ttype     入力制限　定数をセットする
    '-------------------------------------------------------------------------------
    '戻り値:入力OK    TRUE
    '入力NG    FALSE
    '-------------------------------------------------------------------------------
    Public Function cKeyPress(ByRef KeyAscii As Short, ByRef ttype As TextBoxType) As Boolean
        ' Errors jump to the trap at the end, which raises them again with the function name
        ' added.
        On Error GoTo EXIT_Renamed
        cKeyPress = True
        '   これらの処理はテキストボックス固有の操作なのでそのまま実行する
        Select Case KeyAscii
            ' These control codes always pass, whatever the box type, so editing and clipboard
            ' shortcuts keep working.
            Case 13, 8, 3, 22, 24       'Enter, BackSpace, Ctrl+C, Ctrl+V, Ctrl+X
                Exit Function
        End Select

        'tTypeに設定されている入力パターン以外を排除する
        Select Case ttype

            ' Only the listed types have a Case. For TBT_BUHIN, TBT_REALNUMBER and TBT_HANKAKU,
            ' every key other than the control codes above falls through and is rejected.
            Case TextBoxType.TBT_NUMBER
                If (48 <= KeyAscii And KeyAscii <= 57) Then      '(48<=KeyAscii<=57) は数字
                    Exit Function
                End If

            Case TextBoxType.TBT_ALPHABET
                If (65 <= KeyAscii And KeyAscii <= 90) Or (97 <= KeyAscii And KeyAscii <= 122) Then     'A～Z,a～z
                    Exit Function
                End If

            Case TextBoxType.TBT_ALPHABET_NUMBER
                If (48 <= KeyAscii And KeyAscii <= 57) Or (65 <= KeyAscii And KeyAscii <= 90) Or (97 <= KeyAscii And KeyAscii <= 122) Then     '0～9,A～Z,a～z
                    Exit Function
                End If

        End Select

        'それ以外の文字はすべて排除
        cKeyPress = False
        ' KeyAscii is ByRef, so zeroing it clears the key in the caller. Example: "A" (65) in a
        ' TBT_NUMBER box returns False and leaves 0.
        KeyAscii = 0
        Exit Function

        'Error Trap
EXIT_Renamed:
        ' Re-raises the original error number with "cKeyPress - " prefixed to the description, so
        ' the caller sees where it came from.
        Err.Raise(Err.Number, , "cKeyPress - " & Err.Description)
        cKeyPress = True
        Exit Function

    End Function


    'SV上にあるiniファイルをチェック
    Function cFncGetSVINIFileName(ByRef strSVINIF As String) As Boolean
        Dim rc As Short
        Dim lDefault As String

        cFncGetSVINIFileName = False
        ' Pre-fill with NULs so the API has a writable buffer and the value can be cut at the
        ' first NUL afterwards.
        strSVINIF = New String(Chr(0), 255)
        lDefault = ""
        ' Reads the server INI path from the client INI in the application directory; the empty
        ' default makes a missing entry come back blank.
        rc = GetPrivateProfileString("サーバ情報", "SVINIFILE", lDefault, strSVINIF, 255, My.Application.Info.DirectoryPath & "\" & D_INI_FILENAME_C)
        strSVINIF = Left(strSVINIF, InStr(strSVINIF, Chr(0)) - 1)
        ' A blank path is the only failure case here; the path is not checked for existence in
        ' this function.
        If Len(strSVINIF) = 0 Then
            cFncGetSVINIFileName = False
            Exit Function
        End If
        cFncGetSVINIFileName = True
    End Function


    '=====================================================================================
    '機能       : 非接続型の自動採番
    '引き数     : strPKey  - INIファイルのセクションキー	<IN>
    '             strCKey  - INIファイルのディレクトリキー<IN>
    '             strNo    - 採番された番号			<OUT>
    '-------------------------------------------------------------------------------------

    '戻り値：0      - 正常終了（採番あり）
    '　　　：1      - 正常終了（採番なし）
    '　　　：-1     - クライアントINIファイルにSVのINIファイル名なし
    '　　　：-2　　 - SV上にINIファイルなし

    Function cFncGetAutoEDANO(ByRef strPKey As String, ByRef strCKey As String, ByRef strNo As String) As Short
        Dim lPath As String = ""
        Dim lLen As Short
        Dim lDefault As String = ""


        If Not cFncGetSVINIFileName(lPath) Then                     'SV上にあるiniファイル名を取得
            cFncGetAutoEDANO = -1
            Exit Function
        End If

        ' Dir returns an empty string when no file matches, which is reported as -2 before any
        ' read.
        If Dir(lPath) = "" Then
            cFncGetAutoEDANO = -2
            Exit Function
        End If

        strNo = New String(Chr(0), 255)
        ' Only reads the value; unlike cFncGetAutoNo, nothing is incremented or written back.
        lLen = GetPrivateProfileString(strPKey, strCKey, lDefault, strNo, 255, lPath)

        strNo = Left(strNo, InStr(strNo, Chr(0)) - 1)

        ' An empty value, from either a missing key or a blank entry, returns 1 with strNo set to
        ' "".
        If Len(strNo) = 0 Then
            cFncGetAutoEDANO = 1
            Exit Function
        End If

        cFncGetAutoEDANO = 0
        Exit Function
    End Function

    '**************************************************************************************
    '　機能:自動採番コントロール
    '
    '　引数:strPKey     [I/ ]:セクション(項目名)
    '       strCKey     [I/ ]:キー
    '       strNo       [ /O]:採番された番号
    ' 　　　strKeta     [I/ ]:取得する値の桁数
    '　戻り値:
    '       0：正常に採番された
    '      -1：クライアントINIファイルにSVのINIファイル名がない
    '**************************************************************************************
    Public Function cFncGetAutoNo(ByRef strPKey As String, ByRef strCKey As String, ByRef strNo As String, ByRef strKeta As Short) As Short
        Dim lLen As Short
        Dim lPath As String = ""
        Dim lPath2 As String = ""
        Dim lPKey As String = ""
        Dim lCKey As String = ""
        Dim lValue As String
        Dim lStr1 As String
        Dim lloop As Short

        If Not cFncGetSVINIFileName(lPath) Then                     'SV上にあるiniファイル名を取得
            cFncGetAutoNo = -1
            Exit Function
        End If

        lPath2 = lPath                                          'FilePath

        lPKey = strPKey                                         'SectionKey
        lCKey = strCKey                                         'IvaluekKey

        strNo = New String(Chr(0), 255)
        lValue = ""
        ' Reads the current counter; no existence check is made on the server file here, unlike
        ' cFncGetAutoEDANO.
        lLen = GetPrivateProfileString(lPKey, lCKey, lValue, strNo, 255, lPath2)
        strNo = Left(strNo, InStr(strNo, Chr(0)) - 1)


        If Len(strNo) = 0 Then 'レコード内に採番データがなかった場合
            'strKeta　のぶんの 1 を書き込む
            '※デフォルトの採番は必ず「命令値　＋　・001」の状態です

            lPath2 = lPath                              'INI FilePath
            lPKey = strPKey                             'SectionKey
            lCKey = strCKey                             'IvaluekKey
            lValue = "001"
            ' Writes "001" first, then the same key is overwritten below with the padded value,
            ' which is what remains.
            lLen = WritePrivateProfileString(lPKey, lCKey, lValue, lPath2)
            strNo = ""
            ' Builds strKeta-1 zeros followed by "1", e.g. strKeta 4 gives "0001"; with strKeta 1
            ' or less the loop does not run and the result is "1".
            For lloop = 1 To strKeta - 1
                strNo = strNo & "0"
            Next
            strNo = strNo & "1"


            lPath2 = lPath                                  'INI FilePath
            lPKey = strPKey                                 'SectionKey
            lCKey = strCKey                                 'IvaluekKey
            lLen = WritePrivateProfileString(lPKey, lCKey, strNo, lPath2)


            cFncGetAutoNo = 0
            Exit Function
        End If

        lStr1 = ""
        ' The format mask is strKeta zeros, so the incremented number is zero-padded to that
        ' width.
        For lloop = 1 To strKeta
            lStr1 = lStr1 & "0"
        Next lloop

        ' Example with strKeta 4: stored "0041" becomes 41+1 = 42, formatted "0042", and is
        ' written back. A value that is not numeric or exceeds the Short range makes CShort throw,
        ' and with no handler here the error reaches the caller.
        strNo = Format(CShort(strNo) + 1, lStr1)                'フォーマット　＋　１

        lPath2 = lPath                                          'Path
        lPKey = strPKey                                         'SectionKey
        lCKey = strCKey                                         'IvaluekKey
        lLen = WritePrivateProfileString(lPKey, lCKey, strNo, lPath2)

        cFncGetAutoNo = 0
        Exit Function
    End Function

    '**************************************************************************************
    '　機能:自動採番チェック
    '
    '　戻り値:
    '       0：正常に動作する
    '      -1：クライアントINIファイルにSVのINIファイル名がない
    '      -2：SV上のINIファイルが存在しない
    '
    '　作成:2010.07.09
    '**************************************************************************************
    Public Function cFncIniCheck() As Short
        ' Any runtime error, for example from Dir on an unusable path, ends up as -2 through the
        ' trap below.
        On Error GoTo cFncjidouCheck_Err
        Dim lPath As String = ""

        cFncIniCheck = 0
        If Not cFncGetSVINIFileName(lPath) Then                     'SV上にあるiniファイル名を取得
            cFncIniCheck = -1
            Exit Function
        End If


        ' The same two checks as the start of cFncGetAutoEDANO, without reading any value.
        If Dir(lPath) = "" Then
            cFncIniCheck = -2
            Exit Function
        End If
        Exit Function

        'Error Trap
cFncjidouCheck_Err:
        cFncIniCheck = -2
        Exit Function
    End Function


    '-------------------------------------------------------------------------------------
    '機能:コンボボックスにセットされている値リストを返す
    '-------------------------------------------------------------------------------------
    '引数:strKey       読み込み値を返す INIファイルのキー
    'strDatas     読み込んだ値を返す配列
    '-------------------------------------------------------------------------------------
    '戻り値:成功     0   読み込んだ情報あり
    '1   読み込んだ情報なし
    '失敗    -1   iniファイルが存在しない
    '-------------------------------------------------------------------------------------
    '解説:最大値は1000に設定

    Public Function cFncGetCombDatas(ByRef strKey As String, ByRef strDatas() As String) As Short
        Dim lPath As String = ""
        Dim ltmp As String
        Dim lcnt As Short
        Dim lLen As Short
        Const D_MAX_DATA = 1000

        cFncGetCombDatas = 0
        ' The array starts as Nothing, so a result of 1 leaves the caller with no array at all.
        strDatas = Nothing

        If Not cFncGetSVINIFileName(lPath) Then                     'SV上にあるiniファイル名を取得
            cFncGetCombDatas = -1
            Exit Function
        End If

        ' Keys are strKey followed by a counter from 0, e.g. "Item0", "Item1"; the server file is
        ' not checked for existence, so a missing file just reads as empty and yields 1.
        lcnt = 0
        Do
            ltmp = New String(Chr(0), 255)
            ' The section name is the literal that MdlDefine also holds as D_INI_DISPLAY_PKEY.
            lLen = GetPrivateProfileString("入力情報", strKey & lcnt, "", ltmp, 255, lPath)
            ltmp = Left(ltmp, InStr(ltmp, Chr(0)) - 1)
            If Len(ltmp) = 0 Then
                If lcnt = 0 Then
                    '1件もデータがなかった場合
                    cFncGetCombDatas = 1
                Else
                    cFncGetCombDatas = 0
                End If
                Exit Do
            End If

            ' Example: Item0=A, Item1=B, Item2=END gives strDatas {A, B} and returns 0. The list
            ' also ends at the first empty key, so any gap stops reading.
            If ltmp = "END" Then
                'データの終了を検出
                If lcnt = 0 Then
                    '1件もデータがなかった場合
                    cFncGetCombDatas = 1
                End If
                Exit Do
            End If

            ' Grows the array one slot per value. The loop condition allows counters 0 through
            ' D_MAX_DATA, so at most D_MAX_DATA+1 values are kept.
            ReDim Preserve strDatas(lcnt)
            strDatas(lcnt) = ltmp
            lcnt = lcnt + 1

        Loop While lcnt <= D_MAX_DATA

    End Function

End Module
