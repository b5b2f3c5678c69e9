' Lets the user edit SolidWorks custom properties for the documents listed in DataGrid1 and write
' them back. Each grid row names a file (column 2), its folder (column 3) and a configuration
' (column 4), and column 0 is the tick that marks the row for update. Editing a property column
' sets that tick automatically. cmdUpdate_Click opens every ticked document and passes it to
' fncEditG1, which maps each G_INI_COMPATT entry to a grid column and writes that cell into a
' document-level or configuration-level property. The reload paths (cmdUp, configuration change)
' save column widths, clear G_EditCHK and hand control to Main_Renamed. Window size and column
' widths persist through the INI file and GridWidth.txt.
Imports System.IO
Imports SolidWorks.Interop.sldworks
Partial Friend Class frmPropertyEdit
	
	''' <summary>
	''' Set when a grid column is resized after the form is shown; cmdCancel_Click rewrites
	''' GridWidth.txt only when it is True, while the reload paths write widths unconditionally.
	''' </summary>
	Private bWidthSW As Boolean
	''' <summary>
	''' Fields of the G_INI_COMPATT entry fncEditG1 is processing: index 1 is the property name, 2
	''' the grid column name, 3 the scope flag.
	''' </summary>
	Private strSpINI_CompAtt() As String
	
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        ' CheckSameV goes back to 0 here and in cmdUp_Click; only the configuration change sets 1
        ' or 2 from the CheckSame state.
        CheckSameV = 0
        If bWidthSW Then
            Call GridWidth_Write()
        End If
        ' Geometry is saved only if SizeChanged fired after Shown; when maximized only MaxSW is
        ' written, so the last normal size already stored in the INI is kept.
        If g_Size Then
            If g_MaxSW = "1" Then
                Call fncWriteValueString("Status1", "MaxSW", "1", g_INIFile)
            Else
                Call fncWriteValueString("Status1", "DlgSizeX", Trim(Str(g_Width)), g_INIFile)
                Call fncWriteValueString("Status1", "DlgSizeY", Trim(Str(g_Height)), g_INIFile)
                Call fncWriteValueString("Status1", "MaxSW", "0", g_INIFile)
            End If
        End If
        Me.Close()
	End Sub
	
	''' <summary>
	''' Overwrites GridWidth.txt (OpenMode.Output) with one trimmed integer width per line in column
	''' order, so line n holds the width of column n.
	''' </summary>
	Private Sub GridWidth_Write()
		Dim iFileNO As Long
		iFileNO = FreeFile
		Dim iRec As Integer
		
		Dim strFileName As String = My.Application.Info.DirectoryPath & "\GridWidth.txt"
		
		FileOpen(iFileNO, strFileName, OpenMode.Output)
		
		For iRec = 0 To Me.DataGrid1.ColumnCount - 1
			PrintLine(iFileNO, Trim(Str(Me.DataGrid1.Columns.Item(iRec).Width)))
		Next 
		FileClose(iFileNO)
	End Sub
	
	Private Sub cmsSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsSet.Click
        Dim strINI As String = My.Application.Info.DirectoryPath & "\EvteVel.ini"
        ' Opens EvteVel.ini with the shell "open" verb so the settings can be edited in the
        ' associated program; the return code is not checked.
        Dim rc As Long = ShellExecute(Me.IsHandleCreated, "open", strINI, vbNullString, My.Application.Info.DirectoryPath(), 1)
		
	End Sub
	
	Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
		' A new log name per click, stamped to the second; the file is created only when the first
		' reference part is skipped, so its existence later decides which message is shown.
		Dim strLogPath As String = My.Application.Info.DirectoryPath & "\プロパティ編集_参照部品リスト_" & Format(Now(), "yyyyMMddHHmmss") & ".log"
        Dim swModel As ModelDoc2
        Dim swAttDrDoc As DrawingDoc
        Dim errors As Long
        Dim warnings As Long
        Dim swCompModel As ModelDoc2
        With Me.DataGrid1
            Dim G1_i As Long
            For G1_i = 0 To .RowCount - 1
                ' Column 0 can hold 1 or True, so both count as ticked; the code itself sets 0 to
                ' untick and True to tick.
                If .Rows.Item(G1_i).Cells(0).Value = 1 Or .Rows.Item(G1_i).Cells(0).Value = True Then
                    Dim strPTN As String = Trim(.Rows(G1_i).Cells(2).Value)
                    Dim strDPATH As String = Trim(.Rows(G1_i).Cells(3).Value)
                    ' Names ending in SLDASM, in any case, are opened as document type 2 and
                    ' everything else as type 1, both with option 1 and no configuration name.
                    If UCase(Microsoft.VisualBasic.Right(strPTN, 6)) = "SLDASM" Then
                        swModel = swApplication.OpenDoc6(strDPATH & "\" & strPTN, 2, 1, "", errors, warnings)

                    Else

                        swModel = swApplication.OpenDoc6(strDPATH & "\" & strPTN, 1, 1, "", errors, warnings)
                        ' For g_SwVer 22 and later, a part that fncIsReferenceAtt reports is not
                        ' edited: the row is unticked, its file name is logged under a header line
                        ' written once, and the loop moves on.
                        If CInt(g_SwVer) >= 22 Then
                            swCompModel = Nothing
                            swCompModel = swModel
                            If fncIsReferenceAtt(swCompModel) Then
                                .Rows.Item(G1_i).Cells(0).Value = 0
                                swCompModel = Nothing
                                If Not System.IO.File.Exists(strLogPath) Then
                                    System.IO.File.AppendAllText(strLogPath, "以下のファイルは参照部品のためプロパティの更新ができませんでした。" & vbCrLf)
                                End If
                                System.IO.File.AppendAllText(strLogPath, strPTN & vbCrLf)
                                swAttDrDoc = Nothing
                                swModel = Nothing
                                Continue For
                            End If
                            swCompModel = Nothing
                        End If
                    End If
                    swAttDrDoc = Nothing
                    ' If OpenDoc6 returned Nothing the row stays ticked and nothing is reported;
                    ' after an edit the tick is cleared so a repeated click skips the row.
                    If Not swModel Is Nothing Then
                        If Not fncEditG1(swModel, G1_i) Then
                            Exit Sub
                        End If
                        .Rows.Item(G1_i).Cells(0).Value = 0
                    End If
                End If
                swModel = Nothing
            Next G1_i
        End With

        ' The summary message depends only on whether this click created a log file.
        If System.IO.File.Exists(strLogPath) Then
            If MsgBox("プロパティを更新しました。" & vbCrLf & "参照部品は更新しませんでした、詳細については以下のログファイルを参照して下さい。" & vbCrLf & "ログファイル名:" & strLogPath & vbCrLf & "ログファイルを表示しますか。", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "プロパティ編集") = vbYes Then
                Call ShellExecute(Me.IsHandleCreated, "open", strLogPath, vbNullString, My.Application.Info.DirectoryPath(), 1)
            End If

        Else
            Call MsgBox("プロパティを更新しました。", MsgBoxStyle.Information, "プロパティ編集")
        End If

    End Sub
	
	
	''' <summary>
	''' Writes grid row GI into custom properties of pDoc, one G_INI_COMPATT entry at a time; On
	''' Error Resume Next suppresses errors, so execution always reaches the end and returns True.
	''' </summary>
	Public Function fncEditG1(ByVal pDoc As ModelDoc2, ByVal GI As Long) As Boolean

        Dim swModelDocExt As ModelDocExtension
        Dim swCustomPropMgr As CustomPropertyManager
        Dim swCustomPropMgr2 As CustomPropertyManager
        Dim strConfigName As String
        Dim iSpIdx As Integer
        Dim SetValue As Object
        Dim bEdit As Boolean
        Dim iStat As Long
        Dim strGetAttName As String
        On Error Resume Next

        swModelDocExt = pDoc.Extension
        ' Two managers: the empty name gives document-level properties, and the row's column 4
        ' configuration gives configuration-specific ones.
        swCustomPropMgr = swModelDocExt.CustomPropertyManager("")
        'プロパティ設定
        strConfigName = Me.DataGrid1.Rows.Item(GI).Cells(4).Value
        swCustomPropMgr2 = swModelDocExt.CustomPropertyManager(strConfigName)

        ' Entries 3 through UBound-1 are used, so the first three and the last are skipped; with
        ' UBound 9 that is entries 3 to 8.
        For iSpIdx = 3 To UBound(G_INI_COMPATT) - 1
            strSpINI_CompAtt = Split(G_INI_COMPATT(iSpIdx), ",")
            bEdit = True
            SetValue = strSpINI_CompAtt(1)
            Dim G1_CmbAttName As String = strSpINI_CompAtt(2)
            strGetAttName = ""
            ' Finds the grid column whose Name equals the entry's column name; if none matches,
            ' strGetAttName stays empty and the property is later set to a single space.
            For Each setcol As DataGridViewColumn In Me.DataGrid1.Columns
                If setcol.Name = G1_CmbAttName Then
                    strGetAttName = Me.DataGrid1.Rows.Item(GI).Cells(Me.DataGrid1.Columns.IndexOf(setcol)).Value
                    Exit For
                End If
            Next
            Dim InstNum As Integer
            ' A value containing "@" is skipped when the text after the first "@" equals the
            ' document's external reference name: for "X@abc", InStr gives 2 and Right takes 5-2=3
            ' characters, "abc".
            InstNum = InStr(strGetAttName, "@")
            If InstNum > 0 Then
                If Microsoft.VisualBasic.Right(strGetAttName, Len(strGetAttName) - InstNum) = pDoc.GetExternalReferenceName Then
                    bEdit = False
                End If
            End If
            If bEdit Then
                ' "該当無し" is the placeholder DataGrid1_DataError may put in a cell; such cells
                ' leave the property untouched.
                If strGetAttName <> "該当無し" Then
                    ' Scope flag "C" (any case) targets the configuration manager; any other value
                    ' targets the document-level one.
                    If UCase(strSpINI_CompAtt(3)) = "C" Then
                        ' Add2 is called with type 30 (text); when it returns 0 the value is
                        ' written with Set, and a blank or whitespace-only value becomes a single
                        ' space.
                        iStat = swCustomPropMgr2.Add2(SetValue, 30, strGetAttName)
                        If iStat = 0 Then
                            If Trim(strGetAttName) <> "" Then
                                iStat = swCustomPropMgr2.Set(SetValue, strGetAttName)
                            Else
                                iStat = swCustomPropMgr2.Set(SetValue, " ")
                            End If
                        End If
                    Else
                        iStat = swCustomPropMgr.Add2(SetValue, 30, strGetAttName)
                        If iStat = 0 Then
                            If Trim(strGetAttName) <> "" Then
                                iStat = swCustomPropMgr.Set(SetValue, strGetAttName)
                            Else
                                iStat = swCustomPropMgr.Set(SetValue, " ")
                            End If
                        End If
                    End If
                    ' Marks the document modified rather than saving it; this runs even when Add2
                    ' or Set failed.
                    If pDoc.GetSaveFlag = False Then pDoc.SetSaveFlag()
                End If
            End If
        Next
        swCustomPropMgr = Nothing
        swCustomPropMgr2 = Nothing
        swModelDocExt = Nothing
        fncEditG1 = True
        Exit Function
    End Function
	
    Private Sub DataGrid1_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid1.CellValueChanged
        ' Columns 0–3 are the tick and file columns, so any later edit, the configuration column
        ' included, ticks the row, but only while G_EditCHK is True.
        If G_EditCHK AndAlso e.ColumnIndex > 3 Then
            DataGrid1.Rows(e.RowIndex).Cells(0).Value = True
        End If
    End Sub
	
    Private Sub cmdUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUp.Click
        CheckSameV = 0
        Call GridWidth_Write()
        g_Load = 1

        g_strCmnd = g_strCmndHZ
        ' G_EditCHK is cleared before Main_Renamed so grid changes made meanwhile neither tick
        ' rows nor re-enter the configuration handler.
        G_EditCHK = False
        Call Main_Renamed()
    End Sub
	
	Private Sub cmb_Config_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Config.SelectedIndexChanged
		' Runs only while G_EditCHK is True; clearing it below stops this handler from acting
		' again while Main_Renamed runs.
		If G_EditCHK Then
            ' CheckSameV passes on the CheckSame state: 1 when checked, 2 when unchecked.
            If CheckSame.Checked = True Then
                CheckSameV = 1
            Else
                CheckSameV = 2
            End If
            Call GridWidth_Write()
            Dim swModel As ModelDoc2
            swModel = swApplication.ActiveDoc
            ' Activates the chosen configuration on the active document before the reload.
            swModel.ShowConfiguration2(Me.cmb_Config.Text)
            g_strCmnd = g_strCmndHZ
            g_Load = 1
            G_EditCHK = False
            Call Main_Renamed()
        End If
	End Sub
	
	
	Private Sub CheckSame_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckSame.CheckedChanged
		Dim iPrePartNo As String
		Dim iPreNo As String
		Dim i As Double
		' Hides and unticks each row whose file name (column 2) and configuration (column 4) both
		' match an earlier row of nonzero height, so a shared part is updated once. The outer loop
		' stops at RowCount-2 because the last row has no later row to compare.
		If Me.CheckSame.Checked = True Then
            With Me.DataGrid1
                For i = 1 To .RowCount - 2
                    If .Rows.Item(i).Height > 0 Then
                        iPrePartNo = Me.DataGrid1.Rows.Item(i).Cells(2).Value
                        iPrePartNo = Trim(iPrePartNo)
                        iPreNo = Me.DataGrid1.Rows.Item(i).Cells(4).Value
                        iPreNo = Trim(iPreNo)
                        For j As Double = (i + 1) To (.RowCount - 1)
                            If iPrePartNo = Trim(.Rows.Item(j).Cells(2).Value) And iPreNo = Trim(.Rows.Item(j).Cells(4).Value) Then
                                .Rows.Item(j).Cells(0).Value = 0
                                .Rows.Item(j).Visible = False
                            End If
                        Next j
                    End If
                Next i
            End With
		Else
            With Me.DataGrid1
                ' The pass above never hides rows 0 or 1 (j starts at i+1 with i from 1), and this
                ' loop makes every row from index 1 visible again.
                For i = 1 To .RowCount - 1
                    .Rows.Item(i).Visible = True
                Next i
            End With
		End If
    End Sub
	
    Private Sub DataGrid1_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGrid1.DataError
        ' Replaces a cell value the grid rejects: with G_INI_COMBOERR "1" it becomes "該当無し", which
        ' fncEditG1 skips; otherwise it is emptied, which fncEditG1 writes as a single space.
        If G_INI_COMBOERR = "1" Then
            Me.DataGrid1.Rows.Item(e.RowIndex).Cells(e.ColumnIndex).Value = "該当無し"
        Else
            Me.DataGrid1.Rows.Item(e.RowIndex).Cells(e.ColumnIndex).Value = ""
        End If
    End Sub
	
	Private Sub cmdCSVOUT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCSVOUT.Click
		
		Dim fCsv As New FCsvOut
        ' Each setting read as "ERR" falls back to a default: no folder, header off ("0") and
        ' column type "0".
        G_INI_CSVFOLDER = fncSysIniRead("CsvOut", "CsvFolder", strINIPath)
        If UCase(G_INI_CSVFOLDER) = "ERR" Then
            G_INI_CSVFOLDER = ""
        End If
        G_INI_CSVHEADER = fncSysIniRead("CsvOut", "CsvHeader", strINIPath)
        If UCase(G_INI_CSVHEADER) = "ERR" Then
            G_INI_CSVHEADER = "0"
        End If
        iniOutColumnType = fncSysIniRead("CsvOut", "OutColumnType", strINIPath)
        If UCase(iniOutColumnType) = "ERR" Then
            iniOutColumnType = CStr(0)
        End If

		fCsv.txtCSVFolder.Text = G_INI_CSVFOLDER
        If G_INI_CSVHEADER = "1" Then
            fCsv.Ck_Head.Checked = True
        Else
            fCsv.Ck_Head.Checked = False
        End If
		
		Call fCsv.ShowDialog()
		
	End Sub
	
    Private Sub frmPropertyEdit_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        ' Sizes are recorded only after Shown sets g_Show, so resizing during loading is ignored;
        ' while maximized the last normal size is left unchanged.
        If g_Show Then
            g_Size = True
            If Me.WindowState = FormWindowState.Maximized Then
                g_MaxSW = "1"
            Else
                g_Height = Me.Height
                g_Width = Me.Width
                g_MaxSW = "0"
            End If
        End If
    End Sub

    Private Sub frmPropertyEdit_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Resets the change flags at first display, discarding size and width changes made while
        ' the form was being built.
        g_Size = False
        g_Show = True
        bWidthSW = False
    End Sub

    Private Sub frmPropertyEdit_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Reloads the geometry globals from the INI, so they hold only what cmdCancel_Click saved
        ' and any other size change is dropped; Val turns a non-numeric entry into 0.
        g_MaxSW = fncSysIniRead("Status1", "MaxSW", g_INIFile)
        Dim wkWidth As String
        wkWidth = fncSysIniRead("Status1", "DlgSizeX", g_INIFile)
        g_Width = Val(wkWidth)
        wkWidth = fncSysIniRead("Status1", "DlgSizeY", g_INIFile)
        g_Height = Val(wkWidth)
    End Sub

    Private Sub DataGrid1_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles DataGrid1.ColumnWidthChanged
        ' Any resize after Shown, programmatic or by the user, makes cmdCancel_Click rewrite
        ' GridWidth.txt.
        bWidthSW = True
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim fCsv As New FCsvIN
        ' The import dialog takes its folder from the CsvOut section, shared with the export
        ' dialog.
        G_INI_CSVFOLDER = fncSysIniRead("CsvOut", "CsvFolder", strINIPath)
        If UCase(G_INI_CSVFOLDER) = "ERR" Then
            G_INI_CSVFOLDER = ""
        End If
        G_INI_CSVINKEY = fncSysIniRead("CsvIN", "CsvINKey", strINIPath)
        ' A missing key is written back as empty, so the CsvIN entry exists on the next read.
        If UCase(G_INI_CSVINKEY) = "ERR" Then
            G_INI_CSVINKEY = ""
            Call fncWriteValueString("CsvIN", "CsvINKey", "", strINIPath)
        End If
        Call fCsv.ShowDialog()
        ' Disposed explicitly because a form shown with ShowDialog is not disposed when it closes.
        fCsv.Dispose()
    End Sub
End Class
