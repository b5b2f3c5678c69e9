Imports System.IO
Imports System.Reflection
Imports ClosedXML.Excel
Imports SolidWorks.Interop.sldworks

' Drives Form1 of 001 as a user does: 開く with a workbook made here, then the drawing buttons, against the host
' stand-in's document. The Excel stand-in reads the workbook through ClosedXML.
Public Class CydeBexTests
    Implements IDisposable

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "cydebex-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly app As New SldWorksApp()
    Private ReadOnly iniPath As String = Path.Combine(My.Application.Info.DirectoryPath, "SketchType.ini")
    Private ReadOnly iniBefore As Byte()
    Private form As CydeBex.Form1

    Public Sub New()
        Directory.CreateDirectory(dir)
        iniBefore = If(File.Exists(iniPath), File.ReadAllBytes(iniPath), Nothing)
        CydeBex.MCydeBex.swApplication = app
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If form IsNot Nothing AndAlso Not form.IsDisposed Then form.Dispose()
        If iniBefore IsNot Nothing Then File.WriteAllBytes(iniPath, iniBefore) Else File.Delete(iniPath)
        Directory.Delete(dir, True)
    End Sub

    '---- helpers
    Private Function Part(Optional ByVal content As String = "[Configuration Default]") As SwDocument
        Dim p = Path.Combine(dir, "model.sldprt")
        File.WriteAllText(p, content)
        Return app.Open(p)
    End Function

    ''' <summary>A workbook with a header row and the given rows (Nothing = blank cell).</summary>
    Private Function Book(ByVal ParamArray rows As Object()()) As String
        Dim p = Path.Combine(dir, "points.xlsx")
        Using wb As New XLWorkbook()
            Dim ws = wb.AddWorksheet("Sheet1")
            ws.Cell(1, 1).Value = "X" : ws.Cell(1, 2).Value = "Y" : ws.Cell(1, 3).Value = "Z"
            For r = 0 To rows.Length - 1
                For c = 0 To rows(r).Length - 1
                    If rows(r)(c) IsNot Nothing Then ws.Cell(r + 2, c + 1).Value = XLCellValue.FromObject(rows(r)(c))
                Next
            Next
            wb.SaveAs(p)
        End Using
        Return p
    End Function

    Private Function Ctl(Of T As Control)(ByVal name As String) As T
        Return CType(form.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>Shows Form1 and opens the workbook with 開く, answering the file dialog with its path.</summary>
    Private Function Open(ByVal workbook As String, Optional ByVal threeD As Boolean = False) As ModalCloser
        form = New CydeBex.Form1()
        form.Show()
        Dim closer = ClickOpen(workbook)
        If threeD Then Ctl(Of RadioButton)("RadioButton2").Checked = True
        Return closer
    End Function

    Private Function ClickOpen(ByVal workbook As String) As ModalCloser
        Dim dlg = CType(GetType(CydeBex.Form1).GetProperty("OpenFileDialog1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form), FileDialog)
        Dim fill As Action(Of Form) = Sub(f)
                                          FileDialogField(Of ComboBox)(dlg, "fileNameComboBox").Text = workbook
                                          FileDialogField(Of Button)(dlg, "openSaveButton").PerformClick()
                                      End Sub
        ' The dialog opens in the workbook's folder: Mono's refuses a typed path while the folder it remembers is gone.
        dlg.InitialDirectory = Path.GetDirectoryName(workbook)
        Dim closer As New ModalCloser(fill)
        Ctl(Of Button)("Button3").PerformClick()
        Return closer
    End Function

    Private Shared Function FileDialogField(Of T)(ByVal dlg As FileDialog, ByVal name As String) As T
        Return CType(GetType(FileDialog).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dlg), T)
    End Function

    Private Function Sheet() As Microsoft.Office.Interop.Excel.Worksheet
        Return CType(GetType(CydeBex.Form1).GetField("xlSheet", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form), Microsoft.Office.Interop.Excel.Worksheet)
    End Function

    Private Shared Function Sketch(ByVal doc As SwDocument, ByVal name As String) As DocSection
        Return doc.Data.Find("Sketch", name)
    End Function

    Private Shared ReadOnly Rows3 As Object()() = {New Object() {10, 20, 30}, New Object() {40, 50, 60}, New Object() {70, 80, 90}}

    '---- jobs
    <Fact>
    Public Sub OpenShowsTheFileNameAndEnablesTheDrawingButtons()
        Dim wb = Book(Rows3)
        Using closer = Open(wb)
            Assert.Equal("points.xlsx", Ctl(Of TextBox)("TextBox1").Text)
            Assert.True(Ctl(Of Button)("Button1").Enabled AndAlso Ctl(Of Button)("Button4").Enabled AndAlso Ctl(Of Button)("Button5").Enabled)
            Assert.True(Ctl(Of GroupBox)("GroupBox1").Enabled)
        End Using
    End Sub

    <Theory>
    <InlineData(False, "Sketch1", "正面", "0.07,0.08,0|0.04,0.05,0|0.01,0.02,0")>
    <InlineData(True, "3DSketch1", "3D", "0.07,0.08,0.09|0.04,0.05,0.06|0.01,0.02,0.03")>
    Public Sub PointsJobDrawsOnePointPerRow(threeD As Boolean, name As String, plane As String, points As String)
        Dim doc = Part()
        Using closer = Open(Book(Rows3), threeD)
            Ctl(Of Button)("Button1").PerformClick()
            Assert.Contains("スケッチの作成が完了しました。", closer.AllText)
        End Using
        Dim s = Sketch(doc, name)
        Assert.Equal(plane, s.GetValue("Plane"))
        Assert.Equal(points, String.Join("|", s.GetValues("Point")))
        Assert.Null(doc.GetActiveSketch2())
        Assert.True(app.UserControl)
    End Sub

    <Theory>
    <InlineData(False, "Sketch1", "0.07,0.08,0,0.04,0.05,0|0.04,0.05,0,0.01,0.02,0")>
    <InlineData(True, "3DSketch1", "0.07,0.08,0.09,0.04,0.05,0.06|0.04,0.05,0.06,0.01,0.02,0.03")>
    Public Sub LinesJobJoinsConsecutiveRowsAndRestoresSnapping(threeD As Boolean, name As String, lines As String)
        Dim doc = Part()
        app.SetUserPreferenceToggle(249, True)
        Using closer = Open(Book(Rows3), threeD)
            Ctl(Of Button)("Button5").PerformClick()
            Assert.Contains("スケッチの作成が完了しました。", closer.AllText)
        End Using
        Assert.Equal(lines, String.Join("|", Sketch(doc, name).GetValues("Line")))
        Assert.False(Sketch(doc, name).HasKey("Relation"))
        Assert.Single(doc.Data.FindAll("Sketch"))
        Assert.Null(doc.GetActiveSketch2())
        Assert.True(app.GetUserPreferenceToggle(249))
    End Sub

    <Theory>
    <InlineData(False, "Sketch1", "0.07,0.08,0,0.04,0.05,0,0.01,0.02,0")>
    <InlineData(True, "3DSketch1", "0.07,0.08,0.09,0.04,0.05,0.06,0.01,0.02,0.03")>
    Public Sub SplineJobPassesThroughTheRowsInReverseOrder(threeD As Boolean, name As String, spline As String)
        Dim doc = Part()
        Using closer = Open(Book(Rows3), threeD)
            Ctl(Of Button)("Button4").PerformClick()
            Assert.Contains("スケッチの作成が完了しました。", closer.AllText)
        End Using
        Assert.Equal(spline, Sketch(doc, name).GetValue("Spline"))
    End Sub

    <Fact>
    Public Sub CloseSavesTheWorkbookBackAndRemembersThe3DChoice()
        Dim wb = Book(Rows3)
        Using closer = Open(wb, True)
            ' The user edits the sheet in Excel meanwhile.
            Sheet().Cells(2, 1).Value = 11
            Ctl(Of Button)("Button2").PerformClick()
        End Using
        Assert.True(form.IsDisposed)
        Using saved As New XLWorkbook(wb)
            Assert.Equal(11.0, saved.Worksheet(1).Cell(2, 1).Value.GetNumber())
            Assert.Equal(80.0, saved.Worksheet(1).Cell(4, 2).Value.GetNumber())
        End Using
        Assert.Equal("False", CydeBex.MCydeBex.GetIni("フォーム設定", "2Dｽｹｯﾁ", "", iniPath))
        Assert.Equal("True", CydeBex.MCydeBex.GetIni("フォーム設定", "3Dｽｹｯﾁ", "", iniPath))
        ' The next start comes up in 3D.
        form = New CydeBex.Form1()
        form.Show()
        Assert.True(Ctl(Of RadioButton)("RadioButton2").Checked)
    End Sub

    <Fact>
    Public Sub OpeningTheNextWorkbookSavesThePreviousOneBack()
        Dim first = Book(Rows3)
        Dim second = Path.Combine(dir, "second.xlsx")
        File.Copy(first, second)
        Open(first).Dispose()
        Sheet().Cells(3, 2).Value = 55
        ClickOpen(second).Dispose()
        Assert.Equal("second.xlsx", Ctl(Of TextBox)("TextBox1").Text)
        Using saved As New XLWorkbook(first)
            Assert.Equal(55.0, saved.Worksheet(1).Cell(3, 2).Value.GetNumber())
        End Using
    End Sub

    '---- rules and error paths
    <Theory>
    <InlineData("True", "True", False)>
    <InlineData("False", "True", True)>
    Public Sub StartAcceptsOnlyAConsistentPairFromTheIni(twoD As String, threeD As String, expect3D As Boolean)
        CydeBex.MCydeBex.WritePrivateProfileString("フォーム設定", "2Dｽｹｯﾁ", twoD, iniPath)
        CydeBex.MCydeBex.WritePrivateProfileString("フォーム設定", "3Dｽｹｯﾁ", threeD, iniPath)
        form = New CydeBex.Form1()
        form.Show()
        Assert.Equal(expect3D, Ctl(Of RadioButton)("RadioButton2").Checked)
        Assert.NotEqual(expect3D, Ctl(Of RadioButton)("RadioButton1").Checked)
    End Sub

    <Theory>
    <InlineData("Button1")>
    <InlineData("Button5")>
    <InlineData("Button4")>
    Public Sub NonNumericCellIsNamedByItsRowAndNothingIsDrawn(button As String)
        Dim doc = Part()
        Using closer = Open(Book(New Object() {1, 2, 3}, New Object() {"a", 5, 6}))
            Ctl(Of Button)(button).PerformClick()
            Assert.Contains("EXCELの3行目に数値以外の値が入力されています。", closer.AllText)
        End Using
        Assert.Empty(doc.Data.FindAll("Sketch"))
        Assert.True(form.Visible)
    End Sub

    <Theory>
    <InlineData("Button1")>
    <InlineData("Button5")>
    <InlineData("Button4")>
    Public Sub In3DAPartlyFilledStoppingRowIsRefused(button As String)
        Dim doc = Part()
        Using closer = Open(Book(New Object() {1, 2, 3}, New Object() {4, 5, 6}, New Object() {7, 8, Nothing}), True)
            Ctl(Of Button)(button).PerformClick()
            Assert.Contains("EXCELの4行目に空欄のセルがあります。", closer.AllText)
        End Using
        Assert.Empty(doc.Data.FindAll("Sketch"))
    End Sub

    <Fact>
    Public Sub In2DABlankZIsTakenAsZero()
        Dim doc = Part()
        Using closer = Open(Book(New Object() {1, 2}, New Object() {4, 5}))
            Ctl(Of Button)("Button1").PerformClick()
            Assert.Contains("スケッチの作成が完了しました。", closer.AllText)
        End Using
        Assert.Equal("0.004,0.005,0|0.001,0.002,0", String.Join("|", Sketch(doc, "Sketch1").GetValues("Point")))
    End Sub

    <Theory>
    <InlineData("Button5")>
    <InlineData("Button4")>
    Public Sub LinesAndSplineNeedTwoRows(button As String)
        Dim doc = Part()
        Using closer = Open(Book(New Object() {1, 2, 3}))
            Ctl(Of Button)(button).PerformClick()
            Assert.Contains("シートに値が入力されていません。", closer.AllText)
        End Using
        Assert.Empty(doc.Data.FindAll("Sketch"))
    End Sub

    <Theory>
    <InlineData(False, 9, True)>
    <InlineData(True, 9, False)>
    <InlineData(True, 3, True)>
    Public Sub ConsecutiveEqualRowsAreRefused(threeD As Boolean, z2 As Integer, refused As Boolean)
        Dim doc = Part()
        Using closer = Open(Book(New Object() {1, 2, 3}, New Object() {1, 2, z2}), threeD)
            Ctl(Of Button)("Button5").PerformClick()
            Assert.Equal(refused, closer.AllText.Contains("EXCELの2行目-3行目に同じ座標データがあります。"))
        End Using
        Assert.Equal(refused, doc.Data.FindAll("Sketch").Count = 0)
    End Sub

    <Fact>
    Public Sub NoActiveModelIsReported()
        Using closer = Open(Book(Rows3))
            Ctl(Of Button)("Button1").PerformClick()
            Assert.Contains("モデルのOpenに失敗しました。", closer.AllText)
        End Using
    End Sub

    <Fact>
    Public Sub ASketchBeingEditedIsRefused()
        Dim doc = Part()
        doc.SketchManager.Insert3DSketch(True)
        Using closer = Open(Book(Rows3))
            Ctl(Of Button)("Button4").PerformClick()
            Assert.Contains("スケッチが編集中です。", closer.AllText)
        End Using
        Assert.Empty(Sketch(doc, "3DSketch1").Keys().Where(Function(k) k <> "Plane"))
    End Sub

    <Fact>
    Public Sub WithoutAPlaneNamed正面The2DJobFails()
        Dim doc = Part("[Plane Front Plane]")
        Using closer = Open(Book(Rows3))
            Ctl(Of Button)("Button1").PerformClick()
            Assert.Contains("スケッチが正しく作成されませんでした。", closer.AllText)
        End Using
        Assert.Empty(doc.Data.FindAll("Sketch"))
    End Sub

    '---- start
    <Fact>
    Public Sub AddInOffersItsMenuForPartsAndAssembliesAndShowsTheForm()
        Dim dll = GetType(CydeBex.SwAddin).Assembly.Location
        Assert.Equal(0, app.LoadAddIn(dll))
        Assert.Equal({1, 2}, app.Menus.Where(Function(m) m.FullText() = "スケッチ作成@ﾕｰﾃｨﾘﾃｨ").Select(Function(m) m.DocType).OrderBy(Function(t) t))
        Part()
        Assert.True(app.RunMenu("スケッチ作成"))
        form = Application.OpenForms.OfType(Of CydeBex.Form1)().Single()
        Assert.True(form.Visible)
        Assert.Equal(0, app.UnloadAddIn(dll))
        Assert.Empty(app.Menus)
    End Sub
End Class
