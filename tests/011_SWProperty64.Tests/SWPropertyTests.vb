Imports System.IO
Imports System.Text
Imports Microsoft.Win32
Imports SolidWorks.Interop.sldworks
Imports SW_Property64
Imports DalleRex.mdlCommon

Public Class SWPropertyTests
    Implements IDisposable

    ''' <summary>
    ''' Code page 932 (Shift-JIS) is used for every read and write of the settings file. This lets
    ''' the Japanese section and key names round-trip unchanged; a file written in another encoding
    ''' would leave keys such as CsvINKey unfindable.
    ''' </summary>
    Private Shared ReadOnly Sjis As Encoding = Encoding.GetEncoding(932)
    ''' <summary>
    ''' xUnit builds one instance per test, so each test gets its own folder. The GUID keeps
    ''' parallel runs from sharing documents, and Dispose removes the folder with everything in it.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "swprop-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The settings file, GridWidth.txt and the skipped-parts logs all live beside the add-in
    ''' assembly. They are shared by every test, so Dispose must put them back or remove them.
    ''' </summary>
    Private ReadOnly addinDir As String = SW_Property64.My.MyProject.Application.Info.DirectoryPath
    Private ReadOnly ini As String = Path.Combine(addinDir, "EvteVel.ini")
    ''' <summary>
    ''' Snapshot of the settings file as found, taken before the constructor's WriteIni overwrites
    ''' it. Dispose writes it back byte for byte.
    ''' </summary>
    Private ReadOnly shipped As Byte() = File.ReadAllBytes(Path.Combine(addinDir, "EvteVel.ini"))
    ''' <summary>
    ''' Its path is published in SWNATIVE_SHELL_LOG, and shell launches are read back from it as
    ''' tab-separated lines. SettingsFileIsHandedToTheShell and
    ''' PartWithALinkedPropertyIsSkippedAndLogged each expect exactly one line.
    ''' </summary>
    Private ReadOnly shellLog As String = Path.GetTempFileName()
    Private ReadOnly app As New SldWorksApp()

    ''' <summary>
    ''' Runs before each test in this order. The folder must exist before WriteDoc runs. Removing
    ''' the licence key makes every licence check refuse. The three documents and the settings file
    ''' then form the default model that Start opens.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(dir)
        Environment.SetEnvironmentVariable("SWNATIVE_SHELL_LOG", shellLog)
        ' throwOnMissingSubKey is False, so a key that is already absent is not an error.
        Registry.CurrentUser.DeleteSubKeyTree("Software\CKIT\BTKIT0010100SWCK2010", False)
        WriteDoc("bolt.SLDPRT", "[Properties]", "品名=ボルト", "[Properties Default]", "材質=SS400")
        WriteDoc("plate.SLDPRT", "[Properties]", "品名=プレート", "[Properties Default]", "材質=SPCC")
        ' The assembly has configurations A (active) and B, each with its own 材質 value, and three
        ' components, two of them pointing at bolt.SLDPRT. Those components give bolt its quantity
        ' of 2 and plate its quantity of 1 in the grid and CSV assertions.
        WriteDoc("top.SLDASM", "[Document]", "ActiveConfiguration=A", "[Configuration A]", "[Configuration B]",
                 "[Properties]", "品名=組立", "[Properties A]", "材質=A材", "[Properties B]", "材質=B材",
                 "[Component Bolt-1]", "Path=bolt.SLDPRT", "[Component Bolt-2]", "Path=bolt.SLDPRT", "[Component Plate-1]", "Path=plate.SLDPRT")
        ' The default settings add a quantity column (CompAtt3, kind NUM) after the two property
        ' columns. Without it, equal files are no longer merged into one row, as the four rows of
        ' SameFileRowsAreHiddenAndUntickedOnRequest show.
        WriteIni("CompAtt3=0,数量,数量,U,NUM,")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' As after the modal window of a run has closed.
        G_EditCHK = False
        ' These module-level values outlive the form. Each one is reset here, or the next test
        ' would start with the edit and same-name states left by this one.
        CheckSameV = 0
        ' Start stores each form it builds in wNEWfrmvf, so only the latest form is disposed here.
        ' A test that calls Start twice disposes the first form itself.
        If wNEWfrmvf IsNot Nothing Then wNEWfrmvf.Dispose()
        File.WriteAllBytes(ini, shipped)
        ' cmdUp and closing the window write this file. Removing it keeps saved column widths from
        ' reaching the next test.
        File.Delete(Path.Combine(addinDir, "GridWidth.txt"))
        ' Lists of skipped linked parts get a varying name suffix, hence the wildcard.
        For Each f In Directory.GetFiles(addinDir, "プロパティ編集_参照部品リスト_*.log")
            File.Delete(f)
        Next
        Environment.SetEnvironmentVariable("SWNATIVE_SHELL_LOG", Nothing)
        File.Delete(shellLog)
        Directory.Delete(dir, True)
    End Sub

    Private Sub WriteDoc(ByVal name As String, ByVal ParamArray lines() As String)
        ' Documents are plain text with LF line ends: a bracketed section name, then Key=Value
        ' lines. [Properties X] holds configuration X's values and [Component name] with Path=
        ' places a child.
        File.WriteAllText(Path.Combine(dir, name), String.Join(vbLf, lines))
    End Sub

    ''' <summary>EvteVel.ini: the columns 品名 (file level) and 材質 (configuration), then the extra CompAtt lines.</summary>
    Private Sub WriteIni(ByVal ParamArray extra() As String)
        ' Every [SystemData] column switch is 1. Called with no arguments, the grid has only the
        ' 品名 and 材質 attribute columns, which drops the quantity column the constructor adds.
        Dim lines As New List(Of String) From {"[SystemData]", "レベル=1", "ファイル名=1", "フォルダ名=1", "コンフィギュレーション名=1", "評価値=1",
            "[GetAttSW]", "GetAtt=0", "[CompAtt]", "CompAtt1=0,品名,品名,U,SW,", "CompAtt2=0,材質,材質,C,SW,"}
        lines.AddRange(extra)
        ' SelSW=0 leaves rows unticked at start, and CsvINKey names the column that CSV import
        ' matches rows by. Tests rewrite these two values in place with String.Replace, so their
        ' exact spelling here matters.
        lines.AddRange({"[Status1]", "SelSW=0", "ComboErr=0", "同一名称=0", "MaxSW=0", "DlgSizeX=800", "DlgSizeY=600", "[CsvIN]", "CsvINKey=ファイル名"})
        ' The file ends with a trailing CRLF, so a section appended later with File.AppendAllText,
        ' as the lightweight test does, starts on a line of its own.
        File.WriteAllText(ini, String.Join(vbCrLf, lines) & vbCrLf, Sjis)
    End Sub

    ''' <summary>What the menu callback does behind the licence check, with the form filled but shown modeless.</summary>
    Private Function Start(Optional ByVal doc As String = "top.SLDASM") As frmPropertyEdit
        ' The document is opened before the command string is built, because that string begins
        ' with whatever fncGetActive returns.
        app.Open(Path.Combine(dir, doc))
        swApplication = app
        ' The command string is fncGetActive's result followed by a fixed suffix, and g_strCmndHz
        ' receives the same value.
        g_strCmnd = New SW_Property64.SwAddin().fncGetActive() & "???VP"
        g_strCmndHz = g_strCmnd
        g_INIFile = ini
        ' These values match the settings file: g_MaxSW matches MaxSW=0, and the size matches
        ' DlgSizeX and DlgSizeY.
        g_MaxSW = "0" : g_Width = 800 : g_Height = 600
        wNEWfrmvf = New frmPropertyEdit()
        ' With g_Load 1, Main_Renamed fills the form and the form is shown here modeless, so tests
        ' can drive its controls directly. GridShowsTheModelAndItsComponentsWithCountedQuantities
        ' sets 0 instead and must read the grid from a ModalCloser callback.
        g_Load = 1
        Main_Renamed()
        wNEWfrmvf.Show()
        Return wNEWfrmvf
    End Function

    ''' <summary>The visible rows from the level column on, cells joined by "|".</summary>
    Private Shared Function Grid(ByVal f As frmPropertyEdit) As String
        ' Cell 0 (the tick box) is skipped, and column 3 is dropped because, by the CSV column
        ' order, it is the folder holding this run's temp path. Each attribute takes two cells, so
        ' the default top row reads "0|top.SLDASM|A|組立|組立|A材|A材|1|1".
        Return String.Join(";", f.DataGrid1.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.Visible).Select(
            Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Skip(1).Where(Function(c) c.ColumnIndex <> 3).Select(Function(c) CStr(c.Value)))))
    End Function

    Private Shared Function RowOf(ByVal f As frmPropertyEdit, ByVal file As String) As DataGridViewRow
        ' The file-name cell is indented one space per level (" bolt.SLDPRT"), hence the Trim.
        ' First throws when no row names the file, and for a repeated file it returns the earliest
        ' row.
        Return f.DataGrid1.Rows.Cast(Of DataGridViewRow).First(Function(r) Trim(CStr(r.Cells(2).Value)) = file)
    End Function

    Private Function Doc(ByVal name As String) As SwDocument
        ' Finds the open document by its full path, so a test can read what an update wrote into
        ' it in memory.
        Return app.FindDocument(Path.Combine(dir, name))
    End Function

    <Fact>
    Public Sub LicenceRefusesTheLoadAndTheMenuJob()
        ' With the licence key removed, LoadAddIn is expected to return 2 and register no menu.
        Assert.Equal(2, app.LoadAddIn(GetType(SW_Property64.SwAddin).Assembly.Location))
        Assert.Empty(app.Menus)
        Using closer As New ModalCloser()
            ' Calling the menu callback directly still reaches the check. It shows the refusal
            ' message, which the ModalCloser captures and dismisses.
            Call New SW_Property64.SwAddin().fncCsvOUT()
            Assert.Contains("ライセンスの取得ができないため実行できません。", closer.AllText)
        End Using
    End Sub

    <Fact>
    Public Sub GridShowsTheModelAndItsComponentsWithCountedQuantities()
        app.Open(Path.Combine(dir, "top.SLDASM"))
        swApplication = app
        g_strCmnd = New SW_Property64.SwAddin().fncGetActive() & "???VP"
        g_INIFile = ini
        ' With g_Load 0, Main_Renamed shows the form modally. The grid can therefore only be read
        ' inside the ModalCloser callback, which then closes the window so Main_Renamed can
        ' return.
        g_Load = 0
        Dim seen As String = Nothing
        Using closer As New ModalCloser(New Action(Of Form)(Sub(f)
                                                                seen = Grid(CType(f, frmPropertyEdit))
                                                                f.Close()
                                                            End Sub))
            Main_Renamed()
        End Using
        ' Bolt-1 and Bolt-2 both point at bolt.SLDPRT, so bolt is one level-1 row with quantity 2,
        ' and plate has 1. Parts show configuration Default, while the top row shows its active A.
        Assert.Equal("0|top.SLDASM|A|組立|組立|A材|A材|1|1;1| bolt.SLDPRT|Default|ボルト|ボルト|SS400|SS400|2|2;1| plate.SLDPRT|Default|プレート|プレート|SPCC|SPCC|1|1", seen)
        ' Closing the window without an update leaves G_OUTDATA unset.
        Assert.Null(G_OUTDATA)
    End Sub

    <Fact>
    Public Sub SamePartUnderDifferentParentsIsCountedPerParent()
        ' sub1 is placed twice under top2 and sub2 once, each holding one bolt. The bolt under
        ' sub1 is counted 2 (two sub1 instances times one bolt) and the bolt under sub2 is counted
        ' 1. They stay on separate rows rather than merging into 3.
        WriteDoc("sub1.SLDASM", "[Component Bolt-1]", "Path=bolt.SLDPRT")
        WriteDoc("sub2.SLDASM", "[Component Bolt-1]", "Path=bolt.SLDPRT")
        WriteDoc("top2.SLDASM", "[Component sub1-1]", "Path=sub1.SLDASM", "[Component sub2-1]", "Path=sub2.SLDASM", "[Component sub1-2]", "Path=sub1.SLDASM")
        Dim f = Start("top2.SLDASM")
        ' Cell 2 is the indented file name and cell 9 the quantity; two leading spaces mark level
        ' 2.
        Assert.Equal({"top2.SLDASM|1", " sub1.SLDASM|2", "  bolt.SLDPRT|2", " sub2.SLDASM|1", "  bolt.SLDPRT|1"},
                     f.DataGrid1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(2).Value & "|" & r.Cells(9).Value).ToArray())
    End Sub

    <Fact>
    Public Sub LightweightComponentsAreResolvedOnRequestAndExcludedOnesLeftOut()
        ' Bolt-1 becomes a row only when the lightweight question is answered Yes. Plate-1 carries
        ' Envelope=1, which the [Jyogai] setting appended below excludes. Plate-2 appears under
        ' neither answer.
        WriteDoc("top.SLDASM", "[Component Bolt-1]", "Path=bolt.SLDPRT", "Suppression=1", "[Component Plate-1]", "Path=plate.SLDPRT", "Envelope=1",
                 "[Component Plate-2]", "Path=plate.SLDPRT", "Suppression=0")
        ' Appended to the file the constructor wrote, relying on its trailing CRLF.
        File.AppendAllText(ini, "[Jyogai]" & vbCrLf & "エンベロープ=1" & vbCrLf, Sjis)
        Using closer As New ModalCloser(DialogResult.No)
            ' Answering No leaves the top document as the single row; Single throws if any other
            ' row appears.
            Assert.Equal("top.SLDASM", Trim(Start().DataGrid1.Rows.Cast(Of DataGridViewRow).Single().Cells(2).Value))
            Assert.Contains("ライトウェイト構成部品を含んでいます", closer.AllText)
        End Using
        ' Start overwrites wNEWfrmvf, so the first form is disposed here; Dispose handles only the
        ' second.
        wNEWfrmvf.Dispose()
        Using closer As New ModalCloser(DialogResult.Yes)
            Assert.Equal({"top.SLDASM", "bolt.SLDPRT"}, Start().DataGrid1.Rows.Cast(Of DataGridViewRow).Select(Function(r) Trim(r.Cells(2).Value)).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub TickedRowsAreWrittenBackAsProperties()
        Dim f = Start()
        Dim plate = RowOf(f, "plate.SLDPRT")
        ' Cell 5 is the editable 品名 value and cell 7 the editable 材質 value. Editing them ticks the
        ' row, and the ticked rows are what cmdUpdate writes.
        plate.Cells(5).Value = "板"
        plate.Cells(7).Value = "SS400"
        Assert.Equal(True, plate.Cells(0).Value)
        Using closer As New ModalCloser()
            f.cmdUpdate.PerformClick()
            Assert.Contains("プロパティを更新しました。", closer.AllText)
        End Using
        ' 品名 is a file-level (U) column, so it is written under an empty configuration name. 材質 is
        ' a (C) column and goes to the part's Default configuration.
        Assert.Equal("板", Doc("plate.SLDPRT").CustomInfo2("", "品名"))
        Assert.Equal("SS400", Doc("plate.SLDPRT").CustomInfo2("Default", "材質"))
        ' The document is flagged for saving, yet the file on disk keeps the old name: the update
        ' writes only to the open document.
        Assert.True(Doc("plate.SLDPRT").GetSaveFlag())
        ' A written row is unticked again, and the tick then holds 0 rather than False.
        Assert.Equal(0, plate.Cells(0).Value)
        Assert.Contains("品名=プレート", File.ReadAllText(Path.Combine(dir, "plate.SLDPRT")))
    End Sub

    <Fact>
    Public Sub PartWithALinkedPropertyIsSkippedAndLogged()
        ' 図番 is a $PRP: link to another property of the same part. A part carrying such a link is
        ' left unchanged by the update.
        WriteDoc("bolt.SLDPRT", "[Properties]", "品名=ボルト", "図番=$PRP:""品名""", "[Properties Default]", "材質=SS400")
        Dim f = Start()
        Dim bolt = RowOf(f, "bolt.SLDPRT")
        bolt.Cells(5).Value = "六角ボルト"
        ' Yes answers the update's message boxes, and with it the list of skipped parts is handed
        ' to the shell.
        Using closer As New ModalCloser(DialogResult.Yes)
            f.cmdUpdate.PerformClick()
            Assert.Contains("参照部品は更新しませんでした", closer.AllText)
        End Using
        Assert.Equal("ボルト", Doc("bolt.SLDPRT").CustomInfo2("", "品名"))
        Assert.Equal(0, bolt.Cells(0).Value)
        ' Single requires exactly one list file; it ends with the skipped part's name and a CRLF.
        Dim log = Directory.GetFiles(addinDir, "プロパティ編集_参照部品リスト_*.log").Single()
        Assert.EndsWith("bolt.SLDPRT" & vbCrLf, File.ReadAllText(log))
        ' The expected line is "ShellExecute", the verb, the path and an empty last field,
        ' tab-separated. Backslashes are turned into slashes before comparing.
        Assert.Equal("ShellExecute" & vbTab & "open" & vbTab & log & vbTab, File.ReadAllLines(shellLog).Single().Replace("\", "/"))
    End Sub

    <Fact>
    Public Sub SelSWTicksEveryRowTheTopOneIncluded()
        ' Turns SelSW on in place and keeps the rest of the settings file as the constructor wrote
        ' it.
        File.WriteAllText(ini, File.ReadAllText(ini, Sjis).Replace("SelSW=0", "SelSW=1"), Sjis)
        Dim f = Start()
        ' Pumps pending window messages before the ticks are checked.
        Application.DoEvents()
        Assert.All(f.DataGrid1.Rows.Cast(Of DataGridViewRow), Sub(r) Assert.Equal(True, r.Cells(0).Value))
    End Sub

    <Fact>
    Public Sub ChoosingAnotherTopConfigurationReloads()
        Dim f = Start()
        ' Choosing B switches the assembly's active configuration in the host and reloads the
        ' grid, so the top row then shows B and B材.
        f.cmb_Config.SelectedItem = "B"
        Assert.Equal("B", Doc("top.SLDASM").ActiveConfigurationName())
        Assert.StartsWith("0|top.SLDASM|B|組立|組立|B材|B材|", Grid(wNEWfrmvf))
    End Sub

    <Fact>
    Public Sub SameFileRowsAreHiddenAndUntickedOnRequest()
        ' With no quantity column, the second bolt component gets its own row: top, bolt, bolt and
        ' plate make four visible rows.
        WriteIni()
        Dim f = Start()
        Assert.Equal(4, f.DataGrid1.Rows.Cast(Of DataGridViewRow).Count(Function(r) r.Visible))
        ' Row 2 is the second bolt row. It is ticked first, so hiding it can be seen to clear the
        ' tick.
        f.DataGrid1.Rows(2).Cells(0).Value = 1
        f.CheckSame.Checked = True
        Assert.False(f.DataGrid1.Rows(2).Visible)
        Assert.Equal(0, f.DataGrid1.Rows(2).Cells(0).Value)
        f.CheckSame.Checked = False
        Assert.True(f.DataGrid1.Rows(2).Visible)
    End Sub

    <Fact>
    Public Sub ApplyingTheSettingsFileRebuildsTheGrid()
        Dim f = Start()
        ' The settings file is rewritten under the open form, and cmdUp reads it again and
        ' rebuilds the columns. 図番 replaces the quantity column, and the column widths are saved
        ' to GridWidth.txt.
        WriteIni("CompAtt3=0,図番,図番,U,SW,")
        f.cmdUp.PerformClick()
        Assert.True(f.DataGrid1.Columns.Contains("図番"))
        Assert.False(f.DataGrid1.Columns.Contains("数量"))
        Assert.True(File.Exists(Path.Combine(addinDir, "GridWidth.txt")))
        ' A first field of 1 keeps the column and its header.
        WriteIni("CompAtt3=1,図番,図番,U,SW,")
        f.cmdUp.PerformClick()
        Assert.True(f.DataGrid1.Columns.Contains("図番"))
    End Sub

    <Fact>
    Public Sub SettingsFileIsHandedToTheShell()
        ' cmsSet passes the settings file path to the shell, which must leave exactly one line in
        ' the shell log.
        Start().cmsSet.PerformClick()
        Assert.Equal("ShellExecute" & vbTab & "open" & vbTab & ini & vbTab, File.ReadAllLines(shellLog).Single().Replace("\", "/"))
    End Sub

    <Fact>
    Public Sub GridIsExportedToCsvWithoutEvaluatedColumns()
        Dim f = Start()
        Using closer As New ModalCloser(New Action(Of Form)(Sub(box)
                                                                Dim o = CType(box, FCsvOut)
                                                                ' The folder, the file name without extension and
                                                                ' the header option are set before OK.
                                                                o.txtCSVFolder.Text = dir
                                                                o.txtCSVFile.Text = "一覧"
                                                                o.Ck_Head.Checked = True
                                                                ' Clicked once the closer's tick is over, so that it closes the message too.
                                                                o.BeginInvoke(New Action(Sub() o.cmdOK.PerformClick()))
                                                            End Sub))
            f.cmdCSVOUT.PerformClick()
            Assert.Contains("ＣＳＶファイル出力終了しました。", closer.AllText)
        End Using
        ' The add-in writes the folder with backslashes, so the expected value is converted the
        ' same way.
        Dim folder = Path.GetDirectoryName(Path.Combine(dir, "top.SLDASM")).Replace("/", "\")
        ' The header comes first because Ck_Head is ticked. Each attribute appears once rather
        ' than as the grid's pair of cells. File names lose their indent, and bolt keeps its
        ' quantity of 2.
        Assert.Equal({"レベル,ファイル名,フォルダ名,ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ名,品名,材質,数量", "0,top.SLDASM," & folder & ",A,組立,A材,1",
                      "1,bolt.SLDPRT," & folder & ",Default,ボルト,SS400,2", "1,plate.SLDPRT," & folder & ",Default,プレート,SPCC,1"},
                     File.ReadAllLines(Path.Combine(dir, "一覧.csv")))
    End Sub

    <Fact>
    Public Sub CsvExportNeedsAFolderAndAName()
        Dim f = Start()
        Using closer As New ModalCloser(New Action(Of Form)(Sub(box)
                                                                Dim o = CType(box, FCsvOut)
                                                                ' The OK clicks run after the ModalCloser callback
                                                                ' has returned. Neither click closes the dialog, so
                                                                ' it is closed explicitly at the end.
                                                                o.BeginInvoke(New Action(Sub()
                                                                                             o.txtCSVFolder.Text = ""
                                                                                             o.cmdOK.PerformClick()
                                                                                             o.txtCSVFolder.Text = dir
                                                                                             o.txtCSVFile.Text = ""
                                                                                             o.cmdOK.PerformClick()
                                                                                             o.Close()
                                                                                         End Sub))
                                                            End Sub))
            f.cmdCSVOUT.PerformClick()
            Assert.Contains("保存フォルダが選択されていません", closer.AllText)
            Assert.Contains("ＣＳＶファイル名が入力されていません", closer.AllText)
        End Using
        ' Neither click got as far as writing a file.
        Assert.Empty(Directory.GetFiles(dir, "*.csv"))
    End Sub

    Private Sub Import(ByVal f As frmPropertyEdit, ByVal ParamArray lines() As String)
        ' Written in File.WriteAllLines' default UTF-8. The callback gives the import dialog this
        ' path and confirms it; Button1 is what opens that dialog.
        File.WriteAllLines(Path.Combine(dir, "in.csv"), lines)
        Using closer As New ModalCloser(New Action(Of Form)(Sub(box)
                                                                Dim i = CType(box, FCsvIN)
                                                                i.txtCSVFile.Text = Path.Combine(dir, "in.csv")
                                                                i.cmdOK.PerformClick()
                                                            End Sub))
            f.Button1.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub CsvValuesAreImportedByTheKeyColumn()
        Dim f = Start()
        ' The quoted "SS400,t2" stays one field despite its comma. Rows are matched on ファイル名, the
        ' CsvINKey that WriteIni set.
        Import(f, "ファイル名,品名,材質", "plate.SLDPRT,板,""SS400,t2""")
        Dim plate = RowOf(f, "plate.SLDPRT")
        Assert.Equal("板", plate.Cells(5).Value)
        Assert.Equal("SS400,t2", plate.Cells(7).Value)
        ' An imported row is ticked, ready for cmdUpdate. Bolt is absent from this CSV and keeps
        ' its value.
        Assert.Equal(True, plate.Cells(0).Value)
        Assert.Equal("ボルト", RowOf(f, "bolt.SLDPRT").Cells(5).Value)
        ' A first field in quotes, in the header as in a row, is read without them.
        Import(f, """品名"",ファイル名", """ボルトB"",bolt.SLDPRT")
        Assert.Equal("ボルトB", RowOf(f, "bolt.SLDPRT").Cells(5).Value)
    End Sub

    <Fact>
    Public Sub CsvImportWithNoFileOrAnUnreadableOneSaysSoAndLeavesNothingForTheFinalizer()
        Dim f = Start()
        Dim shown As FCsvIN = Nothing
        Using closer As New ModalCloser(New Action(Of Form)(Sub(box)
                                                                ' Kept outside the callback so its disposal can be
                                                                ' checked after the ModalCloser is gone.
                                                                shown = CType(box, FCsvIN)
                                                                shown.BeginInvoke(New Action(Sub()
                                                                                                 ' An empty path and then a missing file are tried in
                                                                                                 ' turn, each showing its own message. The dialog is
                                                                                                 ' closed at the end.
                                                                                                 shown.txtCSVFile.Text = ""
                                                                                                 shown.cmdOK.PerformClick()
                                                                                                 shown.txtCSVFile.Text = Path.Combine(dir, "missing.csv")
                                                                                                 shown.cmdOK.PerformClick()
                                                                                                 shown.Close()
                                                                                             End Sub))
                                                            End Sub))
            f.Button1.PerformClick()
            Assert.Contains("ＣＳＶファイルが選択されていません", closer.AllText)
            Assert.Contains("missing.csv", closer.AllText)
        End Using
        ' Under Mono a dialog left undisposed is finalized with the message box it owned, which ends the process.
        Assert.True(shown.IsDisposed)
    End Sub

    <Fact>
    Public Sub CsvKeyThatNoGridColumnHasChangesNothing()
        ' 品番 is a CSV key the grid has no column for, so no row can be matched.
        File.WriteAllText(ini, File.ReadAllText(ini, Sjis).Replace("CsvINKey=ファイル名", "CsvINKey=品番"), Sjis)
        Dim f = Start()
        ' The grid text before import. It must come out identical; ticks are not compared, because
        ' Grid skips cell 0.
        Dim before = Grid(f)
        Import(f, "品番,品名", "X-1,板")
        Assert.Equal(before, Grid(f))
    End Sub

    <Fact>
    Public Sub ClosingKeepsTheWindowSizeAndTheColumnWidths()
        Dim f = Start()
        f.Size = New Size(900, 700)
        f.DataGrid1.Columns(5).Width = 123
        f.cmdCancel.PerformClick()
        Assert.Equal("900", fncSysIniRead("Status1", "DlgSizeX", ini))
        Assert.Equal("700", fncSysIniRead("Status1", "DlgSizeY", ini))
        Assert.Equal("123", File.ReadAllLines(Path.Combine(addinDir, "GridWidth.txt"))(5))
    End Sub
End Class
