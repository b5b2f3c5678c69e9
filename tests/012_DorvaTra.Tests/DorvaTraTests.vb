Imports System.IO
Imports System.Text
Imports Microsoft.Win32
Imports SolidWorks.Interop.sldworks
Imports DorvaTra

' Drives 012's batch conversion as a user does, behind the licence check: ConnectToSW sets the host (and refuses at
' the check), then the main window is shown as PririmexRH shows it, drawings made here are added, and 変換実行 opens
' the settings dialog, which is filled and confirmed. The host stand-in writes each export as a record file.
Public Class DorvaTraTests
    Implements IDisposable

    ''' <summary>
    ''' outDir is only the path the exports go to; the run itself creates the folder. That lets
    ''' tests check that a refused run never made it.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "dorvatra-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly outDir As String = Path.Combine(dir, "out")
    Private ReadOnly app As New SldWorksApp()
    Private ReadOnly addinPath As String = GetType(SwAddin).Assembly.Location
    ''' <summary>
    ''' SetDefault.ini and the conversion log sit beside the add-in assembly and are shared by all
    ''' tests. The ini is snapshotted in the constructor and restored in Dispose.
    ''' </summary>
    Private ReadOnly iniPath As String = Path.Combine(Path.GetDirectoryName(addinPath), "SetDefault.ini")
    Private ReadOnly logPath As String = Path.Combine(Path.GetDirectoryName(addinPath), "連続変換.log")
    ''' <summary>
    ''' Receives one tab-separated line per shell launch, through SWNATIVE_SHELL_LOG as set in the
    ''' constructor.
    ''' </summary>
    Private ReadOnly shellLog As String = Path.GetTempFileName()
    Private ReadOnly iniBefore As Byte()
    ''' <summary>
    ''' Set by Start. Tests that never call Start leave it Nothing, which Dispose allows for.
    ''' </summary>
    Private main As Frm_初期画面

    Public Sub New()
        Directory.CreateDirectory(dir)
        ' Taken before any test writes the ini, and SetIni also builds from this copy, so every
        ' edit starts from the shipped values.
        iniBefore = File.ReadAllBytes(iniPath)
        Environment.SetEnvironmentVariable("SWNATIVE_SHELL_LOG", shellLog)
        ' With the key gone, the licence check refuses, so each start goes through the refusal
        ' path.
        ClearLicenceKey()
    End Sub

    ''' <summary>The licence and version-message state (other test runs may touch it at the same time).</summary>
    Private Shared Sub ClearLicenceKey()
        Try
            ' An IOException, as from a deletion running at the same moment elsewhere, is ignored.
            Registry.CurrentUser.DeleteSubKeyTree("Software\CKIT\BTKIT0010100SWCK2010", False)
        Catch ex As IOException
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' A run may already have disposed the window, so only a live one is disposed here.
        If main IsNot Nothing AndAlso Not main.IsDisposed Then main.Dispose()
        File.WriteAllBytes(iniPath, iniBefore)
        Environment.SetEnvironmentVariable("SWNATIVE_SHELL_LOG", Nothing)
        ' The version tests set the host revision; clearing it here keeps later tests on the
        ' default.
        Environment.SetEnvironmentVariable(SldWorksApp.RevisionSetting, Nothing)
        File.Delete(shellLog)
        Directory.Delete(dir, True)
    End Sub

    '---- helpers
    ''' <summary>A drawing file in the stand-in's format: sheets given as "name:size" (size 12 = user, 0.5 x 0.4 m).</summary>
    Private Function Drawing(ByVal name As String, ByVal ParamArray sheets As String()) As String
        ' For example, Drawing("A100.slddrw", "Sheet1:8", "Sheet2:12") writes [Sheet Sheet1] with
        ' Size=8. It then writes [Sheet Sheet2] with Size=12, Width=0.5 and Height=0.4, followed
        ' by the two layer sections. The full path is returned.
        Dim p = Path.Combine(dir, name)
        Dim sb As New StringBuilder
        For Each s In sheets
            Dim parts = s.Split(":"c)
            sb.AppendLine("[Sheet " & parts(0) & "]").AppendLine("Size=" & parts(1))
            ' Only size 12 gets explicit dimensions; every other size carries none.
            If parts(1) = "12" Then sb.AppendLine("Width=0.5").AppendLine("Height=0.4")
        Next
        ' Every drawing gets a visible 寸法 layer and a hidden 隠れ線 layer, which the DWG layer-map
        ' test tells apart.
        sb.AppendLine("[Layer 寸法]").AppendLine("Visible=1").AppendLine("[Layer 隠れ線]").AppendLine("Visible=0")
        File.WriteAllText(p, sb.ToString())
        Return p
    End Function

    ''' <summary>The start behind the licence check, then the main window with A100 (two sheets) and B200 listed.</summary>
    Private Sub Start(Optional ByVal files As String() = Nothing)
        Dim addin As New SwAddin()
        ' With the licence key removed, ConnectToSW is expected to return False.
        Assert.False(addin.ConnectToSW(app, 1))
        main = New Frm_初期画面()
        main.Show()
        ' Lets the shown window finish its pending messages before files are added.
        Application.DoEvents()
        ' Nothing gives the default pair of drawings, while an empty array gives an empty list for
        ' tests that add files their own way.
        For Each f In If(files, {Drawing("A100.slddrw", "Sheet1:8", "Sheet2:12"), Drawing("B200.slddrw", "Sheet1:6")})
            main.AddFile(f)
        Next
        ' This folder does not exist yet, and a refused run must leave it so.
        main.Text1.Text = outDir
    End Sub

    ''' <summary>Chooses 変換実行: the settings dialog (the part's own class, so late-bound) is filled by setup and
    ''' confirmed with OK (or left with Cancel); the message boxes that follow get the answers given, then OK.</summary>
    Private Function Convert(ByVal setup As Action(Of Object), ByVal ParamArray answers As DialogResult()) As ModalCloser
        Return Dialog(setup, True, answers)
    End Function

    Private Function Dialog(ByVal setup As Action(Of Object), ByVal clickOk As Boolean, ByVal ParamArray answers As DialogResult()) As ModalCloser
        ' Message boxes take the answers in order, and once the queue is empty every further box
        ' gets OK.
        Dim queue As New Queue(Of DialogResult)(answers)
        Dim filled = False
        Dim failure As Exception = Nothing
        Dim handler As Action(Of Form) =
            Sub(f)
                ' The settings dialog is recognised by its type name, because its class is not
                ' referenced here. Every other modal form is answered as a message box.
                If f.GetType().Name <> "Frm_TIFオプション" Then
                    f.DialogResult = If(queue.Count > 0, queue.Dequeue(), DialogResult.OK)
                ElseIf Not filled Then
                    filled = True
                    ' Run from the dialog's own loop, so that the message boxes it opens are answered on later ticks.
                    f.BeginInvoke(New Action(Sub()
                                                 Dim d As Object = f
                                                 ' An exception from setup or the OK click is held in
                                                 ' failure rather than surfacing inside the modal
                                                 ' loop, and is rethrown once m19 returns.
                                                 Try
                                                     setup(d)
                                                     If clickOk Then d.OkCmd.PerformClick()
                                                 Catch ex As Exception
                                                     failure = ex
                                                 End Try
                                                 ' Closes the dialog if OK did not, as on the Cancel
                                                 ' path or when validation keeps it open, so m19's
                                                 ' PerformClick can return.
                                                 If Not f.IsDisposed AndAlso f.Visible Then f.Close()
                                             End Sub))
                End If
            End Sub
        ' The same handler is repeated 10000 times, so the many modal forms a run may show each
        ' meet the same logic.
        Dim closer As New ModalCloser(Enumerable.Repeat(CObj(handler), 10000).ToArray())
        ' m19 is the convert menu. PerformClick returns only after the run and every dialog it
        ' opened are over.
        main.m19.PerformClick()
        ' The closer is disposed first, then the dialog's exception is rethrown wrapped.
        If failure IsNot Nothing Then closer.Dispose() : Throw New Exception("in the dialog", failure)
        ' The caller disposes the closer, usually through Using, after reading its AllText.
        Return closer
    End Function

    ''' <summary>Sets [Option] keys ("Key=Value") in the shipped SetDefault.ini (Shift-JIS).</summary>
    Private Sub SetIni(ByVal ParamArray keyValues As String())
        ' Each call starts from the snapshot, so every key not given here is reset to its shipped
        ' value. Blank lines are dropped on the way.
        Dim lines = Encoding.GetEncoding(932).GetString(iniBefore).Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries).ToList()
        For Each kv In keyValues
            ' The key keeps its "=", so "Image3=" cannot match a line such as "Image30=". A key
            ' absent from the file gives index -1, and the assignment then throws.
            Dim key = kv.Substring(0, kv.IndexOf("="c) + 1)
            lines(lines.FindIndex(Function(l) l.StartsWith(key))) = kv
        Next
        ' Written back in code page 932 with CRLF line ends.
        File.WriteAllBytes(iniPath, Encoding.GetEncoding(932).GetBytes(String.Join(vbCrLf, lines) & vbCrLf))
    End Sub

    Private Function IniValue(ByVal key As String) As String
        ' Takes the first line with that key in any section, and throws if there is none.
        Dim line = File.ReadAllLines(iniPath, Encoding.GetEncoding(932)).First(Function(l) l.StartsWith(key & "="))
        Return line.Substring(key.Length + 1)
    End Function

    ''' <summary>
    ''' Each export leaves a record file in the output folder. Its Export section holds Kind, Sheets
    ''' or ActiveSheet.
    ''' </summary>
    Private Function Record(ByVal name As String) As DocSection
        Dim p = Path.Combine(outDir, name)
        Assert.True(File.Exists(p), name & " missing")
        Return DocFile.Load(p).Find("Export")
    End Function

    Private Function LogLines() As String()
        Return File.ReadAllLines(logPath, Encoding.UTF8)
    End Function

    Private Function Results() As String()
        ' Sub-item 3 of each list row is the result column, which reads OK or NG after a run.
        Return main.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(3).Text).ToArray()
    End Function

    '---- start
    <Fact>
    Public Sub StartIsRefusedByTheLicenceCheckOnLoadAndOnTheMenu()
        ' The load returns 2 with no menu registered. PririmexRH, called directly, shows the
        ' licence refusal.
        Assert.Equal(2, app.LoadAddIn(addinPath))
        Assert.Empty(app.Menus)
        Using closer As New ModalCloser()
            Call New SwAddin().PririmexRH()
            Assert.Contains("ライセンスの取得ができないため実行できません。", closer.AllText)
        End Using
    End Sub

    <Fact>
    Public Sub UnsupportedHostVersionIsRefusedWithItsMessage()
        ' Revision 29.0.0 is rejected while the add-in loads, with its own message instead of the
        ' licence one.
        Environment.SetEnvironmentVariable(SldWorksApp.RevisionSetting, "29.0.0")
        ClearLicenceKey()
        Using closer As New ModalCloser()
            Assert.Equal(2, app.LoadAddIn(addinPath))
            Assert.Contains("未対応バージョンのため、組込を中止します。", closer.AllText)
        End Using
    End Sub

    '---- jobs
    <Fact>
    Public Sub SettingsAreReadFromTheIniWhenTheDialogOpensAndWrittenOnOk()
        SetIni("Format=3", "Image3=RGB フルカラー", "Press3=Packbits", "Option3=2", "SheetSize3=A4-縦", "Scale3=50", "LineType1=AutoCAD 標準線種")
        Start()
        Dim seen As String = Nothing
        Using closer = Convert(Sub(d)
                                   ' Captures the values read in from SetIni: Format=3 checks
                                   ' Op_3, shows the TIFF frame and hides the PDF frame. Image3,
                                   ' Press3, Option3=2, SheetSize3 and Scale3=50 fill Combo1,
                                   ' Combo2, Option2, Combo4 and Text1, and LineType1 fills
                                   ' cmb_LineType.
                                   seen = String.Join("|", d.Op_3.Checked, d.F_TIFF.Visible, d.F_PDF.Visible, d.Combo1.Text, d.Combo2.Text, d.Option2.Checked, d.Combo4.Text, d.Text1.Text, d.cmb_LineType.Text)
                                   ' PDF (Op_4) is chosen before OK, so the written keys are PDF
                                   ' ones and the TIFF keys stay as set.
                                   d.Op_4.Checked = True
                                   d.PDFCheck2.Checked = True
                                   d.PMSHeet_2.Checked = True
                               End Sub)
        End Using
        Assert.Equal("True|True|False|RGB フルカラー|Packbits|True|A4-縦|50|AutoCAD 標準線種", seen)
        ' OK writes the chosen format's keys; the others stay as they were.
        Assert.Equal("4", IniValue("Format"))
        Assert.Equal("1", IniValue("PDFOpt2"))
        Assert.Equal("2", IniValue("Msheet2"))
        Assert.Equal("RGB フルカラー", IniValue("Image3"))
        ' Toggle 324 is on after OK.
        Assert.True(app.GetUserPreferenceToggle(324))
    End Sub

    <Fact>
    Public Sub DxfJobWritesOneFilePerDrawingWithTheVersionAndSheetOptions()
        Start()
        ' Op_1 selects DXF.
        Using closer = Convert(Sub(d) d.Op_1.Checked = True)
            Assert.Contains("変換正常終了", closer.AllText)
        End Using
        ' One record per drawing: A100's lists both of its sheets, and B200's lists its single
        ' sheet.
        Assert.Equal("DXF", Record("A100.dxf").GetValue("Kind"))
        Assert.Equal("Sheet1,Sheet2", Record("A100.dxf").GetValue("Sheets"))
        Assert.Equal("DXF", Record("B200.dxf").GetValue("Kind"))
        Assert.Equal({"OK", "OK"}, Results())
        ' After the DXF export, integer preference 0 ends at 8 and integer 253 at 2.
        Assert.Equal(8, app.GetUserPreferenceIntegerValue(0))
        Assert.Equal(2, app.GetUserPreferenceIntegerValue(253))
        Dim log = LogLines()
        ' The log opens with a start line and closes with an end line. Between them, each output
        ' file is logged as its name, a full-width space, ";" and the result.
        Assert.EndsWith("　変換開始", log(0))
        Assert.Equal({"A100.dxf　;OK", "B200.dxf　;OK"}, log.Skip(1).Take(2).ToArray())
        Assert.EndsWith("　変換終了", log(3))
    End Sub

    <Fact>
    Public Sub DxfJobDeletesVisibleLayersWhenTheMapKeepsOnlyMappedOnesAndAlsoWhenAnErrorStopsTheRun()
        ' The map file is empty but must exist, because an empty T_Map is refused, as
        ' DxfMapIsDemandedWhenTheLayerMapIsOn shows.
        Dim map = Path.Combine(dir, "layers.map")
        File.WriteAllText(map, "")
        Start()
        Dim layerMap As Action(Of Object) = Sub(d)
                                                ' Op_2 exports DWG, with the user map on and the two
                                                ' other check boxes off.
                                                d.Op_2.Checked = True
                                                d.Ch_User.Checked = True
                                                d.T_Map.Text = map
                                                d.Ch_Export.Checked = False
                                                d.Ch_NotLayer.Checked = False
                                            End Sub
        Using closer = Convert(layerMap)
            Assert.Contains("変換正常終了", closer.AllText)
        End Using
        Dim rec = DocFile.Load(Path.Combine(outDir, "A100.dwg"))
        Assert.Equal("DWG", rec.Find("Export").GetValue("Kind"))
        ' The visible 寸法 layer is gone from the record, while the hidden 隠れ線 layer remains.
        Assert.Null(rec.Find("Layer", "寸法"))
        Assert.NotNull(rec.Find("Layer", "隠れ線"))
        ' The map path reaches string-list preference 0, and toggle 8 is on.
        Assert.Equal(map, app.GetUserPreferenceStringListValue(0))
        Assert.True(app.GetUserPreferenceToggle(8))
        ' Set for the run, cleared after it.
        Assert.False(app.GetUserPreferenceToggle(305))
        ' The drawing file itself keeps its layers (the deletion is not saved).
        Assert.Contains("[Layer 寸法]", File.ReadAllText(Path.Combine(dir, "A100.slddrw")))
        ' A drawing whose name has no extension stops the next run with an error: the notice goes, 305 is cleared.
        File.Copy(Path.Combine(dir, "B200.slddrw"), Path.Combine(dir, "C300"))
        ' A row whose name has no extension, with a folder and an empty size column; converting it
        ' raises the error that stops the run.
        main.ListView1.Items.Add("C300").SubItems.AddRange({dir, ""})
        Convert(layerMap).Dispose()
        Assert.False(main.T_Msg.Visible)
        Assert.False(app.GetUserPreferenceToggle(305))
    End Sub

    <Fact>
    Public Sub TiffJobWritesOneFilePerSheetWithThePaperSizeOfEachSheet()
        ' Op_3 selects TIFF.
        Start()
        Using closer = Convert(Sub(d) d.Op_3.Checked = True)
            Assert.Contains("変換正常終了", closer.AllText)
        End Using
        ' A100 has two sheets and gets one file per sheet, prefixed 00_ and 01_ in sheet order.
        ' B200 has one sheet and keeps its plain name. Sorting ordinally makes the order
        ' independent of culture and of GetFiles.
        Assert.Equal({"00_A100.tif", "01_A100.tif", "B200.tif"}, Directory.GetFiles(outDir).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(n) n, StringComparer.Ordinal).ToArray())
        Assert.Equal("Sheet1", Record("00_A100.tif").GetValue("ActiveSheet"))
        Assert.Equal("Sheet2", Record("01_A100.tif").GetValue("ActiveSheet"))
        Assert.Equal("TIF", Record("B200.tif").GetValue("Kind"))
        ' The user-size sheet of A100 gave its height and width; B200's A4 sheet came last.
        Assert.Equal(0.4, app.Preferences("D8"))
        Assert.Equal(0.5, app.Preferences("D9"))
        ' Integer 10 ends at 6, the size Drawing gave B200's only sheet. Integer 9 ends at 300,
        ' integer 583 at 0, and toggle 28 is on.
        Assert.Equal(6, app.GetUserPreferenceIntegerValue(10))
        Assert.Equal(300, app.GetUserPreferenceIntegerValue(9))
        Assert.Equal(0, app.GetUserPreferenceIntegerValue(583))
        Assert.True(app.GetUserPreferenceToggle(28))
        Assert.Equal({"00_A100.tif　;OK", "01_A100.tif　;OK", "B200.tif　;OK"}, LogLines().Skip(1).Take(3).ToArray())
    End Sub

    <Theory>
    <InlineData("31.0.0", False)>
    <InlineData("32.0.0", True)>
    Public Sub TiffIntoOneFileIsRefusedOnlyUnder2023(rev As String, converted As Boolean)
        ' Revision 31.0.0 refuses the one-file option with its message and writes nothing.
        ' Revision 32.0.0 converts both of A100's sheets into a single A100.tif.
        Environment.SetEnvironmentVariable(SldWorksApp.RevisionSetting, rev)
        Start()
        Using closer = Convert(Sub(d)
                                   d.Op_3.Checked = True
                                   ' TMSheet_1 is the option the refusal message names.
                                   d.TMSheet_1.Checked = True
                               End Sub)
            Assert.Equal(Not converted, closer.AllText.Contains("SOLIDWORKS2023では「全てのシートを1つのファイルへ出力」以外を選択してください"))
        End Using
        Assert.Equal(converted, File.Exists(Path.Combine(outDir, "A100.tif")))
        If converted Then
            Assert.Equal("Sheet1,Sheet2", Record("A100.tif").GetValue("Sheets"))
            ' Toggle 405 (one page a sheet) was on for the run and is given back its old value.
            Assert.False(app.GetUserPreferenceToggle(405))
        End If
    End Sub

    <Theory>
    <InlineData("PMSHeet_0", "A100.pdf=Sheet1", "B200.pdf=Sheet1")>
    <InlineData("PMSHeet_1", "A100.pdf=Sheet1,Sheet2", "B200.pdf=Sheet1")>
    <InlineData("PMSHeet_2", "00_A100.pdf=Sheet1", "01_A100.pdf=Sheet2", "B200.pdf=Sheet1")>
    Public Sub PdfJobExportsTheActiveSheetAllSheetsOrOneFilePerSheet(sheetButton As String, ParamArray expected As String())
        ' CallByName fetches the named radio button from the late-bound dialog. PMSHeet_0 exports
        ' each drawing's active sheet, PMSHeet_1 all sheets into one file, and PMSHeet_2 one file
        ' per sheet with an index prefix.
        Start()
        Using closer = Convert(Sub(d)
                                   d.Op_4.Checked = True
                                   CallByName(d, sheetButton, CallType.Get).Checked = True
                               End Sub)
            Assert.Contains("変換正常終了", closer.AllText)
        End Using
        ' Pairs each file name with the sheets its record lists, sorted ordinally. For example,
        ' PMSHeet_1 gives "A100.pdf=Sheet1,Sheet2".
        Dim found = Directory.GetFiles(outDir).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(n) n, StringComparer.Ordinal).Select(Function(n) n & "=" & Record(n).GetValue("Sheets"))
        Assert.Equal(expected, found.ToArray())
        ' Integer 534 is 300 after any of the three PDF runs.
        Assert.Equal(300, app.GetUserPreferenceIntegerValue(534))
    End Sub

    <Theory>
    <InlineData("EMSheet_1", 2, "A100.edrw", "B200.edrw")>
    <InlineData("EMSheet_2", 1, "00_A100.edrw", "01_A100.edrw", "B200.edrw")>
    Public Sub EDrawingsJobSavesThroughTheHostWithItsSheetOption(sheetButton As String, pref237 As Integer, ParamArray expected As String())
        ' Op_0 with eDrawCk1 gives an EDRW export, and OK stores Format=5. EMSheet_1 gives one
        ' file per drawing with integer 237 at 2; EMSheet_2 gives one file per sheet with 237 at
        ' 1.
        Start()
        Using closer = Convert(Sub(d)
                                   d.Op_0.Checked = True
                                   d.eDrawCk1.Checked = True
                                   CallByName(d, sheetButton, CallType.Get).Checked = True
                               End Sub)
            Assert.Contains("変換正常終了", closer.AllText)
        End Using
        Assert.Equal(expected, Directory.GetFiles(outDir).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(n) n, StringComparer.Ordinal).ToArray())
        Assert.Equal("EDRW", Record(expected(0)).GetValue("Kind"))
        Assert.Equal(pref237, app.GetUserPreferenceIntegerValue(237))
        Assert.True(app.GetUserPreferenceToggle(212))
        Assert.Equal("5", IniValue("Format"))
    End Sub

    <Fact>
    Public Sub LogIsOpenedThroughTheShellWhenAsked()
        Start()
        ' Yes is the first queued answer. With it, the log path is handed to the shell exactly
        ' once.
        Using closer = Convert(Sub(d) d.Op_1.Checked = True, DialogResult.Yes)
            Assert.Contains("変換ログを表示しますか？", closer.AllText)
        End Using
        ' Both sides are compared with backslashes, whichever separator each path was built with.
        Dim expected = logPath.Replace("/", "\")
        Assert.Equal("ShellExecute" & vbTab & "open" & vbTab & expected & vbTab, File.ReadAllLines(shellLog).Single().Replace("/", "\"))
    End Sub

    <Fact>
    Public Sub AddingAFolderListsItsDrawingsAndThoseOfItsSubfolders()
        ' The list starts empty. The folder gets a drawing, a text file, and a subfolder holding a
        ' drawing whose extension is upper case.
        Start({})
        Drawing("A100.slddrw", "Sheet1:8")
        File.WriteAllText(Path.Combine(dir, "note.txt"), "")
        Directory.CreateDirectory(Path.Combine(dir, "sub"))
        Drawing(Path.Combine("sub", "C300.SLDDRW"), "Sheet1:8")
        Dim fso As Object = CreateObject("Scripting.FileSystemObject")
        ' Non-recursive: only A100.slddrw is listed, note.txt is left out and the subfolder is not
        ' entered.
        main.AddFolder(fso.GetFolder(dir), False)
        Assert.Equal({"A100.slddrw"}, main.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
        ' The recursive pass adds files again without removing duplicates, so A100 appears twice.
        ' C300.SLDDRW is listed, so the extension matches regardless of case.
        main.AddFolder(fso.GetFolder(dir), True)
        Assert.Equal({"A100.slddrw", "A100.slddrw", "C300.SLDDRW"}, main.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
        ' Sub-item 1 is the folder with backslashes, and sub-item 2 is the size in KB.
        Assert.Equal(Path.Combine(dir, "sub").Replace("/", "\"), main.ListView1.Items(2).SubItems(1).Text)
        Assert.EndsWith("KB", main.ListView1.Items(2).SubItems(2).Text)
    End Sub

    <Fact>
    Public Sub AddingFilesLeavesOutOfficeLockFiles()
        Start({})
        ' The second name starts with "~$" and is expected to be left out.
        Dim names = {Drawing("A100.slddrw", "Sheet1:8"), Drawing("~$A100.slddrw", "Sheet1:8")}
        Dim pick As Action(Of Form) = Sub(f)
                                          ' Reaches OpenFileDialog1's private name box and open
                                          ' button by reflection. It types both names quoted and
                                          ' space-separated, as a multiple selection, then
                                          ' confirms.
                                          Dim field = Function(n As String) GetType(FileDialog).GetField(n, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(main.OpenFileDialog1)
                                          CType(field("fileNameComboBox"), ComboBox).Text = String.Join(" ", names.Select(Function(n) """" & n & """"))
                                          CType(field("openSaveButton"), Button).PerformClick()
                                      End Sub
        Using New ModalCloser(pick)
            ' M21 shows OpenFileDialog1, which the ModalCloser hands to pick.
            main.M21.PerformClick()
        End Using
        Assert.Equal({"A100.slddrw"}, main.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
    End Sub

    <Fact>
    Public Sub OpenInCadOpensTheSelectedDrawingInTheHost()
        Start()
        ' m23 opens the selected row, B200, in the host, and afterwards that is the only open
        ' document.
        main.ListView1.Items(1).Selected = True
        main.m23.PerformClick()
        Assert.Equal("B200.slddrw", CType(app.ActiveDoc, ModelDoc2).GetTitle())
        Assert.Single(app.Documents)
    End Sub

    '---- rules and error paths
    <Fact>
    Public Sub ConvertIsOfferedOnlyWithDrawingsInTheList()
        Start({})
        ' m19 stays disabled while the list is empty. Adding a drawing enables it, and removing
        ' the selected row with m22 disables it again.
        Assert.False(main.m19.Enabled)
        main.AddFile(Drawing("A100.slddrw", "Sheet1:8"))
        Assert.True(main.m19.Enabled)
        main.ListView1.Items(0).Selected = True
        main.m22.PerformClick()
        Assert.Equal(0, main.ListView1.Items.Count)
        Assert.False(main.m19.Enabled)
    End Sub

    <Fact>
    Public Sub MissingDrawingIsLoggedAndMarkedNg()
        Start()
        ' The missing drawing is marked NG and logged with a "! " prefix. A100 is still converted,
        ' and the closing message reports a failure.
        File.Delete(Path.Combine(dir, "B200.slddrw"))
        Using closer = Convert(Sub(d) d.Op_4.Checked = True)
            Assert.Contains("変換に失敗したファイルがあります", closer.AllText)
        End Using
        Assert.Equal({"OK", "NG"}, Results())
        Assert.Contains("! B200.slddrw　;その図面は移動または削除されています", LogLines())
    End Sub

    <Fact>
    Public Sub UnreadableDrawingIsLoggedWithTheVersionMessage()
        Start()
        ' An empty file cannot be opened as a drawing. Its log line starts with "!" and no space,
        ' unlike the missing-file line.
        File.WriteAllText(Path.Combine(dir, "B200.slddrw"), "")
        Using closer = Convert(Sub(d) d.Op_4.Checked = True)
        End Using
        Assert.Equal({"OK", "NG"}, Results())
        Assert.Contains("!B200.slddrw　;変換元のファイルが開けません。ファイルのバージョンを確認して下さい", LogLines())
    End Sub

    <Fact>
    Public Sub RowWithoutFolderIsLoggedOnceAsNotFromPdm()
        Start()
        ' A row with neither folder nor size is marked NG. Its log line adds .slddrw to the bare
        ' name C300.
        main.ListView1.Items.Add("C300").SubItems.AddRange({"", ""})
        Using closer = Convert(Sub(d) d.Op_1.Checked = True)
            Assert.Contains("変換に失敗したファイルがあります", closer.AllText)
        End Using
        Assert.Equal({"OK", "OK", "NG"}, Results())
        Assert.Contains("! C300.slddrw　;WorkgroupPDMから取得できません。", LogLines())
    End Sub

    <Theory>
    <InlineData(DialogResult.Cancel, False)>
    <InlineData(DialogResult.OK, True)>
    Public Sub ExistingOutputIsOverwrittenOnlyWhenConfirmed(answer As DialogResult, converted As Boolean)
        Start()
        ' The existing B200.pdf raises the overwrite question, answered with the theory's value.
        ' Cancel stops the whole run, so not even A100.pdf is written; OK overwrites it.
        Directory.CreateDirectory(outDir)
        File.WriteAllText(Path.Combine(outDir, "B200.pdf"), "old")
        Using closer = Convert(Sub(d) d.Op_4.Checked = True, answer)
            Assert.Contains("変換先に同名ファイルが存在します。全て上書きしますか？", closer.AllText)
            Assert.Equal(Not converted, closer.AllText.Contains("変換を中止しました。"))
        End Using
        Assert.Equal(converted, File.Exists(Path.Combine(outDir, "A100.pdf")))
        Assert.Equal(converted, File.ReadAllText(Path.Combine(outDir, "B200.pdf")) <> "old")
    End Sub

    <Fact>
    Public Sub DocumentOpenInTheHostStopsTheRun()
        Start()
        ' Opened in the host before the run. The refusal comes before the output folder is
        ' created.
        app.Open(Path.Combine(dir, "A100.slddrw"))
        Using closer = Convert(Sub(d) d.Op_4.Checked = True)
            Assert.Contains("SOLIDWORKSで開いているファイルを全て閉じてから実行してください。", closer.AllText)
        End Using
        Assert.False(Directory.Exists(outDir))
    End Sub

    <Fact>
    Public Sub SaveBesideSourceWritesIntoEachDrawingsFolderAndRefusesRowsWithoutFolder()
        Start()
        ' SaveCheck writes each output beside its drawing instead of into Text1's folder.
        main.SaveCheck.Checked = True
        Using closer = Convert(Sub(d) d.Op_1.Checked = True)
        End Using
        Assert.True(File.Exists(Path.Combine(dir, "A100.dxf")))
        Assert.True(File.Exists(Path.Combine(dir, "B200.dxf")))
        ' A row without a folder cannot be written beside its source and is refused with its own
        ' message.
        main.ListView1.Items.Add("C300").SubItems.AddRange({"", ""})
        Using closer = Convert(Sub(d) d.Op_1.Checked = True)
            Assert.Contains("PDMWorksのファイルが選択されています。", closer.AllText)
        End Using
    End Sub

    <Fact>
    Public Sub Group4FaxTakesOnlyBlackAndWhite()
        Start()
        Dim colour As String = Nothing
        ' clickOk is False, so the dialog is only filled and then closed by the handler. Choosing
        ' Group 4 Fax with colour index 1 raises the message, and afterwards Combo1 reads the
        ' entry asserted below.
        Using closer = Dialog(Sub(d)
                                  d.Op_3.Checked = True
                                  d.Combo2.Text = "Group 4 Fax"
                                  d.Combo1.SelectedIndex = 1
                                  colour = d.Combo1.Text
                              End Sub, False)
            Assert.Contains("Group 4 Fax 圧縮スキームは、白黒イメージへのみ適用できます。", closer.AllText)
        End Using
        Assert.Equal("白黒 (ハイレベル)", colour)
    End Sub

    <Fact>
    Public Sub DxfMapIsDemandedWhenTheLayerMapIsOn()
        Start()
        ' With the layer map on, an empty map path is refused at OK, before any output folder
        ' exists.
        Using closer = Convert(Sub(d)
                                   d.Op_1.Checked = True
                                   d.Ch_User.Checked = True
                                   d.T_Map.Text = ""
                               End Sub)
            Assert.Contains("マップファイルを指定してください", closer.AllText)
        End Using
        Assert.False(Directory.Exists(outDir))
    End Sub
End Class
