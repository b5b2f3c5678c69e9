' Splits one configuration of a SolidWorks part or assembly out into its own file, driven by the
' main form's fields and grids. FileCopy_Renamed saves a copy of the active document into the
' output folder and keeps its path in strFilePath. DeleteConfig reopens that copy, clones the
' chosen configuration under a temporary name, deletes the listed configurations and renames the
' clone after the file. AddProp then writes summary info, moves arrow-marked grid rows from
' configuration-level to file-level custom properties, and saves and closes. ConModDisp fills
' those grids from the master grid, and FileCopy_Renamed must run before DeleteConfig because they
' share strFilePath.
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst

Module TakeConfigApart
    ''' <summary>
    ''' Full path of the copy written by FileCopy_Renamed; DeleteConfig opens this path, so it only
    ''' holds the right file after a successful copy.
    ''' </summary>
    Private strFilePath As String
    ''' <summary>
    ''' Out parameters shared by the SaveAs4, OpenDoc6 and Save3 calls in this module.
    ''' </summary>
    Private lngErrors As Integer
    Private lngWarnings As Integer


    ''' <summary>
    ''' Returns True only when the copy is written; every other path, including the error handler,
    ''' leaves the default False.
    ''' </summary>
    Public Function FileCopy_Renamed(ByRef StrFilename As String) As Boolean
        On Error GoTo ErrorHandler
        swApplication.Visible = True

        Dim varOpen As Boolean
        Dim vartype As Short
        Dim swModel As ModelDoc2
        Dim strModelname As String
        Dim varCopyName As String



        swModel = swApplication.ActiveDoc
        strModelname = swModel.GetTitle
        vartype = swModel.GetType

        ' Only parts and assemblies go on; any other document type, such as a drawing, shows a
        ' message and returns False.
        If vartype = swDocType_e.swDocPART Then
            varCopyName = Replace(strModelname, ".sldprt", "")
            varCopyName = Replace(strModelname, ".SLDPRT", "")


        ElseIf vartype = swDocType_e.swDocASSEMBLY Then
            varCopyName = Replace(strModelname, ".sldasm", "")
            varCopyName = Replace(strModelname, ".SLDASM", "")

        Else
            MsgBox("コンフィギュレーション分解ツールは使えません")
            Exit Function
        End If
        'ﾌｫﾙﾀﾞの最後の文字が「\」なら前処理はしない
        If Right(frmMainC.DefInstance.txtOutFolder.Text, 1) = "\" Then
            strFilePath = frmMainC.DefInstance.txtOutFolder.Text & StrFilename
        Else
            strFilePath = frmMainC.DefInstance.txtOutFolder.Text & "\" & StrFilename
        End If
        ' The Copy option writes the file at strFilePath while the active document keeps its own
        ' name, so later steps reach the copy only by reopening it.
        varOpen = swModel.SaveAs4(strFilePath, swSaveAsVersion_e.swSaveAsCurrentVersion, _
                                  swSaveAsOptions_e.swSaveAsOptions_Copy, lngErrors, lngWarnings)
        If Not varOpen Then
            MsgBox("出力フォルダへのコピーに失敗しました" & vbCr & strFilePath, vbCritical)
            Exit Function
        End If


        FileCopy_Renamed = True
        On Error GoTo 0
        Exit Function

ErrorHandler:
        MsgBox(Err.Description & vbCr & "At Line: " & Err.Source, vbCritical)
        Exit Function

    End Function

    ''' <summary>
    ''' Works on the file at strFilePath, not on StrFilename, which only supplies the base name used
    ''' for the final configuration name.
    ''' </summary>
    Public Sub DeleteConfig(ByRef StrFilename As String, ByVal strConfigName As String, ByRef varNameUpdate As Object)
        On Error GoTo ErrorHandler
        swApplication.Visible = True

        Dim varOpen As ModelDoc2
        Dim varNum As Integer
        Dim varNameC As String
        Dim Varcfg As Configuration
        Dim swConMgr As ConfigurationManager
        Dim varCFGcomment As String
        Dim varCFGdescription As String
        Dim varAddCifgName As String
        Dim varAddCifg As Configuration
        Dim varCount As Short


        'ﾌｧｲﾙの最後の文字列を取得
        If Right(UCase(strFilePath), 7) = ".SLDPRT" Then ' SolidWorks Partの場合
            ' The extension is compared in upper case, so ".sldprt" also counts as a part; any
            ' path not ending in .SLDPRT is opened as an assembly, showing strConfigName.
            varOpen = swApplication.OpenDoc6(strFilePath, _
                                             swDocumentTypes_e.swDocPART, _
                                             swOpenDocOptions_e.swOpenDocOptions_Silent, _
                                             strConfigName, lngErrors, lngWarnings)
        Else
            varOpen = swApplication.OpenDoc6(strFilePath, _
                                             swDocumentTypes_e.swDocASSEMBLY, _
                                             swOpenDocOptions_e.swOpenDocOptions_Silent, _
                                             strConfigName, lngErrors, lngWarnings)
        End If

        ' Strips the extension at the last dot, e.g. "Bracket.SLDPRT" gives "Bracket"; a name with
        ' no dot is used whole.
        varNum = InStrRev(StrFilename, ".")
        If varNum > 0 Then
            varNameC = Left(StrFilename, varNum - 1)
        Else
            varNameC = StrFilename
        End If

        'Configuration,Descriptionをコピーしておく
        Varcfg = varOpen.GetConfigurationByName(strConfigName)
        varOpen.Extension.SelectByID2(strConfigName, "CONFIGURATIONS", 0, 0, 0, False, 0, Nothing, 0)
        varOpen.Extension.SelectByID2(strConfigName, "CONFIGURATIONS", 0, 0, 0, True, 0, Nothing, 0)
        ' The comment and description are read here so the new configuration below can carry them
        ' over.
        varCFGcomment = Varcfg.Comment
        varCFGdescription = Varcfg.Description

        '新規ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ(分解対象のｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ)の作成
        swConMgr = varOpen.ConfigurationManager
        ' A 14-digit timestamp serves as a temporary name until the rename at the end of this
        ' method.
        varAddCifgName = Format(Now(), "yyyymmddhhmmss")


        varOpen.ShowConfiguration(varNameC)
        ' The clone gets the source configuration's comment and description, so these survive when
        ' the listed configurations are deleted.
        varAddCifg = swConMgr.AddConfiguration(varAddCifgName, _
                                               varCFGcomment, "", _
                                               0, _
                                               "", _
                                               varCFGdescription)


        'ｺﾝﾌｰﾝﾚｰｼｮﾝ名(削除対象)の削除-----------------'開繰返し
        varOpen.Extension.SelectByID2(varAddCifgName, _
                                      "CONFIGURATIONS", _
                                      0, 0, 0, False, 0, _
                                      Nothing, 0)
        ' varNameUpdate must be an array; each entry from index 0 to UBound is deleted by name.
        For varCount = 0 To UBound(varNameUpdate)
            varOpen.DeleteConfiguration(varNameUpdate(varCount))
        Next
        '-----------------繰返し

        '新規に作成したコンフィグの名前を変更する
        varAddCifg.Name = varNameC

        On Error GoTo 0
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description & vbCr & "At Line: " & Err.Source, vbCritical)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Acts on whatever document is active, expected to be the copy DeleteConfig opened.
    ''' </summary>
    Public Sub AddProp(ByRef StrFilename As String, ByVal strConfigName As String)
        On Error GoTo ErrorHandler

        Dim strPrNm As String
        Dim vartype As Short
        Dim strPutVal As String
        Dim varNum As Integer
        Dim swModel As ModelDoc2
        Dim varCFG As Configuration
        Dim boolstatus As Boolean
        Dim lngRow As Integer
        Dim RowCount As String
        Dim lngAddPropCheck As Integer
        Dim lngResult As Long


        swModel = swApplication.ActiveDoc

        varNum = InStrRev(StrFilename, ".")
        If varNum > 0 Then
            ' Looks up the configuration named after the file's base name, which is the name
            ' DeleteConfig gives the clone; if none exists, varCFG is Nothing and reading its Name
            ' below jumps to the error handler.
            varCFG = swModel.GetConfigurationByName(Left(StrFilename, varNum - 1))
        Else
            varCFG = swModel.GetConfigurationByName(StrFilename)
        End If
        ' まずドキュメントプロパティを設定

        swModel.SummaryInfo(swSummInfoField_e.swSumInfoTitle) = (frmMainC.DefInstance.txtTitle.Text)
        swModel.SummaryInfo(swSummInfoField_e.swSumInfoSubject) = (frmMainC.DefInstance.txtSubject.Text)
        swModel.SummaryInfo(swSummInfoField_e.swSumInfoAuthor) = (frmMainC.DefInstance.txtAuthor.Text)
        swModel.SummaryInfo(swSummInfoField_e.swSumInfoKeywords) = (frmMainC.DefInstance.txtKeyword.Text)
        swModel.SummaryInfo(swSummInfoField_e.swSumInfoComment) = (frmMainC.DefInstance.txtComment.Text)

        ' 次にモデルのCustomInfo項目をを設定
        Dim swCustPropMgr As CustomPropertyManager

        With swModel.Extension
            ' An empty configuration name gives the file-level custom property manager rather than
            ' one tied to a configuration.
            swCustPropMgr = .CustomPropertyManager("")
        End With

        For lngRow = 0 To frmMainC.DefInstance.fgUserDefProp.RowCount - 1

            strPrNm = frmMainC.DefInstance.fgUserDefProp.Rows(lngRow).HeaderCell.Value()
            ' Only rows whose header carries an arrow are processed; ConModDisp marks rows taken
            ' from the master grid with "→".
            If InStr(strPrNm, "←") > 0 Or InStr(strPrNm, "→") > 0 Then
                strPutVal = frmMainC.DefInstance.fgUserDefProp.Rows(lngRow).Cells(0).Value
                vartype = TakeConfigApart.TypeTlans(frmMainC.DefInstance.fgUserDefProp.Rows(lngRow).Cells(1).Value)

                RowCount = frmMainC.DefInstance.fgUserDefProp.Rows(lngRow).Cells(2).Value
                ' A result of 0 is handled as the property already existing, which leads to the
                ' overwrite decision below.
                lngResult = swCustPropMgr.Add2(strPutVal, vartype, RowCount)
                If lngResult = 0 Then
                    ' I_UWSW is shared state: 0 means not yet asked, 1 overwrite, -1 keep; once
                    ' answered, the user is not asked again while it keeps that value.
                    If SW_Connection.I_UWSW = 0 Then
                        lngAddPropCheck = MsgBox("既に存在するプロパティを上書きします。よろしいですか？", vbYesNo, "プロパティ上書き確認")
                        If lngAddPropCheck = vbYes Then
                            SW_Connection.I_UWSW = 1
                        Else
                            SW_Connection.I_UWSW = -1
                        End If
                    End If
                    If SW_Connection.I_UWSW = 1 Then 'ﾌﾟﾛﾊﾟﾃｨを上書き
                        If Trim(RowCount) <> "" Then
                            lngResult = swCustPropMgr.Set(strPutVal, RowCount)
                        Else
                            ' A blank value is written as a single space.
                            lngResult = swCustPropMgr.Set(strPutVal, " ")
                        End If

                    End If
                End If

                'ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ・ﾌﾟﾛﾊﾟﾃｨの削除
                boolstatus = swModel.DeleteCustomInfo2(varCFG.Name, strPutVal)
            End If
        Next lngRow


        ' Saves before closing by title, so the property and summary changes are kept in the file.
        swModel.Save3(1, lngErrors, lngWarnings)
        ' ドキュメントをファイルメニュー＞閉じるをしてる
        swApplication.CloseDoc(swModel.GetTitle)

        On Error GoTo 0
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description & vbCr & "At Line: " & Err.Source, vbCritical)
        Exit Sub

    End Sub

    ''' <summary>
    ''' varMatrix(1, 0, 0, 0) holds the target name without extension; the extension is added in
    ''' lower case by document type, and the same extensionless string is passed to CloseDoc.
    ''' </summary>
    Public Sub save2close(ByRef varMatrix As Object, ByRef node_key As Short)
        On Error GoTo ErrorHandler
        swApplication.Visible = True

        Dim varCheck As Boolean
        Dim swDoc As ModelDoc2

        swDoc = swApplication.ActiveDoc

        If swDoc.GetType = swDocType_e.swDocPART Then
            varCheck = swDoc.SaveAs4(varMatrix(1, 0, 0, 0) & ".sldprt", swSaveAsVersion_e.swSaveAsCurrentVersion, swSaveAsOptions_e.swSaveAsOptions_Silent, lngErrors, lngWarnings)

        Else
            varCheck = swDoc.SaveAs4(varMatrix(1, 0, 0, 0) & ".sldasm", swSaveAsVersion_e.swSaveAsCurrentVersion, swSaveAsOptions_e.swSaveAsOptions_Silent, lngErrors, lngWarnings)

        End If

        swApplication.CloseDoc(varMatrix(1, 0, 0, 0))

        On Error GoTo 0
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description & vbCr & "At Line: " & Err.Source, vbCritical)
        Exit Sub

    End Sub


    Public Function TypeTlans(ByRef strType As String) As Short
        On Error GoTo ErrorHandler
        ' Maps the grid's type labels (number, text, date, yes/no) to SolidWorks custom-info
        ' types; the half-width katakana label must match exactly, and any unmatched label returns
        ' 0.
        Select Case strType
            Case "数字"
                TypeTlans = swCustomInfoType_e.swCustomInfoNumber
            Case "ﾃｷｽﾄ"
                TypeTlans = swCustomInfoType_e.swCustomInfoText
            Case "日付"
                TypeTlans = swCustomInfoType_e.swCustomInfoDate
            Case "有無"
                TypeTlans = swCustomInfoType_e.swCustomInfoYesOrNo

        End Select

        On Error GoTo 0
        Exit Function

ErrorHandler:
        MsgBox(Err.Description & vbCr & "At Line: " & Err.Source, vbCritical)

    End Function

    ''' <summary>
    ''' Rebuilds both property grids for the file named in strCaption from the master grid
    ''' fgConfigPropM; bDisp controls whether the file controls are shown.
    ''' </summary>
    Public Sub ConModDisp(ByRef strCaption As String, Optional ByRef bDisp As Boolean = False)
        On Error GoTo ErrorHandler
        Dim varPos As Integer
        Dim varRowcount As Integer
        Dim varRowcountU As Integer
        Dim varUserPc As Integer

        'ﾌｧｲﾙの最後の文字列を取得
        varPos = InStrRev(strCaption, ".")
        If varPos > 0 Then
            frmMainC.DefInstance.lblInputFilenameDisplay.Text = Left(strCaption, varPos - 1)
        Else
            frmMainC.DefInstance.lblInputFilenameDisplay.Text = strCaption    '末尾なし
        End If

        ' varRowcount counts rows written to fgConfigProp; varUserPc is the next 1-based row
        ' number in fgUserDefProp.
        varRowcount = 0
        ' Val gives 0 for non-numeric text; the user row number starts at 1 at least.
        varUserPc = Val(frmMainC.DefInstance.UserPropNo.Text)
        If varUserPc < 1 Then varUserPc = 1
        If Trim(strCaption) <> "" Then

            ' Both grids are first sized for the worst case of every master row matching, so the
            ' indexed writes below stay in range.
            frmMainC.DefInstance.fgConfigProp.RowCount = frmMainC.DefInstance.fgConfigPropM.RowCount
            frmMainC.DefInstance.fgUserDefProp.RowCount = varUserPc + frmMainC.DefInstance.fgConfigPropM.RowCount

            For varRowcountU = 0 To frmMainC.DefInstance.fgConfigPropM.RowCount - 1
                ' Master column 0 holds the file base name; columns 1 to 3 hold name, type and
                ' value, and column 4 decides which grid a row goes to.
                If frmMainC.DefInstance.fgConfigPropM.Rows(varRowcountU).Cells(0).Value = frmMainC.DefInstance.lblInputFilenameDisplay.Text Then 'ﾌｧｲﾙ名一致

                    If Trim(frmMainC.DefInstance.fgConfigPropM.Rows(varRowcountU).Cells(4).Value) = "" Then
                        ' Rows with an empty column 4 stay configuration properties and get
                        ' headers " 1", " 2" and so on.
                        frmMainC.DefInstance.fgConfigProp.Rows(varRowcount).HeaderCell.Value() = " " & Trim(Str(varRowcount + 1))
                        frmMainC.DefInstance.fgConfigProp.Rows(varRowcount).Cells(0).Value() = frmMainC.DefInstance.fgConfigPropM.Rows(varRowcountU).Cells(1).Value()
                        frmMainC.DefInstance.fgConfigProp.Rows(varRowcount).Cells(1).Value() = frmMainC.DefInstance.fgConfigPropM.Rows(varRowcountU).Cells(2).Value()
                        frmMainC.DefInstance.fgConfigProp.Rows(varRowcount).Cells(2).Value() = frmMainC.DefInstance.fgConfigPropM.Rows(varRowcountU).Cells(3).Value()
                        varRowcount = varRowcount + 1
                    Else
                        ' Rows with column 4 filled go to the user grid with a "→" header, which
                        ' AddProp later looks for; e.g. with UserPropNo 3 and two such rows, rows
                        ' 2 and 3 get "→3" and "→4" and varUserPc ends at 5.
                        frmMainC.DefInstance.fgUserDefProp.Rows(varUserPc - 1).HeaderCell.Value() = "→" & Trim(Str(varUserPc))
                        frmMainC.DefInstance.fgUserDefProp.Rows(varUserPc - 1).Cells(0).Value() = frmMainC.DefInstance.fgConfigPropM.Rows(varRowcountU).Cells(1).Value()
                        frmMainC.DefInstance.fgUserDefProp.Rows(varUserPc - 1).Cells(1).Value() = frmMainC.DefInstance.fgConfigPropM.Rows(varRowcountU).Cells(2).Value()
                        frmMainC.DefInstance.fgUserDefProp.Rows(varUserPc - 1).Cells(2).Value() = frmMainC.DefInstance.fgConfigPropM.Rows(varRowcountU).Cells(3).Value()
                        varUserPc = varUserPc + 1
                    End If
                End If
            Next varRowcountU

        End If

        ' Trims the configuration grid to the rows filled plus one empty row.
        frmMainC.DefInstance.fgConfigProp.RowCount = varRowcount + 1

        frmMainC.DefInstance.lblInputFilenameDisplay.Visible = bDisp
        frmMainC.DefInstance.cmdModify.Visible = bDisp
        frmMainC.DefInstance.Label1.Visible = bDisp
        frmMainC.DefInstance.lblOutputFile.Visible = bDisp
        frmMainC.DefInstance.lblInputFile.Visible = bDisp
        frmMainC.DefInstance.txtOutputFilename.Visible = bDisp

        ' Trims the user grid to the rows before varUserPc, dropping the spare rows added for the
        ' worst case.
        If varUserPc > 0 Then
            frmMainC.DefInstance.fgUserDefProp.RowCount = varUserPc
        Else
            frmMainC.DefInstance.fgUserDefProp.RowCount = 1
        End If

        On Error GoTo 0
        Exit Sub
ErrorHandler:
        MsgBox(Err.Description & vbCr & "At Line: " & Err.Source, vbCritical)
        Exit Sub
    End Sub


End Module
