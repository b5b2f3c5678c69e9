Imports System.IO
Imports Microsoft.Win32
Imports SolidWorks.Interop.sldworks

' Test stand-in for a kit tool whose licence lets it load: it adds one menu item and takes it away again. The tests
' copy this assembly in as the tool EvmeTec; GaldeNix is the real 002 add-in (its licence check refuses).
Public Class LoadingTool
    Implements SolidWorks.Interop.swpublished.SwAddin
    ''' <summary>
    ''' Kept from ConnectToSW so DisconnectFromSW removes the menu from the same host.
    ''' </summary>
    Private sw As SldWorks

    Public Function ConnectToSW(ByVal ThisSW As Object, ByVal Cookie As Integer) As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.ConnectToSW
        sw = ThisSW
        ' The tests see this item as "試験ツール", the text before the @.
        sw.AddMenuItem3(0, Cookie, "試験ツール@ﾕｰﾃｨﾘﾃｨ", -1, "Nothing", "", "", "")
        Return True
    End Function

    Public Function DisconnectFromSW() As Boolean Implements SolidWorks.Interop.swpublished.SwAddin.DisconnectFromSW
        ' The result of RemoveMenu becomes the result of the disconnect.
        Return sw.RemoveMenu(0, "試験ツール@ﾕｰﾃｨﾘﾃｨ", "")
    End Function
End Class

' 015 behind its licence check: the host loads it (ConnectToSW sets Ckit.swApplication, the licence refuses the
' menus), then its menu callbacks are called on the loaded add-in, against a kit laid out beside the test's output.
Public Class SelroLioTests
    Implements IDisposable

    Private Const CkitKey As String = "Software\CKIT\BTKIT0010100SWCK2010"
    Private ReadOnly own As String = GetType(SelroLio.SwAddin).Assembly.Location
    ''' <summary>
    ''' Three GetDirectoryName calls climb from the assembly file to its grandparent folder. For
    ''' example, K\A\B\SelroLio.dll gives K. The tools are laid out there as
    ''' &lt;name&gt;\addins\&lt;name&gt;.dll.
    ''' </summary>
    Private ReadOnly kit As String = Path.GetDirectoryName(Path.GetDirectoryName(Path.GetDirectoryName(own)))
    Private ReadOnly evmeTec As String = Path.Combine(kit, "EvmeTec", "addins", "EvmeTec.dll")
    Private ReadOnly galdeNix As String = Path.Combine(kit, "GaldeNix", "addins", "GaldeNix.dll")
    Private ReadOnly extra As String = Path.Combine(kit, "extra", "X", "addins", "X.dll")
    ''' <summary>
    ''' GetTempFileName creates an empty file. Its path goes into SWNATIVE_SHELL_LOG, and the tests
    ''' read the ShellExecute lines from it.
    ''' </summary>
    Private ReadOnly shellLog As String = Path.GetTempFileName()
    Private ReadOnly app As New SldWorksApp()

    Public Sub New()
        Environment.SetEnvironmentVariable("SWNATIVE_SHELL_LOG", shellLog)
        ' Clearing the key makes the "07" entry and the "02" value come only from this test.
        Registry.CurrentUser.DeleteSubKeyTree(CkitKey, False)
        For Each f In {evmeTec, galdeNix, extra}
            Directory.CreateDirectory(Path.GetDirectoryName(f))
        Next
        ' This test assembly is copied in as EvmeTec.dll. The GaldeNix assembly is copied twice:
        ' once as its own tool, and once as X.dll for the entry RegisterExtra adds.
        File.Copy(GetType(LoadingTool).Assembly.Location, evmeTec, True)
        File.Copy(GetType(GaldeNix.SwAddin).Assembly.Location, galdeNix, True)
        File.Copy(GetType(GaldeNix.SwAddin).Assembly.Location, extra, True)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable(SldWorksApp.RevisionSetting, Nothing)
        Environment.SetEnvironmentVariable("SWNATIVE_SHELL_LOG", Nothing)
        File.Delete(shellLog)
        ' ManualListsTheToolsPresentAndHandsTheChosenManualToTheShell writes this manual into the
        ' kit folder. It is deleted here whether or not that test ran.
        File.Delete(Path.Combine(kit, "穴寸法テキスト編集ツールマニュアル.pdf"))
        For Each d In {"EvmeTec", "GaldeNix", "extra"}
            Directory.Delete(Path.Combine(kit, d), True)
        Next
        For Each t In {GetType(LoadingTool), GetType(GaldeNix.SwAddin)}
            ' Removes the startup keys the settings test writes. False means a key that was never
            ' created is no error.
            Registry.CurrentUser.DeleteSubKeyTree(StartupKey(t), False)
        Next
    End Sub

    '---- helpers
    Private Function Loaded() As SelroLio.SwAddin
        ' 0 is the result of a load that succeeds. AddIns is keyed by path, so the loaded instance
        ' is looked up by own.
        Assert.Equal(0, app.LoadAddIn(own))
        Return CType(app.AddIns(own), SelroLio.SwAddin)
    End Function

    Private Shared Function StartupKey(ByVal t As Type) As String
        ' The key name is the type's GUID in default format, wrapped in braces.
        Return "Software\SolidWorks\AddInsStartup\{" & t.GUID.ToString() & "}"
    End Function

    Private Shared Function Ctl(Of T As Control)(ByVal f As Form, ByVal name As String) As T
        ' Single throws if the name matches no control or more than one.
        Return CType(f.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>Runs a menu callback that shows a dialog; act fills and closes the dialog.</summary>
    Private Function RunDialog(ByVal callback As Action, ByVal act As Action(Of Form)) As ModalCloser
        ' The closer exists before the callback runs, so the dialog the callback shows is answered
        ' by act and two OKs. Callers dispose it with Using.
        Dim closer As New ModalCloser(act, DialogResult.OK, DialogResult.OK)
        callback()
        Return closer
    End Function

    Private Sub RegisterExtra(ByVal value As String)
        ' Value "07" holds "name,path". The tests pass the tool name, a comma, and X.dll's path.
        Registry.CurrentUser.CreateSubKey(CkitKey).SetValue("07", value)
    End Sub

    '---- the start
    <Fact>
    Public Sub StartLoadsWithoutMenusWhenTheLicenceRefuses()
        Loaded()
        Assert.Empty(app.Menus)
        ' Loading writes "02" even though the licence refuses the menus.
        Assert.Equal("Colection Kit", Registry.CurrentUser.OpenSubKey(CkitKey).GetValue("02"))
    End Sub

    <Fact>
    Public Sub UnsupportedVersionIsRefusedWithItsMessage()
        Environment.SetEnvironmentVariable(SldWorksApp.RevisionSetting, "33.0.0")
        Using closer As New ModalCloser()
            Assert.Equal(2, app.LoadAddIn(own))
            Assert.Contains("SolidWorks2025は、未対応バージョンのため、組込を中止します。", closer.AllText)
        End Using
    End Sub

    '---- 1. manuals
    <Fact>
    Public Sub ManualListsTheToolsPresentAndHandsTheChosenManualToTheShell()
        ' Backslashes in the path match the form used in the shell log.
        RegisterExtra("ボルト位置チェック," & extra.Replace("/", "\"))
        Dim manuals = {Path.Combine(kit, "穴寸法テキスト編集ツールマニュアル.pdf"), Path.Combine(kit, "extra", "ボルト位置チェックツールマニュアル.pdf")}
        For Each m In manuals
            File.WriteAllText(m, "")
        Next
        Dim addin = Loaded()
        Dim shown As New List(Of String)
        Using RunDialog(AddressOf addin.PririmexDispManual,
                        Sub(f)
                            ' Pending messages are pumped before the radio buttons are read.
                            Application.DoEvents()
                            ' Only visible and enabled buttons among RadioButton1 to RadioButton16
                            ' count as listed tools.
                            shown.AddRange(Enumerable.Range(1, 16).Select(Function(i) Ctl(Of RadioButton)(f, "RadioButton" & i)).Where(Function(r) r.Visible AndAlso r.Enabled).Select(Function(r) r.Text))
                            ' RadioButton15 and RadioButton16 are picked in turn. The log order
                            ' below follows these two clicks.
                            Ctl(Of RadioButton)(f, "RadioButton15").Checked = True
                            Ctl(Of Button)(f, "Button1").PerformClick()
                            Ctl(Of RadioButton)(f, "RadioButton16").Checked = True
                            Ctl(Of Button)(f, "Button1").PerformClick()
                            f.Close()
                        End Sub)
        End Using
        Assert.Equal({"流用コピー", "穴寸法テキスト編集", "ボルト位置チェック"}, shown)
        ' Each log line is "ShellExecute", the verb and the file path separated by tabs, ending in
        ' a tab.
        Assert.Equal({"ShellExecute" & vbTab & "open" & vbTab & kit.Replace("/", "\") & "\穴寸法テキスト編集ツールマニュアル.pdf" & vbTab,
                      "ShellExecute" & vbTab & "open" & vbTab & Path.Combine(kit, "extra").Replace("/", "\") & "\ボルト位置チェックツールマニュアル.pdf" & vbTab},
                     File.ReadAllLines(shellLog))
    End Sub

    <Fact>
    Public Sub ManualThatIsMissingSaysSo()
        ' The form is shown directly, without loading the add-in. No manual file exists for
        ' RadioButton15 here.
        Dim form As New SelroLio.F_Manual()
        form.Show()
        Application.DoEvents()
        Ctl(Of RadioButton)(form, "RadioButton15").Checked = True
        Using closer As New ModalCloser()
            Ctl(Of Button)(form, "Button1").PerformClick()
            Assert.Contains("マニュアルを開けませんでした。", closer.AllText)
        End Using
        form.Close()
    End Sub

    <Fact>
    Public Sub ManualWithNothingChosenSaysSo()
        Dim form As New SelroLio.F_Manual()
        form.Show()
        Application.DoEvents()
        ' Mono ticks the first radio button when the form shows; Windows gives the focus to 表示 and ticks none.
        Ctl(Of RadioButton)(form, "RadioButton1").Checked = False
        Using closer As New ModalCloser()
            Ctl(Of Button)(form, "Button1").PerformClick()
            Assert.Contains("選択されていません。", closer.AllText)
        End Using
        form.Close()
        ' No shell call is logged when nothing is chosen.
        Assert.Empty(File.ReadAllLines(shellLog))
    End Sub

    '---- 2. and 3. all tools on and off
    <Fact>
    Public Sub AllToolsOnLoadsEachToolPresentAndOffUnloadsThem()
        RegisterExtra("ボルト位置チェック," & extra)
        Dim addin = Loaded()
        addin.PririmexAllAddin()
        ' EvmeTec loads and adds its menu; GaldeNix and the registry entry are tried, and their licence refuses them.
        Assert.Equal({own, Path.GetFullPath(evmeTec)}, app.AddIns.Keys)
        Assert.Equal({"試験ツール"}, app.Menus.Select(Function(m) m.Item))
        Assert.Equal("Colection Kit", Registry.CurrentUser.OpenSubKey(CkitKey).GetValue("02"))
        addin.PririmexAllAddinoff()
        Assert.Equal({own}, app.AddIns.Keys)
        Assert.Empty(app.Menus)
    End Sub

    '---- 4. add-in settings
    <Fact>
    Public Sub SettingsShowTheStartupTicksAndOkSavesThem()
        ' Only LoadingTool starts ticked for startup (default value 1) before the first opening.
        Registry.CurrentUser.CreateSubKey(StartupKey(GetType(LoadingTool))).SetValue(Nothing, 1, RegistryValueKind.DWord)
        Dim addin = Loaded()
        Dim ticks As New List(Of String)
        Dim read As Action(Of Form) = Sub(f)
                                          Dim list = Ctl(Of CheckedListBox)(f, "CheckedListBox1")
                                          ticks.Add(String.Join(",", Enumerable.Range(0, list.Items.Count).Select(Function(i) list.Items(i) & "=" & list.GetItemChecked(i))))
                                          ' Flips the first two ticks on every opening.
                                          list.SetItemChecked(0, Not list.GetItemChecked(0))
                                          list.SetItemChecked(1, Not list.GetItemChecked(1))
                                      End Sub
        ' OK saves the flipped ticks, cancel leaves them, and the next opening shows what was saved.
        Using RunDialog(AddressOf addin.PririmexAddinSet, Sub(f)
                                                              read(f)
                                                              Ctl(Of Button)(f, "Button1").PerformClick()
                                                          End Sub)
        End Using
        Using RunDialog(AddressOf addin.PririmexAddinSet, Sub(f)
                                                              read(f)
                                                              Ctl(Of Button)(f, "Button2").PerformClick()
                                                          End Sub)
        End Using
        ' The first opening shows the starting ticks. The second shows the flips saved by OK,
        ' because Cancel comes only after that read.
        Assert.Equal({"流用コピー=True,穴寸法テキスト編集=False", "流用コピー=False,穴寸法テキスト編集=True"}, ticks)
        ' The final values are those saved by OK: 0 for LoadingTool and 1 for GaldeNix. The second
        ' flip was cancelled.
        Assert.Equal(0, Registry.CurrentUser.OpenSubKey(StartupKey(GetType(LoadingTool))).GetValue(Nothing))
        Assert.Equal(1, Registry.CurrentUser.OpenSubKey(StartupKey(GetType(GaldeNix.SwAddin))).GetValue(Nothing))
    End Sub

    '---- 5. and 6. licence return and remaining period
    <Fact>
    Public Sub LicenceReturnAndRemainingPeriodEndInTheRefusal()
        Dim addin = Loaded()
        ' Each callback runs under its own closer, so each message is checked separately.
        For Each job In New Action() {AddressOf addin.PririmexLHenkyaku, AddressOf addin.PririmexLkcheck}
            Using closer As New ModalCloser()
                job()
                Assert.Contains("ライセンスの取得ができないため実行できません。", closer.AllText)
            End Using
        Next
    End Sub
End Class
