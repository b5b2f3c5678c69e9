''' <summary>
''' Exports the visible contents of the grid on wNEWfrmvf to a CSV file. The folder comes from a
''' folder dialog or is typed, and the name is typed without an extension. cmdOK_Click checks both
''' inputs, opens the file, and writes an optional header line, then one line per visible row.
''' Columns are filtered through ShouldSkipWriting. When the export succeeds, the folder and the
''' header choice are written to the settings file if they changed.
''' </summary>
Public Class FCsvOut

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Any error from the dialog is ignored, and the folder box keeps its current text.
        On Error Resume Next

        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtCSVFolder.Text = FolderBrowserDialog1.SelectedPath
        End If

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Close()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim intFileNum As Long
        Dim intRow As Integer, intCol As Integer
        Dim strDatas As String = ""
        Dim strWork As String
        Dim blnFirst As Boolean
        Dim objDataGrid As DataGridView

        ' Both checks run before any file is opened, so blank input creates nothing. Text made
        ' only of spaces counts as blank.
        If Trim(txtCSVFolder.Text) = "" Then
            MsgBox("保存フォルダが選択されていません", MsgBoxStyle.Critical, "ＣＳＶ出力")
            Exit Sub
        End If
        If Trim(txtCSVFile.Text) = "" Then
            MsgBox("ＣＳＶファイル名が入力されていません", MsgBoxStyle.Critical, "ＣＳＶ出力")
            Exit Sub
        End If

        ' Until the file is open, errors jump to ErrExit, which only reports. The switch to
        ' ErrExit2 comes after FileOpen so that a failed write also closes the file number.
        On Error GoTo ErrExit

        intFileNum = FreeFile()

        Dim fileFullPath As String
        ' Avoids a doubled separator: both "C:\out\" and "C:\out" with name "a" give
        ' "C:\out\a.csv".
        If Microsoft.VisualBasic.Right(txtCSVFolder.Text, 1) = "\" Then
            fileFullPath = txtCSVFolder.Text & txtCSVFile.Text & ".csv"
        Else
            fileFullPath = txtCSVFolder.Text & "\" & txtCSVFile.Text & ".csv"
        End If
        FileOpen(intFileNum, fileFullPath, OpenMode.Output)

        On Error GoTo ErrExit2

        objDataGrid = wNEWfrmvf.DataGrid1

        If Me.Ck_Head.Checked = True Then
            blnFirst = True
            ' The loop starts at index 1, so column 0 is never written, in the header or in rows.
            For intCol = 1 To objDataGrid.Columns.Count - 1
                If ShouldSkipWriting(objDataGrid.Columns(intCol).Name) Then
                    Continue For
                End If

                If objDataGrid.Columns(intCol).Visible = True Then
                    ' The first written field resets strDatas and every later field gets a leading
                    ' comma, so each line starts fresh without a trailing comma.
                    If blnFirst = False Then
                        strDatas = strDatas & ","
                    Else
                        strDatas = ""
                        blnFirst = False
                    End If
                    strWork = Trim(objDataGrid.Columns(intCol).Name)
                    ' A field is quoted, with its inner quotes doubled, only when it contains a
                    ' comma or starts with a quote. For example, a,"b becomes "a,""b".
                    If InStr(strWork, ",") > 0 Then
                        strWork = """" & Replace(strWork, """", """""") & """"
                    ElseIf Microsoft.VisualBasic.Left(strWork, 1) = """" Then
                        strWork = """" & Replace(strWork, """", """""") & """"
                    End If
                    strDatas = strDatas & strWork
                End If
            Next
            PrintLine(intFileNum, strDatas)
        End If

        ' Hidden rows are skipped, and rows use the same column filter as the header, so fields
        ' line up with header names.
        For intRow = 0 To objDataGrid.Rows.Count - 1
            If objDataGrid.Rows(intRow).Visible Then
                blnFirst = True
                For intCol = 1 To objDataGrid.Columns.Count - 1
                    If ShouldSkipWriting(objDataGrid.Columns(intCol).Name) Then
                        Continue For
                    End If

                    If objDataGrid.Columns(intCol).Visible = True Then
                        If blnFirst = False Then
                            strDatas = strDatas & ","
                        Else
                            strDatas = ""
                            blnFirst = False
                        End If
                        strWork = Trim(objDataGrid.Rows(intRow).Cells(intCol).Value)
                        If InStr(strWork, ",") > 0 Then
                            strWork = """" & Replace(strWork, """", """""") & """"
                        ElseIf Microsoft.VisualBasic.Left(strWork, 1) = """" Then
                            strWork = """" & Replace(strWork, """", """""") & """"
                        End If
                        strDatas = strDatas & strWork
                    End If
                Next
                PrintLine(intFileNum, strDatas)
            End If
        Next

        objDataGrid = Nothing

        FileClose(intFileNum)

        ' Settings are written only when they differ from the loaded values, and the header flag
        ' is stored as "1" or "0".
        If Me.txtCSVFolder.Text <> G_INI_CSVFOLDER Then fncWriteValueString("CsvOut", "CsvFolder", Me.txtCSVFolder.Text, strINIPath)
        If Me.Ck_Head.Checked = True Then
            If G_INI_CSVHEADER = "0" Then fncWriteValueString("CsvOut", "CsvHeader", "1", strINIPath)
        Else
            If G_INI_CSVHEADER = "1" Then fncWriteValueString("CsvOut", "CsvHeader", "0", strINIPath)
        End If
        ' The form closes before the completion message is shown.
        Close()
        MsgBox("ＣＳＶファイル出力終了しました。", MsgBoxStyle.OkOnly, "処理終了")

        Exit Sub

ErrExit:
        MsgBox("ＣＳＶファイルのオープンに失敗しました", MsgBoxStyle.Critical, "ＣＳＶ出力")

        Exit Sub

ErrExit2:
        FileClose(intFileNum)

        MsgBox("ＣＳＶファイルの書込に失敗しました", MsgBoxStyle.Critical, "ＣＳＶ出力")

    End Sub

    ''' <summary>
    ''' Returns True for columns to leave out. If iniOutColumnType is 0, columns that
    ''' ColumnNameIsForEvaluatedValue accepts are skipped. If it is 1, other columns are skipped
    ''' only when a twin column exists; for example, "X" is skipped if "X(評価値)" exists.
    ''' </summary>
    Private Function ShouldSkipWriting(ByVal colmunTitleName As String) As Boolean
        Return (ColumnNameIsForEvaluatedValue(colmunTitleName) And iniOutColumnType = 0) Or _
                        ((Not ColumnNameIsForEvaluatedValue(colmunTitleName)) And iniOutColumnType = 1 And wNEWfrmvf.DataGrid1.Columns.Contains(colmunTitleName & "(評価値)"))
    End Function
End Class
