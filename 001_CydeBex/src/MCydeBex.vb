' What Form1 calls but the part did not hold: the host object set by SwAddin.ConnectToSW, the INI reader and
' the Windows calls (served here by the native stand-in). Their strings are passed as LPStr: under Mono the
' Declare default (a ByVal String copied back) fails on Japanese text.
Imports System.Runtime.InteropServices

Module MCydeBex

    Public swApplication As SolidWorks.Interop.sldworks.SldWorks

    Public Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpApplicationName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpDefault As String, ByVal lpReturnedString As System.Text.StringBuilder, ByVal nSize As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer
    Public Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpApplicationName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpString As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer
    Public Declare Function FindWindow Lib "user32" Alias "FindWindowA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpClassName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpWindowName As String) As Long
    Public Declare Function MoveWindow Lib "user32" (ByVal hWnd As Long, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal bRepaint As Integer) As Integer
    Public Declare Function CloseWindow Lib "user32" (ByVal hWnd As Long) As Integer
    Public Declare Function SetForegroundWindow Lib "user32" (ByVal hWnd As Long) As Integer

    'INIファイルから値を読む（無い時は既定値）
    Public Function GetIni(ByVal section As String, ByVal key As String, ByVal def As String, ByVal file As String) As String
        Dim buf As New System.Text.StringBuilder(1024)
        GetPrivateProfileString(section, key, def, buf, buf.Capacity, file)
        Return buf.ToString()
    End Function

    'タイトルのウィンドウを前面に出す
    Public Function ActivateWindow(ByVal title As String) As Boolean
        Dim h As Long = FindWindow(vbNullString, title)
        Return h <> 0 AndAlso SetForegroundWindow(h) <> 0
    End Function

End Module
