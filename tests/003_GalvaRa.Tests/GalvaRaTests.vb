Imports System.IO
Imports System.Reflection
Imports SolidWorks.Interop.sldworks

' Drives 003's configuration split dialog (frmMainC) as a user does, behind the licence check (the module's
' swApplication is set as ConnectToSW does), on a part with three configurations made here.
Public Class GalvaRaTests
    Implements IDisposable

    ''' <summary>
    ''' The add-in assembly, through which the module and dialog types are reached by name with
    ''' reflection.
    ''' </summary>
    Private Shared ReadOnly Part As Assembly = GetType(GalvaRa.SwAddin).Assembly
    ''' <summary>
    ''' Each test gets its own folder, named by a new GUID, so tests never share files. Dispose
    ''' removes the folder with its contents.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "galvara-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' A single application object serves each test. The constructor hands it to the add-in, so the
    ''' dialog sees every document opened through it.
    ''' </summary>
    Private ReadOnly app As New SldWorksApp()
    ''' <summary>
    ''' The dialog last opened by Open is kept here, so the helpers can drive it and Dispose can
    ''' close it.
    ''' </summary>
    Private form As Form

    ''' <summary>
    ''' Long nests under Default through its Parent line. The text also holds one file-level
    ''' property, per-configuration PartNo values and five summary entries, and the tests compare
    ''' the outputs with these values.
    ''' </summary>
    Private Const Bracket As String =
        "[Document]" & vbLf & "ActiveConfiguration=Default" & vbLf &
        "[Configuration Default]" & vbLf & "Comment=base" & vbLf & "Description=Standard size" & vbLf &
        "[Configuration Long]" & vbLf & "Parent=Default" & vbLf &
        "[Configuration Short]" & vbLf &
        "[Properties]" & vbLf & "Material=SS400" & vbLf &
        "[Properties Default]" & vbLf & "PartNo=B-100" & vbLf &
        "[Properties Long]" & vbLf & "PartNo=B-101" & vbLf & "Length=200" & vbLf &
        "[Properties Short]" & vbLf & "PartNo=B-102" & vbLf &
        "[Summary]" & vbLf & "0=Bracket" & vbLf & "1=Holder" & vbLf & "2=Tanaka" & vbLf & "3=steel" & vbLf & "4=three sizes" & vbLf

    Public Sub New()
        Directory.CreateDirectory(dir)
        ' The field is Shared, so SetValue takes Nothing as its target. Every dialog opened
        ' afterwards uses this application.
        Part.GetType("GalvaRa.SW_Connection").GetField("swApplication").SetValue(Nothing, app)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The form is disposed only if a test opened it and it has not already gone.
        If form IsNot Nothing AndAlso Not form.IsDisposed Then form.Dispose()
        ' The recursive delete also removes folders that tests make inside dir, such as the one
        ' that blocks a copy.
        Directory.Delete(dir, True)
    End Sub

    '---- helpers
    Private Function Model(Optional ByVal text As String = Bracket, Optional ByVal name As String = "Bracket.sldprt") As SwDocument
        ' The text is written first and then opened, so the new document is the one the dialog
        ' takes as active.
        Dim p = Path.Combine(dir, name)
        File.WriteAllText(p, text)
        Return app.Open(p)
    End Function

    ''' <summary>Opens the dialog on the active document as the menu does (shown modeless here, to drive it).</summary>
    Private Function Open() As Form
        ' The dialog comes from the Shared DefInstance property. It is stored in the field that
        ' Ctl, Click and Dispose use.
        form = CType(Part.GetType("GalvaRa.frmMainC").GetProperty("DefInstance").GetValue(Nothing), Form)
        form.Show()
        ' DoEvents processes the messages queued by showing the form before the test reads its
        ' controls.
        Application.DoEvents()
        Return form
    End Function

    Private Function Ctl(Of T)(ByVal name As String) As T
        ' Controls are read as properties, public or not. A name that is not a property of the
        ' form makes GetProperty return Nothing, and the call then throws.
        Return CType(form.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(form), T)
    End Function

    Private Function Tree() As TreeView
        Return Ctl(Of TreeView)("tvConfig")
    End Function

    Private Function Node(ByVal cfg As String) As TreeNode
        ' Node keys are the configuration name plus ".Sldprt", and the search covers all levels,
        ' so the nested Long is found. Single fails on a missing or repeated key.
        Return Tree().Nodes.Find(cfg & ".Sldprt", True).Single()
    End Function

    ''' <summary>Clicks a node as the user does; its check box is set first when asked.</summary>
    Private Sub Click(ByVal n As TreeNode, Optional ByVal check As Boolean? = Nothing)
        ' The check state is set before the handler runs, so the handler sees it as it would after
        ' a real check-box click.
        If check.HasValue Then n.Checked = check.Value
        ' The public handler is called with the tree as sender and a single left click on the
        ' node.
        form.GetType().GetMethod("treeView1_NodeMouseClick").Invoke(form, New Object() {Tree(), New TreeNodeMouseClickEventArgs(n, MouseButtons.Left, 1, 0, 0)})
    End Sub

    Private Sub ClickCell(ByVal grid As String, ByVal row As Integer)
        ' The cell handler is non-public, so it is looked up with NonPublic. Column 0 with the
        ' given row selects that row.
        form.GetType().GetMethod(grid & "_CellClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, New Object() {Ctl(Of DataGridView)(grid), New DataGridViewCellEventArgs(0, row)})
    End Sub

    Private Function Rows(ByVal grid As String) As List(Of String)
        ' Rows whose first cell is empty are skipped. Each remaining row reads header:name=value
        ' from columns 0 and 2, for example " 1:PartNo=B-101". A property moved to file level is
        ' marked with an arrow, as in "→2:Length=200".
        Return Ctl(Of DataGridView)(grid).Rows.Cast(Of DataGridViewRow)().Where(Function(r) r.Cells(0).Value IsNot Nothing).
            Select(Function(r) CStr(r.HeaderCell.Value) & ":" & CStr(r.Cells(0).Value) & "=" & CStr(r.Cells(2).Value)).ToList()
    End Function

    ''' <summary>Presses 実行 and answers the questions in turn (the confirmation first); returns what was shown.</summary>
    Private Function Execute(ByVal ParamArray answers() As Object) As String
        ' AllText is taken before the closer is disposed, so it holds every message shown during
        ' the click.
        Using closer As New ModalCloser(answers)
            Ctl(Of Button)("cmdExecute").PerformClick()
            Return closer.AllText
        End Using
    End Function

    Private Function Output(ByVal name As String) As DocFile
        Return DocFile.Load(Path.Combine(dir, name))
    End Function

    Private Shared Function Configs(ByVal d As DocFile) As String
        ' The configuration names are joined in file order; the source gives "Default,Long,Short".
        Return String.Join(",", d.FindAll("Configuration").Select(Function(s) s.Name))
    End Function

    Private Shared Function Props(ByVal d As DocFile, Optional ByVal cfg As String = "") As String
        ' An empty cfg selects the file-level section. A missing section gives "", which is how
        ' tests see that every property left a configuration.
        Dim s = d.Find("Properties", cfg)
        Return If(s Is Nothing, "", String.Join(",", s.Lines.Select(Function(kv) kv.Key & "=" & kv.Value)))
    End Function

    '---- jobs
    <Fact>
    Public Sub SplitWritesOneFilePerTickedConfigurationWithItsPropertiesAndSummary()
        Model()
        Open()
        ' Long is absent from the top level because its Parent puts it under Default. Node text is
        ' configuration[title].
        Assert.Equal({"Default[Bracket]", "Short[Bracket]"}, Tree().Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        Assert.Equal("Long[Bracket]", Node("Default").Nodes(0).Text)
        ' The output folder starts as the source's folder, shown with backslashes.
        Assert.Equal(dir.Replace("/", "\"), Ctl(Of TextBox)("txtOutFolder").Text)
        Assert.Equal("Bracket", Ctl(Of TextBox)("txtTitle").Text)
        ' Ticking the root ticks every configuration, including the nested Long, so three files
        ' are expected.
        Click(Tree().Nodes(0), True)
        Dim shown = Execute(DialogResult.Yes)
        Assert.Contains("新規出力3件:Default.sldprt  Long.sldprt  Short.sldprt", shown)
        For Each c In {"Default", "Long", "Short"}
            ' Each output holds only its own configuration, along with the file-level properties
            ' and the whole summary.
            Dim d = Output(c & ".sldprt")
            Assert.Equal(c, Configs(d))
            Assert.Equal("Material=SS400", Props(d))
            Assert.Equal("three sizes", d.Find("Summary").GetValue("4"))
        Next
        Assert.Equal("PartNo=B-101,Length=200", Props(Output("Long.sldprt"), "Long"))
        ' Configuration values other than properties, such as Description, are copied with the
        ' configuration.
        Assert.Equal("Standard size", Output("Default.sldprt").Find("Configuration", "Default").GetValue("Description"))
        ' The source is left as it was, active again and locked while the dialog is open.
        Assert.Equal("Default,Long,Short", Configs(DocFile.Load(Path.Combine(dir, "Bracket.sldprt"))))
        Assert.Equal("Bracket.sldprt", CType(app.ActiveDoc, ModelDoc2).GetTitle())
        Assert.True(CType(app.ActiveDoc, SwDocument).Locked)
        form.Close()
        Assert.False(CType(app.ActiveDoc, SwDocument).Locked)
    End Sub

    <Fact>
    Public Sub ConfigurationWhoseCopyCannotBeWrittenIsSkippedWithOneMessage()
        Model()
        Open()
        ' A folder that stands under the copy's name: the copy cannot be written.
        Directory.CreateDirectory(Path.Combine(dir, "Long.sldprt"))
        ' Setting Checked alone, without the click handler, is enough for the run to include Long.
        Node("Long").Checked = True
        Dim shown = Execute(DialogResult.Yes)
        Assert.Contains("出力フォルダへのコピーに失敗しました", shown)
        Assert.DoesNotContain("At Line", shown)
        ' After the failed copy, the source is still the active document.
        Assert.Equal("Bracket.sldprt", CType(app.ActiveDoc, ModelDoc2).GetTitle())
    End Sub

    <Fact>
    Public Sub PropertiesMoveToFileLevelForOneConfigurationOrAll()
        Model()
        Open()
        Click(Node("Long"))
        ' Only Long's own properties are listed, numbered from 1 in the row header.
        Assert.Equal({" 1:PartNo=B-101", " 2:Length=200"}, Rows("fgConfigProp"))
        ' Row 1 is Length. Moving it leaves PartNo in the configuration and adds Length after
        ' Material at file level.
        ClickCell("fgConfigProp", 1)
        Ctl(Of Button)("cmdConfigToUserDef").PerformClick()
        Assert.Equal({" 1:PartNo=B-101"}, Rows("fgConfigProp"))
        Assert.Equal({" 1:Material=SS400", "→2:Length=200"}, Rows("fgUserDefProp"))
        ' PartNo for every configuration at once.
        ClickCell("fgConfigProp", 0)
        ' With CAllUD ticked, the selected PartNo is moved out of every configuration, and each
        ' keeps its own value, as Short's list shows.
        Ctl(Of CheckBox)("CAllUD").Checked = True
        Ctl(Of Button)("cmdConfigToUserDef").PerformClick()
        Click(Node("Short"))
        Assert.Equal({" 1:Material=SS400", "→2:PartNo=B-102"}, Rows("fgUserDefProp"))
        Click(Tree().Nodes(0), True)
        Execute(DialogResult.Yes)
        ' Promoted values come after Material in the file-level section of each output, and Long's
        ' own section ends up empty.
        Assert.Equal("Material=SS400,PartNo=B-101,Length=200", Props(Output("Long.sldprt")))
        Assert.Equal("", Props(Output("Long.sldprt"), "Long"))
        Assert.Equal("Material=SS400,PartNo=B-102", Props(Output("Short.sldprt")))
    End Sub

    <Fact>
    Public Sub PromotedPropertiesGoBackToTheConfiguration()
        Model()
        Open()
        Click(Node("Long"))
        ' Clicking row 0 and then row 1 leaves both rows selected, so a single press moves both;
        ' they are numbered 2 and 3 at file level.
        ClickCell("fgConfigProp", 0)
        ClickCell("fgConfigProp", 1)
        Ctl(Of Button)("cmdConfigToUserDef").PerformClick()
        Assert.Equal({" 1:Material=SS400", "→2:PartNo=B-101", "→3:Length=200"}, Rows("fgUserDefProp"))
        ' The file-level page is shown before its row is picked and moved back.
        Ctl(Of TabControl)("tabProperty").SelectedIndex = 1
        ' Row 2 is Length, the third file-level row.
        ClickCell("fgUserDefProp", 2)
        Ctl(Of Button)("cmdUserDefToConfig").PerformClick()
        Assert.Equal({" 1:Length=200"}, Rows("fgConfigProp"))
        Assert.Equal({" 1:Material=SS400", "→2:PartNo=B-101"}, Rows("fgUserDefProp"))
        Node("Long").Checked = True
        Execute(DialogResult.Yes)
        Assert.Equal("Material=SS400,PartNo=B-101", Props(Output("Long.sldprt")))
        ' Only Length goes back into Long's configuration section in the output, and PartNo stays
        ' at file level.
        Assert.Equal("Length=200", Props(Output("Long.sldprt"), "Long"))
    End Sub

    <Fact>
    Public Sub RenamedOutputFileHoldsTheConfigurationUnderTheNewName()
        Model()
        Open()
        Click(Node("Short"), True)
        ' The name is typed without an extension. After cmdModify, the node shows it after an
        ' arrow.
        Ctl(Of TextBox)("txtOutputFilename").Text = "Bracket-S"
        Ctl(Of Button)("cmdModify").PerformClick()
        Assert.Equal("Short[Bracket] → Bracket-S", Node("Short").Text)
        Dim shown = Execute(DialogResult.Yes)
        Assert.Contains("新規出力1件:Bracket-S.sldprt", shown)
        Dim d = Output("Bracket-S.sldprt")
        ' The output's configuration takes the new name too, and its properties move under that
        ' name.
        Assert.Equal("Bracket-S", Configs(d))
        Assert.Equal("PartNo=B-102", Props(d, "Bracket-S"))
        ' No file is written under the old configuration name.
        Assert.False(File.Exists(Path.Combine(dir, "Short.sldprt")))
        ' An empty name puts the node back.
        Click(Node("Short"))
        ' Clicking the node again puts its set name back into the box, ready for clearing.
        Assert.Equal("Bracket-S", Ctl(Of TextBox)("txtOutputFilename").Text)
        Ctl(Of TextBox)("txtOutputFilename").Text = ""
        Ctl(Of Button)("cmdModify").PerformClick()
        Assert.Equal("Short[Bracket]", Node("Short").Text)
    End Sub

    <Theory>
    <InlineData("a/b")>
    <InlineData("a*b")>
    <InlineData("a@b")>
    Public Sub RenameRefusesInvalidCharacters(ByVal name As String)
        Model()
        Open()
        Click(Node("Short"))
        Ctl(Of TextBox)("txtOutputFilename").Text = name
        Using closer As New ModalCloser()
            Ctl(Of Button)("cmdModify").PerformClick()
            Assert.Contains("ファイル名に不正な文字が含まれています", closer.AllText)
        End Using
        Assert.Equal("Short[Bracket]", Node("Short").Text)
    End Sub

    <Fact>
    Public Sub OutputFolderIsChosenInTheFolderDialog()
        Model()
        Open()
        Dim other = Path.Combine(dir, "out")
        Directory.CreateDirectory(other)
        ' The first dialog is answered by the action. It reads the FolderBrowserDialog from the
        ' hosting form's private owner field, sets the path and returns OK. The second dialog gets
        ' Cancel, which must leave the chosen folder in place.
        Using closer As New ModalCloser(New Action(Of Form)(Sub(f)
                                                               Dim dlg = CType(f.GetType().GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), FolderBrowserDialog)
                                                               dlg.SelectedPath = other
                                                               f.DialogResult = DialogResult.OK
                                                           End Sub), DialogResult.Cancel)
            Ctl(Of Button)("cmdOutFolder").PerformClick()
            Ctl(Of Button)("cmdOutFolder").PerformClick()
        End Using
        Assert.Equal(other, Ctl(Of TextBox)("txtOutFolder").Text)
        Node("Default").Checked = True
        Execute(DialogResult.Yes)
        ' The output is written to the chosen folder and not to the source's folder.
        Assert.Equal("Default", Configs(DocFile.Load(Path.Combine(other, "Default.sldprt"))))
    End Sub

    <Fact>
    Public Sub RootTicksAndUnticksTheWholeTreeAndAnUntickedNodeUnticksTheRoot()
        Model()
        Open()
        Dim all = {Tree().Nodes(0), Node("Default"), Node("Long"), Node("Short")}
        ' Ticking the root through the handler ticks every node, nested ones included.
        Click(Tree().Nodes(0), True)
        Assert.All(all, Sub(n) Assert.True(n.Checked))
        ' Unticking one child unticks the root but leaves its siblings ticked.
        Click(Node("Long"), False)
        Assert.False(Tree().Nodes(0).Checked)
        Assert.True(Node("Short").Checked)
        Click(Tree().Nodes(0), False)
        Assert.All(all, Sub(n) Assert.False(n.Checked))
        ' With nothing ticked, the run stops with a message instead of writing.
        Assert.Contains("チェックが付いていません", Execute(DialogResult.Yes))
    End Sub

    '---- checks
    <Fact>
    Public Sub NothingIsWrittenWhenTheConfirmationIsDeclinedOrTheFolderIsWrong()
        Model()
        Open()
        Click(Tree().Nodes(0), True)
        ' Declining the confirmation stops the run. The next two runs fail on a folder that is
        ' only a space and on a folder that does not exist.
        Assert.Contains("分解を行います。よろしいですか？", Execute(DialogResult.No))
        Ctl(Of TextBox)("txtOutFolder").Text = " "
        Assert.Contains("出力フォルダが指定されていません", Execute(DialogResult.Yes))
        Ctl(Of TextBox)("txtOutFolder").Text = Path.Combine(dir, "missing")
        Assert.Contains("指定されたフォルダは存在しません", Execute(DialogResult.Yes))
        ' Only the source remains after all three attempts.
        Assert.Equal({"Bracket.sldprt"}, Directory.GetFiles(dir).Select(Function(f) Path.GetFileName(f)))
    End Sub

    <Fact>
    Public Sub PartWithADesignTableIsRefused()
        ' An empty DesignTable section appended to the text is enough for the part to be refused.
        Model(Bracket & "[DesignTable]" & vbLf)
        Open()
        Click(Tree().Nodes(0), True)
        Assert.Contains("設計テーブルがあるファイルは対象外のため処理できません。", Execute(DialogResult.Yes))
        Assert.Single(Directory.GetFiles(dir))
    End Sub

    <Fact>
    Public Sub OutputNamedAsTheSourceOrTwiceIsRefused()
        Model()
        Open()
        Click(Node("Short"), True)
        ' "BRACKET" against the source Bracket.sldprt is refused, so the name comparison ignores
        ' case.
        Ctl(Of TextBox)("txtOutputFilename").Text = "BRACKET"
        Ctl(Of Button)("cmdModify").PerformClick()
        Assert.Contains("元の部品ファイル名と同名のコンフィギュレーションは分解できません。", Execute(DialogResult.Yes))
        ' No other node was clicked, so the rename still applies to Short. Naming it Long while
        ' Long is also ticked gives two outputs called Long.sldprt.
        Ctl(Of TextBox)("txtOutputFilename").Text = "Long"
        Ctl(Of Button)("cmdModify").PerformClick()
        Click(Node("Long"), True)
        Assert.Contains("同名の出力ファイル名が存在するため分解できません。", Execute(DialogResult.Yes))
        Assert.Single(Directory.GetFiles(dir))
    End Sub

    <Fact>
    Public Sub ExistingOutputIsOverwrittenOrKeptAsAnsweredOnceForAll()
        Model()
        Open()
        Click(Tree().Nodes(0), True)
        ' A first run writes all three files. Each is then replaced by a file holding only a
        ' configuration named Old.
        Execute(DialogResult.Yes)
        For Each c In {"Default", "Long", "Short"}
            File.WriteAllText(Path.Combine(dir, c & ".sldprt"), "[Configuration Old]" & vbLf)
        Next
        ' "No" to the first question keeps every file, also the nested configuration's.
        Dim shown = Execute(DialogResult.Yes, DialogResult.No)
        ' The question names the first clash, Default.sldprt, and its single answer covers all
        ' three files.
        Assert.Contains("すでに同じコンフィギュレーション名(Default.sldprt)のファイルがあります", shown)
        Assert.Contains("未出力3件:Default.sldprt  Long.sldprt  Short.sldprt", shown)
        Assert.All({"Default", "Long", "Short"}, Sub(c) Assert.Equal("Old", Configs(Output(c & ".sldprt"))))
        ' Answering Yes overwrites all three, and they are reported under the overwrite count.
        shown = Execute(DialogResult.Yes, DialogResult.Yes)
        Assert.Contains("上書きコピー3件:Default.sldprt  Long.sldprt  Short.sldprt", shown)
        Assert.All({"Default", "Long", "Short"}, Sub(c) Assert.Equal(c, Configs(Output(c & ".sldprt"))))
    End Sub

    <Fact>
    Public Sub PromotedPropertyThatStandsAtFileLevelIsOverwrittenOnlyIfAskedForInEachRun()
        ' A file-level PartNo is added, so promoting Default's PartNo clashes with it.
        Model(Bracket.Replace("Material=SS400", "Material=SS400" & vbLf & "PartNo=(file)"))
        Open()
        Click(Node("Default"), True)
        ClickCell("fgConfigProp", 0)
        Ctl(Of Button)("cmdConfigToUserDef").PerformClick()
        ' Answering No keeps "(file)" at file level, and Default's PartNo is still dropped from
        ' its configuration section.
        Dim shown = Execute(DialogResult.Yes, DialogResult.No)
        Assert.Contains("既に存在するプロパティを上書きします。よろしいですか？", shown)
        Assert.Equal("Material=SS400,PartNo=(file)", Props(Output("Default.sldprt")))
        Assert.Equal("", Props(Output("Default.sldprt"), "Default"))
        ' The next run asks again.
        File.Delete(Path.Combine(dir, "Default.sldprt"))
        shown = Execute(DialogResult.Yes, DialogResult.Yes)
        Assert.Contains("既に存在するプロパティを上書きします。よろしいですか？", shown)
        ' Answering Yes lets Default's B-100 replace "(file)".
        Assert.Equal("Material=SS400,PartNo=B-100", Props(Output("Default.sldprt")))
    End Sub

    <Fact>
    Public Sub SummaryIsReadWhenConfigurationsOutnumberTheirProperties()
        ' There are three configurations but only C has a properties section. The title is still
        ' read from the summary, and opening shows no message.
        Model("[Configuration A]" & vbLf & "[Configuration B]" & vbLf & "[Configuration C]" & vbLf & "[Properties C]" & vbLf & "PartNo=C-1" & vbLf & "[Summary]" & vbLf & "0=Plate" & vbLf, "Plate.sldprt")
        Using closer As New ModalCloser()
            Open()
            Assert.Empty(closer.Seen)
        End Using
        Assert.Equal("Plate", Ctl(Of TextBox)("txtTitle").Text)
        Node("C").Checked = True
        Execute(DialogResult.Yes)
        Assert.Equal("Plate", Output("C.sldprt").Find("Summary").GetValue("0"))
    End Sub

    <Fact>
    Public Sub DrawingIsRefusedAndTheDialogCloses()
        ' A drawing is made the active document.
        Model("[Sheet Sheet1]" & vbLf, "Bracket.slddrw")
        Using closer As New ModalCloser()
            Open()
            Assert.Contains("コンフィギュレーション分解ツールは使えません", closer.AllText)
        End Using
        ' After the message, the dialog is hidden.
        Assert.False(form.Visible)
    End Sub

    '---- start
    <Fact>
    Public Sub MenuJobAsksForASavedFileThenRefusesWithoutLicence()
        Dim addin As New GalvaRa.SwAddin()
        ' A failed licence makes ConnectToSW return False and add no menus.
        Assert.False(addin.ConnectToSW(app, 1))
        Assert.Empty(app.Menus)
        ' The saved-file check comes before the licence check. With an unsaved new document, only
        ' the save message appears; the licence message shows once a saved part is open.
        app.NewDocument("part.prtdot", 0, 0, 0)
        Using closer As New ModalCloser()
            addin.ConfigResol()
            Assert.Contains("ファイルを保存してから実行してください", closer.AllText)
        End Using
        Model()
        Using closer As New ModalCloser()
            addin.ConfigResol()
            Assert.Contains("ライセンスの取得ができないため実行できません。", closer.AllText)
        End Using
    End Sub

    <Fact>
    Public Sub UnsupportedHostVersionIsRefused()
        ' The tree that remembers a refusal is cleared, so the message cannot be kept silent by an
        ' earlier run.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\TORRILIX\BTKIT0010100SWCK2010", False)
        ' The major number 29 is below the years the add-ins accept.
        Environment.SetEnvironmentVariable(SldWorksApp.RevisionSetting, "29.0.0")
        Try
            Using closer As New ModalCloser()
                Assert.Equal(2, app.LoadAddIn(GetType(GalvaRa.SwAddin).Assembly.Location))
                Assert.Contains("未対応バージョンのため、組込を中止します。", closer.AllText)
            End Using
        Finally
            ' The revision is reset even if an assert fails, because this class's Dispose does not
            ' reset it.
            Environment.SetEnvironmentVariable(SldWorksApp.RevisionSetting, Nothing)
        End Try
    End Sub
End Class
