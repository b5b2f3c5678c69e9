''' <summary>
''' Imports values from a user-chosen CSV file into the grid on wNEWfrmvf, matching grid rows by a
''' key column named in the setting G_INI_CSVINKEY. Button1 fills txtCSVFile from a file dialog, and
''' cmdOK does the import. cmdOK reads the header line first, finds the key column and builds a map
''' from CSV columns to grid columns. It then applies each later line to every grid row whose key
''' matches. Commas inside quoted fields are masked as "???" before splitting and turned back into
''' commas per field, and Ck_Space limits writes to blank cells.
''' </summary>
Public Class FCsvIN

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only fills txtCSVFile with the chosen path; nothing is read until cmdOK is pressed.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' 共通ダイアログボックス(開く)でＣＳＶファイルを選択する。
        '
        OpenFileDialog1.Filter = "ＣＳＶファイル(*.csv) |*.csv"
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.Title = "ＣＳＶファイルを開く"
        OpenFileDialog1.RestoreDirectory = True
        ' An empty folder setting falls back to the application's own folder.
        If G_INI_CSVFOLDER = "" Then
            OpenFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath
        Else
            OpenFileDialog1.InitialDirectory = G_INI_CSVFOLDER
        End If
        OpenFileDialog1.Multiselect = False
        'ダイアログを表示する
        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            txtCSVFile.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Runtime errors do not stop the import: the failing statement is skipped and the loop
        ' carries on with the next one. Only a file that cannot be opened is reported.
        On Error Resume Next
        ' ＣＳＶ入力
        '
        If (txtCSVFile.Text = "") Then
            MsgBox("ＣＳＶファイルが選択されていません", MsgBoxStyle.Critical, "ＣＳＶ入力")
            Exit Sub
        End If
        ' The key attribute name is required, because rows are matched only through it.
        If (Trim(G_INI_CSVINKEY) = "") Then
            MsgBox("キー属性名が設定されていません。環境ファイルを確認してください。", MsgBoxStyle.Critical, "ＣＳＶ入力")
            Exit Sub
        End If

        Dim wFnum As Integer    'ファイル番号
        Dim wstr As String      'ファイル入力レコード
        Dim wstr2 As String      'ファイル入力（変換後）
        Dim wCsvArray As Object   'ＣＳＶ配列
        Dim wCsvArray2 As Object   'ＣＳＶ配列
        Dim wTitles As IEnumerable(Of String)   '列名一覧
        Dim wKeyColumn As Integer   'キー項目位置（列番号）
        Dim wmap() As Integer    'ＣＳＶ列番号一覧表対応
        Dim wcnt As Integer
        Dim wgcnt As Integer
        Dim wrow As Integer
        Dim wcol As Integer

        '   ＣＳＶファイルオープン
        '
        wFnum = FreeFile()
        ' FreeFile gives an unused file number, and every exit path after this point closes it
        ' with FileClose.
        FileOpen(wFnum, txtCSVFile.Text, OpenMode.Input)
        If Err.Number <> 0 Then
            MsgBox(Err.Description, MsgBoxStyle.Critical, "ＣＳＶ入力")
            Exit Sub
        End If

        '   ＣＳＶファイル入力（先頭行）
        '       先頭行は列名としてみる
        '
        wstr = LineInput(wFnum)
        ' An empty first line ends the import silently, leaving the form open and the grid
        ' unchanged.
        If (wstr = "") Then
            FileClose(wFnum)
            Exit Sub
        End If

        'キー項目の位置
        wKeyColumn = -1
        'データ自身に改行を含む場合の処理
        wcnt = InStr(wstr, Chr(34))
        ' Splitting on quotes and masking commas in segments that neither start nor end with a
        ' comma hides commas inside quoted fields. For example, a,"b,c",d splits into a, then b,c,
        ' then ,d. Only the middle segment is masked, so it rejoins as a,b???c,d and splits into
        ' three fields.
        If wcnt > 0 Then
            wCsvArray2 = Split(wstr, Chr(34))
            For wcnt = 0 To UBound(wCsvArray2)
                If Strings.Right(wCsvArray2(wcnt), 1) = "," Or _
                    Strings.Left(wCsvArray2(wcnt), 1) = "," Then
                Else
                    wCsvArray2(wcnt) = Replace(wCsvArray2(wcnt), ",", "???")
                End If
            Next
            wstr = ""
            For wcnt = 0 To UBound(wCsvArray2)
                If wCsvArray2(wcnt) <> "" Then
                    wstr = wstr & wCsvArray2(wcnt)
                Else
                    ' An empty segment comes from a doubled quote and is written back as one
                    ' literal quote, except at the start or the end of the line.
                    If wcnt <> 0 And wcnt <> UBound(wCsvArray2) Then wstr = wstr & Chr(34)
                End If
            Next
        End If

        ' Header field names keep the "???" mask here and are unmasked only where they are
        ' compared.
        wCsvArray = Split(wstr, ",")
        wTitles = CType(wCsvArray, IEnumerable(Of String))
        ' Rejects the file if any header contains "(評価値)", since such names are instead matched by
        ' appending that suffix below.
        If (wTitles.Any(Function(title) title.Contains("(評価値)"))) Then
            MsgBox("データに評価値を含まないCSVファイルを使用してください。", MsgBoxStyle.Critical, "ＣＳＶ入力")
            FileClose(wFnum)
            Exit Sub
        End If
        If (G_INI_CSVINKEY <> "") Then
            For wcnt = 0 To UBound(wCsvArray)
                'データ自身に改行を含む場合
                If InStr(wCsvArray(wcnt), "???") > 0 Then
                    wstr2 = Replace(wCsvArray(wcnt), "???", ",")
                Else
                    wstr2 = wCsvArray(wcnt)
                End If
                ' Comparison is exact and case-sensitive after unmasking, and the first matching
                ' header wins.
                If (G_INI_CSVINKEY = wstr2) Then
                    wKeyColumn = wcnt
                    Exit For
                End If
            Next
        Else
            wKeyColumn = 0
        End If
        ' A missing key header is reported and the import stops before any grid change.
        If (wKeyColumn = -1) Then
            MsgBox("ＣＳＶファイルに、キー項目名が見つかりません。", MsgBoxStyle.Critical, "ＣＳＶ入力")
            FileClose(wFnum)
            Exit Sub
        End If

        '   列の対応一覧表
        '       データグリッドビュー１の列と対応するＣＳＶデータの列番号を求める
        '
        ReDim wmap(UBound(wCsvArray))
        ' wmap holds, for each CSV column, the grid column index that receives it, or -1 if there
        ' is none. Grid column 0 is never searched, so a value of 0 cannot occur.
        For wcnt = 0 To UBound(wCsvArray)
            wmap(wcnt) = -1
            '
            For wgcnt = 1 To (wNEWfrmvf.DataGrid1.ColumnCount - 1)
                'データ自身に改行を含む場合
                If InStr(wCsvArray(wcnt), "???") > 0 Then
                    wstr2 = Replace(wCsvArray(wcnt), "???", ",")
                Else
                    wstr2 = wCsvArray(wcnt)
                End If
                '
                If (wstr2 = wNEWfrmvf.DataGrid1.Columns.Item(wgcnt).HeaderText OrElse wstr2 & "(評価値)" = wNEWfrmvf.DataGrid1.Columns.Item(wgcnt).HeaderText) Then
                    wmap(wcnt) = wgcnt
                    Exit For
                End If
            Next
        Next


        ' ＣＳＶの２行目以降を読込、データ設定
        '
        Do Until EOF(wFnum)
            ' Each data line gets the same quote masking as the header before it is split on
            ' commas.
            wstr = LineInput(wFnum)
            wcnt = InStr(wstr, Chr(34))
            If wcnt > 0 Then
                wCsvArray2 = Split(wstr, Chr(34))
                For wcnt = 0 To UBound(wCsvArray2)
                    If Strings.Right(wCsvArray2(wcnt), 1) = "," Or _
                        Strings.Left(wCsvArray2(wcnt), 1) = "," Then
                    Else
                        wCsvArray2(wcnt) = Replace(wCsvArray2(wcnt), ",", "???")
                    End If
                Next
                wstr = ""
                For wcnt = 0 To UBound(wCsvArray2)
                    If wCsvArray2(wcnt) <> "" Then
                        wstr = wstr & wCsvArray2(wcnt)
                    Else
                        If wcnt <> 0 And wcnt <> UBound(wCsvArray2) Then wstr = wstr & Chr(34)
                    End If
                Next
            End If

            '
            wCsvArray = Split(wstr, ",")
            '
            ' wKeyColumnで指定されたキー項目の値が等しいものを対象にする。
            '
            For wrow = 0 To wNEWfrmvf.DataGrid1.RowCount - 1
                ' Keys are compared after trimming. Every grid row with that key is updated, and a
                ' later CSV row with the same key overwrites an earlier one. A key header that no
                ' grid column has matches no row (the failing cell read would enter the block).
                If (wmap(wKeyColumn) > 0) AndAlso (Trim(wCsvArray(wKeyColumn)) = Trim(wNEWfrmvf.DataGrid1.Rows(wrow).Cells.Item(wmap(wKeyColumn)).Value)) Then
                    '
                    '       ＣＳＶデータの値をデータグリッドへ転送（キー項目を除く）
                    '
                    For wcol = 0 To UBound(wCsvArray)
                        ' The key column is used only for matching and is never written back.
                        If (wcol <> wKeyColumn) Then
                            ' CSV columns with no matching grid column are dropped.
                            If (wmap(wcol) > 0) Then
                                'データ自身に改行を含む場合
                                If InStr(wCsvArray(wcol), "???") > 0 Then
                                    wstr2 = Replace(wCsvArray(wcol), "???", ",")
                                Else
                                    wstr2 = wCsvArray(wcol)
                                End If
                                '２３６行目の変更に伴い”評価結果”を自動対象外に変更（ＣＳＶでは処理しない）
                                '272行目１ファイルに複数行の時処理追加
                                If ColumnNameIsForEvaluatedValue(wNEWfrmvf.DataGrid1.Columns(wmap(wcol)).Name) Then
                                Else
                                    ' Reached only when ColumnNameIsForEvaluatedValue is false for
                                    ' the target column's Name. With Ck_Space checked, a value is
                                    ' written only into a cell that is empty or whitespace after
                                    ' Trim, so existing data is kept. Otherwise every mapped cell
                                    ' is overwritten.
                                    If Ck_Space.Checked = True Then
                                        If Trim(wNEWfrmvf.DataGrid1.Rows(wrow).Cells.Item(wmap(wcol)).Value) = "" Then
                                            wNEWfrmvf.DataGrid1.Rows(wrow).Cells.Item(wmap(wcol)).Value = wstr2
                                        End If
                                    Else
                                        wNEWfrmvf.DataGrid1.Rows(wrow).Cells.Item(wmap(wcol)).Value = wstr2
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            Next
        Loop

        '   ＣＳＶファイルｸﾛｰｽﾞ
        '
        FileClose(wFnum)

        ' The form closes after the whole file has been read, including when individual statements
        ' failed and were skipped.
        Me.Close()

    End Sub
End Class
