Imports System
Imports SolidWorks.Interop
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports System.Windows.Forms

''' <summary>
''' Shared state for the program: ANSI Win32 bindings for shell and INI access, the section and key
''' names used in the settings file, and globals that any form or module can read and set, such as
''' SolidWorks objects, paths, login values and print options.
''' </summary>
Module GetIniInfo

    ''' <summary>
    ''' Every string is marshaled as LPStr in the system ANSI code page, to match the A entry point.
    ''' Characters that code page cannot represent are altered on the way in.
    ''' </summary>
    Public Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" _
        (ByVal hWnd As Integer, _
         <MarshalAs(UnmanagedType.LPStr)> ByVal lpOperation As String, _
         <MarshalAs(UnmanagedType.LPStr)> ByVal lpFile As String, _
         <MarshalAs(UnmanagedType.LPStr)> ByVal lpParameters As String, _
         <MarshalAs(UnmanagedType.LPStr)> ByVal lpDirectory As String, _
         ByVal nShowCmd As Integer) As Integer


    ''//----------------------------------
    '' INIファイル取得API 
    ''----------------------------------
    Public Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" _
            (<MarshalAs(UnmanagedType.LPStr)> ByVal lpApplicationName As String, _
            <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, _
            <MarshalAs(UnmanagedType.LPStr)> ByVal lpDefault As String, _
            ByVal lpReturnedString As String, _
            ByVal nSize As Int32, _
            <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As Int32

    ''' <summary>
    ''' Returns nonzero on success and zero on failure. WriteValueString passes this result straight
    ''' back to its caller.
    ''' </summary>
    Public Declare Function WritePrivateProfileString Lib "kernel32.dll" Alias "WritePrivateProfileStringA" _
              (<MarshalAs(UnmanagedType.LPStr)> ByVal lpAppName As String, _
               <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, _
               <MarshalAs(UnmanagedType.LPStr)> ByVal lpString As String, _
               <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) _
           As Int32

    ''//----------------------------------
    '' PDM用概略設定項目定数
    ''----------------------------------    
    Public Const INI_FileName As String = "SetDefault.ini"        'iniファイル名 (Replace)
    ''' <summary>
    ''' Constants ending in _Section name INI sections. The constants after each one are key names
    ''' looked up within that section.
    ''' </summary>
    Public Const INI_SaveFol_Section As String = "SetSave"      'セクション(SAVE)
    Public Const INI_TempFol_Path As String = "TempPath"        '一時フォルダー格納フォルダー

    Public Const INI_CvFile_Section As String = "ConvFile"      'セクション(ファイル)
    Public Const INI_CvFile_Path As String = "FileFol"          '図面格納フォルダー

    Public Const INI_CvOp_Section As String = "Option"          'セクション(オプション)
    Public Const INI_PrOp_Bsuu As String = "PBSuu"              '部数
    Public Const INI_PrOp_Sheet As String = "PSheet"            '全てのシート
    Public Const INI_PrOp_Back As String = "PBack"              '背景色
    Public Const INI_PrOp_Draw As String = "PDraw"              '図面のみにチェック

    Public Const INI_PrOp_Section As String = "Print"              'セクション(プリント設定)
    Public Const INI_PrOp_Grid As String = "PGrid"                '用紙格納フォルダー
    Public Const INI_PrOp_Zone As String = "PZone"                '出力サイズ格納フォルダー

    ''' <summary>
    ''' Each paper group (A0, A1, A2, A3, A4 and A4P) uses the same seven keys with the size as
    ''' prefix: device name, paper size, paper bin, fit, scale, color and high quality. Adding a
    ''' size means adding all seven keys.
    ''' </summary>
    Public Const INI_PrOp_A0NA As String = "A0DeviceNAME"                 'A0描画用デバイス
    Public Const INI_PrOp_A0PS As String = "A0PaperSize"                  'A0描画用用紙サイズ
    Public Const INI_PrOp_A0TR As String = "A0PaperBin"                   'A0描画用給紙方法
    Public Const INI_PrOp_A0FT As String = "A0Fit"                        'A0描画用記録紙サイズに合わせ用紙を拡大/縮小する。
    Public Const INI_PrOp_A0SC As String = "A0scale"                      'A0描画用拡大/縮小率
    Public Const INI_PrOp_A0CO As String = "A0Color"                      'A0描画用カラー
    Public Const INI_PrOp_A0HQ As String = "A0HighQr"                     'A0描画用高品質作図

    Public Const INI_PrOp_A1NA As String = "A1DeviceNAME"                 'A1描画用デバイス
    Public Const INI_PrOp_A1PS As String = "A1PaperSize"                  'A1描画用用紙サイズ
    Public Const INI_PrOp_A1TR As String = "A1PaperBin"                   'A1描画用給紙方法
    Public Const INI_PrOp_A1FT As String = "A1Fit"                        'A1描画用記録紙サイズに合わせ用紙を拡大/縮小する。
    Public Const INI_PrOp_A1SC As String = "A1scale"                      'A1描画用拡大/縮小率
    Public Const INI_PrOp_A1CO As String = "A1Color"                      'A1描画用カラー
    Public Const INI_PrOp_A1HQ As String = "A1HighQr"                     'A1描画用高品質作図

    Public Const INI_PrOp_A2NA As String = "A2DeviceNAME"                 'A2描画用デバイス
    Public Const INI_PrOp_A2PS As String = "A2PaperSize"                  'A2描画用用紙サイズ
    Public Const INI_PrOp_A2TR As String = "A2PaperBin"                   'A2描画用給紙方法
    Public Const INI_PrOp_A2FT As String = "A2Fit"                        'A2描画用記録紙サイズに合わせ用紙を拡大/縮小する。
    Public Const INI_PrOp_A2SC As String = "A2scale"                      'A2描画用拡大/縮小率
    Public Const INI_PrOp_A2CO As String = "A2Color"                      'A2描画用カラー
    Public Const INI_PrOp_A2HQ As String = "A2HighQr"                     'A2描画用高品質作図

    Public Const INI_PrOp_A3NA As String = "A3DeviceNAME"                 'A3描画用デバイス
    Public Const INI_PrOp_A3PS As String = "A3PaperSize"                  'A3描画用用紙サイズ
    Public Const INI_PrOp_A3TR As String = "A3PaperBin"                   'A3描画用給紙方法
    Public Const INI_PrOp_A3FT As String = "A3Fit"                        'A3描画用記録紙サイズに合わせ用紙を拡大/縮小する。
    Public Const INI_PrOp_A3SC As String = "A3scale"                      'A3描画用拡大/縮小率
    Public Const INI_PrOp_A3CO As String = "A3Color"                      'A3描画用カラー
    Public Const INI_PrOp_A3HQ As String = "A3HighQr"                     'A3描画用高品質作図

    Public Const INI_PrOp_A4NA As String = "A4DeviceNAME"                 'A4描画用デバイス
    Public Const INI_PrOp_A4PS As String = "A4PaperSize"                  'A4描画用用紙サイズ
    Public Const INI_PrOp_A4TR As String = "A4PaperBin"                   'A4描画用給紙方法
    Public Const INI_PrOp_A4FT As String = "A4Fit"                        'A4描画用記録紙サイズに合わせ用紙を拡大/縮小する。
    Public Const INI_PrOp_A4SC As String = "A4scale"                      'A4描画用拡大/縮小率
    Public Const INI_PrOp_A4CO As String = "A4Color"                      'A4描画用カラー
    Public Const INI_PrOp_A4HQ As String = "A4HighQr"                     'A4描画用高品質作図

    Public Const INI_PrOp_A4PNA As String = "A4PDeviceNAME"                'A4P描画用デバイス
    Public Const INI_PrOp_A4PPS As String = "A4PPaperSize"                 'A4P描画用用紙サイズ
    Public Const INI_PrOp_A4PTR As String = "A4PPaperBin"                  'A4P描画用給紙方法
    Public Const INI_PrOp_A4PFT As String = "A4PFit"                       'A4P描画用記録紙サイズに合わせ用紙を拡大/縮小する。
    Public Const INI_PrOp_A4PSC As String = "A4Pscale"                     'A4P描画用拡大/縮小率
    Public Const INI_PrOp_A4PCO As String = "A4PColor"                     'A4P描画用カラー
    Public Const INI_PrOp_A4PHQ As String = "A4PHighQr"                    'A4P描画用高品質作図

    ''' <summary>
    ''' Six numbered user keys, PUser1 through PUser6, kept outside the per-size groups.
    ''' </summary>
    Public Const INI_PrOp_PUS1 As String = "PUser1"
    Public Const INI_PrOp_PUS2 As String = "PUser2"
    Public Const INI_PrOp_PUS3 As String = "PUser3"
    Public Const INI_PrOp_PUS4 As String = "PUser4"
    Public Const INI_PrOp_PUS5 As String = "PUser5"
    Public Const INI_PrOp_PUS6 As String = "PUser6"

    ''//----------------------------------
    '' 再利用、作成方法、家庭環境 概略設定項目定数
    ''----------------------------------
    Public Const INI_SetList_Section As String = "SetList"  'セクション(OPENフォルダー)
    Public Const INI_SetList_Path As String = "ListPath"    'リスト格納フォルダー

    ''' <summary>
    ''' A bare file name with no folder, so where the log ends up depends on the path it is combined
    ''' with.
    ''' </summary>
    Public Const LogFileN As String = "連続印刷.log"

    ''//----------------------------------
    '' 初期値用パラメータ
    ''----------------------------------
    Public swApplication As SldWorks
    ''' <summary>
    ''' Object references start as Nothing and stay that way until some caller assigns them, so
    ''' check them before use.
    ''' </summary>
    Public swDoc As ModelDoc2
    Public swDraw As DrawingDoc
    Public FileNo As Integer
    Public g_SwVer As Double
    Public g_LoadSW1 As Boolean

    Public g_OpNum As Integer           '取り込み数

    Public g_opSP As Int16

    ''-------------------------- PDM Web 用 --------------------------
    Public g_INIFile_P As String    'iniファイル

    ''' <summary>
    ''' Path globals are empty until a caller fills them. GetIniString returns an empty string for a
    ''' missing key, so unset and unconfigured look the same.
    ''' </summary>
    Public g_TempFol As String      'Tempフォルダー格納場所
    ''' <summary>
    ''' Login user, password and host. fncLoginReadINI fills them from the LogIn section of
    ''' g_INIFile_P and fncLoginWriteINI writes them back.
    ''' </summary>
    Public g_strPDMWID As String
    Public g_strPDMWPW As String
    Public g_strPDMWHost As String

    Public g_SHOW As Boolean        'スプラッシュウィンドウ

    Public g_Width As Integer
    Public g_Height As Integer

    ''' <summary>
    ''' Each of these String arrays has seven slots, indexes 0 to 6, because a VB array declaration
    ''' gives the upper bound and not the count.
    ''' </summary>
    Public HFit(6), HScale(6), HColor(6), HHq(6), PUserSIze(6) As String

    ''' <summary>
    ''' One shared form instance held by the module, so every caller works with the same Frm_初期画面
    ''' object.
    ''' </summary>
    Public Frm_Main As New Frm_初期画面

    '@@ 【 2011/04/22 追加 】 ############################################################################
    '--------------------------------------------------------------------------
    ''' <summary>INIファイルから文字列を取得する</summary>
    ''' <param name="garSection">取得するキー名のあるセクション名</param>
    ''' <param name="garKey">取得するキー名</param>
    ''' <param name="garFileName">INIファイルのパス</param>
    ''' <returns>キーの値を返す</returns>
    '--------------------------------------------------------------------------
    Public Function GetIniString(ByVal garSection As String, ByVal garKey As String, ByVal garFileName As String) As String
        Dim retInt As Integer
        ' The buffer is 512 NUL characters. The API writes the value and a terminating NUL into
        ' it, and cuts off anything longer than 511 characters.
        Dim retStr As String = New String(Chr(0), 512)
        Dim wkStr As String
        ' An empty default means a missing file, section or key gives back an empty string instead
        ' of an error.
        Dim strUnicode As String = ""

        'iniファイルから文字列を取得する
        retInt = GetPrivateProfileString(garSection, garKey, strUnicode, retStr, 512, garFileName)
        ' Keeps only the text before the first NUL. For the value C:\Temp the NUL sits at position
        ' 8, so Left takes 7 characters. The buffer starts out full of NULs, so a NUL is always
        ' found and the length is never negative.
        wkStr = Left(retStr, InStr(retStr, Chr(0)) - 1)

        Return (wkStr)

    End Function

    '--------------------------------------------------------------------------
    ''' <summary>INIファイルに文字列を書き込む</summary>
    ''' <param name="garSection">書き込むキー名のあるセクション名</param>
    ''' <param name="garKey">書き込むキー名</param>
    ''' <param name="garValue">書き込む値</param>
    ''' <param name="garFileName">INIファイルのパス</param>
    ''' <returns>成功なら0以外</returns>
    '--------------------------------------------------------------------------
    Public Function WriteValueString(ByVal garSection As String, ByRef garKey As String, ByVal garValue As String, ByVal garFileName As String) As Integer
        Dim retInt As Integer

        ' Passes the API result through unchanged: nonzero if the key was written, zero otherwise.
        retInt = WritePrivateProfileString(garSection, garKey, garValue, garFileName)

        Return (retInt)

    End Function

    '以下pdmWork関係 iniファイル読み出し
    Public Sub fncLoginReadINI()
        ' g_INIFile_P must already hold the full INI path before this runs. Missing keys leave the
        ' matching global empty.
        g_strPDMWID = GetIniString("LogIn", "User", g_INIFile_P)
        g_strPDMWPW = GetIniString("LogIn", "Password", g_INIFile_P)
        g_strPDMWHost = GetIniString("LogIn", "Host", g_INIFile_P)
    End Sub

    '以下pdmWork関係 iniファイル書き込み
    Public Sub fncLoginWriteINI()

        ' Mirrors fncLoginReadINI: the same three keys are written from the same globals, so
        ' values that are read, edited and saved go back to the same file.
        WritePrivateProfileString("LogIn", "User", g_strPDMWID, g_INIFile_P)
        WritePrivateProfileString("LogIn", "Password", g_strPDMWPW, g_INIFile_P)
        WritePrivateProfileString("LogIn", "Host", g_strPDMWHost, g_INIFile_P)
    End Sub

End Module
