Imports System.Runtime.InteropServices

Module GetIniInfo
    Public swApplication As SolidWorks.Interop.sldworks.SldWorks

    Public Const INI_FileName = "SetDefault.ini" 'INIファイル名

    Public Const INI_SaveFol_Section = "SetSave" '保存先フォルダ指定
    Public Const INI_SaveFol_Path = "SavePath" '保存先フォルダ
    Public Const INI_TempFol_Path = "TempPath" '一時フォルダ
    Public Const INI_SaveCheck = "SaveCheck" '元ファイルのフォルダ

    Public Const INI_CvFile_Section = "ConvFile" 'ファイル指定
    Public Const INI_CvFile_Path = "FileFol" 'フォルダ

    Public Const INI_CvOp_Section = "Option" '変換オプション
    Public Const INI_CvOp_Format = "Format" '出力形式
    Public Const INI_CvOp_Font = "Font"     'DXF/DWG オプション フォント
    Public Const INI_CvOp_Version = "Version" 'DXF/DWG オプション バージョン
    Public Const INI_CvOp_Line = "LineType" 'DXF/DWG オプション 線種
    Public Const INI_CvOp_Scale = "Scale"   'DXF/DWG オプション 変換スケール

    Public Const INI_CvOp1_Font = "Font1"           'DXF/DWG オプション フォント
    Public Const INI_CvOp1_Version = "Version1"     'DXF/DWG オプション バージョン
    Public Const INI_CvOp1_Line = "LineType1"       'DXF/DWG オプション 線種
    Public Const INI_CvOp1_Scale = "Scale1"         'DXF/DWG オプション 変換スケール
    Public Const INI_CvOp1_MSheet = "MSheet1"       'DXF/DWG オプション Multi Sheet
    Public Const INI_CvOp1_Merge = "TMerge"         'DXF/DWG オプション 整合性を試行する
    Public Const INI_CvOp1_MergeDist = "TMergeDist" 'DXF/DWG オプション 許容距離
    Public Const INI_CvOp1_EXHighQ = "EXHighQ"      'DXF/DWG オプション 高品質テキストを出力する
    Public Const INI_CvOp1_EXSpline = "EXSpline"    'DXF/DWG オプション スプラインを出力する
    Public Const INI_CvOp1_EXAllin = "EXAllin"      'DXF/DWG オプション 全ての図面をフォーマットの用紙サイズに収める
    Public Const INI_CvOp1_MapUse = "DXFMapUse"     'DXF/DWG オプション ファイルマッピングテーブルを使用する
    Public Const INI_CvOp1_EXLayer = "DXFExLayer"   'DXF/DWG オプション 出力するレイヤの指定
    Public Const INI_CvOp1_NotLayer = "DXFNotLayer"   'DXF/DWG オプション 出力しないレイヤの指定

    Public Const INI_CvOp2_Opt1 = "PDFOpt1"         'PDF オプション 3Dパス/レイヤのポリラインとして出力する
    Public Const INI_CvOp2_Opt2 = "PDFOpt2"         'PDF オプション ライン太さを適用する
    Public Const INI_CvOp2_Opt3 = "PDFOpt3"         'PDF オプション 3Dデータから線画を生成して印刷する
    Public Const INI_CvOp2_Opt4 = "PDFOpt4"         'PDF オプション すべてのシートを１つのPDFファイルに保存する
    Public Const INI_CvOp2_Opt5 = "PDFOpt5"         'PDF オプション ダブル・ソフト・シャドウを印刷する
    Public Const INI_CvOp2_Opt6 = "PDFOpt6"         'PDF オプション すべてのビュー(単一シート)を現在の縮尺で印刷する
    Public Const INI_CvOp2_Opt7 = "PDFOpt7"         'PDF オプション すべてのビューを１つのPDFファイル シート毎に保存する
    Public Const INI_CvOp2_Msheet = "Msheet2"       'PDF オプション すべてのシート または 現在のシートのみ(0-2)
    Public Const INI_CvOp2_HQDPI1 = "HQDPI1"        'PDF オプション 高品質印刷(200-1000DPI)
    Public Const INI_CvOp2_HQDPI2 = "HQDPI2"        'PDF オプション 高品質印刷(標準化)

    Public Const INI_CvOp3_Image = "Image3"         'TIFF/JPEG/PNG オプション
    Public Const INI_CvOp3_Press = "Press3"         'TIFF/JPEG/PNG オプション                        プレビュー
    Public Const INI_CvOp3_Op = "Option3"           'TIFF/JPEG/PNG オプション ビット深度
    Public Const INI_CvOp3_DPI = "DPI3"             'TIFF/JPEG/PNG オプション 解像度
    Public Const INI_CvOp3_Size = "SheetSize3"      'TIFF/JPEG/PNG オプション 用紙サイズ
    Public Const INI_CvOp3_FCheck = "FCheck3"       'TIFF/JPEG/PNG オプション 用紙の向き
    Public Const INI_CvOp3_Scale = "Scale3"         'TIFF/JPEG/PNG オプション 変換スケール
    Public Const INI_CvOp3_Msheet = "Msheet3"       'TIFF/JPEG/PNG オプション すべてのシートを保存する
    Public Const INI_CvOp3_ICheck = "ICheck3"       'TIFF/JPEG/PNG オプション カラー/白黒


    Public Const INI_CvOp4_Opt1 = "EDrawOpt1"
    Public Const INI_CvOp4_Opt2 = "EDrawOpt2"
    Public Const INI_CvOp4_Opt3 = "EDrawOpt3"
    Public Const INI_CvOp4_Opt4 = "EDrawOpt4"
    Public Const INI_CvOp4_Msheet = "Msheet4"       'TIFF/JPEG/PNG オプション すべてのシートを保存する

    Public Const INI_SetList_Section = "SetList"       '設定保存リスト
    Public Const INI_SetList_Path = "ListPath"         'ファイルパス

    Public Const LogFileN = "連続変換.log"             'ログファイル名

    '// Global Variable for INI
    Public g_INIFile_P As String
    Public g_TempFol As String
    Public g_strPDMWID As String     'ログインユーザーID保存用グローバル変数
    Public g_strPDMWPW As String
    Public g_strPDMWHost As String
    Public g_SHOW As Boolean
    Public g_Width As Integer
    Public g_Height As Integer

    '// Function Routine for API
    ' The input strings are passed as LPStr: under Mono the Declare default (a ByVal String copied back) fails on Japanese text.
    Public Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hWnd As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal lpOperation As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpFile As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpParameters As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
    Public Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpApplicationName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer
    Public Declare Function WritePrivateProfileString Lib "kernel32.dll" Alias "WritePrivateProfileStringA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpAppName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpString As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer

    '//初期設定画面のフォーム
    Public Frm_Main As Frm_初期画面 = New Frm_初期画面

    '// ini ファイルの指定した場所からデータを読み込む
    Public Function GetIniString(ByVal garSection As String, ByVal garKey As String, ByVal garFileName As String) As String
        Dim strIniData As String
        Dim RetLenght As Integer
        strIniData = New String(vbNullChar, 512)

        RetLenght = GetPrivateProfileString(garSection, garKey, "", strIniData, 512, garFileName)
        GetIniString = Left(strIniData, InStr(strIniData, vbNullChar) - 1)
    End Function


    Public Function WriteValueString(ByVal garSection As String, ByRef garKey As String, ByVal garValue As String, ByVal garFileName As String) As Integer

        WriteValueString = WritePrivateProfileString(garSection, garKey, garValue, garFileName)

    End Function

    Public Sub fncLoginReadINI()

        g_strPDMWID = Getinistring("LogIn", "User", g_INIFile_P)
        g_strPDMWPW = Getinistring("LogIn", "Password", g_INIFile_P)
        g_strPDMWHost = Getinistring("LogIn", "Host", g_INIFile_P)


    End Sub

    Public Sub fncLoginWriteINI()

        WritePrivateProfileString("LogIn", "User", g_strPDMWID, g_INIFile_P)
        WritePrivateProfileString("LogIn", "Password", g_strPDMWPW, g_INIFile_P)
        WritePrivateProfileString("LogIn", "Host", g_strPDMWHost, g_INIFile_P)

    End Sub

End Module
