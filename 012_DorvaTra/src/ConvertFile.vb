' Converts one drawing file through the SolidWorks API into an output format chosen by extension:
' .tif or .edrw, .dxf or .dwg, and anything else goes through PDF export. It writes one result
' line for each file it produces to the open log file FileNo. Make_PDF checks that the file exists
' and has a version history, opens it silently, then saves it whole or sheet by sheet depending on
' g_Multi. The mode fields are read here and never assigned. swDoc is released on every exit. The
' result is 1 when every save succeeded, 0 when a failure was logged, and 3 after a runtime error.
Imports System.Windows.Forms
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst

Module ConvertFile
    Public swDraw As DrawingDoc
    Public swDoc As ModelDoc2
    Public swFrame
    Public hWnd As Integer
    ''' <summary>
    ''' Log file number used by every PrintLine here. It must be open for output before Make_PDF is
    ''' called.
    ''' </summary>
    Public FileNo As Integer
    Public SWVer As String
    ''' <summary>
    ''' Decides the split per format. For .tif/.edrw, 1 saves each sheet separately. For PDF, 0
    ''' exports only the active sheet, 1 saves the whole document, and 2 saves each sheet separately
    ''' when there is more than one.
    ''' </summary>
    Public g_Multi As Short         '0=単通 1=複通 2=複通
    Public g_OpNum As Integer       'SW型式
    ''' <summary>
    ''' Only 0 copies the sheet's own size values into the user preferences before a .tif save.
    ''' </summary>
    Public g_opSP As Short          'スプライン修正
    Public g_LoadSW As Boolean      'SOLIDWORKSの起動有無
    Public g_LoadSW1 As Boolean     '起動から約2分後
    ''' <summary>
    ''' When True, visible layers are deleted before a .dxf/.dwg save.
    ''' </summary>
    Public g_LayerDel As Boolean    'レイヤー処理
    Private ok As Boolean
    ''' <summary>
    ''' FName is the full path that is opened. CFName is the bare file name used for output names
    ''' and log lines. CDName is joined directly in front of output names, so it must end with a
    ''' path separator. Dstyle is the output extension including its dot.
    ''' </summary>
    Public Function Make_PDF(ByVal FName As String, _
                             ByVal CDName As String, _
                             ByVal CFName As String, _
                             ByVal Dstyle As String) _
                                                  As Integer

        Dim ErrNum As Integer
        Dim FSB As Object
        Dim Buff As String = ""
        Dim Ret As Integer
        Dim MsgX As Integer
        Dim TitleX As String
        Dim VerX As Object
        Dim CloseF As Boolean
        Dim Long_Deta As String = ""
        Dim ext_Index As Integer
        Dim Text As String
        Dim ConvF As Boolean
        Dim ConvFlag1 As Boolean
        Dim Time_data As Date
        Dim date_time As String
        Dim text_wk As String
        Dim thePdfData As ExportPdfData
        ' One-element array because SetSheets takes an array of sheet names, even when a single
        ' sheet is exported.
        Dim NameS(0) As String
        Dim sp_Unit As Integer
        Dim FrameName As Object
        Dim Pro As Object
        'シート数
        Dim count As Integer
        Dim LoopC As Integer
        Dim Sht_name() As String
        ' エラーの場合、ErrProcへジャンプ
        On Error GoTo ErrProc

        '変数（ファイルシステムオブジェクト）の設定
        FSB = CreateObject("Scripting.FileSystemObject")

        '水晶時計のマウスポインタ
        Cursor.Current = Cursors.WaitCursor

        ' Stays True unless some save reports failure. Only then does the result drop from 1 to 0.
        ConvF = True
        '===================(拡張子)
        'バージョン確認
        If Dir(FName) = "" Then
            Buff = "! " + CFName + "　;" + ErrMsg.ErrCall(7, False)
            GoTo PrintProc
        End If

        VerX = swApplication.VersionHistory(FName)
        If IsNothing(VerX) = True Then
            Buff = "!" + CFName + "　;" + ErrMsg.ErrCall(8, False)
            GoTo PrintProc
        End If

        swDoc = swApplication.OpenDoc6(FName, swDocumentTypes_e.swDocDRAWING, _
                                    swOpenDocOptions_e.swOpenDocOptions_Silent Or swOpenDocOptions_e.swOpenDocOptions_LoadModel, "", ErrNum, Ret)
        ' CloseF records whether this call should close the document at the end. When Ret comes
        ' back as 128, the document is left open afterwards.
        CloseF = True
        If swDoc Is Nothing Then
            Buff = "! " + CFName + "　;" + ErrMsg.ErrCall(4, False)
            GoTo PrintProc
        End If
        If Ret = 128 Then
            CloseF = False
        End If

        ' Code 2 closes the document and stops with message 3. Any other nonzero code stores
        ' message 4 but carries on. That stored text then replaces the generic conversion-error
        ' text if a later save fails.
        Select Case ErrNum
            ' 正常終了の場合、処理を継続する
            Case 0              '正常終了
            Case 2              '構成ファイルの警告
                Buff = "! " + CFName + "　;" + ErrMsg.ErrCall(3, False)
                If CloseF = True Then
                    swApplication.CloseDoc(FName)
                End If
                GoTo PrintProc
            Case Else           '異常終了
                Buff = "! " + CFName + "　;" + ErrMsg.ErrCall(4, False)
        End Select

        swDraw = swDoc

        ' Strips the extension: for "A100.SLDDRW", ext_Index is 5 and Long_Deta is "A100". A name
        ' with no dot gives a negative length, and Left raises an error that lands in ErrProc.
        ext_Index = InStrRev(CFName, ".", , CompareMethod.Binary)
        Long_Deta = Left(CFName, ext_Index - 1)

        If Dstyle = ".tif" Or Dstyle = ".edrw" Then
            'シートサイズのTM_A3縦対応
            count = swDraw.GetSheetCount()
            ' Only mode 1 takes the per-sheet path. Every other mode makes one save of the
            ' document as it stands.
            If g_Multi = 1 Then
                count = swDraw.GetSheetCount()
            Else
                count = 1
            End If
            If count = 1 Then
                If g_opSP = 0 And Dstyle = ".tif" Then
                    If g_Multi <> 2 Then
                        ' Set just before the save, so each file, and each sheet in the per-sheet
                        ' loop, gets the values of the sheet being saved rather than those left
                        ' from the previous one. A one-sheet drawing in per-sheet mode (g_Multi 1)
                        ' is saved here too; only the one-file mode (2) keeps the preference.
                        FrameName = swDraw.GetCurrentSheet
                        Pro = FrameName.GetProperties
                        sp_Unit = Pro(0)
                        ok = swApplication.SetUserPreferenceIntegerValue(10, sp_Unit)
                        If sp_Unit = 12 Then
                            ok = swApplication.SetUserPreferenceDoubleValue(8, Pro(6))
                            ok = swApplication.SetUserPreferenceDoubleValue(9, Pro(5))
                        End If
                        FrameName = Nothing
                    End If
                End If
                ' Saves first under a temporary name with a timestamp to the second. Only after a
                ' successful save is the old output deleted and the temporary file copied over it
                ' and removed. A failed save therefore leaves the previous "A100.tif" in place.
                Time_data = Now
                date_time = Format(Time_data, "yyyyMMdHHmmss")
                text_wk = Long_Deta & date_time & Dstyle
                Text = Long_Deta & Dstyle
                ConvFlag1 = swDoc.SaveAs4(CDName & text_wk, _
                                            swSaveAsVersion_e.swSaveAsCurrentVersion, _
                                            swSaveAsOptions_e.swSaveAsOptions_Silent, ErrNum, Ret)
                If ConvFlag1 = True Then
                    If Dir(CDName & Text, FileAttribute.Normal) <> "" Then
                        FSB.DeleteFile(CDName & Text)
                    End If
                    FSB.copyfile(CDName & text_wk, CDName & Text)
                    PrintLine(FileNo, Text & "　;" & "OK")
                    FSB.DeleteFile(CDName & text_wk)
                Else
                    If Buff <> "" Then
                        PrintLine(FileNo, "! " & Text & "　;" & Buff)
                    Else
                        PrintLine(FileNo, "! " & Text & "　;" & "変換エラー")
                    End If
                    ConvF = False
                End If
            Else
                ' The ReDim size is discarded when the array returned by GetSheetNames is
                ' assigned.
                ReDim Sht_name(count - 1)
                Sht_name = swDraw.GetSheetNames
                Dim Sht_new As Boolean
                ' Activates every sheet once, in order, before the saving loop, which then
                ' activates each sheet again before its save.
                If count > 1 Then
                    For LoopC = 0 To count - 1 Step 1
                        Sht_new = swDraw.ActivateSheet(Sht_name(LoopC))
                    Next
                End If
                For LoopC = 0 To count - 1 Step 1
                    Sht_new = swDraw.ActivateSheet(Sht_name(LoopC))
                    If g_opSP = 0 And Dstyle = ".tif" Then
                        FrameName = swDraw.GetCurrentSheet
                        Pro = FrameName.GetProperties
                        sp_Unit = Pro(0)
                        ok = swApplication.SetUserPreferenceIntegerValue(10, sp_Unit)
                        If sp_Unit = 12 Then
                            ok = swApplication.SetUserPreferenceDoubleValue(8, Pro(6))
                            ok = swApplication.SetUserPreferenceDoubleValue(9, Pro(5))
                        End If
                        FrameName = Nothing
                    End If
                    Time_data = Now
                    date_time = Format(Time_data, "yyyyMMdHHmmss")
                    text_wk = Long_Deta & date_time & Dstyle
                    ' Output names get a two-digit sheet index: sheet 2 of "A100" as .tif becomes
                    ' "02_A100.tif".
                    Text = Format(LoopC, "00") & "_" & Long_Deta & Dstyle
                    ConvFlag1 = swDoc.SaveAs4(CDName & text_wk, _
                                                swSaveAsVersion_e.swSaveAsCurrentVersion, _
                                                swSaveAsOptions_e.swSaveAsOptions_Silent, ErrNum, Ret)
                    If ConvFlag1 = True Then
                        If Dir(CDName & Text, FileAttribute.Normal) <> "" Then
                            FSB.DeleteFile(CDName & Text)
                        End If
                        FSB.copyfile(CDName & text_wk, CDName & Text)
                        PrintLine(FileNo, Text & "　;" & "OK")
                        FSB.DeleteFile(CDName & text_wk)
                    Else
                        If Buff <> "" Then
                            PrintLine(FileNo, "! " & Text & "　;" & Buff)
                        Else
                            PrintLine(FileNo, "! " & Text & "　;" & "変換エラー")
                        End If
                        ConvF = False
                    End If
                Next
            End If
        Else
            '拡張子の設定
            Text = Long_Deta & Dstyle

            If Dstyle = ".dxf" Or Dstyle = ".dwg" Then
                If g_LayerDel = True Then
                    ' When the document stays open after the call, pending edits are saved before
                    ' the layers are deleted. The close-and-reopen at the end then reloads the
                    ' file as saved here, without the deletions.
                    If CloseF = False Then
                        If swDoc.GetSaveFlag Then
                            swDoc.Save2(True)
                        End If
                    End If
                    Dim SWLayMg As LayerMgr
                    Dim SWLayer As Layer
                    Dim LayList As Object
                    SWLayMg = swDoc.GetLayerManager
                    LayList = SWLayMg.GetLayerList
                    For Each sw_Layer In LayList
                        SWLayer = SWLayMg.GetLayer(sw_Layer)
                        ' Only visible layers are removed. Hidden layers are exported with the
                        ' drawing.
                        If SWLayer.Visible = True Then
                            SWLayMg.DeleteLayer(sw_Layer)
                        End If
                    Next
                End If
                ConvFlag1 = swDoc.Extension.SaveAs(CDName & Text, swSaveAsVersion_e.swSaveAsCurrentVersion, swSaveAsOptions_e.swSaveAsOptions_Silent, Nothing, ErrNum, Ret)
                count = swDraw.GetSheetCount()
                ' One save covers all sheets, yet mode 0 with several sheets logs one line per
                ' sheet, all with that single result. With 3 sheets this gives "00_A100.dxf" to
                ' "02_A100.dxf".
                If g_Multi = 0 And count > 1 Then
                    For LoopC = 0 To count - 1 Step 1
                        If ConvFlag1 = True Then
                            PrintLine(FileNo, Format(LoopC, "00") & "_" & Text & "　;" & "OK")
                        Else
                            If Buff <> "" Then
                                PrintLine(FileNo, "! " & Format(LoopC, "00") & "_" & Text & "　;" & Buff)
                            Else
                                PrintLine(FileNo, "! " & Format(LoopC, "00") & "_" & Text & "　;" & "変換エラー")
                            End If
                            ConvF = False
                        End If
                    Next
                Else
                    If ConvFlag1 = True Then
                        PrintLine(FileNo, Text & "　;" & "OK")
                    Else
                        If Buff <> "" Then
                            PrintLine(FileNo, "! " & Text & "　;" & Buff)
                        Else
                            PrintLine(FileNo, "! " & Text & "　;" & "変換エラー")
                        End If
                        ConvF = False
                    End If
                End If
            Else
                If g_Multi = 0 Then '単通
                    thePdfData = swApplication.GetExportFileData(swExportDataFileType_e.swExportPdfData)
                    FrameName = swDraw.GetCurrentSheet
                    NameS(0) = FrameName.GetName()
                    ' Restricts the PDF export to the name of the sheet that is active when the
                    ' file opens.
                    ConvFlag1 = thePdfData.SetSheets(swExportDataSheetsToExport_e.swExportData_ExportSpecifiedSheets, NameS)
                    ConvFlag1 = swDoc.Extension.SaveAs(CDName & Text, swSaveAsVersion_e.swSaveAsCurrentVersion, 0, thePdfData, ErrNum, Ret)
                ElseIf g_Multi = 1 Then '複通
                    ConvFlag1 = swDoc.SaveAs4(CDName & Text, _
                                3, _
                                swSaveAsOptions_e.swSaveAsOptions_Silent, ErrNum, Ret)
                Else
                    ' In this mode count is the real sheet count, which the check before the
                    ' summary log relies on.
                    count = swDraw.GetSheetCount()
                    ReDim Sht_name(count - 1)
                    Sht_name = swDraw.GetSheetNames
                    If count > 1 Then
                        thePdfData = swApplication.GetExportFileData(swExportDataFileType_e.swExportPdfData)
                        For LoopC = 0 To count - 1 Step 1
                            ' From here on, a runtime error continues at the next statement
                            ' instead of reaching ErrProc. Each sheet's outcome is then judged
                            ' only by ConvFlag1.
                            On Error Resume Next
                            NameS(0) = Sht_name(LoopC)
                            ConvFlag1 = thePdfData.SetSheets(swExportDataSheetsToExport_e.swExportData_ExportSpecifiedSheets, NameS)
                            ConvFlag1 = swDoc.Extension.SaveAs(CDName & Format(LoopC, "00") & "_" & Text, swSaveAsVersion_e.swSaveAsCurrentVersion, 0, thePdfData, ErrNum, Ret)
                            If ConvFlag1 = True Then
                                PrintLine(FileNo, Format(LoopC, "00") & "_" & Text & "　;" & "OK")
                            Else
                                If Buff <> "" Then
                                    PrintLine(FileNo, "! " & Format(LoopC, "00") & "_" & Text & "　;" & Buff)
                                Else
                                    PrintLine(FileNo, "! " & Format(LoopC, "00") & "_" & Text & "　;" & "変換エラー")
                                End If
                                ConvF = False
                            End If
                        Next
                    Else
                        ConvFlag1 = swDoc.SaveAs4(CDName & Text, _
                                                    3, _
                                                    swSaveAsOptions_e.swSaveAsOptions_Silent, ErrNum, Ret)
                    End If
                End If
                ' The per-sheet loop has already logged each sheet. A summary line is written only
                ' for the single-save paths.
                If g_Multi <> 2 Or count = 1 Then
                    If ConvFlag1 = True Then
                        PrintLine(FileNo, Text & "　;" & "OK")
                    Else
                        If Buff <> "" Then
                            PrintLine(FileNo, "! " & Text & "　;" & Buff)
                        Else
                            PrintLine(FileNo, "! " & Text & "　;" & "変換エラー")
                        End If
                        ConvF = False
                    End If
                End If
            End If
        End If
        If ConvF = True Then
            Make_PDF = 1
        Else
            Make_PDF = 0
        End If
        '閉じる
        If CloseF = True Then
            swApplication.CloseDoc(FName)
        Else
            If g_LayerDel = True Then
                swApplication.CloseDoc(FName)
                swDoc = swApplication.OpenDoc6(FName, swDocumentTypes_e.swDocDRAWING, _
                                    swOpenDocOptions_e.swOpenDocOptions_Silent Or swOpenDocOptions_e.swOpenDocOptions_LoadModel, "", ErrNum, Ret)
            End If
        End If
        swDoc = Nothing
        Exit Function
' Reached only before any conversion is attempted. The prepared message is logged on its own line
' and the result is 0.
PrintProc:
        '水晶時計のマウスポインタ
        Cursor.Current = Cursors.Default
        PrintLine(FileNo, Buff)
        swDoc = Nothing
        Make_PDF = 0
        Exit Function
' Shows the runtime error text in a message box instead of logging it, and returns 3 so callers
' can tell it apart from a logged conversion failure.
ErrProc:
        ErrNum = Err.Number
        '通常のマウスポインタ
        Cursor.Current = Cursors.Default
        If ErrNum <> 0 Then
            '終了コードの取得
            Buff = Err.Description
            TitleX = "SolidWorks連続変換"
            MsgX = MsgBoxStyle.Exclamation

            Ret = MsgBox(Buff, MsgX, TitleX)

            Err.Clear()
        End If
        swDoc = Nothing
        Make_PDF = 3
        Exit Function
    End Function
End Module
