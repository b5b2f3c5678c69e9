' Wraps the ANSI Win32 INI-file calls and holds state shared across modules. The two readers pass
' a 512-character nul-filled buffer, then keep the text up to the first nul. The two writers hand
' their arguments straight to WritePrivateProfileString and return its result, nonzero on success
' and zero on failure. iSldWorks must be set before mdlMain.Main runs, since Main and fncGetActive
' read the active document from it.
Option Explicit On
Imports SolidWorks.Interop.sldworks
Public Module mdlCommon
    '#################################################################
    Public Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpApplicationName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer
    Public Declare Function WritePrivateProfileString Lib "kernel32.dll" Alias "WritePrivateProfileStringA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpAppName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpString As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' A missing key returns the default ERR, and the value is trimmed; e.g. " abc " comes back as
    ''' "abc".
    ''' </summary>
    Public Function fncSysIniRead(ByVal strWkKbn As String, ByVal strWkKey As String, ByVal strIniFileName As String) As String

        Dim iRet As Short
        Dim strWkBuff, strWkRet As String
        Dim intWkBuffSiz As Short

        strWkBuff = New String(Chr(0), 512)

        intWkBuffSiz = 512

        '初期値
        strWkRet = "ERR"

        iRet = GetPrivateProfileString(strWkKbn, strWkKey, strWkRet, strWkBuff, intWkBuffSiz, (strIniFileName & Chr(0)))

        ' The buffer starts all nul, so InStr finds a terminator right after the copied text.
        fncSysIniRead = Trim(Left(strWkBuff, InStr(strWkBuff, Chr(0)) - 1))

    End Function

    Public Function fncWriteValueString(ByVal garSection As String, ByVal garKey As String, ByVal garValue As String, ByVal garFileName As String) As Integer

        Dim ivalue As Integer

        ivalue = WritePrivateProfileString(garSection, garKey, garValue, garFileName)
        fncWriteValueString = ivalue

    End Function

    ''' <summary>
    ''' Unlike fncSysIniRead, a missing key gives an empty string and surrounding spaces are kept.
    ''' </summary>
    Public Function GetIniString(ByVal garSection As String, ByVal garKey As String, ByVal garFileName As String) As String
        Dim RetBuf As String
        Dim Ret As Integer


        'バッファを初期化
        RetBuf = New String(Chr(0), 512)

        ''値を取得
        Ret = GetPrivateProfileString(garSection, garKey, "", RetBuf, 512, garFileName)


        '変換
        GetIniString = Left(RetBuf, InStr(RetBuf, Chr(0)) - 1)

    End Function

    ''' <summary>
    ''' Same as fncWriteValueString; garKey is ByRef but never reassigned here.
    ''' </summary>
    Public Function WriteValueString(ByVal garSection As String, ByRef garKey As String, ByVal garValue As String, ByVal garFileName As String) As Integer

        Dim ivalue As Integer

        ivalue = WritePrivateProfileString(garSection, garKey, garValue, garFileName)
        WriteValueString = ivalue

    End Function


    '#################################################################
    Public iSldWorks As SldWorks
    Public g_AppName As String
    Public swFrame As Frame

    '2点間の距離を計算するモジュール内変数追加 2001/9/26
    Public g_multi As Integer  'mmとinchの倍数 mm時1、inch時25.4
End Module
