Imports System.IO
Imports System.Reflection
Imports System.Text
Imports Microsoft.Win32
Imports SolidWorks.Interop.sldworks
Imports VeldeTra

' Drives 013's batch printing as a user does, behind the licence check: ConnectToSW sets the host (and refuses at the
' check), then the main window is shown as PririmexRP shows it, and its menus, dialogs and the print settings dialog
' are used on drawings made here (A: A3 and A1 sheets, B: A4 portrait, C: a user size of 841 x 594 mm).
Public Class VeldeTraTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own temporary folder, named by a fresh GUID, so drawings and
    ''' print-set files never meet those of another run; Dispose deletes it recursively.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "veldetra-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly app As New SldWorksApp()
    Private ReadOnly addinPath As String = GetType(SwAddin).Assembly.Location
    ''' <summary>
    ''' SetDefault.ini sits beside the add-in assembly and tests edit it in place, so its bytes are
    ''' captured in the constructor and written back in Dispose.
    ''' </summary>
    Private ReadOnly iniPath As String = Path.Combine(Path.GetDirectoryName(addinPath), "SetDefault.ini")
    ''' <summary>
    ''' The print log is written beside the add-in assembly; the constructor deletes it so LogLines
    ''' and File.Exists see only what this test produced.
    ''' </summary>
    Private ReadOnly logPath As String = Path.Combine(Path.GetDirectoryName(addinPath), "連続印刷.log")
    ''' <summary>
    ''' GetTempFileName creates the file empty, which lets a test assert that nothing was appended
    ''' to it during a run.
    ''' </summary>
    Private ReadOnly shellLog As String = Path.GetTempFileName()
    Private ReadOnly iniBefore As Byte()
    ''' <summary>
    ''' Set only by Start, so it stays Nothing in tests that never show the window; Dispose checks
    ''' for that.
    ''' </summary>
    Private main As Frm_初期画面

    Public Sub New()
        Directory.CreateDirectory(dir)
        ' The ini is read before any test edits it, and the shell log variable is pointed at this
        ' instance's file so the print tests can inspect what was written there.
        iniBefore = File.ReadAllBytes(iniPath)
        File.Delete(logPath)
        Environment.SetEnvironmentVariable("SWNATIVE_SHELL_LOG", shellLog)
        ' Both registry subtrees are removed with throwOnMissingSubKey False, so a clean start
        ' works whether or not the keys exist.
        Registry.CurrentUser.DeleteSubKeyTree("Software\CKIT\BTKIT0010100SWCK2010", False)
        Registry.CurrentUser.DeleteSubKeyTree("Software\TORRILIX\BTKIT0010100SWCK2010", False)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The window is disposed before the ini is restored, and the environment variables are
        ' cleared, so the next test starts from the shipped settings and default host revision.
        If main IsNot Nothing AndAlso Not main.IsDisposed Then main.Dispose()
        File.WriteAllBytes(iniPath, iniBefore)
        Environment.SetEnvironmentVariable("SWNATIVE_SHELL_LOG", Nothing)
        Environment.SetEnvironmentVariable(SldWorksApp.RevisionSetting, Nothing)
        Environment.SetEnvironmentVariable(SwDocument.PrintLogSetting, Nothing)
        File.Delete(shellLog)
        Directory.Delete(dir, True)
    End Sub

    '---- helpers
    ''' <summary>A drawing in the stand-in's format; sheets as "name:size" or "name:12:width:height" (metres).</summary>
    Private Function Drawing(ByVal name As String, ByVal ParamArray sheets As String()) As String
        ' The name may include subfolders (such as "sub/deeper/E.slddrw"), so its directory is
        ' created first. "Sheet1:12:0.841:0.594" splits into four parts and is written as [Sheet
        ' Sheet1], Size=12, Width=0.841, Height=0.594; a two-part string writes only Size.
        Dim p = Path.Combine(dir, name)
        Directory.CreateDirectory(Path.GetDirectoryName(p))
        Dim sb As New StringBuilder
        For Each s In sheets
            Dim parts = s.Split(":"c)
            sb.AppendLine("[Sheet " & parts(0) & "]").AppendLine("Size=" & parts(1))
            If parts.Length > 2 Then sb.AppendLine("Width=" & parts(2)).AppendLine("Height=" & parts(3))
        Next
        File.WriteAllText(p, sb.ToString())
        Return p
    End Function

    Private Function ThreeDrawings() As String()
        ' Tests rely on this order: files(0) is A, files(1) is B and files(2) is C, and the rows
        ' are expected in that order.
        Return {Drawing("A.slddrw", "Sheet1:8", "Sheet2:10"), Drawing("B.slddrw", "Sheet1:7"), Drawing("C.slddrw", "Sheet1:12:0.841:0.594")}
    End Function

    ''' <summary>The start behind the licence check, then the main window as PririmexRP shows it (here not modal).</summary>
    Private Sub Start()
        ' ConnectToSW must return False, because the licence check refuses; the window is then
        ' shown non-modally so the test thread keeps running. DoEvents lets its load handlers
        ' finish before any control is read.
        Dim addin As New SwAddin()
        Assert.False(addin.ConnectToSW(app, 1))
        GetIniInfo.g_LoadSW1 = False
        main = New Frm_初期画面()
        main.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>Clicks an item with the modal windows it opens answered in turn: a DialogResult, or an Action(Of Form) run
    ''' from the window's own loop (which closes it, or it is closed after).</summary>
    Private Function Choose(ByVal item As Object, ByVal ParamArray answers As Object()) As ModalCloser
        ' Answers are used in order, one per modal window; once they run out, each further window
        ' gets OK. A form in busy has an action already posted, so repeated calls for that same
        ' window are ignored.
        Dim queue As New Queue(Of Object)(answers)
        Dim busy As New HashSet(Of Form)
        Dim handler As Action(Of Form) =
            Sub(f)
                If busy.Contains(f) Then Return
                Dim a = If(queue.Count > 0, queue.Dequeue(), DialogResult.OK)
                If TypeOf a Is Action(Of Form) Then
                    busy.Add(f)
                    ' BeginInvoke queues the action on the dialog's own message loop, so it runs
                    ' while the dialog is up. An exception is printed rather than rethrown, so a
                    ' failed action does not break that loop, and the window is closed afterwards
                    ' if it is still open.
                    f.BeginInvoke(New Action(Sub()
                                                 Try
                                                     CType(a, Action(Of Form))(f)
                                                 Catch ex As Exception
                                                     Console.WriteLine(ex.ToString())
                                                 End Try
                                                 If Not f.IsDisposed AndAlso f.Visible Then f.Close()
                                             End Sub))
                Else
                    ' Setting DialogResult on a modal form closes it with that result.
                    f.DialogResult = CType(a, DialogResult)
                End If
            End Sub
        ' The closer gets the handler 10000 times over, far more than the windows any test here
        ' opens. It is built before the click, so it is in place when the first window appears.
        Dim closer As New ModalCloser(Enumerable.Repeat(CObj(handler), 10000).ToArray())
        item.PerformClick()
        Return closer
    End Function

    ''' <summary>Answers a file dialog (a window of its own under Mono) as a user does: the names typed, then Open.</summary>
    Private Function Pick(ByVal dlg As FileDialog, ByVal ParamArray names As String()) As Action(Of Form)
        Return Sub(f)
                   ' The file name box and Open button are private fields of FileDialog and are
                   ' reached by reflection under these exact names. One name goes in bare; several
                   ' are quoted and space-joined, so a and b become "a" "b".
                   Dim field = Function(n As String) GetType(FileDialog).GetField(n, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dlg)
                   CType(field("fileNameComboBox"), ComboBox).Text = If(names.Length = 1, names(0), String.Join(" ", names.Select(Function(n) """" & n & """")))
                   CType(field("openSaveButton"), Button).PerformClick()
               End Sub
    End Function

    ''' <summary>The print settings dialog: setup fills it, then a click on the given button (OK by default).</summary>
    Private Function Settings(ByVal setup As Action(Of Frm_PrintSet), Optional ByVal button As String = "OkCmd") As Action(Of Form)
        Return Sub(f)
                   ' The button is found by property name through CallByName, so callers can pass
                   ' "OkCmd", "Command3" or "CancelCmd".
                   Dim d = CType(f, Frm_PrintSet)
                   setup(d)
                   CType(CallByName(d, button, CallType.Get), Button).PerformClick()
               End Sub
    End Function

    Private Function Rows() As String()
        Return main.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))).ToArray()
    End Function

    Private Function Results() As String()
        ' Sub-item 3 holds each row's print result, "OK" or "NG" in these tests.
        Return main.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(3).Text).ToArray()
    End Function

    Private Sub AddRows(ByVal ParamArray files As String())
        ' Opens the add-files dialog from M21 and answers it with the given paths; disposing the
        ' closer at once ends the answering.
        Choose(main.M21, Pick(main.OpenFileDialog1, files)).Dispose()
    End Sub

    Private Sub SelectRows(ByVal ParamArray names As String())
        ' Rows that are not named are deselected, so the selection is exactly the given names.
        For Each i As ListViewItem In main.ListView1.Items
            i.Selected = names.Contains(i.Text)
        Next
    End Sub

    ''' <summary>Sets keys ("Key=Value") in the shipped SetDefault.ini.</summary>
    Private Sub SetIni(ByVal ParamArray keyValues As String())
        Dim lines = File.ReadAllLines(iniPath).ToList()
        For Each kv In keyValues
            ' The key keeps its '=', so a key cannot match a longer key that merely starts with
            ' the same text. A key missing from the file gives FindIndex -1 and the assignment
            ' throws, so only keys already in the shipped ini can be set.
            Dim key = kv.Substring(0, kv.IndexOf("="c) + 1)
            lines(lines.FindIndex(Function(l) l.StartsWith(key))) = kv
        Next
        File.WriteAllLines(iniPath, lines)
    End Sub

    Private Function IniValue(ByVal key As String) As String
        ' Read with code page 932; First throws when the key is absent. The value is the text
        ' after "key=".
        Dim line = File.ReadAllLines(iniPath, Encoding.GetEncoding(932)).First(Function(l) l.StartsWith(key & "="))
        Return line.Substring(key.Length + 1)
    End Function

    ''' <summary>The print log's lines between its start and end lines.</summary>
    Private Function LogLines() As String()
        ' The first and last lines must be the start and end markers; for a five-line log, the
        ' three lines between them are returned.
        Dim lines = File.ReadAllLines(logPath, Encoding.UTF8)
        Assert.EndsWith("　印刷開始", lines.First())
        Assert.EndsWith("　印刷終了", lines.Last())
        Return lines.Skip(1).Take(lines.Length - 2).ToArray()
    End Function

    Private Function Print(ByVal setup As Action(Of Frm_PrintSet), ByVal ParamArray answers As Object()) As ModalCloser
        ' The print settings dialog is the first window m19 opens, so its action goes ahead of the
        ' caller's answers.
        Return Choose(main.m19, {CObj(Settings(setup))}.Concat(answers).ToArray())
    End Function

    '---- start
    <Fact>
    Public Sub StartIsRefusedByTheLicenceCheckOnLoadAndOnTheMenu()
        ' Loading returns 2 and adds no menus; calling PririmexRP directly is refused as well, and
        ' the closer collects the message.
        Assert.Equal(2, app.LoadAddIn(addinPath))
        Assert.Empty(app.Menus)
        Using closer As New ModalCloser()
            Call New SwAddin().PririmexRP()
            Assert.Contains("ライセンスの取得ができないため実行できません。", closer.AllText)
        End Using
    End Sub

    <Fact>
    Public Sub UnsupportedHostVersionIsRefusedWithItsMessage()
        ' Setting the host revision through the environment makes loading refuse with the
        ' unsupported-version message.
        Environment.SetEnvironmentVariable(SldWorksApp.RevisionSetting, "33.0.0")
        Using closer As New ModalCloser()
            Assert.Equal(2, app.LoadAddIn(addinPath))
            Assert.Contains("SolidWorks2025は、未対応バージョンのため、組込を中止します。", closer.AllText)
        End Using
    End Sub

    '---- the list
    <Fact>
    Public Sub AddFilesListsNameFolderAndSizeAndRemembersTheFolder()
        Start()
        Dim files = ThreeDrawings()
        File.AppendAllText(files(0), "#" & New String("x"c, 3000) & vbLf)
        File.WriteAllText(Path.Combine(dir, "~$A.slddrw"), "")
        ' The lock file "~$A.slddrw" is picked along with the drawings but gets no row. Folders
        ' are compared with '/' turned into '\', because the list shows backslash paths.
        AddRows(files.Concat({Path.Combine(dir, "~$A.slddrw")}).ToArray())
        Dim folder = dir.Replace("/", "\")
        Assert.Equal({"A.slddrw|" & folder & "|3　KB", "B.slddrw|" & folder & "|　KB", "C.slddrw|" & folder & "|　KB"}, Rows())
        Assert.Equal("[新規印刷セット]", main.Label3.Text)
        Assert.Equal(folder, IniValue("FileFol"))
        Assert.True(main.m19.Enabled)
    End Sub

    <Theory>
    <InlineData(DialogResult.No, 3)>
    <InlineData(DialogResult.Yes, 0)>
    Public Sub NewPrintSetClearsTheListOnlyWhenConfirmed(answer As DialogResult, left As Integer)
        Start()
        AddRows(ThreeDrawings())
        ' With No, the three rows and printing stay; with Yes, the list is emptied and m19 is
        ' disabled.
        Using closer = Choose(main.m11, answer)
            Assert.Contains("全リストをクリアしますか", closer.AllText)
        End Using
        Assert.Equal(left, main.ListView1.Items.Count)
        Assert.Equal(left > 0, main.m19.Enabled)
    End Sub

    <Fact>
    Public Sub PrintSetIsSavedAndOpenedAgainReplacingOrAppending()
        Start()
        AddRows(ThreeDrawings())
        Dim lst = Path.Combine(dir, "set1.lst")
        ' The saved list's first line is quoted CSV of name, folder and size, and the label and
        ' ListPath take the set's name and folder.
        Choose(main.m14, Pick(main.SaveFileDialog1, lst)).Dispose()
        Dim folder = dir.Replace("/", "\")
        Assert.Equal("""A.slddrw"",""" & folder & """,""　KB""", File.ReadAllLines(lst)(0))
        Assert.Equal("[set1]", main.Label3.Text)
        Assert.Equal(folder, IniValue("ListPath"))
        SelectRows("A.slddrw", "B.slddrw")
        main.m22.PerformClick()
        ' Only C is left after the removal. Answering No replaces the list with the file's A, B
        ' and C; answering Yes afterwards appends them, giving 3 + 3 = 6 rows and the new-set
        ' label.
        Choose(main.m13, Pick(main.OpenFileDialog1, lst), DialogResult.No).Dispose()
        Assert.Equal({"A.slddrw", "B.slddrw", "C.slddrw"}, main.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        Assert.Equal("[set1]", main.Label3.Text)
        Choose(main.m13, Pick(main.OpenFileDialog1, lst), DialogResult.Yes).Dispose()
        Assert.Equal(6, main.ListView1.Items.Count)
        Assert.Equal("[新規印刷セット]", main.Label3.Text)
    End Sub

    <Theory>
    <InlineData(DialogResult.No, "A.slddrw")>
    <InlineData(DialogResult.Yes, "A.slddrw,D.slddrw,E.slddrw")>
    Public Sub FolderIsAddedWithItsSubfoldersOnlyWhenAsked(answer As DialogResult, expected As String)
        Drawing("A.slddrw", "Sheet1:8")
        Drawing("sub/D.slddrw", "Sheet1:8")
        Drawing("sub/deeper/E.slddrw", "Sheet1:8")
        File.WriteAllText(Path.Combine(dir, "notes.txt"), "")
        Start()
        ' The question about subfolders comes first and gets answer; the folder browser comes
        ' next, gets dir and closes with OK.
        Dim browse As Action(Of Form) = Sub(f)
                                            main.FolderBrowserDialog1.SelectedPath = dir
                                            f.DialogResult = DialogResult.OK
                                        End Sub
        Using closer = Choose(main.m21B, answer, browse)
            Assert.Contains("サブフォルダ内も検索しますか", closer.AllText)
        End Using
        ' notes.txt is never listed; with Yes, D from "sub" is the second row, which the folder
        ' column checks.
        Assert.Equal(expected, String.Join(",", main.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text)))
        If answer = DialogResult.Yes Then Assert.Equal(dir.Replace("/", "\") & "\sub", main.ListView1.Items(1).SubItems(1).Text)
    End Sub

    <Fact>
    Public Sub DroppedDrawingsAreAddedAndOtherFilesSkipped()
        Dim files = ThreeDrawings()
        File.WriteAllText(Path.Combine(dir, "readme.txt"), "")
        Start()
        ' The drop carries a drawing, a text file and a folder, and only the drawing becomes a
        ' row. The handler is called through reflection with a built DragEventArgs, since no real
        ' drag happens.
        Dim data As New DataObject(DataFormats.FileDrop, {files(1), Path.Combine(dir, "readme.txt"), dir})
        Dim drop = GetType(Frm_初期画面).GetMethod("ListView1_DragDrop", BindingFlags.Instance Or BindingFlags.NonPublic)
        drop.Invoke(main, {main.ListView1, New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)})
        Assert.Equal({"B.slddrw|" & dir.Replace("/", "\") & "|　KB"}, Rows())
        Assert.True(main.m19.Enabled)
    End Sub

    <Fact>
    Public Sub SelectedRowsAreRemovedAndAnEmptyListDisablesPrinting()
        Start()
        AddRows(ThreeDrawings())
        SelectRows("A.slddrw", "C.slddrw")
        main.m22.PerformClick()
        ' Removing A and C leaves B; removing B empties the list and disables printing.
        Assert.Equal({"B.slddrw"}, main.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        SelectRows("B.slddrw")
        main.m22.PerformClick()
        Assert.Empty(Rows())
        Assert.False(main.m19.Enabled)
    End Sub

    <Fact>
    Public Sub ColumnClickSortsByFileNameOneWayThenTheOther()
        Start()
        AddRows(Drawing("B.slddrw", "Sheet1:8"), Drawing("C.slddrw", "Sheet1:8"), Drawing("A.slddrw", "Sheet1:8"))
        Dim click = GetType(Frm_初期画面).GetMethod("ListView1_ColumnClick", BindingFlags.Instance Or BindingFlags.NonPublic)
        ' Clicking column 2 sorts by name ascending; the next click, on column 0, reverses to
        ' descending, so the order flips whichever column is clicked.
        click.Invoke(main, {main.ListView1, New ColumnClickEventArgs(2)})
        Assert.Equal({"A.slddrw", "B.slddrw", "C.slddrw"}, main.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        click.Invoke(main, {main.ListView1, New ColumnClickEventArgs(0)})
        Assert.Equal({"C.slddrw", "B.slddrw", "A.slddrw"}, main.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
    End Sub

    <Fact>
    Public Sub SelectedDrawingIsOpenedInTheHostOrActivatedWhenOpenAlready()
        Dim files = ThreeDrawings()
        Start()
        AddRows(files)
        ' The host is hidden first, so the open must make it visible again. The second open, with
        ' A also open, activates B without opening it again, and the document count stays 2.
        app.Visible = False
        SelectRows("B.slddrw")
        main.m23.PerformClick()
        Assert.True(app.Visible)
        Assert.Equal("B.slddrw", CType(app.ActiveDoc, ModelDoc2).GetTitle())
        app.Open(files(0))
        main.m23.PerformClick()
        Assert.Equal(2, app.Documents.Count)
        Assert.Equal("B.slddrw", CType(app.ActiveDoc, ModelDoc2).GetTitle())
    End Sub

    <Fact>
    Public Sub UnreadableDrawingIsNotOpenedAndLaterSelectedRowsAreLeft()
        Dim files = ThreeDrawings()
        ' A is emptied so it cannot be opened; after its message, B, selected later, is not opened
        ' either, and the host has no documents.
        File.WriteAllText(files(0), "")
        Start()
        AddRows(files)
        SelectRows("A.slddrw", "B.slddrw")
        Using closer = Choose(main.m23)
            Assert.Contains("ファイルが開けません", closer.AllText)
        End Using
        Assert.Empty(app.Documents)
    End Sub

    '---- printing
    <Fact>
    Public Sub PrintIsNotOfferedForAnEmptyListAndItsOwnCheckAsksForFiles()
        Start()
        ' With an empty list, m19 and toolbar item 8 are disabled, so the click handler is called
        ' through reflection to reach its own check.
        Assert.False(main.m19.Enabled)
        Assert.False(main.Toolbar1.Items(8).Enabled)
        Using closer As New ModalCloser()
            GetType(Frm_初期画面).GetMethod("m19_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(main, {main.m19, EventArgs.Empty})
            Assert.Contains("ファイルを選択して下さい。", closer.AllText)
        End Using
    End Sub

    <Fact>
    Public Sub PrintRunLogsEachDrawingsFirstFailingSheetAndMarksTheRowsNg()
        Start()
        AddRows(ThreeDrawings())
        ' Each drawing logs only its first failing sheet, so A's two sheets give one line. With
        ' Yes to the failure prompt, the log's name reaches the shell log, unlike the run answered
        ' No below, where that file stays empty.
        Using closer = Print(Sub(d) d.BGCheck.Checked = True, DialogResult.Yes)
            Assert.Contains("印刷に失敗したファイルがあります。", closer.AllText)
        End Using
        Assert.Equal({"!A.slddrw Sheet1　A3　;プリンタが設定されていません",
                      "!B.slddrw Sheet1　A4P　;プリンタが設定されていません",
                      "!C.slddrw Sheet1　;シートサイズに対応する印刷設定がありません"}, LogLines())
        Assert.Equal({"NG", "NG", "NG"}, Results())
        Assert.Empty(app.Documents)
        Assert.True(app.GetUserPreferenceToggle(90))
        Assert.True(app.GetUserPreferenceToggle(159))
        Assert.False(app.GetUserPreferenceToggle(610))
        Assert.Contains("連続印刷.log", File.ReadAllText(shellLog))
        Assert.False(main.T_Msg.Visible)
    End Sub

    <Fact>
    Public Sub SlotChecksComeInTurnAndAUserSizeMapsToItsSlot()
        ' Slot values are put in the ini before the window loads, and the A3 printer shows in
        ' DevCombo4. PUser2 maps 841*594 to A1, which is why C is tried as A1.
        SetIni("A3DeviceNAME=Plotter", "A4PDeviceNAME=NoSuchPrinter", "A4PPaperSize=A4", "A1DeviceNAME=NoSuchPrinter", "PUser2=841*594,A1")
        Start()
        AddRows(ThreeDrawings())
        Print(Sub(d) Assert.Equal("Plotter", d.DevCombo4.Text)).Dispose()
        ' No paper for A3; A4P has paper, but no printer of that name is installed; C's user size is A1's.
        Assert.Equal({"!A.slddrw Sheet1　A3　;用紙サイズが設定されていません",
                      "!B.slddrw Sheet1　A4P　;プリンタがインストールされていません",
                      "!C.slddrw Sheet1　A1　;用紙サイズが設定されていません"}, LogLines())
    End Sub

    <Fact>
    Public Sub MissingUnreadableAndFolderlessRowsAreNgAndTheActiveSheetIsTheOneTried()
        Dim files = ThreeDrawings()
        ' A's active sheet is set to Sheet2 and the settings choose the active-sheet option, so
        ' Sheet2 (A1) is the sheet tried. B is then deleted, C emptied, and a row with no folder
        ' added.
        File.AppendAllText(files(0), "[Document]" & vbLf & "ActiveSheet=Sheet2" & vbLf)
        Start()
        AddRows(files)
        File.Delete(files(1))
        File.WriteAllText(files(2), "")
        main.ListView1.Items.Add(New ListViewItem({"X", "", ""}))
        Print(Sub(d) d.OptSheet2.Checked = True, DialogResult.No).Dispose()
        Dim folder = dir.Replace("/", "\")
        Assert.Equal({"!A.slddrw Sheet2　A1　;プリンタが設定されていません",
                      "! " & folder & "\B.slddrw　;その図面は移動または削除されています",
                      "!C.slddrw　;図面ファイルが開けません。ファイルのバージョンを確認して下さい"}, LogLines())
        ' The row without a folder is not printed: NG, where it used to take the previous row's result.
        Assert.Equal({"NG", "NG", "NG", "NG"}, Results())
        Assert.Equal("", File.ReadAllText(shellLog))
        ' The sheet option is saved as PSheet even though the run failed.
        Assert.Equal("1", IniValue("PSheet"))
    End Sub

    <KitTestPrinterFact>
    Public Sub PrintOnAnInstalledPrinterSetsUpTheSheetAndPrintsIt()
        ' Every A4P slot option is set so its effect shows in the host's print log; UpDown1 sets 2
        ' copies, and the log line's tab-separated fields are compared whole.
        SetIni("A4PDeviceNAME=KitTest", "A4PPaperSize=Letter", "A4PPaperBin=Tray2", "A4PFit=1", "A4Pscale=50", "A4PColor=2", "A4PHighQr=1")
        Environment.SetEnvironmentVariable(SwDocument.PrintLogSetting, Path.Combine(dir, "print.log"))
        Start()
        AddRows(Drawing("B.slddrw", "Sheet1:7"))
        Using closer = Print(Sub(d) d.UpDown1.Value = 2, DialogResult.No)
            Assert.Contains("印刷正常終了", closer.AllText)
        End Using
        Assert.Equal({"B.slddrw Sheet1　;OK"}, LogLines())
        Assert.Equal({"OK"}, Results())
        ' Letter is paper kind 1; the queue's trays are custom sources (257 on).
        Assert.Equal({"Printer=KitTest", "Document=" & dir.Replace("/", "\") & "\B.slddrw", "Sheet=Sheet1", "Copies=2", "Collate=0", "PrintFile=",
                      "PaperSize=1", "PaperSource=257", "Orientation=1", "ScaleToFit=0", "Scale2=50", "DrawingColor=3", "HighQuality=1", "UsePageSetup=2"},
                     File.ReadAllLines(Path.Combine(dir, "print.log")).Single().Split(CChar(vbTab)))
    End Sub

    <Fact>
    Public Sub SaveSettingsWritesEveryOptionWithoutPrinting()
        Start()
        AddRows(ThreeDrawings())
        ' Command3 saves the settings without printing: each control's value reaches its ini key,
        ' no print log is created, and no drawing is opened.
        Choose(main.m19, Settings(Sub(d)
                                      d.DevCombo2.Text = "Office"
                                      d.SizCombo2.Text = "A1"
                                      d.TorCombo2.Text = "Auto"
                                      d.UpDown1.Value = 3
                                      d.GRCheck.Checked = True
                                      d.ZOCheck.Checked = False
                                      d.CheckOpen.Checked = True
                                  End Sub, "Command3")).Dispose()
        Assert.Equal({"Office", "A1", "Auto", "3", "1", "0", "1"}, {"A1DeviceNAME", "A1PaperSize", "A1PaperBin", "PBSuu", "PGrid", "PZone", "PDraw"}.Select(AddressOf IniValue))
        Assert.False(File.Exists(logPath))
        Assert.Empty(app.Documents)
    End Sub

    <Fact>
    Public Sub ChoosingAPrinterEmptiesThatSlotsPaperAndTrayOnly()
        SetIni("A0PaperSize=A0", "A0PaperBin=Roll", "A1PaperSize=A1")
        Start()
        AddRows(ThreeDrawings())
        ' A new printer is added to slot A0's list and selected, which empties A0's paper and tray
        ' boxes while A1's paper keeps its value; the save then writes exactly that.
        Choose(main.m19, Settings(Sub(d)
                                      d.DevCombo1.Items.Add("Plotter")
                                      d.DevCombo1.SelectedIndex = d.DevCombo1.Items.Count - 1
                                      Assert.Equal({"", "", "A1"}, {d.SizCombo1.Text, d.TorCombo1.Text, d.SizCombo2.Text})
                                  End Sub, "Command3")).Dispose()
        Assert.Equal({"Plotter", "", "", "A1"}, {"A0DeviceNAME", "A0PaperSize", "A0PaperBin", "A1PaperSize"}.Select(AddressOf IniValue))
    End Sub

    <Fact>
    Public Sub DetailSettingsOfASlotReachTheIniWithTheNextSave()
        SetIni("A1scale=80")
        Start()
        AddRows(ThreeDrawings())
        ' The A1 details dialog opens with the ini's scale of 80; the values chosen here are
        ' written to the ini only by the save that follows.
        Dim details As Action(Of Form) = Sub(f)
                                             Dim s = CType(f, FrmPrSyosai)
                                             Assert.Equal("印刷詳細設定-A1", s.Text)
                                             Assert.Equal(80D, s.UpDown1.Value)
                                             s.Opt_Scl2.Checked = True
                                             s.UpDown1.Value = 75
                                             s.Opt_Color3.Checked = True
                                             s.CB_HQ.Checked = True
                                             s.cmd_OK.PerformClick()
                                         End Sub
        Choose(main.m19, Settings(Sub(d) d.Cmd_Syosai2.PerformClick(), "Command3"), details).Dispose()
        Assert.Equal({"1", "75", "2", "1"}, {"A1Fit", "A1scale", "A1Color", "A1HighQr"}.Select(AddressOf IniValue))
    End Sub

    <Fact>
    Public Sub UserSizesAreCheckedThenWrittenForEachRow()
        Start()
        AddRows(ThreeDrawings())
        ' The first user-size dialog gets a non-numeric width; its error message is answered with
        ' OK before the second dialog gets valid values.
        Dim wrong As Action(Of Form) = Sub(f)
                                           Dim u = CType(f, FrmUserSize)
                                           u.TextW1.Text = "84a"
                                           u.cmd_OK.PerformClick()
                                       End Sub
        Dim sizes As Action(Of Form) = Sub(f)
                                           Dim u = CType(f, FrmUserSize)
                                           u.TextW1.Text = "841"
                                           u.TextH1.Text = "594"
                                           u.YSCombo1.Text = "A1"
                                           u.cmd_OK.PerformClick()
                                       End Sub
        Using closer = Choose(main.m19, Settings(Sub(d)
                                                     d.Command2.PerformClick()
                                                     d.Command2.PerformClick()
                                                 End Sub, "CancelCmd"), wrong, DialogResult.OK, sizes)
            Assert.Contains("シートサイズ横に数字以外が入力されています", closer.AllText)
        End Using
        ' The first user size is written as "841*594,A1" and the untouched second as "*,", even
        ' though the settings dialog ends with CancelCmd.
        Assert.Equal({"841*594,A1", "*,"}, {"PUser1", "PUser2"}.Select(AddressOf IniValue))
    End Sub

    <Fact>
    Public Sub ExitClosesTheWindow()
        Start()
        ' The exit item hides the window.
        main.m18.PerformClick()
        Assert.False(main.Visible)
    End Sub
End Class

''' <summary>A Fact that needs the CUPS printer KitTest, skipped where none is installed (.ci/run sets it up and stops without it).</summary>
Public Class KitTestPrinterFactAttribute
    Inherits FactAttribute

    Public Sub New()
        ' Without an installed printer named KitTest, Skip is set, so the test is reported as
        ' skipped rather than failed.
        If Not Printing.PrinterSettings.InstalledPrinters.Cast(Of String).Contains("KitTest") Then Skip = "no CUPS printer KitTest (.ci/run sets it up)"
    End Sub
End Class
