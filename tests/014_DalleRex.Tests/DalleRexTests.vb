Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports DalleRex

' Each job starts behind the licence check: the test does what ConnectToSW does before it (iSldWorks, G_SWVER) and
' calls mdlMain.Main, the menu callback's own next step, then drives the dialog as a user would.
Public Class DalleRexTests
    Implements IDisposable

    ''' <summary>
    ''' Location of the add-in assembly under test. Both ini files are looked up in its folder, so
    ''' every test reads and writes the same files that sit beside the built add-in.
    ''' </summary>
    Private Shared ReadOnly addinPath As String = GetType(DalleRex.SwAddin).Assembly.Location
    Private Shared ReadOnly tiffIni As String = Path.Combine(Path.GetDirectoryName(addinPath), "TiffOption.ini")
    Private Shared ReadOnly pdfIni As String = Path.Combine(Path.GetDirectoryName(addinPath), "PDFOption.ini")
    ''' <summary>
    ''' These Shared fields read the ini contents once, when the class is first used and before any
    ''' test writes to them. The constructor and Dispose write them back, so each test starts from
    ''' the same settings whatever an earlier test saved.
    ''' </summary>
    Private Shared ReadOnly pristineTiff As Byte() = File.ReadAllBytes(tiffIni)
    Private Shared ReadOnly pristinePdf As Byte() = File.ReadAllBytes(pdfIni)
    ''' <summary>
    ''' Each test instance gets its own temp folder, named with a fresh GUID in "N" form (32 hex
    ''' digits, no dashes). Repeated or overlapping runs therefore never share drawings or exports,
    ''' and Dispose deletes the folder recursively.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "dallerex-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly outDir As String = Path.Combine(dir, "out")
    ''' <summary>
    ''' Replaced on every call to Host. A test that calls Host again works against the new app from
    ''' then on.
    ''' </summary>
    Private app As SldWorksApp

    Public Sub New()
        ' The ini files are restored here as well as in Dispose, so a run that stopped before
        ' Dispose cannot pass its saved inputs on to the next test.
        File.WriteAllBytes(tiffIni, pristineTiff)
        File.WriteAllBytes(pdfIni, pristinePdf)
        ' CreateDirectory also creates dir, the parent of outDir, so both exist before any drawing
        ' is written.
        Directory.CreateDirectory(outDir)
        ' The False argument makes a missing key no error. Both trees are cleared so that nothing
        ' stored under them by an earlier run is seen by this test.
        Registry.CurrentUser.DeleteSubKeyTree("Software\CKIT\BTKIT0010100SWCK2010", False)
        Registry.CurrentUser.DeleteSubKeyTree("Software\TORRILIX\BTKIT0010100SWCK2010", False)
        ' Every test starts on revision 32.0.0. TiffAllSheetsInOneFileIsRefusedOnVersion31 calls
        ' Host again to switch.
        Host("32.0.0")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable(SldWorksApp.RevisionSetting, Nothing)
        File.WriteAllBytes(tiffIni, pristineTiff)
        File.WriteAllBytes(pdfIni, pristinePdf)
        Directory.Delete(dir, True)
    End Sub

    ''' <summary>A host of the given version, set up as ConnectToSW does before the licence check.</summary>
    Private Sub Host(ByVal revision As String)
        ' The variable must be set before SldWorksApp is constructed, because the new instance's
        ' RevisionNumber is checked against it below.
        Environment.SetEnvironmentVariable(SldWorksApp.RevisionSetting, revision)
        app = New SldWorksApp()
        mdlCommon.iSldWorks = app
        ' G_SWVER is the first two characters of the revision passed through Val. For example,
        ' "32.0.0" gives "32", which is 32, and "31.1.0" gives 31.
        mdlVFTiff.G_SWVER = Val(Left(app.RevisionNumber(), 2))
    End Sub

    Private Shared Sub SetIni(ByVal section As String, ByVal key As String, ByVal value As String, Optional ByVal file As String = Nothing)
        ' When file is omitted the key goes to TiffOption.ini. PDF settings pass pdfIni
        ' explicitly.
        mdlCommon.fncWriteValueString(section, key, value, If(file, tiffIni))
    End Sub

    ''' <summary>Writes and opens a drawing; each sheet "name:size code:width:height[:extra key=value;...]".</summary>
    Private Function Drawing(ByVal ParamArray sheets() As String) As SwDocument
        ' Every drawing is written as Frame.SLDDRW. That is why the exports are expected as
        ' Frame.tif and Frame.pdf, or as Frame_1 and Frame_2 in one-file-per-sheet mode.
        Dim p = Path.Combine(dir, "Frame.SLDDRW")
        Dim lines As New List(Of String)
        For Each s In sheets
            ' Example: "Sheet2:6:0.297:0.21:Scale1=1;Scale2=2" gives name Sheet2, size code 6,
            ' width 0.297 and height 0.21. Its fifth field becomes two lines under that sheet's
            ' section. A colon inside an extra value would split it.
            Dim f = s.Split(":"c)
            lines.AddRange({"[Sheet " & f(0) & "]", "Size=" & f(1), "Width=" & f(2), "Height=" & f(3)})
            If f.Length > 4 Then lines.AddRange(f(4).Split(";"c))
        Next
        ' The single view is always placed on the first sheet given. At least one sheet must be
        ' passed, or sheets(0) throws.
        lines.AddRange({"[View Drawing View1]", "Sheet=" & sheets(0).Split(":"c)(0)})
        File.WriteAllLines(p, lines)
        Return app.Open(p)
    End Function

    Private Function Record(ByVal name As String) As DocFile
        ' Exported files are read back with DocFile.Load, the same format used for the drawing.
        ' Notes, sketches and export settings can then be looked up by section.
        Return DocFile.Load(Path.Combine(outDir, name))
    End Function

    Private Shared Function Notes(ByVal rec As DocFile, ByVal sheet As String) As List(Of DocSection)
        ' Keeps the notes whose Sheet value matches, in file order. The active-sheet test relies
        ' on that order when it takes the first three texts.
        Return rec.FindAll("Note").Where(Function(n) n.GetValue("Sheet") = sheet).ToList()
    End Function

    Private Shared Function Xs(ByVal rec As DocFile, ByVal sheet As String) As String
        ' Gives the distinct X values of a sheet's notes, space-joined in first-seen order, so
        ' several notes in one column count once. For example, Sheet1 at size code 8 yields "0.31
        ' 0.335 0.36", three columns 0.025 apart.
        Return String.Join(" ", Notes(rec, sheet).Select(Function(n) n.GetValue("X")).Distinct())
    End Function

    ''' <summary>Opens the dialog as the menu does; once it shows, runs act on it (as a user would) and answers the
    ''' message boxes in turn; the dialog is closed if act leaves it open. Calendar windows get calendarDate.</summary>
    Private Function RunDialog(ByVal act As Action(Of frm_捺印設定), ByVal ParamArray answers() As DialogResult) As ModalCloser
        ' Both flags are captured by the handler. started makes act run once, although the handler
        ' meets the dialog on many passes. done lets a later pass close a dialog that act left
        ' open.
        Dim started = False, done = False
        ' Message box answers are used in order. Once the queue is empty, every further box gets
        ' OK.
        Dim msgs As New Queue(Of DialogResult)(answers)
        Dim handler As Action(Of Form) =
            Sub(f)
                If TypeOf f Is frm_捺印設定 Then
                    Dim frm = CType(f, frm_捺印設定)
                    If Not started Then
                        started = True
                        ' Runs after this tick: the closer answers no window while a tick runs.
                        frm.BeginInvoke(New Action(Sub()
                                                       act(frm)
                                                       done = True
                                                   End Sub))
                    ElseIf done Then
                        ' Reached only on a pass after act has returned, while the dialog is still
                        ' being answered. An act that only reads controls still ends the run this
                        ' way.
                        frm.Close()
                    End If
                ElseIf TypeOf f Is frmCalendar Then
                    Dim cal = CType(f, frmCalendar).MonthCalendar1
                    ' calendarDate is an instance field, so a test can change it before calling
                    ' RunDialog.
                    cal.SelectionStart = calendarDate
                    ' Setting SelectionStart alone does not raise DateSelected. The protected
                    ' OnDateSelected is called through reflection, so the calendar form's handler
                    ' runs as it would after a click.
                    GetType(MonthCalendar).GetMethod("OnDateSelected", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(cal, {New DateRangeEventArgs(calendarDate, calendarDate)})
                Else
                    ' Any window that is neither the dialog nor a calendar is treated as a message
                    ' box. Its DialogResult is set from the queue.
                    f.DialogResult = If(msgs.Count > 0, msgs.Dequeue(), DialogResult.OK)
                End If
            End Sub
        ' The closer is given 2000 references to the same handler, so every window it answers goes
        ' through the same dispatch by form type.
        Dim closer As New ModalCloser(Enumerable.Repeat(CObj(handler), 2000).ToArray())
        Try
            ' Finally disposes the closer even if Main throws. The disposed closer is still
            ' returned, and tests read its AllText and Seen afterwards.
            mdlMain.Main()
        Finally
            closer.Dispose()
        End Try
        Return closer
    End Function

    ''' <summary>
    ''' Date given to every calendar window. CalendarPutsThePickedDateInTheRow compares its short
    ''' form with the row's text.
    ''' </summary>
    Private calendarDate As Date = #1/5/2027#

    ''' <summary>Chooses the output kind and sheet mode, sets the folder and clicks OK.</summary>
    Private Function Export(ByVal pdf As Boolean, ByVal mode As Integer, ByVal ParamArray answers() As DialogResult) As ModalCloser
        Return RunDialog(Sub(f)
                             f.txtPath.Text = outDir
                             If pdf Then f.Rd_PDF.Checked = True Else f.Rd_TIFF.Checked = True
                             ' mode picks MSheet_0, MSheet_1 or MSheet_2. The tests use 0 for the
                             ' active sheet, 1 for all sheets in one file and 2 for one file per
                             ' sheet. Any other value throws IndexOutOfRangeException.
                             CType({f.MSheet_0, f.MSheet_1, f.MSheet_2}(mode), RadioButton).Checked = True
                             f.cmdOK.PerformClick()
                         End Sub, answers)
    End Function

    '---- jobs

    <Fact>
    Public Sub DialogOpensFilledFromTheIni()
        ' The dialog is only read here. The expected values below come from the pristine
        ' TiffOption.ini restored by the constructor.
        Drawing("Sheet1:8:0.42:0.297")
        Dim seen As New Dictionary(Of String, Object)
        RunDialog(Sub(f)
                      seen("names") = String.Join(",", f.cmdNData1(0).Items.Cast(Of String))
                      seen("name") = f.cmdNData1(1).Text
                      seen("dept") = f.cmdNdata3(2).Text
                      seen("date") = f.txtNdata2(0).Text
                      seen("row3") = f.chkNatuin(2).Visible AndAlso f.chkNatuin(2).Checked
                      seen("row4") = f.chkNatuin(3).Visible
                      seen("type4") = f.cmbNData4(0).Visible
                      seen("tiff") = f.Rd_TIFF.Checked AndAlso f.MSheet_0.Checked
                  End Sub)
        Assert.Equal("山田,鈴木,佐藤", seen("names"))
        Assert.Equal("山田", seen("name"))
        Assert.Equal("設計", seen("dept"))
        ' The current date is cut at its first space, which drops the time. The check therefore
        ' assumes the culture's short date contains no space.
        Assert.Equal(Now.ToString().Split(" "c)(0), seen("date"))
        Assert.True(CBool(seen("row3")))
        Assert.False(CBool(seen("row4")))
        Assert.False(CBool(seen("type4")))
        Assert.True(CBool(seen("tiff")))
    End Sub

    <Fact>
    Public Sub TiffActiveSheetStampsThatSheetAndRestoresHostAndDrawing()
        Dim doc = Drawing("Sheet1:8:0.42:0.297", "Sheet2:6:0.297:0.21")
        ' The host preferences get known values before the export, so the restore checked at the
        ' end has something definite to compare.
        app.SetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffPrintPaperSize, 99)
        app.SetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffScreenOrPrintCapture, 0)
        app.SetUserPreferenceToggle(406, False)
        Dim c = Export(False, 0)
        Assert.Contains("TIFF変換処理が終了しました。", c.AllText)
        Dim rec = Record("Frame.tif")
        Assert.Equal("TIF", rec.Find("Export").GetValue("Kind"))
        Assert.Equal("Sheet1", rec.Find("Export").GetValue("ActiveSheet"))
        ' Only Sheet1 is stamped, at the size code 8 columns 0.31, 0.335 and 0.36. Sheet2 gets no
        ' notes at all.
        Assert.Equal("0.31 0.335 0.36", Xs(rec, "Sheet1"))
        Assert.Empty(Notes(rec, "Sheet2"))
        Assert.Equal({"山田", Now.ToString().Split(" "c)(0), "設計"}, Notes(rec, "Sheet1").Take(3).Select(Function(n) n.GetValue("Text")))
        Assert.All(Notes(rec, "Sheet1"), Sub(n) Assert.Equal("255", n.GetValue("Color")))
        Dim sk = rec.Find("SheetSketch", "Sheet1")
        Assert.Equal(6, sk.GetValues("Line").Count)
        ' Replace maps the floating-point result 0.31000000000000005 to 0.31, so the exact string
        ' comparison holds.
        Assert.Equal("0.31,0.03,0,0.008;Color=255;Width=0", sk.GetValues("Circle")(0).Replace("0.31000000000000005", "0.31"))
        ' The drawing is reopened unstamped; the host's TIFF settings are back, toggle 90 stays on.
        Dim reopened = CType(app.ActiveDoc, SwDocument)
        ' A different document object shows the drawing was reopened. The notes added for the
        ' export therefore do not stay in the open drawing.
        Assert.NotSame(doc, reopened)
        Assert.Empty(reopened.Data.FindAll("Note"))
        Assert.Equal(99, app.GetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffPrintPaperSize))
        Assert.Equal(0, app.GetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffScreenOrPrintCapture))
        Assert.False(app.GetUserPreferenceToggle(406))
        Assert.True(app.GetUserPreferenceToggle(90))
        ' The inputs are kept.
        Assert.Equal(outDir, mdlCommon.fncSysIniRead("TiffOptionInput", "VFTiffOp_Folder", tiffIni))
    End Sub

    <Fact>
    Public Sub TiffAllSheetsInOneFileStampsEachSheetAtItsSize()
        ' Sheet2 carries the extra keys Scale1=1 and Scale2=2, a 1:2 sheet scale.
        Drawing("Sheet1:8:0.42:0.297", "Sheet2:6:0.297:0.21:Scale1=1;Scale2=2")
        Dim c = Export(False, 1)
        Assert.Contains("TIFF変換処理が終了しました。", c.AllText)
        ' Mode 1 writes exactly one file for both sheets.
        Assert.Single(Directory.GetFiles(outDir))
        Dim rec = Record("Frame.tif")
        Assert.Equal("0.31 0.335 0.36", Xs(rec, "Sheet1"))
        ' Size code 6 gives columns 0.187, 0.212 and 0.237, 0.025 apart like the 0.31 set for code
        ' 8.
        Assert.Equal("0.187 0.212 0.237", Xs(rec, "Sheet2"))
        ' Sheet lines and circles follow the sheet scale 1:2; notes do not.
        Assert.StartsWith("0.374,0.06,0,0.016;", rec.Find("SheetSketch", "Sheet2").GetValues("Circle")(0))
    End Sub

    <Fact>
    Public Sub TiffAllSheetsInOneFileIsRefusedOnVersion31()
        ' Replaces the 32.0.0 host made by the constructor. From here G_SWVER is 31.
        Host("31.1.0")
        Drawing("Sheet1:8:0.42:0.297")
        Dim c = Export(False, 1)
        Assert.Contains("SOLIDWORKS2023では「全てのシートを1つのファイルへ出力」以外を選択してください", c.AllText)
        Assert.Empty(Directory.GetFiles(outDir))
    End Sub

    <Fact>
    Public Sub TiffOneFilePerSheet()
        Drawing("Sheet1:8:0.42:0.297", "Sheet2:6:0.297:0.21")
        Export(False, 2)
        ' OrderBy makes the comparison independent of the order in which GetFiles returns the
        ' per-sheet names.
        Assert.Equal({"Frame_1.tif", "Frame_2.tif"}, Directory.GetFiles(outDir).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
        Assert.Equal("Sheet2", Record("Frame_2.tif").Find("Export").GetValue("ActiveSheet"))
        Assert.Equal("0.187 0.212 0.237", Xs(Record("Frame_2.tif"), "Sheet2"))
    End Sub

    <Fact>
    Public Sub PdfActiveSheetExportsOnlyThatSheetWithPdfOptionsAndRestoresToggles()
        Drawing("Sheet1:6:0.297:0.21", "Sheet2:8:0.42:0.297")
        ' The line width from PDFOption.ini reaches the sheet sketch lines, which the record later
        ' shows as Width=3.
        SetIni("PDFOption", "PDFOp_LineWidth", "3", pdfIni)
        ' The two PDF toggles are set to known values so the check after the export can show they
        ' were put back.
        app.SetUserPreferenceToggle(swUserPreferenceToggle_e.swPDFExportHighQuality, False)
        app.SetUserPreferenceToggle(swUserPreferenceToggle_e.swPDFExportPrintHeaderFooter, True)
        Dim c = Export(True, 0)
        Assert.Contains("PDF変換処理が終了しました。", c.AllText)
        Dim rec = Record("Frame.pdf")
        Assert.Equal("PDF", rec.Find("Export").GetValue("Kind"))
        Assert.Equal("Sheet1", rec.Find("Export").GetValue("Sheets"))
        Assert.Equal("0.187 0.212 0.237", Xs(rec, "Sheet1"))
        Assert.EndsWith(";Width=3", rec.Find("SheetSketch", "Sheet1").GetValues("Line")(0))
        Assert.False(app.GetUserPreferenceToggle(swUserPreferenceToggle_e.swPDFExportHighQuality))
        Assert.True(app.GetUserPreferenceToggle(swUserPreferenceToggle_e.swPDFExportPrintHeaderFooter))
        ' OUTPUT_Type is saved as "1" after a PDF run. CancelSavesTheInputsAndExportsNothing
        ' expects the same value when Rd_PDF is ticked.
        Assert.Equal("1", mdlCommon.fncSysIniRead("TiffOptionInput", "OUTPUT_Type", tiffIni))
    End Sub

    <Fact>
    Public Sub PdfAllSheetsInOneFileStampsEverySheet()
        Drawing("Sheet1:8:0.42:0.297", "Sheet2:6:0.297:0.21")
        Export(True, 1)
        Dim rec = Record("Frame.pdf")
        Assert.Equal("Sheet1,Sheet2", rec.Find("Export").GetValue("Sheets"))
        Assert.Equal("0.31 0.335 0.36", Xs(rec, "Sheet1"))
        Assert.Equal("0.187 0.212 0.237", Xs(rec, "Sheet2"))
    End Sub

    <Fact>
    Public Sub PdfOneFilePerSheet()
        Drawing("Sheet1:8:0.42:0.297", "Sheet2:6:0.297:0.21")
        Export(True, 2)
        Assert.Equal("Sheet1", Record("Frame_1.pdf").Find("Export").GetValue("Sheets"))
        Assert.Equal("Sheet2", Record("Frame_2.pdf").Find("Export").GetValue("Sheets"))
        Assert.Equal("0.187 0.212 0.237", Xs(Record("Frame_2.pdf"), "Sheet2"))
    End Sub

    <Fact>
    Public Sub PdfOneFilePerSheetStampsAOneSheetDrawingToo()
        Drawing("Sheet1:8:0.42:0.297")
        Export(True, 2)
        ' With a single sheet, one-file-per-sheet mode writes Frame.pdf with no _1 suffix.
        Assert.Equal("0.31 0.335 0.36", Xs(Record("Frame.pdf"), "Sheet1"))
    End Sub

    <Fact>
    Public Sub CalendarPutsThePickedDateInTheRow()
        Drawing("Sheet1:8:0.42:0.297")
        Dim text = ""
        RunDialog(Sub(f)
                      ' This button opens a frmCalendar. RunDialog's handler selects calendarDate
                      ' there, and the row's text is read afterwards.
                      f.cmdNdata2(1).PerformClick()
                      text = f.txtNdata2(1).Text
                  End Sub)
        Assert.Equal(calendarDate.ToString().Split(" "c)(0), text)
    End Sub

    <Fact>
    Public Sub FolderButtonSetsTheOutputFolder()
        Drawing("Sheet1:8:0.42:0.297")
        Dim text = ""
        RunDialog(Sub(f)
                      ' The folder dialog starts at outDir, so accepting it leaves outDir in
                      ' txtPath.
                      f.FolderBrowserDialog1.SelectedPath = outDir
                      f.cmdReference.PerformClick()
                      text = f.txtPath.Text
                  End Sub)
        Assert.Equal(outDir, text)
    End Sub

    <Fact>
    Public Sub CancelSavesTheInputsAndExportsNothing()
        Drawing("Sheet1:8:0.42:0.297")
        RunDialog(Sub(f)
                      f.txtPath.Text = outDir
                      f.cmdNData1(1).Text = "佐藤"
                      f.cmdNdata3(1).Text = "品質"
                      f.chkNatuin(2).Checked = False
                      f.Rd_PDF.Checked = True
                      f.MSheet_2.Checked = True
                      f.cmdCancel.PerformClick()
                  End Sub)
        ' Reads keys from the TiffOptionInput section of TiffOption.ini, where the dialog saves
        ' its inputs.
        Dim ini = Function(k As String) mdlCommon.fncSysIniRead("TiffOptionInput", k, tiffIni)
        Assert.Equal(outDir, ini("VFTiffOp_Folder"))
        ' Row 2's name and department are saved as one comma-joined value.
        Assert.Equal("佐藤,品質", ini("VFTiffOp_Seal2_2"))
        ' The unticked row 3 is saved as "0", and MSheet_2 below as "2".
        Assert.Equal("0", ini("VFTiffOp_Seal_3"))
        Assert.Equal("1", ini("OUTPUT_Type"))
        Assert.Equal("2", ini("MSheet"))
        Assert.Empty(Directory.GetFiles(outDir))
    End Sub

    '---- rules, branches and error paths

    <Fact>
    Public Sub MissingFolderIsReportedAndNothingIsWritten()
        Drawing("Sheet1:8:0.42:0.297")
        Dim c = RunDialog(Sub(f)
                              f.txtPath.Text = Path.Combine(dir, "nothere")
                              f.cmdOK.PerformClick()
                          End Sub)
        Assert.Contains("が存在しません。確認してください。", c.AllText)
        Assert.Empty(Directory.GetFiles(outDir))
        ' The folder key stays empty, so a failed folder check saves no inputs.
        Assert.Equal("", mdlCommon.fncSysIniRead("TiffOptionInput", "VFTiffOp_Folder", tiffIni))
    End Sub

    <Fact>
    Public Sub EmptyFolderOrSealNameIsAskedFor()
        Drawing("Sheet1:8:0.42:0.297")
        ' The pristine ini gives no folder, so the first OK asks for one.
        Dim c = RunDialog(Sub(f) f.cmdOK.PerformClick())
        Assert.Contains("保存先を指定してください。", c.AllText)
        c = RunDialog(Sub(f)
                          f.txtPath.Text = outDir
                          ' SelectedIndex -1 clears row 2's name, which the second OK then asks
                          ' for.
                          f.cmdNData1(1).SelectedIndex = -1
                          f.cmdOK.PerformClick()
                      End Sub)
        Assert.Contains("捺印2を指定してください。", c.AllText)
        Assert.Empty(Directory.GetFiles(outDir))
    End Sub

    <Fact>
    Public Sub MissingSealCountHidesEveryRowAndStopsTheExport()
        ' Nothing is written as the seal count value before the dialog opens.
        SetIni("TiffOptionInput", "VFTiffOp_SealNum", Nothing)
        Drawing("Sheet1:8:0.42:0.297")
        Dim visible = True
        Dim c = RunDialog(Sub(f)
                              visible = f.chkNatuin(0).Visible
                              f.txtPath.Text = outDir
                              f.cmdOK.PerformClick()
                          End Sub)
        Assert.False(visible)
        ' Each seen message is cut to its text after the last "|", then joined with line feeds
        ' behind a leading one. Contains then matches only a message that begins with
        ' "を指定してください。", with nothing before it.
        Assert.Contains(vbLf & "を指定してください。", vbLf & String.Join(vbLf, c.Seen.Select(Function(s) s.Split("|"c).Last().Trim())))
        Assert.Empty(Directory.GetFiles(outDir))
    End Sub

    <Fact>
    Public Sub UnsavedDrawingCancelStopsTheExport()
        ' SetSaveFlag marks the drawing as changed, so the export first asks whether to save it.
        Drawing("Sheet1:8:0.42:0.297").SetSaveFlag()
        Dim c = Export(False, 0, DialogResult.Cancel)
        Assert.Contains("この図面は変更されています。", c.AllText)
        Assert.Contains("Tiff変換処理を中止しました。", c.AllText)
        Assert.Empty(Directory.GetFiles(outDir))
    End Sub

    <Fact>
    Public Sub UnsavedDrawingYesSavesAndExports()
        Dim doc = Drawing("Sheet1:8:0.42:0.297")
        ' This edit is unsaved. Answering Yes saves it, so the drawing reopened after the export
        ' still holds "edited".
        doc.CustomInfo2("", "Note") = "edited"
        Dim c = Export(False, 0, DialogResult.Yes)
        Assert.Contains("TIFF変換処理が終了しました。", c.AllText)
        Assert.True(File.Exists(Path.Combine(outDir, "Frame.tif")))
        Assert.Equal("edited", CType(app.ActiveDoc, SwDocument).CustomInfo2("", "Note"))
    End Sub

    <Fact>
    Public Sub ListSealTypeWritesOneNoteOfTheSetHeight()
        ' With seal type 4, the department combo is hidden and a list value is picked instead. The
        ' ini height 5 shows up as Height 0.005 on the note.
        SetIni("TiffOption", "VFTiffOp_SealType", "4")
        SetIni("TiffOption", "VFTiffOp_TextHeight", "5")
        Drawing("Sheet1:8:0.42:0.297")
        Dim dept = True
        Dim c = RunDialog(Sub(f)
                              dept = f.cmdNdata3(0).Visible
                              f.cmbNData4(0).SelectedIndex = 2
                              f.txtPath.Text = outDir
                              f.cmdOK.PerformClick()
                          End Sub)
        Assert.False(dept)
        Dim n = Notes(Record("Frame.tif"), "Sheet1")
        Assert.Equal(3, n.Count)
        Assert.Equal({"品質", "0.005", "0.0325"}, {n(0).GetValue("Text"), n(0).GetValue("Height"), n(0).GetValue("Y")})
        ' This seal type writes only notes, and no sheet sketch of lines or circles.
        Assert.Null(Record("Frame.tif").Find("SheetSketch", "Sheet1"))
    End Sub

    <Theory>
    <InlineData("Size=12", "0.42:0.297", "0.31 0.335 0.36")>
    <InlineData("PrinterPaperSize=8", "0.5:0.3", "0.31 0.335 0.36")>
    <InlineData("PrinterPaperSize=9", "0.5:0.3", "0.187 0.212 0.237")>
    Public Sub UserSizedSheetTakesTheUserSizeOrThePrinterPaper(ByVal extra As String, ByVal size As String, ByVal expected As String)
        ' Size code 12 takes the size from the extra key. Size=12 at 0.42 by 0.297 gives the code
        ' 8 columns. PrinterPaperSize 8 gives the same columns, while 9 gives the code 6 columns.
        Drawing("Sheet1:12:" & size & ":" & extra)
        Export(False, 0)
        Assert.Equal(expected, Xs(Record("Frame.tif"), "Sheet1"))
    End Sub

    <Fact>
    Public Sub UnsupportedSheetSizeIsReportedAndTheHostRestored()
        Drawing("Sheet1:12:0.5:0.3:PrinterPaperSize=5")
        ' Toggle 28 is set off first, so its state after the refused export shows the host was put
        ' back.
        app.SetUserPreferenceToggle(28, False)
        Dim c = Export(False, 0)
        Assert.Contains("対応範囲外のシートサイズが設定されています。", c.AllText)
        Assert.Empty(Directory.GetFiles(outDir))
        Assert.False(app.GetUserPreferenceToggle(28))
    End Sub

    <Fact>
    Public Sub FailedPdfSaveOfTheActiveSheetIsReported()
        Drawing("Sheet1:8:0.42:0.297")
        ' A folder named Frame.pdf occupies the target path, so saving the PDF for the active
        ' sheet fails.
        Directory.CreateDirectory(Path.Combine(outDir, "Frame.pdf"))
        Dim c = Export(True, 0)
        Assert.Contains("保存先フォルダへのPDF保存に失敗しました。", c.AllText)
        Assert.DoesNotContain("PDF変換処理が終了しました。", c.AllText)
    End Sub

    <Fact>
    Public Sub VerticalDepartmentSealSetsDocumentPreferenceForTheExportOnly()
        SetIni("TiffOption", "VFTiffOp_SealType", "2")
        Drawing("Sheet1:8:0.42:0.297")
        Export(True, 0)
        Dim rec = Record("Frame.pdf")
        ' The department text is written vertically, with "\n" between its characters.
        Assert.Equal({"設\n計"}, Notes(rec, "Sheet1").Select(Function(n) n.GetValue("Text")).Distinct())
        Assert.StartsWith("0.31,0.03,0,0.00475;", rec.Find("SheetSketch", "Sheet1").GetValues("Circle")(0).Replace("0.31000000000000005", "0.31"))
        ' The document preference is present in the export record but absent from the drawing
        ' reopened afterwards.
        Assert.Equal("1E-05", rec.Find("DocPreferences").GetValue("Double192"))
        Assert.Null(CType(app.ActiveDoc, SwDocument).Data.Find("DocPreferences"))
    End Sub

    <Fact>
    Public Sub LicenceRefusesTheLoadAndTheMenu()
        ' This load is refused with result 2 and adds no menus.
        Assert.Equal(2, app.LoadAddIn(addinPath))
        Assert.Empty(app.Menus)
        Using closer As New ModalCloser()
            Dim addin As New DalleRex.SwAddin()
            ' The menu callback called on a fresh instance shows the licence message instead of
            ' the dialog.
            addin.PririmexTStamp()
            Assert.Contains("ライセンスの取得ができないため実行できません。", closer.AllText)
        End Using
    End Sub
End Class
