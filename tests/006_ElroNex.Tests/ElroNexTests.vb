Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports SolidWorks.Interop.sldworks
Imports ElroNex

' The component editor (構成編集) on an assembly written for the host stand-in:
' Top = Plate-1, Sub-1 (Pin-1, Pin-2), Bolt-1 (configuration Long), Bolt-2 (hidden).
Public Class ElroNexTests
    Implements IDisposable

    ''' <summary>
    ''' A per-instance folder named with a fresh GUID keeps the written assembly files of different
    ''' tests apart.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "elronex-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly app As New SldWorksApp()
    ''' <summary>
    ''' Top.SLDASM as opened by the constructor; tests edit its sections before listing and inspect
    ''' them after each job.
    ''' </summary>
    Private ReadOnly top As SwDocument
    ''' <summary>
    ''' The list dialog caught by OpenList; Dispose hides it so no modeless form outlives its test.
    ''' </summary>
    Private frm As F_BList

    Public Sub New()
        Directory.CreateDirectory(dir)
        Write("Plate.SLDPRT", "[Configuration Default]")
        ' Bolt and Nut both offer Long, so replacing Bolt-1 (set to Long) with Nut can keep that
        ' configuration, while Plate lacks Long for the red-row test.
        Write("Bolt.SLDPRT", "[Configuration Default]", "[Configuration Long]")
        Write("Pin.SLDPRT", "[Configuration Default]")
        Write("Nut.SLDPRT", "[Configuration Default]", "[Configuration Long]")
        Write("Sub.SLDASM", "[Configuration Default]", Comp("Pin-1", "Pin.SLDPRT"), Comp("Pin-2", "Pin.SLDPRT"))
        ' Section order here is the tree order the list follows: Plate-1, Sub-1 with its two pins,
        ' Bolt-1 on Long, and Bolt-2 hidden through Visible=0.
        Write("Top.SLDASM", "[Configuration Default]", "[Feature Boss-Extrude1]", Comp("Plate-1", "Plate.SLDPRT"), Comp("Sub-1", "Sub.SLDASM"),
              Comp("Bolt-1", "Bolt.SLDPRT") & vbLf & "Configuration=Long", Comp("Bolt-2", "Bolt.SLDPRT") & vbLf & "Visible=0")
        ' The assembly is opened only after every file it refers to exists.
        top = app.Open(Path.Combine(dir, "Top.SLDASM"))
        MdlCADTOOL.swApplication = app
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If frm IsNot Nothing Then frm.Hide()
        ' The version test sets this process-wide variable without its own cleanup; clearing it
        ' here keeps later tests on the default revision.
        Environment.SetEnvironmentVariable(SldWorksApp.RevisionSetting, Nothing)
        Directory.Delete(dir, True)
    End Sub

    Private Sub Write(ByVal name As String, ByVal ParamArray lines() As String)
        File.WriteAllText(Path.Combine(dir, name), String.Join(vbLf, lines))
    End Sub

    Private Function Comp(ByVal name As String, ByVal file As String) As String
        ' Component paths are absolute, built from this test's folder, so the host finds the
        ' referenced files wherever the folder is.
        Return "[Component " & name & "]" & vbLf & "Path=" & Path.Combine(dir, file)
    End Function

    Private Function Doc(ByVal name As String) As SwDocument
        ' Looks up an already open document by full path, used to check edits made inside
        ' Sub.SLDASM.
        Return app.FindDocument(Path.Combine(dir, name))
    End Function

    ''' <summary>Runs the listing job; the dialog is then shown again modeless, so that its buttons can be pressed.</summary>
    Private Function OpenList() As F_BList
        ' The listing job shows F_BList modally; the callback keeps the form and ends ShowDialog
        ' with Cancel, so Part_Syutoku returns and the same filled form can then be shown
        ' modeless.
        Using New ModalCloser(New Action(Of Form)(Sub(f)
                                                      frm = CType(f, F_BList)
                                                      f.DialogResult = DialogResult.Cancel
                                                  End Sub))
            MdlCADTOOL.Part_Syutoku()
        End Using
        frm.Show()
        Return frm
    End Function

    Private Function Rows() As List(Of String)
        ' Each row becomes its sub-item texts joined by "|"; the assertions read column 1 as tree
        ' level, 3 as state, 4 as visibility, 5 as configuration and 6 as instance name.
        Return frm.ListView1.Items.Cast(Of ListViewItem).Select(Function(it) String.Join("|", it.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))).ToList()
    End Function

    Private Sub Tick(ByVal ParamArray instances() As String)
        For Each it As ListViewItem In frm.ListView1.Items
            ' Every row is set, so rows not named lose any earlier tick.
            it.Checked = instances.Contains(it.SubItems(6).Text)
        Next
    End Sub

    Private Function Ticked() As List(Of String)
        Return frm.ListView1.Items.Cast(Of ListViewItem).Where(Function(it) it.Checked).Select(Function(it) it.SubItems(6).Text).ToList()
    End Function

    Private Function Section(ByVal d As SwDocument, ByVal name As String) As DocSection
        ' Searches one document only; components of a sub-assembly live in that sub-assembly's own
        ' file.
        Return d.Data.Find("Component", name)
    End Function

    <Fact>
    Public Sub ListJobShowsTheTreeWithLevelStateVisibilityAndConfiguration()
        OpenList()
        ' Rows go depth-first: the pins follow Sub-1 at level 2, Bolt-1 shows Long and Bolt-2
        ' shows 非表示.
        Assert.Equal({"Plate.SLDPRT|1|1|通常|表示|Default|Plate-1",
                      "Sub.SLDASM|1|1|通常|表示|Default|Sub-1",
                      "Pin.SLDPRT|2|1|通常|表示|Default|Pin-1",
                      "Pin.SLDPRT|2|2|通常|表示|Default|Pin-2",
                      "Bolt.SLDPRT|1|1|通常|表示|Long|Bolt-1",
                      "Bolt.SLDPRT|1|2|通常|非表示|Default|Bolt-2"}, Rows())
        ' strBlist holds each file's base name once, in order of first appearance in the tree.
        Assert.Equal({"Plate", "Sub", "Pin", "Bolt"}, MdlCADTOOL.strBlist)
    End Sub

    <Fact>
    Public Sub ListFollowsTheFeatureTreeAndSkipsTheInsideOfSuppressedSubAssemblies()
        Dim data = top.Data
        Dim bolt = Section(top, "Bolt-2")
        ' Moving Bolt-2 ahead of Plate-1 in the file changes the tree order the list must follow.
        data.Sections.Remove(bolt)
        data.Sections.Insert(data.Sections.IndexOf(Section(top, "Plate-1")), bolt)
        ' Suppression 0 shows as 抑制 and hides the pins inside Sub-1; 1 shows as ライトウェイト, and the
        ' state test reads 4 as 完全にライトウェイト.
        Section(top, "Sub-1").SetValue("Suppression", "0")
        Section(top, "Bolt-1").SetValue("Suppression", "1")
        OpenList()
        Assert.Equal({"Bolt-2|非表示", "Plate-1|表示", "Sub-1|非表示", "Bolt-1|表示"},
                     Rows().Select(Function(r) r.Split("|"c)(6) & "|" & r.Split("|"c)(4)))
        Assert.Equal({"通常", "通常", "抑制", "ライトウェイト"}, Rows().Select(Function(r) r.Split("|"c)(3)))
    End Sub

    <Fact>
    Public Sub SelectingRowsSelectsTheComponentsInTheHost()
        OpenList()
        ' Row 3 is Pin-2 inside Sub-1 and row 4 is Bolt-1; the nested one is selected through its
        ' path Sub-1@Top/Pin-2@Sub.
        frm.ListView1.Items(3).Selected = True
        frm.ListView1.Items(4).Selected = True
        Assert.Equal({"Sub-1@Top/Pin-2@Sub", "Bolt-1@Top"}, top.Selection.Select(Function(s) s.Value))
        Assert.Equal("Sub-1/Pin-2", CType(top.GetSelectedObject6(1, 0), Component2).Name)
    End Sub

    <Theory>
    <InlineData("equal", "Bolt", "Bolt-1,Bolt-2")>
    <InlineData("Start", "P", "Plate-1,Pin-1,Pin-2")>
    <InlineData("End", "t", "Bolt-1,Bolt-2")>
    <InlineData("include", ".SLDASM", "Sub-1")>
    Public Sub FindTicksByName(ByVal mode As String, ByVal text As String, ByVal expected As String)
        OpenList()
        ' Sub-1 is ticked first so each case shows whether the search replaces earlier ticks.
        Tick("Sub-1")
        ' The option buttons are reached through the form's public properties named Opt_ plus the
        ' mode.
        CType(frm.GetType().GetProperty("Opt_" & mode).GetValue(frm), RadioButton).Checked = True
        frm.Text_BName.Text = text
        frm.Cmd_Kernsaku.PerformClick()
        ' Expected sets: equal "Bolt" takes both bolts, Start "P" Plate and both pins, End "t" the
        ' bolts, include ".SLDASM" only Sub-1; Sub-1 keeps its tick only where it matches.
        Assert.Equal(expected.Split(","c), Ticked())
        Assert.Equal(Color.DodgerBlue, frm.ListView1.Items.Cast(Of ListViewItem).First(Function(it) it.Checked).ForeColor)
    End Sub

    <Fact>
    Public Sub FindWithEmptyTextKeepsTicksExceptInEqualMode()
        OpenList()
        Tick("Sub-1")
        frm.Opt_Start.Checked = True
        ' With empty text, Start mode leaves the ticks as they were, while equal mode below
        ' unticks every row.
        frm.Cmd_Kernsaku.PerformClick()
        Assert.Equal({"Sub-1"}, Ticked())
        frm.Opt_equal.Checked = True
        frm.Cmd_Kernsaku.PerformClick()
        Assert.Empty(Ticked())
    End Sub

    <Fact>
    Public Sub NamePickerListsEachFileOnceAndFillsTheSearchText()
        OpenList()
        Dim listed As List(Of String) = Nothing
        Dim pick As New Action(Of Form)(Sub(f)
                                            Dim lb = CType(f, F_BnameList).LB_Bname
                                            listed = lb.Items.Cast(Of String).ToList()
                                            lb.SelectedItem = "Pin"
                                            CType(f, F_BnameList).Command1.PerformClick()
                                        End Sub)
        Using New ModalCloser(pick)
            ' Cmd_Sansyo is not public, so it is read by reflection with the NonPublic and
            ' Instance flags.
            CType(GetType(F_BList).GetProperty("Cmd_Sansyo", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), Button).PerformClick()
        End Using
        ' The picker lists each base name once, sorted, unlike strBlist, which keeps tree order.
        Assert.Equal({"Bolt", "Pin", "Plate", "Sub"}, listed)
        Assert.Equal("Pin", frm.Text_BName.Text)
    End Sub

    Private Function Replace(ByVal file As String) As Action(Of Form)
        Return Sub(f)
                   Dim r = CType(f, FReplace)
                   r.Text_Replace.Text = file
                   r.Command1.PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub ReplaceJobPutsTheChosenFileInPlaceAtEveryLevel()
        OpenList()
        Tick("Bolt-1", "Pin-1")
        ' Bolt-1 sits in the top assembly and Pin-1 inside Sub.SLDASM, so one replacement reaches
        ' both levels.
        Using New ModalCloser(Replace(Path.Combine(dir, "Nut.SLDPRT")))
            frm.Cmd_Tikan.PerformClick()
        End Using
        Dim nut = Section(top, "Nut-1")
        ' Nut-1 keeps Bolt-1's Long configuration; untouched Bolt-2 stays.
        Assert.Equal("Long", nut.GetValue("Configuration"))
        Assert.EndsWith("Nut.SLDPRT", nut.GetValue("Path"))
        Assert.Null(Section(top, "Bolt-1"))
        Assert.NotNull(Section(Doc("Sub.SLDASM"), "Nut-1"))
        Assert.NotNull(Section(top, "Bolt-2"))
        ' The list was loaded again.
        Assert.Contains("Nut.SLDPRT|2|1|通常|表示|Default|Nut-1", Rows())
        Assert.Contains("Nut.SLDPRT|1|1|通常|表示|Long|Nut-1", Rows())
    End Sub

    <Fact>
    Public Sub ReplaceWithoutAFileChangesNothing()
        OpenList()
        Tick("Bolt-1")
        ' A blank path counts as no file: the component stays and its tick is kept.
        Using New ModalCloser(Replace(" "))
            frm.Cmd_Tikan.PerformClick()
        End Using
        Assert.NotNull(Section(top, "Bolt-1"))
        Assert.Equal({"Bolt-1"}, Ticked())
    End Sub

    <Fact>
    Public Sub DeleteJobAsksOnceAndDeletesAtEveryLevel()
        OpenList()
        Tick("Plate-1", "Pin-2")
        ' Every question is answered Yes; Seen holding one entry shows two ticked rows at
        ' different levels ask only once.
        Using closer As New ModalCloser(DialogResult.Yes)
            frm.Cmd_Sakujyo.PerformClick()
            Assert.Single(closer.Seen)
            Assert.Contains("選択部品削除を実行します。", closer.AllText)
        End Using
        Assert.Null(Section(top, "Plate-1"))
        Assert.Null(Section(Doc("Sub.SLDASM"), "Pin-2"))
        Assert.Equal({"Sub-1", "Pin-1", "Bolt-1", "Bolt-2"}, Rows().Select(Function(r) r.Split("|"c)(6)))
    End Sub

    <Fact>
    Public Sub DeleteAnsweredNoKeepsEverything()
        OpenList()
        Tick("Plate-1")
        Using New ModalCloser(DialogResult.No)
            frm.Cmd_Sakujyo.PerformClick()
        End Using
        Assert.NotNull(Section(top, "Plate-1"))
        ' Answering No leaves all six rows.
        Assert.Equal(6, Rows().Count)
    End Sub

    Private Function Suppress(ByVal opt As String) As Action(Of Form)
        Return Sub(f)
                   ' The option is picked by reflection on the property named opt, then Cmd_OK
                   ' applies it.
                   CType(f.GetType().GetProperty(opt).GetValue(f), RadioButton).Checked = True
                   CType(f, FSuppress).Cmd_OK.PerformClick()
               End Sub
    End Function

    <Theory>
    <InlineData("Opt01", "Suppression", "0", "抑制|非表示")>
    <InlineData("Opt03", "Suppression", "4", "完全にライトウェイト|表示")>
    <InlineData("Opt04", "Visible", "0", "通常|非表示")>
    Public Sub StateJobChangesTheTickedComponents(ByVal opt As String, ByVal key As String, ByVal value As String, ByVal shown As String)
        OpenList()
        Tick("Pin-1", "Bolt-1")
        Using New ModalCloser(Suppress(opt))
            frm.Cmd_Kirikae.PerformClick()
        End Using
        ' Pin-1 lives in Sub.SLDASM, so its section is checked there; Bolt-1 is checked in Top.
        Assert.Equal(value, Section(Doc("Sub.SLDASM"), "Pin-1").GetValue(key))
        Assert.Equal(value, Section(top, "Bolt-1").GetValue(key))
        Dim row = Rows().First(Function(r) r.EndsWith("|Bolt-1")).Split("|"c)
        Assert.Equal(shown, row(3) & "|" & row(4))
    End Sub

    <Fact>
    Public Sub ShowAndUnsuppressBringTheComponentBack()
        ' Plate-1 starts suppressed so Opt02 can be seen bringing it to state 2.
        Section(top, "Plate-1").SetValue("Suppression", "0")
        OpenList()
        Tick("Bolt-2", "Plate-1")
        Using New ModalCloser(Suppress("Opt05"))
            frm.Cmd_Kirikae.PerformClick()
        End Using
        ' Tick resets every row, so only Plate-1 is ticked for the second run.
        Tick("Plate-1")
        Using New ModalCloser(Suppress("Opt02"))
            frm.Cmd_Kirikae.PerformClick()
        End Using
        Assert.False(CType(top.FindComponent("Bolt-2@Top"), Component2).IsHidden(True))
        Assert.Equal("2", Section(top, "Plate-1").GetValue("Suppression"))
        Assert.Contains("Bolt.SLDPRT|1|2|通常|表示|Default|Bolt-2", Rows())
        Assert.Contains("Plate.SLDPRT|1|1|通常|表示|Default|Plate-1", Rows())
    End Sub

    <Fact>
    Public Sub CancelAfterAnEarlierRunKeepsTheTicks()
        OpenList()
        Tick("Bolt-2")
        Using New ModalCloser(Suppress("Opt05"))
            frm.Cmd_Kirikae.PerformClick()
        End Using
        Tick("Plate-1")
        ' Command10 cancels the state dialog; the ticks set after the earlier run must survive it.
        Using New ModalCloser(New Action(Of Form)(Sub(f) CType(f, FSuppress).Command10.PerformClick()))
            frm.Cmd_Kirikae.PerformClick()
        End Using
        Assert.Equal({"Plate-1"}, Ticked())
    End Sub

    ''' <summary>Chooses a configuration; with later, the click waits until the closer is free for the message it opens.</summary>
    Private Function Config(ByVal name As String, ByVal offered As List(Of String), Optional ByVal later As Boolean = False) As Action(Of Form)
        Return Sub(f)
                   Dim c = CType(f, FConfig)
                   offered.AddRange(c.Cb_Config.Items.Cast(Of String))
                   c.Cb_Config.Text = name
                   ' With later, the click is queued on the dialog's loop, so this callback
                   ' returns first and the closer is free to answer the message the click opens.
                   If later Then c.BeginInvoke(New Action(AddressOf c.Command1.PerformClick)) Else c.Command1.PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub ConfigurationJobOffersTheFirstTickedFilesConfigurationsAndSetsThem()
        ' Bolt-1 is lightweight; the configuration job must leave its suppression at 1.
        Section(top, "Bolt-1").SetValue("Suppression", "1")
        OpenList()
        ' Bolt-1 comes first in list order, so the offered names come from Bolt.
        Tick("Bolt-2", "Bolt-1")
        Dim offered As New List(Of String)
        Using closer As New ModalCloser(Config("Long", offered))
            frm.Cmd_Config.PerformClick()
            Assert.DoesNotContain("赤文字", closer.AllText)
        End Using
        Assert.Equal({"Default", "Long"}, offered)
        Assert.Equal("Long", Section(top, "Bolt-2").GetValue("Configuration"))
        Assert.Equal("1", Section(top, "Bolt-1").GetValue("Suppression"))
        ' Row 5 is Bolt-2, updated in place to Long.
        Assert.Equal("Long", frm.ListView1.Items(5).SubItems(5).Text)
    End Sub

    <Fact>
    Public Sub ConfigurationMissingInAFileMarksItsRowRed()
        OpenList()
        Tick("Bolt-1", "Plate-1")
        ' The message opens over the dialog: the closer sees the dialog once more (left alone), then the message.
        Using closer As New ModalCloser(Config("Long", New List(Of String), True), New Action(Of Form)(Sub(f)
                                                                                             End Sub), DialogResult.OK)
            frm.Cmd_Config.PerformClick()
            Assert.Contains("指定されたコンフィギュレーションに変更できなかった構成部品を赤文字で表示しました。", closer.AllText)
        End Using
        ' Plate has no Long, so row 0 (Plate-1) turns red, keeps Default and gets no Configuration
        ' key.
        Assert.Equal(Color.Red, frm.ListView1.Items(0).ForeColor)
        Assert.Equal("Default", frm.ListView1.Items(0).SubItems(5).Text)
        Assert.Equal("", Section(top, "Plate-1").GetValue("Configuration"))
    End Sub

    <Theory>
    <InlineData("Cmd_Tikan")>
    <InlineData("Cmd_Sakujyo")>
    <InlineData("Cmd_Kirikae")>
    <InlineData("Cmd_Config")>
    Public Sub ButtonsWithNothingTickedSaySo(ByVal button As String)
        OpenList()
        Using closer As New ModalCloser()
            CType(GetType(F_BList).GetProperty(button).GetValue(frm), Button).PerformClick()
            ' Seen holds "title | text"; with nothing ticked, each job stops after this one
            ' message.
            Assert.Equal("構成編集ツール | 選択されている構成部品はありません。", closer.Seen.Single())
        End Using
        ' Top still has its four components.
        Assert.Equal(4, top.Data.FindAll("Component").Count)
    End Sub

    <Fact>
    Public Sub AddInIsRefusedByTheLicenceCheckAndItsCommandSaysSo()
        ' The key tree is removed first so the licence check finds nothing stored.
        Registry.CurrentUser.DeleteSubKeyTree("Software\CKIT\BTKIT0010100SWCK2010", False)
        Dim addinPath = GetType(SwAddin).Assembly.Location
        Assert.Equal("Pririmex_SWKousei.dll", Path.GetFileName(addinPath))
        Assert.Equal(2, app.LoadAddIn(addinPath))
        Assert.Empty(app.Menus)
        Using closer As New ModalCloser()
            Dim addin As New SwAddin()
            ' Connecting directly and calling the command still ends in the licence message.
            addin.ConnectToSW(app, 1)
            addin.KouseiHensyu()
            Assert.Contains("ライセンスの取得ができないため実行できません。", closer.AllText)
        End Using
    End Sub

    <Fact>
    Public Sub UnsupportedVersionIsRefusedWithItsMessage()
        Registry.CurrentUser.DeleteSubKeyTree("Software\CKIT\BTKIT0010100SWCK2010", False)
        Environment.SetEnvironmentVariable(SldWorksApp.RevisionSetting, "29.0.0")
        Using closer As New ModalCloser()
            Assert.Equal(2, app.LoadAddIn(GetType(SwAddin).Assembly.Location))
            Assert.Contains("未対応バージョンのため、組込を中止します。", closer.AllText)
        End Using
        ' Even a refused load writes value "99" under the key.
        Assert.NotNull(Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010").GetValue("99"))
    End Sub
End Class
