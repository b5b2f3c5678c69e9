' Windows form that reads coordinate rows from an Excel worksheet and draws them into the active
' SolidWorks document as sketch points, a chain of lines, or one spline. Two radio buttons choose
' between a 2D sketch on the plane named 正面 and a 3D sketch. Button3 picks and opens the workbook,
' fills the shared xlApp, xlBook and xlSheet fields, and enables the three sketch buttons. Each
' sketch handler reads rows from row 2 down (columns 1 to 3), scales them by 1/1000 into the
' shared x, y, z arrays, validates them, then creates entities while walking the arrays from the
' last index back to 0. Button2 and the Closing handler save the workbook back to its path and
' close it, with EndButton preventing a second save. The radio choice is stored in SketchType.ini
' and restored on Load.
Imports System.ComponentModel
Imports System.Diagnostics.Process
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swpublished
Imports Microsoft.Office.Interop


Public Class Form1

    ''' <summary>
    ''' Set by Button3 either from a running Excel instance or from a new one; every check of
    ''' ActiveWorkbook and every save goes through it.
    ''' </summary>
    Dim xlApp As Excel.Application          'Excelアプリケーション
    ''' <summary>
    ''' Workbook the sketch handlers read from. After Button3 it is the ActiveWorkbook that follows
    ''' Workbooks.Add, and Button2 or Closing writes it to strFilename with SaveAs before closing
    ''' it.
    ''' </summary>
    Dim xlBook As Excel.Workbook            'Excelブック
    Dim xlbooks As Excel.Workbooks          'Excelブック複数
    ''' <summary>
    ''' Sheet whose rows become coordinates. Button5 and Button4 reload it from xlBook.ActiveSheet,
    ''' while Button1 uses whatever Button3 or an earlier handler left here.
    ''' </summary>
    Dim xlSheet As Excel.Worksheet          'Excelシート
    Dim swModel As SolidWorks.Interop.sldworks.ModelDoc2
    ''' <summary>
    ''' Also gates the open-workbook check in each handler: only when this path names an existing
    ''' file must Excel have an ActiveWorkbook.
    ''' </summary>
    Dim strFilename As String               '開いているファイルのすべてのパス
    Dim FileName As String                  'ファイル名
    ''' <summary>
    ''' Keeps the previous selection's path so Button3 can save and close that workbook before the
    ''' fields point at the new one.
    ''' </summary>
    Dim AgoFilePath As String               '前に入力されていたパス
    ''' <summary>
    ''' x, y and z hold one entry per data row, already divided by 1000, with index 0 being sheet
    ''' row 2. Each sketch handler rebuilds them, and they persist between clicks.
    ''' </summary>
    Dim x() As Double
    Dim y() As Double
    Dim z() As Double
    Dim boolstatus As Boolean
    Dim skPoint As SolidWorks.Interop.sldworks.SketchPoint
    ''' <summary>
    ''' Previous row's scaled values, compared with the current row in Button5 and Button4 to reject
    ''' two identical consecutive points.
    ''' </summary>
    Dim ForeX As Double
    Dim ForeY As Double
    Dim ForeZ As Double
    Dim XColumn As Integer
    Dim YColumn As Integer
    Dim ZColumn As Integer
    Dim XStart As String
    Dim YStart As String
    Dim ZStart As String
    Dim XStart2 As String
    Dim YStart2 As String
    Dim ZStart2 As String
    ''' <summary>
    ''' Counts rows while reading; afterwards it becomes the last array index and counts down during
    ''' entity creation. Every sketch handler resets it to 0 at its exit label.
    ''' </summary>
    Dim count As Integer
    Dim ExistCheck As String
    Dim xlRow As Integer
    Dim XFirst As Long
    Dim PointStock() As SketchPoint
    Dim PointArray As Object
    Dim skSegment As SketchSpline
    Dim Points() As Double
    Dim XCount As Integer
    ''' <summary>
    ''' Number of data rows read, compared in Button1 with the number of sketch points actually
    ''' found.
    ''' </summary>
    Dim GyoCount As Integer
    ''' <summary>
    ''' Last index of Points for the spline, at 3 values per row, so 4 rows give 11.
    ''' </summary>
    Dim MaxCount As Integer
    Dim skLine As SketchLine
    Dim swModelWindow As ModelWindow
    Dim HWnd As Long
    Dim wintitle As String
    Dim instance As Process
    Dim pid As Long
    Dim p As Process
    Dim Ret As Long
    ''' <summary>
    ''' Assigned only when Button3 had to start Excel itself; otherwise it keeps its earlier value,
    ''' initially 0. Each sketch handler passes it to CloseWindow before touching SolidWorks.
    ''' </summary>
    Dim hwindow As Long
    Dim stCurrentDir As String     'カレントディレクトリ
    ''' <summary>
    ''' Set to 1 by Button2 so the Closing handler does not save and close the workbook a second
    ''' time.
    ''' </summary>
    Dim EndButton As Integer
    Dim vConstraint As Object
    Dim vSketchPt As Object
    Dim swSketch As Sketch
    Dim swSketchPt As SketchPoint
    Dim bRet As Boolean
    Dim swSkRelMgr As SketchRelationManager
    Dim swSkRel As SketchRelation
    Dim swSketchMgr As SketchManager
    ''' <summary>
    ''' Checked after line creation in Button5, where any value above 0 selects the failure message;
    ''' Button5 sets it to 0 both at its start and at its exit label.
    ''' </summary>
    Dim LineError As Integer
    ''' <summary>
    ''' Number of points that GetSketchPoints2 reports for the active sketch, used to verify what
    ''' was created.
    ''' </summary>
    Dim PointCount As Integer
    Dim SketchPointArray As Object
    ''' <summary>
    ''' Becomes 1 when Button5 turns user preference toggle 249 off, so the toggle is switched back
    ''' on after drawing.
    ''' </summary>
    Dim SnapOff As Integer
    Dim bflag As Boolean = False
    Dim FormOpenCheck As Integer
    Dim XNumericCheck As Boolean
    Dim YNumericCheck As Boolean
    Dim ZNumericCheck As Boolean

    Public ReadOnly PropertyMainWindowTitle As String

    ''' <summary>
    ''' Restores the sketch mode from SketchType.ini in the executable's folder. Form1_Closing
    ''' writes the same two keys from the radio buttons' Boolean values, and those values arrive
    ''' here as the strings True and False.
    ''' </summary>
    Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        FormOpenCheck = 0

        'INIファイルのパスを取得
        stCurrentDir = My.Application.Info.DirectoryPath

        Dim Rsk2d As String = GetIni("フォーム設定", "2Dｽｹｯﾁ", "True", stCurrentDir & "\SketchType.ini")
        Dim Rsk3d As String = GetIni("フォーム設定", "3Dｽｹｯﾁ", "False", stCurrentDir & "\SketchType.ini")

        ' Only a pair with exactly one True is accepted; any other combination, such as both True
        ' or an unexpected value, falls back to 2D (RadioButton1).
        If Rsk2d = "True" And Rsk3d = "False" Then

        ElseIf Rsk2d = "False" And Rsk3d = "True" Then

        Else

            Rsk2d = "True"
            Rsk3d = "False"

        End If

        ' String-to-Boolean conversion: "True" checks the button and "False" clears it.
        RadioButton1.Checked = Rsk2d
        RadioButton2.Checked = Rsk3d

        '初期処理
        EndButton = 0


    End Sub

    ''' <summary>
    ''' Creates one sketch point per data row. Errors are ignored until the first point is created;
    ''' after that they jump to label z, which restores the form and clears the selection. This
    ''' handler does not reload xlSheet, so it relies on the sheet set by Button3 or a previous
    ''' handler.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click


        ' 例外が発生しても処理を続ける
        On Error Resume Next

        'フォームが見えないように設定
        Me.Visible = False

        'エラーをすべてクリア
        Err.Clear()


        'エクセルシートファイル選択チェック

        'ファイルが存在する場合（選択されている）
        If System.IO.File.Exists(strFilename) Then
            'ワークシートが開かれている場合
            If xlApp.ActiveWorkbook Is Nothing Then

                MsgBox("Excelファイルが開かれていません。", MsgBoxStyle.Critical, "スケッチ作成")
                Me.Visible = True

                'スケッチ処理を抜ける
                Exit Sub
            End If
        End If


        ' hwindow is whatever Button3 last stored, or 0 if Button3 never started Excel itself.
        Ret = CloseWindow(hwindow)

        'ソリッドワークスオブジェクトをセット
        swModel = swApplication.ActiveDoc
        'オブジェクトがセットされたかチェック
        If swModel Is Nothing Then

            MsgBox("モデルのOpenに失敗しました。", MsgBoxStyle.Critical, "スケッチ作成")
            Me.Visible = True

            'スケッチ処理を抜ける
            Exit Sub
        End If

        '編集中のスケッチがある場合
        swSketch = swModel.GetActiveSketch2
        ' Refuses to run while a sketch is open for editing, because the handler opens and closes
        ' its own sketch by toggling InsertSketch.
        If Not swSketch Is Nothing Then

            MsgBox("スケッチが編集中です。" & vbCrLf & "編集状態を解除してから実行して下さい。", MsgBoxStyle.Critical, "スケッチ作成")
            Me.Visible = True

            'スケッチ処理を抜ける
            Exit Sub
        End If

        '初期設定
        XColumn = 1
        YColumn = 2
        ZColumn = 3
        ' Row 1 is never read; data starts at row 2, with columns 1, 2 and 3 for X, Y and Z.
        xlRow = 2
        count = 0


        '行のX座標が空白、Y座標が空白ならループから抜ける、または行のX座標、Y座標、Z座標が空白ならループから抜ける
        Do Until Trim(xlSheet.Cells(xlRow, XColumn).Value) = "" And Trim(xlSheet.Cells(xlRow, YColumn).Value) = ""

            If RadioButton2.Checked Then
                If Trim(xlSheet.Cells(xlRow, ZColumn).Value) = "" Then
                    Exit Do
                End If
            End If

            '配列を一つ増やす
            ReDim Preserve x(count)
            ReDim Preserve y(count)
            ReDim Preserve z(count)

            'データ型チェック
            XNumericCheck = IsNumeric(xlSheet.Cells(xlRow, XColumn).Value)
            YNumericCheck = IsNumeric(xlSheet.Cells(xlRow, YColumn).Value)
            ZNumericCheck = IsNumeric(xlSheet.Cells(xlRow, ZColumn).Value)
            ' X and Y must be numeric in both modes; Z is only tested in 3D mode, so a text Z
            ' passes this check in 2D mode.
            If XNumericCheck = True And YNumericCheck = True Then
                If RadioButton2.Checked = True Then
                    If ZNumericCheck = True Then
                    Else
                        MsgBox("EXCELの" & xlRow & "行目に数値以外の値が入力されています。", MsgBoxStyle.Critical, "スケッチ作成")
                        Me.Visible = True
                        'スケッチ処理を抜ける
                        Exit Sub
                    End If
                Else

                End If
            Else
                MsgBox("EXCELの" & xlRow & "行目に数値以外の値が入力されています。", MsgBoxStyle.Critical, "スケッチ作成")
                Me.Visible = True
                'スケッチ処理を抜ける
                Exit Sub
            End If

            '出力されているスケッチの単位をmmに変更して配列に格納
            x(count) = xlSheet.Cells(xlRow, XColumn).Value / 1000
            y(count) = xlSheet.Cells(xlRow, YColumn).Value / 1000
            z(count) = xlSheet.Cells(xlRow, ZColumn).Value / 1000

            '値セット
            ForeX = x(count)
            ForeY = y(count)
            ForeZ = z(count)

            xlRow = xlRow + 1
            count = count + 1

        Loop

        ' The row where reading stopped must be fully empty. Example in 3D mode: row 7 has X=10,
        ' Y=20 and a blank Z; the loop exits on the blank Z, this check finds X filled, and row 7
        ' is reported.
        If RadioButton2.Checked Then

            'ブランクチェック
            If Not (Trim(xlSheet.Cells(xlRow, XColumn).Value) = "" And Trim(xlSheet.Cells(xlRow, YColumn).Value) = "" And Trim(xlSheet.Cells(xlRow, ZColumn).Value) = "") Then
                MsgBox("EXCELの" & xlRow & "行目に空欄のセルがあります。", MsgBoxStyle.Critical, "スケッチ作成")
                Me.Visible = True

                'スケッチ処理を抜ける
                Exit Sub
            End If
        Else

            'ブランクチェック
            If Not (Trim(xlSheet.Cells(xlRow, XColumn).Value) = "" And Trim(xlSheet.Cells(xlRow, YColumn).Value) = "") Then
                MsgBox("EXCELの" & xlRow & "行目に空欄のセルがあります。", MsgBoxStyle.Critical, "スケッチ作成")
                Me.Visible = True

                'スケッチ処理を抜ける
                Exit Sub
            End If
        End If

        '行数
        GyoCount = count
        'シートの点の数-1
        count = count - 1

        'シートに値が入力されていない場合
        If count < 0 Then
            ' count is now the last index, so -1 means no data row was read; a single row is
            ' enough for points.
            MsgBox("シートに値が入力されていません。", MsgBoxStyle.Critical, "スケッチ作成")
            Me.Visible = True

            'スケッチ処理を抜ける
            Exit Sub
        End If

        'ウィンドウハンドルを取得したのでタイトルも取得
        pid = swApplication.GetProcessID
        ' Finds the SolidWorks process by its ID to get the main window title passed to
        ' ActivateWindow; a half-second sleep and DoEvents follow before any sketch call.
        instance = GetProcessById(pid)
        wintitle = instance.MainWindowTitle

        'SolidWorksにフォーカスを移動
        ActivateWindow(wintitle)
        System.Threading.Thread.Sleep(500)
        Application.DoEvents()

        '3Dスケッチか2Dスケッチかで条件分岐
        If RadioButton1.Checked Then

            'ソリッドワークスの正面を選択
            boolstatus = swModel.Extension.SelectByID2("正面", "PLANE", 0, 0, 0, False, 0, Nothing, Nothing)

            'スケッチ作成
            swModel.SketchManager.InsertSketch(True)

            'スケッチ選択かどうかチェック
            swSketch = swModel.GetActiveSketch2
            ' InsertSketch toggles sketch mode; if the first call left no active sketch, the plane
            ' is selected again and the toggle is tried once more.
            If swSketch Is Nothing Then
                'スケッチを選択
                boolstatus = swModel.Extension.SelectByID2("正面", "PLANE", 0, 0, 0, False, 0, Nothing, Nothing)
                swModel.SketchManager.InsertSketch(True)
            End If


            'ポイント作成
            Do While count >= 0

                'ポイント座標を作成
                skPoint = swModel.SketchManager.CreatePoint(500, 500, 500)

                ' 例外が発生したら処理を抜ける
                On Error GoTo z

                If skPoint Is Nothing Then
                    MsgBox("スケッチが正しく作成されませんでした。", MsgBoxStyle.Critical, "スケッチ作成")
                    Me.Visible = True

                    'スケッチ処理を抜ける
                    Exit Sub
                End If

                '座標を定義
                skPoint.X = x(count)
                ' Points are created from the last row back to the first; each one is created at
                ' (500, 500, 500) and then moved to its row's X and Y. Because On Error GoTo z is
                ' set inside the loop, only the first CreatePoint still runs under Resume Next.
                skPoint.Y = y(count)

                'カウントを減らす
                count = count - 1
            Loop

            'スケッチ選択
            swSketch = swModel.GetActiveSketch2

            '点が作成されているか確認
            SketchPointArray = swSketch.GetSketchPoints2
            ' UBound of the returned array plus one gives the number of points in the sketch.
            PointCount = UBound(SketchPointArray) + 1

            ' An exact match or one point fewer is left as is. Any other count adds PointCount
            ' more points at the creation position and counts again. The final message still
            ' reports failure unless the count equals GyoCount.
            If PointCount = GyoCount Then

            ElseIf PointCount = GyoCount - 1 Then

            Else

                For i As Integer = 0 To PointCount - 1

                    'ポイント座標を作成
                    skPoint = swModel.SketchManager.CreatePoint(500, 500, 500)

                    ' 例外が発生したら処理を抜ける
                    On Error GoTo z

                Next

                'スケッチ選択
                swSketch = swModel.GetActiveSketch2

                '点が作成されているか確認
                SketchPointArray = swSketch.GetSketchPoints2
                PointCount = UBound(SketchPointArray) + 1

            End If

            ' This second toggle closes the sketch that was opened above.
            swModel.SketchManager.InsertSketch(True)

        ElseIf RadioButton2.Checked Then

            'すべての選択を解除
            swModel.ClearSelection2(True)

            'スケッチを作成
            swModel.SketchManager.Insert3DSketch(True)

            'ポイント作成
            Do While count >= 0

                ' Shrinks the arrays to count+1 elements on each pass; indices 0 to count keep
                ' their values, so the coordinates read next are unchanged.
                ReDim Preserve x(count)
                ReDim Preserve y(count)
                ReDim Preserve z(count)

                'ポイント座標を作成
                skPoint = swModel.SketchManager.CreatePoint(500, 500, 500)

                ' 例外が発生したら処理を抜ける
                On Error GoTo z

                '座標を定義
                skPoint.X = x(count)
                skPoint.Y = y(count)
                skPoint.Z = z(count)

                'カウントを減らす
                count = count - 1
            Loop

            'スケッチ選択
            swSketch = swModel.GetActiveSketch2

            '点が作成されているか確認
            SketchPointArray = swSketch.GetSketchPoints2
            PointCount = UBound(SketchPointArray) + 1

            ' Same recount rule as in the 2D branch.
            If PointCount = GyoCount Then

            ElseIf PointCount = GyoCount - 1 Then

            Else

                For i As Integer = 0 To PointCount - 1

                    'ポイント座標を作成
                    skPoint = swModel.SketchManager.CreatePoint(500, 500, 500)

                    ' 例外が発生したら処理を抜ける
                    On Error GoTo z

                Next

                'スケッチ選択
                swSketch = swModel.GetActiveSketch2

                '点が作成されているか確認
                SketchPointArray = swSketch.GetSketchPoints2
                PointCount = UBound(SketchPointArray) + 1

            End If

            'スケッチを終了
            swModel.SketchManager.Insert3DSketch(True)

            '選択を解除
            boolstatus = swModel.Extension.SelectByID2("", "SKETCH", 0, 0, 0, False, 0, Nothing, Nothing)

        End If

        '全体表示にする
        swModel.ViewZoomtofit2()

        ' This is the only success test for points: with 3 rows, exactly 3 sketch points must be
        ' found.
        If PointCount <> GyoCount Then


            MsgBox("スケッチが正しく作成されませんでした。", MsgBoxStyle.Critical, "スケッチ作成")

        Else

            'スケッチの作成が完了しました。
            MsgBox("スケッチの作成が完了しました。", MsgBoxStyle.OkOnly, "スケッチ作成")

        End If

        'オブジェクトをすべて解放
z:      'フォームを再表示
        ' Label z is reached both after the result message and from any error after the first
        ' creation call, so this cleanup runs on both paths and zeroes count and PointCount for
        ' the next click.
        Me.Visible = True
        swSketch = Nothing
        swModel.ClearSelection()
        swApplication.UserControl = True

        count = 0
        PointCount = 0

    End Sub

    ''' <summary>
    ''' Draws a chain of straight lines through consecutive rows: n rows give n-1 lines, each
    ''' running from row i to row i-1, starting at the last row. Unlike Button1 it needs at least
    ''' two rows, rejects identical consecutive rows, and switches user preference toggle 249 off
    ''' while drawing, then restores it.
    ''' </summary>
    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click

        ' 例外が発生しても処理を続ける
        On Error Resume Next

        'フォームが見えないように設定
        Me.Visible = False

        ' Cleared here and again at label z, so no value carries over from an earlier run.
        LineError = 0

        ' エラー情報をクリア
        Err.Clear()

        'エクセルシートファイル選択チェック
        'ファイルが存在する場合（選択されている）
        If System.IO.File.Exists(strFilename) Then
            'ワークシートが開かれている場合
            If xlApp.ActiveWorkbook Is Nothing Then

                MsgBox("Excelファイルが開かれていません。", MsgBoxStyle.Critical, "スケッチ作成")
                Me.Visible = True

                'スケッチ処理を抜ける
                Exit Sub
            End If
        End If


        Ret = CloseWindow(hwindow)

        'ソリッドワークスのオブジェクトを取得
        swModel = swApplication.ActiveDoc
        'オブジェクトがセットされたかチェック
        If swModel Is Nothing Then

            MsgBox("モデルのOpenに失敗しました。", MsgBoxStyle.Critical, "スケッチ作成")
            Me.Visible = True

            'スケッチ処理を抜ける
            Exit Sub

        End If

        '編集中のスケッチがある場合
        swSketch = swModel.GetActiveSketch2
        If Not swSketch Is Nothing Then

            MsgBox("スケッチが編集中です。" & vbCrLf & "編集状態を解除してから実行して下さい。", MsgBoxStyle.Critical, "スケッチ作成")
            Me.Visible = True

            'スケッチ処理を抜ける
            Exit Sub
        End If

        '初期設定
        XColumn = 1
        YColumn = 2
        ZColumn = 3
        xlRow = 2
        ' Reloads the active sheet of xlBook, so reading follows whichever sheet is active in that
        ' workbook.
        xlSheet = xlBook.ActiveSheet
        count = 0
        GyoCount = 0

        '行のX座標が空白、Y座標が空白ならループから抜ける、または行のX座標、Y座標、Z座標が空白ならループから抜ける
        Do Until Trim(xlSheet.Cells(xlRow, XColumn).Value) = "" And Trim(xlSheet.Cells(xlRow, YColumn).Value) = ""

            If RadioButton2.Checked Then
                If Trim(xlSheet.Cells(xlRow, ZColumn).Value) = "" Then
                    Exit Do
                End If
            End If

            ReDim Preserve x(count)
            ReDim Preserve y(count)
            ReDim Preserve z(count)

            'データ型チェック
            XNumericCheck = IsNumeric(xlSheet.Cells(xlRow, XColumn).Value)
            YNumericCheck = IsNumeric(xlSheet.Cells(xlRow, YColumn).Value)
            ZNumericCheck = IsNumeric(xlSheet.Cells(xlRow, ZColumn).Value)
            If XNumericCheck = True And YNumericCheck = True Then
                If RadioButton2.Checked = True Then
                    If ZNumericCheck = True Then
                    Else
                        MsgBox("EXCELの" & xlRow & "行目に数値以外の値が入力されています。", MsgBoxStyle.Critical, "スケッチ作成")
                        Me.Visible = True
                        'スケッチ処理を抜ける
                        Exit Sub
                    End If
                Else

                End If
            Else
                MsgBox("EXCELの" & xlRow & "行目に数値以外の値が入力されています。", MsgBoxStyle.Critical, "スケッチ作成")
                Me.Visible = True
                'スケッチ処理を抜ける
                Exit Sub
            End If

            '出力されているスケッチの単位をmmに変更して配列に格納
            x(count) = xlSheet.Cells(xlRow, XColumn).Value / 1000
            y(count) = xlSheet.Cells(xlRow, YColumn).Value / 1000
            z(count) = xlSheet.Cells(xlRow, ZColumn).Value / 1000


            '2行目で値チェック
            If count > 0 Then
                ' Compares the row with the previous row's values still held in ForeX, ForeY and
                ' ForeZ. In 2D mode equal X and Y are enough; in 3D mode Z must match too.
                ' Example: rows 4 and 5 both hold (10, 20) in 2D, so the message names rows 4-5.
                ' The count > 0 guard keeps the first row from being compared with values left
                ' over from an earlier click.
                If x(count) = ForeX And y(count) = ForeY Then
                    If RadioButton2.Checked Then
                        If z(count) = ForeZ Then
                            MsgBox("EXCELの" & xlRow - 1 & "行目-" & xlRow & "行目に同じ座標データがあります。", MsgBoxStyle.Critical, "スケッチ作成")
                            Me.Visible = True

                            'スケッチ処理を抜ける
                            Exit Sub
                        End If
                    Else
                        MsgBox("EXCELの" & xlRow - 1 & "行目-" & xlRow & "行目に同じ座標データがあります。", MsgBoxStyle.Critical, "スケッチ作成")
                        Me.Visible = True

                        'スケッチ処理を抜ける
                        Exit Sub
                    End If

                End If
            End If

            '値セット
            ForeX = x(count)
            ForeY = y(count)
            ForeZ = z(count)

            xlRow = xlRow + 1
            count = count + 1

        Loop

        '3Dスケッチか2Dスケッチかで条件分岐
        If RadioButton2.Checked Then

            'ブランクチェック
            If Not (Trim(xlSheet.Cells(xlRow, XColumn).Value) = "" And Trim(xlSheet.Cells(xlRow, YColumn).Value) = "" And Trim(xlSheet.Cells(xlRow, ZColumn).Value) = "") Then
                MsgBox("EXCELの" & xlRow & "行目に空欄のセルがあります。", MsgBoxStyle.Critical, "スケッチ作成")
                Me.Visible = True

                'スケッチ処理を抜ける
                Exit Sub
            End If
        Else

            'ブランクチェック
            If Not (Trim(xlSheet.Cells(xlRow, XColumn).Value) = "" And Trim(xlSheet.Cells(xlRow, YColumn).Value) = "") Then
                MsgBox("EXCELの" & xlRow & "行目に空欄のセルがあります。", MsgBoxStyle.Critical, "スケッチ作成")
                Me.Visible = True

                'スケッチ処理を抜ける
                Exit Sub
            End If
        End If

        '行数
        GyoCount = count
        'シートの点の数-1
        count = count - 1

        '値が複数かチェック
        If count < 1 Then
            ' A single row gives no line, so count, now the last index, must be at least 1.
            MsgBox("シートに値が入力されていません。", MsgBoxStyle.Critical, "スケッチ作成")
            Me.Visible = True

            'スケッチ処理を抜ける
            Exit Sub
        End If

        'ウィンドウハンドルを取得したのでタイトルも取得
        pid = swApplication.GetProcessID
        instance = GetProcessById(pid)
        wintitle = instance.MainWindowTitle

        'SolidWorksにフォーカスを移動
        ActivateWindow(wintitle)
        System.Threading.Thread.Sleep(500)
        Application.DoEvents()

        ' Reset on each run; set to 1 below only if toggle 249 was on.
        SnapOff = 0

        '3Dスケッチか2Dスケッチかで条件分岐
        If RadioButton1.Checked Then

            'ソリッドワークスの正面を選択
            boolstatus = swModel.Extension.SelectByID2("正面", "PLANE", 0, 0, 0, False, 0, Nothing, Nothing)

            'スケッチ作成
            swModel.SketchManager.InsertSketch(True)

            'スケッチ選択かどうかチェック
            swSketch = swModel.GetActiveSketch2
            If swSketch Is Nothing Then
                'スケッチを選択
                boolstatus = swModel.Extension.SelectByID2("正面", "PLANE", 0, 0, 0, False, 0, Nothing, Nothing)
                swModel.SketchManager.InsertSketch(True)
            End If


            'Snap機能がオンになっている場合
            If swApplication.GetUserPreferenceToggle(249) Then

                ' A toggle is turned off and recorded only if it was on, so the restore at the end
                ' never turns on a toggle the user had off.
                SnapOff = 1

                'Snap機能をオフにする
                swApplication.SetUserPreferenceToggle(249, False)

            End If

            'ライン作成
            Do While count >= 1

                'メモリー解放
                skLine = Nothing

                ' 例外が発生したら処理を抜ける
                On Error GoTo z

                'ラインを作成
                skLine = swModel.SketchManager.CreateLine(x(count), y(count), z(count), x(count - 1), y(count - 1), z(count - 1))

                ' Each line's endpoints come from indices count and count-1: for 3 rows (indices 0
                ' to 2) the lines are 2→1 and then 1→0. Z values are passed in the 2D branch as
                ' well. Right after each line, a fixed relation is added and then all relations
                ' are deleted.
                swModel.SketchAddConstraints("sgFIXED")
                swModel.SketchConstraintsDelAll()

                ' When CreateLine returns Nothing, the sketch is toggled closed before the failure
                ' message.
                If skLine Is Nothing Then
                    '座標を作成できなかった場合
                    swModel.SketchManager.InsertSketch(True)
                    'スケッチが正しく作成されませんでした。
                    MsgBox("スケッチが正しく作成されませんでした。", MsgBoxStyle.Critical, "スケッチ作成")
                    Me.Visible = True

                    'スケッチ処理を抜ける
                    Exit Sub

                End If

                'カウントを減らす
                count = count - 1

            Loop

            ' Closes the sketch, reopens it with EditSketch and reads ActiveSketch into swSketch,
            ' then closes it again, so the handler ends with the sketch closed.
            swModel.SketchManager.InsertSketch(True)

            swModel.EditSketch()

            'スケッチ選択
            swSketch = swModel.SketchManager.ActiveSketch

            swModel.SketchManager.InsertSketch(True)

        ElseIf RadioButton2.Checked Then

            'すべてのオーパラメータを解除
            swModel.ClearSelection2(True)

            'スケッチを作成
            swModel.SketchManager.Insert3DSketch(True)

            'Snap機能がオンになっている場合
            If swApplication.GetUserPreferenceToggle(249) Then

                SnapOff = 1

                'Snap機能をオフにする
                swApplication.SetUserPreferenceToggle(249, False)

            End If

            'ライン作成
            Do While count >= 1

                ' Same shrink as in Button1's 3D loop; indices 0 to count keep their values.
                ReDim Preserve x(count)
                ReDim Preserve y(count)
                ReDim Preserve z(count)

                'メモリー開放
                skLine = Nothing

                ' 例外が発生したら処理を抜ける
                On Error GoTo z

                'ラインを作成
                skLine = swModel.SketchManager.CreateLine(x(count), y(count), z(count), x(count - 1), y(count - 1), z(count - 1))

                swModel.SketchAddConstraints("sgFIXED")
                swModel.SketchConstraintsDelAll()

                If skLine Is Nothing Then
                    '座標を作成できなかった場合
                    swModel.SketchManager.Insert3DSketch(True)
                    'スケッチが正しく作成されませんでした
                    MsgBox("スケッチが正しく作成されませんでした。", MsgBoxStyle.Critical, "スケッチ作成")
                    Me.Visible = True

                    'スケッチ処理を抜ける
                    Exit Sub
                End If

                swModel.SketchConstraintsDelAll()

                'カウントを減らす
                count = count - 1


            Loop

            'スケッチ選択
            swSketch = swModel.GetActiveSketch2

            '点が作成されているか確認
            SketchPointArray = swSketch.GetSketchPoints2
            ' PointCount is read here, but Button5 judges success only by LineError and by each
            ' CreateLine result.
            PointCount = UBound(SketchPointArray) + 1

            'スケッチを終了
            swModel.SketchManager.Insert3DSketch(True)

        End If

        ' Restores toggle 249 only when this run turned it off.
        If SnapOff = 1 Then
            swApplication.SetUserPreferenceToggle(249, True)
        End If

        'ウィンドウハンドルを取得したのでタイトルも取得
        pid = swApplication.GetProcessID
        ' SolidWorks is brought forward again after drawing, with the same pause, before zooming
        ' and showing the result.
        instance = GetProcessById(pid)
        wintitle = instance.MainWindowTitle

        'SolidWorksにフォーカスを移動
        ActivateWindow(wintitle)
        System.Threading.Thread.Sleep(500)
        Application.DoEvents()

        '全体表示にする
        swModel.ViewZoomtofit2()

        If LineError > 0 Then
            '2つ目以降の座標がスケッチ上に作成されていない場合はエラー
            MsgBox("スケッチが正しく作成されませんでした。", MsgBoxStyle.Critical, "スケッチ作成")

        Else

            'スケッチの作成が完了しました。
            MsgBox("スケッチの作成が完了しました。", MsgBoxStyle.OkOnly, "スケッチ作成")

        End If

        'オブジェクトをすべて解放
z:      'フォームを再表示
        ' Shared exit for normal completion and for errors after the first CreateLine; count and
        ' LineError go back to 0 for the next click.
        Me.Visible = True
        swSketch = Nothing
        swModel.ClearSelection()
        swApplication.UserControl = True

        count = 0
        LineError = 0

    End Sub

    ''' <summary>
    ''' Builds a single spline through all rows. Rows are packed three doubles per point into
    ''' Points, in reverse row order, and passed to CreateSpline in one call; success is judged only
    ''' by whether that call returned an entity. Like Button5, it needs at least two rows and
    ''' rejects identical consecutive rows.
    ''' </summary>
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click

        ' 例外が発生しても処理を続ける
        On Error Resume Next

        'フォームが見えないように設定
        Me.Visible = False

        ' エラー情報をクリア
        Err.Clear()

        'エクセルシートファイル選択チェック

        'ファイルが存在する場合（選択されている）
        If System.IO.File.Exists(strFilename) Then
            'ワークシートが開かれている場合
            If xlApp.ActiveWorkbook Is Nothing Then

                MsgBox("Excelファイルが開かれていません。", MsgBoxStyle.Critical, "スケッチ作成")
                Me.Visible = True

                'スケッチ処理を抜ける
                Exit Sub
            End If
        End If

        Ret = CloseWindow(hwindow)

        ' Like Button5, this reads from xlBook's current active sheet.
        xlSheet = xlBook.ActiveSheet

        ' The local boolstatus and swModel hide the fields of the same names throughout this
        ' handler, including at label z.
        Dim boolstatus As Boolean
        ' SOLIDWORKS オブジェクトをセット
        Dim swModel As SolidWorks.Interop.sldworks.ModelDoc2 = swApplication.ActiveDoc
        ' オブジェクトがセットされたかチェック
        If swModel Is Nothing Then
            MsgBox("モデルのOpenに失敗しました。", MsgBoxStyle.Critical, "スケッチ作成")
            Me.Visible = True

            'スケッチ処理を抜ける
            Exit Sub
        End If

        '編集中のスケッチがある場合
        swSketch = swModel.GetActiveSketch2
        If Not swSketch Is Nothing Then

            MsgBox("スケッチが編集中です。" & vbCrLf & "編集状態を解除してから実行して下さい。", MsgBoxStyle.Critical, "スケッチ作成")
            Me.Visible = True

            'スケッチ処理を抜ける
            Exit Sub
        End If

        '初期設定
        XColumn = 1
        YColumn = 2
        ZColumn = 3
        xlRow = 2
        count = 0

        '行のX座標が空白、Y座標が空白ならループから抜ける、または行のX座標、Y座標、Z座標が空白ならループから抜ける
        Do Until Trim(xlSheet.Cells(xlRow, XColumn).Value) = "" And Trim(xlSheet.Cells(xlRow, YColumn).Value) = ""

            If RadioButton2.Checked Then
                If Trim(xlSheet.Cells(xlRow, ZColumn).Value) = "" Then
                    Exit Do
                End If
            End If

            'データ型チェック
            XNumericCheck = IsNumeric(xlSheet.Cells(xlRow, XColumn).Value)
            YNumericCheck = IsNumeric(xlSheet.Cells(xlRow, YColumn).Value)
            ZNumericCheck = IsNumeric(xlSheet.Cells(xlRow, ZColumn).Value)
            If XNumericCheck = True And YNumericCheck = True Then
                If RadioButton2.Checked = True Then
                    If ZNumericCheck = True Then
                    Else
                        MsgBox("EXCELの" & xlRow & "行目に数値以外の値が入力されています。", MsgBoxStyle.Critical, "スケッチ作成")
                        Me.Visible = True
                        'スケッチ処理を抜ける
                        Exit Sub
                    End If
                Else

                End If
            Else
                MsgBox("EXCELの" & xlRow & "行目に数値以外の値が入力されています。", MsgBoxStyle.Critical, "スケッチ作成")
                Me.Visible = True
                'スケッチ処理を抜ける
                Exit Sub
            End If

            ReDim Preserve x(count)
            ReDim Preserve y(count)
            ReDim Preserve z(count)


            x(count) = xlSheet.Cells(xlRow, XColumn).Value / 1000
            y(count) = xlSheet.Cells(xlRow, YColumn).Value / 1000
            z(count) = xlSheet.Cells(xlRow, ZColumn).Value / 1000


            '2行目で値チェック
            If count > 0 Then
                ' Same consecutive-duplicate rule as in Button5.
                If x(count) = ForeX And y(count) = ForeY Then
                    If RadioButton2.Checked Then
                        If z(count) = ForeZ Then
                            MsgBox("EXCELの" & xlRow - 1 & "行目-" & xlRow & "行目に同じ座標データがあります。", MsgBoxStyle.Critical, "スケッチ作成")
                            Me.Visible = True

                            'スケッチ処理を抜ける
                            Exit Sub
                        End If
                    Else
                        MsgBox("EXCELの" & xlRow - 1 & "行目-" & xlRow & "行目に同じ座標データがあります。", MsgBoxStyle.Critical, "スケッチ作成")
                        Me.Visible = True

                        'スケッチ処理を抜ける
                        Exit Sub
                    End If

                End If
            End If

            '値セット
            ForeX = x(count)
            ForeY = y(count)
            ForeZ = z(count)

            xlRow = xlRow + 1
            count = count + 1
        Loop

        '3Dスケッチか2Dスケッチかで条件分岐
        If RadioButton2.Checked Then

            'ブランクチェック
            If Not (Trim(xlSheet.Cells(xlRow, XColumn).Value) = "" And Trim(xlSheet.Cells(xlRow, YColumn).Value) = "" And Trim(xlSheet.Cells(xlRow, ZColumn).Value) = "") Then
                MsgBox("EXCELの" & xlRow & "行目に空欄のセルがあります。", MsgBoxStyle.Critical, "スケッチ作成")
                Me.Visible = True

                'スケッチ処理を抜ける
                Exit Sub
            End If
        Else

            'ブランクチェック
            If Not (Trim(xlSheet.Cells(xlRow, XColumn).Value) = "" And Trim(xlSheet.Cells(xlRow, YColumn).Value) = "") Then
                MsgBox("EXCELの" & xlRow & "行目に空欄のセルがあります。", MsgBoxStyle.Critical, "スケッチ作成")
                Me.Visible = True

                'スケッチ処理を抜ける
                Exit Sub
            End If
        End If

        'シートの点の数-1
        count = count - 1

        '値が複数かチェック
        If count < 1 Then
            ' A spline needs at least two rows, and count holds the last index here.
            MsgBox("シートに値が入力されていません。", MsgBoxStyle.Critical, "スケッチ作成")
            Me.Visible = True

            'スケッチ処理を抜ける
            Exit Sub
        End If

        'ウィンドウハンドルを取得したのでタイトルも取得
        pid = swApplication.GetProcessID
        instance = GetProcessById(pid)
        wintitle = instance.MainWindowTitle

        'SolidWorksにフォーカスを移動
        ActivateWindow(wintitle)
        System.Threading.Thread.Sleep(500)
        Application.DoEvents()


        '3Dスケッチか2Dスケッチかで条件分岐
        If RadioButton1.Checked Then

            'ソリッドワークスの正面を選択
            boolstatus = swModel.Extension.SelectByID2("正面", "PLANE", 0, 0, 0, False, 0, Nothing, Nothing)

            'スケッチ作成
            swModel.SketchManager.InsertSketch(True)

            'スケッチが選択かどうかチェック
            swSketch = swModel.GetActiveSketch2
            If swSketch Is Nothing Then
                'スケッチを作成
                boolstatus = swModel.Extension.SelectByID2("正面", "PLANE", 0, 0, 0, False, 0, Nothing, Nothing)
                swModel.SketchManager.InsertSketch(True)
            End If

            'スプラインが持つ点の数を計算
            XCount = 0
            '点配列のメモリを確保
            MaxCount = ((count + 1) * 3) - 1
            ' MaxCount is the last index of a flat array of 3 doubles per point: 4 rows give count
            ' 3 and MaxCount 11. ReDim Preserve keeps values from an earlier spline, but the loop
            ' overwrites every slot.
            ReDim Preserve Points(MaxCount)

            'スプラン座標が持つ点をセット
            Do While MaxCount > XCount

                ' Fills triples from the last row down to index 0. For 3 rows, Points(0..2) get
                ' index 2, Points(3..5) get index 1 and Points(6..8) get index 0; the loop stops
                ' once XCount reaches 9. In this 2D branch every Z is written as 0.
                Points(XCount) = x(count)
                Points(XCount + 1) = y(count)
                Points(XCount + 2) = 0

                XCount = XCount + 3
                count = count - 1

            Loop

            '配列に格納
            PointArray = Points

            'PointArrayのポインターを作成したいのでポイントを作成
            ' 例外が発生したら処理を抜ける
            On Error GoTo z

            'スプライン作成
            skSegment = swModel.SketchManager.CreateSpline(PointArray)

            'ポインター生成出来た場合処理を続行

            'スケッチ選択
            swSketch = swModel.GetActiveSketch2

            '点が作成されているか確認
            SketchPointArray = swSketch.GetSketchPoints2
            PointCount = UBound(SketchPointArray) + 1

            ' Closes the 2D sketch that was opened above.
            swModel.SketchManager.InsertSketch(True)

        ElseIf RadioButton2.Checked Then

            'すべてのオーパラメータを解除
            swModel.ClearSelection2(True)

            'スケッチを作成
            swModel.SketchManager.Insert3DSketch(True)

            'スプラインが持つ点の数を計算
            MaxCount = ((count + 1) * 3) - 1
            XCount = 0
            '点配列のメモリを確保
            ReDim Preserve Points(MaxCount)

            'スプライン座標が持つ点をセット
            Do While MaxCount > XCount

                ' Same packing as the 2D branch, except that each triple carries the row's Z.
                Points(XCount) = x(count)
                Points(XCount + 1) = y(count)
                Points(XCount + 2) = z(count)

                XCount = XCount + 3
                count = count - 1

            Loop

            '配列に格納
            PointArray = Points

            'PointArrayのポインターを作成したいのでポイントを作成
            ' 例外が発生したら処理を抜ける
            On Error GoTo z

            'スプライン作成
            skSegment = swModel.SketchManager.CreateSpline(PointArray)

            'ポインター生成出来た場合処理を続行

            'スケッチ選択
            swSketch = swModel.GetActiveSketch2

            '点が作成されているか確認
            SketchPointArray = swSketch.GetSketchPoints2
            PointCount = UBound(SketchPointArray) + 1

            'スケッチ終了
            swModel.SketchManager.Insert3DSketch(True)

        End If

        '全体表示にする
        swModel.ViewZoomtofit2()

        ' skSegment holds whatever CreateSpline returned in the branch that ran; any non-Nothing
        ' result is reported as success.
        If skSegment Is Nothing Then
            'スケッチが正しく作成されませんでした。
            MsgBox("スケッチが正しく作成されませんでした。", MsgBoxStyle.Critical, "スケッチ作成")

        Else

            'スケッチの作成が完了しました。
            MsgBox("スケッチの作成が完了しました。", MsgBoxStyle.OkOnly, "スケッチ作成")

        End If

        'オブジェクトをすべて解放
z:      'フォームを表示
        ' Common exit for success and for errors raised after On Error GoTo z; it clears the
        ' selection through the local swModel.
        Me.Visible = True
        swSketch = Nothing
        swModel.ClearSelection()
        swApplication.UserControl = True

        count = 0

    End Sub


    ''' <summary>
    ''' Lets the user pick an .xls or .xlsx file, saves and closes any previously selected workbook,
    ''' then attaches to a running Excel or starts one. It opens the file there, stores the workbook
    ''' and active sheet in the shared fields, and enables the sketch buttons. Cancelling the dialog
    ''' leaves all of this state unchanged.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click

        ' 例外が発生しても処理を続ける
        On Error Resume Next

        'エクセルファイル選択ダイアログボックスのフィルター設定と処理開始
        OpenFileDialog1.Filter = "Excelファイル(*.xls;*.xlsx)|*.xls;*.xlsx"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Title = "開くファイルを選択してください"
        OpenFileDialog1.RestoreDirectory = True
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            'PATH取得
            If strFilename <> 0 Then
                ' The earlier path is kept so that workbook can be saved before the fields are
                ' replaced by the new one.
                AgoFilePath = strFilename
            End If
            strFilename = OpenFileDialog1.FileName
            'ファイル名取得
            FileName = OpenFileDialog1.SafeFileName
            TextBox1.Text = FileName


            'エクセルシートファイル選択チェック
            '指定されたExcelファイルが見つからない場合
            If strFilename = "" Then
                MsgBox("指定したExcelファイルが見つかりません。", MsgBoxStyle.Critical, "スケッチ作成")
                Me.Visible = True

                'スケッチ処理を抜ける
                Exit Sub
            End If

            '前に指定されていたエクセルがある場合、シートを保存して閉じる
            If System.IO.File.Exists(AgoFilePath) Then
                'ワークシートが開かれている場合
                If Not xlApp.ActiveWorkbook Is Nothing Then
                    xlSheet = xlBook.ActiveSheet
                    xlApp.DisplayAlerts = False
                    ' The extension is the text after the last dot: for C:\a\data.xls, lenp is 10
                    ' and Right takes 3 characters, giving XLS, which is saved in the xlExcel8
                    ' format; any other extension is saved with SaveAs defaults. Alerts are off so
                    ' SaveAs overwrites the file without prompting.
                    Dim lenp As Integer = InStrRev(AgoFilePath, ".")
                    If UCase(Strings.Right(AgoFilePath, Len(AgoFilePath) - lenp)) = "XLS" Then
                        xlSheet.SaveAs(AgoFilePath, Excel.XlFileFormat.xlExcel8)
                    Else
                        xlSheet.SaveAs(AgoFilePath)
                    End If

                    xlApp.DisplayAlerts = True
                    xlBook.Close()
                End If
            End If


            '新しいExcelアプリケーション指定のファイルをオープン
            xlApp = Nothing

            ' GetObject without a path attaches to a running Excel. If none is running, Resume
            ' Next skips the error, xlApp stays Nothing, and the branch below starts a new
            ' instance.
            xlApp = GetObject(, "Excel.Application")
            xlApp.Visible = True

            'EXCELを実行中リストに入っているがシートがない場合強制終了してから開く
            Dim proc As New System.Diagnostics.Process

            Dim p() As System.Diagnostics.Process
            p = System.Diagnostics.Process.GetProcessesByName("EXCEL")

            '1つでも開かれているかチェック
            Dim ExcelOpen As Boolean
            ExcelOpen = 0


            If xlApp Is Nothing Then

                ' hwindow is assigned only here, from FindWindow with class XLMAIN; the sketch
                ' handlers later pass it to CloseWindow.
                xlApp = CreateObject("Excel.Application")

                'ウィンドウハンドルを取得
                hwindow = FindWindow("XLMAIN", vbNullString)
                If hwindow = 0 AndAlso hwindow = 0 Then
                    MsgBox("ハンドルが取得出来ませんでした。", MsgBoxStyle.Critical, "スケッチ作成")
                End If
                'ウィンドウのサイズを変える
                MoveWindow(hwindow, 0, 10, 500, 700, 1)

                xlApp.Visible = True
                xlApp.ScreenUpdating = True
            End If

            'ワークブック取得
            xlBook = xlApp.Workbooks.Item((Dir(strFilename)))

            '指定されたファイルを開く
            xlApp.Workbooks.Add(strFilename)
            ' Workbooks.Add with a path creates a new workbook based on that file; the active
            ' workbook then replaces the result of the lookup by file name above. Because this
            ' workbook is not the file itself, later saves use SaveAs with strFilename.
            xlBook = xlApp.ActiveWorkbook
            'ワークシートをアクティブに
            xlSheet = xlBook.ActiveSheet

            'ワークシートの取得ができたかチェック
            If xlSheet Is Nothing Then
                ' When no sheet came back, the workbook is saved to strFilename and closed, and
                ' the sketch buttons stay as they were.
                MsgBox("シートのオープンに失敗しました。", MsgBoxStyle.Critical, "スケッチ作成")
                'ワークシートをアクティブに
                xlSheet = xlBook.ActiveSheet

                xlApp.DisplayAlerts = False
                Dim lenp As Integer = InStrRev(strFilename, ".")
                If UCase(Strings.Right(strFilename, Len(strFilename) - lenp)) = "XLS" Then
                    xlSheet.SaveAs(strFilename, Excel.XlFileFormat.xlExcel8)
                Else
                    xlSheet.SaveAs(strFilename)
                End If

                xlApp.DisplayAlerts = True
                xlBook.Close()

                'スケッチ処理を抜ける
                Me.Visible = True
                Exit Sub
            End If
            ' 例外が発生したら処理を抜ける
            On Error GoTo z

            'エクセル処理はココまで

        Else
            'エクセルファイル選択画面でキャンセルされた場合
            Me.Visible = True
            Exit Sub
        End If


        ' Reached only once a workbook and sheet were obtained; from the On Error GoTo z above
        ' onward, errors jump to z, which simply ends the handler.
        Button1.Enabled = True
        Button4.Enabled = True
        Button5.Enabled = True
        GroupBox1.Enabled = True
z:


    End Sub

    ''' <summary>
    ''' Saves the workbook back to strFilename, closes it, then closes the form; EndButton = 1 tells
    ''' Form1_Closing that this save has already happened.
    ''' </summary>
    Private Sub Button2_Click_1(sender As System.Object, e As System.EventArgs) Handles Button2.Click


        ' 例外が発生しても処理を続ける
        On Error Resume Next

        EndButton = 1

        '前に指定されていたエクセルがある場合、シートを保存して閉じる
        If System.IO.File.Exists(strFilename) Then
            'ワークシートが開かれている場合
            If Not xlApp.ActiveWorkbook Is Nothing Then
                xlSheet = xlBook.ActiveSheet
                xlApp.DisplayAlerts = False
                Dim lenp As Integer = InStrRev(strFilename, ".")
                If UCase(Strings.Right(strFilename, Len(strFilename) - lenp)) = "XLS" Then
                    xlSheet.SaveAs(strFilename, Excel.XlFileFormat.xlExcel8)
                Else
                    xlSheet.SaveAs(strFilename)
                End If

                xlApp.DisplayAlerts = True
                xlBook.Close()

            End If
        End If
        ' Close raises Form1_Closing, which still writes the radio button state to the ini file.
        Close()


    End Sub

    ''' <summary>
    ''' Runs on every close, including the window's own close box; when Button2 was not used, it
    ''' saves and closes the workbook the same way Button2 does.
    ''' </summary>
    Private Sub Form1_Closing(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing


        ' 例外が発生しても処理を続ける
        On Error Resume Next

        If EndButton <> 1 Then
            'エクセル処理
            '前に指定されていたエクセルがある場合、シートを保存して閉じる
            If System.IO.File.Exists(strFilename) Then
                'ワークシートが開かれている場合
                If Not xlApp.ActiveWorkbook Is Nothing Then
                    xlSheet = xlBook.ActiveSheet
                    xlApp.DisplayAlerts = False
                    Dim lenp As Integer = InStrRev(strFilename, ".")
                    If UCase(Strings.Right(strFilename, Len(strFilename) - lenp)) = "XLS" Then
                        xlSheet.SaveAs(strFilename, Excel.XlFileFormat.xlExcel8)
                    Else
                        xlSheet.SaveAs(strFilename)
                    End If

                    xlApp.DisplayAlerts = True
                    xlBook.Close()
                End If
            End If
        End If

        ' The Booleans are written as the text True or False, the exact strings Form1_Load
        ' compares when restoring the mode.
        WritePrivateProfileString("フォーム設定", "2Dｽｹｯﾁ", RadioButton1.Checked, stCurrentDir & "\SketchType.ini")
        WritePrivateProfileString("フォーム設定", "3Dｽｹｯﾁ", RadioButton2.Checked, stCurrentDir & "\SketchType.ini")


    End Sub

    ''' <summary>
    ''' bflag starts False from its field initializer and becomes True once the designer controls
    ''' have been created.
    ''' </summary>
    Sub New()

        MyBase.New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        bflag = True

    End Sub
End Class
