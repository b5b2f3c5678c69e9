''' <summary>
''' Opens a version-specific workbook that matches the running SolidWorks release. ASTHen reads the
''' major version from swApplication, picks that release's workbook in the application folder, and
''' hands the path to ShellExecute. An unsupported release stops with a warning instead.
''' </summary>
Module ASText

    '' ShellExecuteで使用する定数
    Private Const SW_SHOWNORMAL As Short = 1

    ''' <summary>
    ''' ASTHen reads RevisionNumber from this object without checking it, so it must be assigned
    ''' before ASTHen is called.
    ''' </summary>
    Public swApplication As SolidWorks.Interop.sldworks.SldWorks

    '■ ShellExecute API宣言
    Private Declare Function ShellExecute Lib "Shell32.dll" Alias "ShellExecuteA" (ByVal hWnd As Integer, <MarshalAs(UnmanagedType.LPStr)> ByVal ipverb As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpfile As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpparameters As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpDirectory As String, ByVal nshowcmd As Integer) As Integer
    ''' <summary>
    ''' Needs swApplication set and a revision string that contains a dot. The shell result is
    ''' stored in RegRESULTS but not examined.
    ''' </summary>
    Public Sub ASTHen()
        Dim RegCheckExcel As String
        Dim CkOSVersion As Short
        Dim HinsusNm As String
        Dim SWRESULTS As Integer
        Dim HenkoKbn As String
        ' Starting empty is what lets the later check catch a version that no case matched.
        RegCheckExcel = ""
        Dim PosREVISION As Short
        Dim RegRESULTS As Integer
        Dim REVISION As Single
        Dim SW_Version As String
        Dim x As Object
        Dim SW_Version_int As Short
        ' RevisionNumber is read as text like "30.1.0". Only the major part before the first dot
        ' chooses the workbook.
        x = swApplication.RevisionNumber()
        'SWバージョン番号を取得
        PosREVISION = InStr(x, ".")
        ' For "30.1.0", InStr gives 3, Left takes "30", and the value is 30, which selects the
        ' 2022 workbook. A string with no dot gives a position of 0, so Left would be passed -1.
        SW_Version_int = Int(Left(x, PosREVISION - 1))

        ' Each major version maps to its own workbook file in the add-in folder. Versions outside
        ' 19 to 32 match no case, so RegCheckExcel stays empty.
        Select Case SW_Version_int
        Case 19 '2011
            RegCheckExcel = My.Application.Info.DirectoryPath & "\穴寸法テキスト編集ツール2011.xls"
        Case 20 '2012
            RegCheckExcel = My.Application.Info.DirectoryPath & "\穴寸法テキスト編集ツール2012.xls"
        Case 21 '2013
            RegCheckExcel = My.Application.Info.DirectoryPath & "\穴寸法テキスト編集ツール2013.xls"
        Case 22 '2014
            RegCheckExcel = My.Application.Info.DirectoryPath & "\穴寸法テキスト編集ツール2014.xls"
        Case 23 '2015
            RegCheckExcel = My.Application.Info.DirectoryPath & "\穴寸法テキスト編集ツール2015.xls"
        Case 24 '2016
            RegCheckExcel = My.Application.Info.DirectoryPath & "\穴寸法テキスト編集ツール2016.xls"
        Case 25 '2017
            RegCheckExcel = My.Application.Info.DirectoryPath & "\穴寸法テキスト編集ツール2017.xls"
        Case 26 '2018
            RegCheckExcel = My.Application.Info.DirectoryPath & "\穴寸法テキスト編集ツール2018.xls"
        Case 27 '2019
            RegCheckExcel = My.Application.Info.DirectoryPath & "\穴寸法テキスト編集ツール2019.xls"
        Case 28 '2020
            RegCheckExcel = My.Application.Info.DirectoryPath & "\穴寸法テキスト編集ツール2020.xls"
        Case 29 '2021
            RegCheckExcel = My.Application.Info.DirectoryPath & "\穴寸法テキスト編集ツール2021.xls"
        Case 30 '2022
            RegCheckExcel = My.Application.Info.DirectoryPath & "\穴寸法テキスト編集ツール2022.xls"
        Case 31 '2023
            RegCheckExcel = My.Application.Info.DirectoryPath & "\穴寸法テキスト編集ツール2023.xls"
        Case 32 '2024
            RegCheckExcel = My.Application.Info.DirectoryPath & "\穴寸法テキスト編集ツール2024.xls"
        End Select

        ' Stopping here means ShellExecute is only reached with a file path chosen by one of the
        ' cases.
        If RegCheckExcel = "" Then
            MsgBox("このバージョンに対応するファイルがありません。", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' The workbook opens through its file association, with the add-in folder as the working
        ' directory.
        RegRESULTS = ShellExecute(0, "open", RegCheckExcel, vbNullString, My.Application.Info.DirectoryPath, 1) 'Excel起動

    End Sub


End Module
