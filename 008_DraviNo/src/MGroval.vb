Module MGroval
    Public Const G_ININAME = "ZFNOption.ini"

    Public HzFolder As String
    Public swApplication As SolidWorks.Interop.sldworks.SldWorks

    '*======================================================================================
    ' * 機能     : ｉｎｉファイルから設定値の読み込み
    ' * 名称     : fncSysIniRead
    ' * 書式     : fncSysIniRead (ByVal strWkKbn As String, ByVal strWkKey As String, ByVal strIniFileName As String) As String
    ' * 引数     : ByVal strWkKbn       As String      I:INIファイルの区分
    ' *          : ByVal strWkKey       As String      I:INIのキー情報
    ' *          : ByVal strIniFileName As String      I:INIファイル名
    ' * 戻り値   : 読み込んだ設定値
    ' * 機能説明 : INIファイルから設定値を読込み
    '*======================================================================================
    Public Declare Ansi Function GetPrivateProfileString Lib "kernel32.dll" Alias "GetPrivateProfileStringA" ( _
                    ByVal lpAppName As String, _
                    ByVal lpKeyName As String, _
                    ByVal lpDefault As String, _
                    ByVal lpReturnedString As String, _
                    ByVal nSize As Integer, _
                    ByVal lpFileName As String _
                    ) As Integer

    ''' <summary>
    ''' Returns "ERR" when the section, key or file is missing, so callers must treat that text as
    ''' "not set". Values longer than 511 characters come back cut short.
    ''' </summary>
    Function fncSysIniRead(ByVal strWkKbn As String, ByVal strWkKey As String, ByVal strIniFileName As String) As String
        Dim strWkData As String
        Dim iwk As Short
        Dim iLength As Short
        Dim work As String = StrDup(512, Chr(0))
        iLength = 512
        Dim wstr As String
        Dim wnum As Short
        wstr = "ERR"
        wnum = iLength
        Dim wleng As String
        wleng = strIniFileName & Chr(0)
        iwk = GetPrivateProfileString(strWkKbn, strWkKey, wstr, work, wnum, wleng)
        ' The API always null-terminates within the buffer, so InStr finds a null and Left keeps
        ' only the value. Trim then drops surrounding spaces.
        strWkData = Trim(Left(work, InStr(work, Chr(0)) - 1))
        Return strWkData
    End Function


    '*======================================================================================
    ' * 機能     : 文字列のファイル名チェック
    ' * 名称     : FnameCheck
    ' * 書式     : FnameCheck（ByVal )
    ' * 引数     : strName   As String       I：
    ' * 戻り値   : 関数の結果を示す TRUE (成功) または FALSE (失敗)
    ' * 機能説明 : 文字列のファイル名チェックを行う
    '*======================================================================================
    Public Function FnameCheck(ByVal strName As String) As Boolean
        Dim i As Integer

        ' Returns True only when the name is not empty and holds none of the characters checked
        ' below.
        FnameCheck = False
        If strName = "" Then
            Exit Function
        End If

        i = InStr(strName, "\")
        If i > 0 Then Exit Function
        i = InStr(strName, "/")
        If i > 0 Then Exit Function
        i = InStr(strName, ":")
        If i > 0 Then Exit Function
        i = InStr(strName, "*")
        If i > 0 Then Exit Function
        i = InStr(strName, "?")
        If i > 0 Then Exit Function
        i = InStr(strName, Chr(34))
        If i > 0 Then Exit Function
        i = InStr(strName, "<")
        If i > 0 Then Exit Function
        i = InStr(strName, ">")
        If i > 0 Then Exit Function
        i = InStr(strName, "|")
        If i > 0 Then Exit Function
        ' "@" is refused too, even though Windows allows it in file names.
        i = InStr(strName, "@")
        If i > 0 Then Exit Function
        FnameCheck = True
    End Function
End Module
