Imports System.IO
Imports System.Reflection
Imports System.Text
Imports SolidWorks.Interop.sldworks

' Drives 008's save-under-a-property-name job behind the licence check (the module's swApplication is set as
' ConnectToSW does) on a part, an assembly and a drawing made here, answering its dialog Frm_Folder as a user does.
' The settings file ZFNOption.ini beside the add-in is rewritten for a test and put back after.
Public Class DraviNoTests
    Implements IDisposable

    ''' <summary>
    ''' The add-in's assembly. Types the tests do not reference directly, such as MGroval and
    ''' Frm_Folder, are reached by name through reflection from here.
    ''' </summary>
    Private Shared ReadOnly Part As Assembly = GetType(DraviNo.SwAddin).Assembly
    ''' <summary>
    ''' Code page 932 (Shift-JIS). The settings file is written in it, so the Japanese property name
    ''' in it is stored in that encoding.
    ''' </summary>
    Private Shared ReadOnly Cp932 As Encoding = Encoding.GetEncoding(932)
    ''' <summary>
    ''' A fresh folder for each test instance, named with a GUID in "N" form (32 hex digits, no
    ''' hyphens), so runs never share documents. Dispose deletes it with its contents.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "dravino-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The settings file sits in the shared application folder, not in dir. It is snapshotted in
    ''' the constructor and written back in Dispose.
    ''' </summary>
    Private ReadOnly ini As String = Path.Combine(My.Application.Info.DirectoryPath, "ZFNOption.ini")
    ''' <summary>
    ''' The exact bytes of the shipped settings file. Dispose restores them, and
    ''' ShippedSettingsNameTheDrawingNumberFileLevelFirst reuses them to test the shipped content.
    ''' </summary>
    Private ReadOnly iniBefore As Byte()
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own fake host and add-in
    ''' object.
    ''' </summary>
    Private ReadOnly app As New SldWorksApp()
    Private ReadOnly addin As New DraviNo.SwAddin()
    ''' <summary>What the job's dialog showed: folder, file name and the property's label.</summary>
    Private shown As String()
    ''' <summary>
    ''' The last form made by Dialog, kept so Dispose can dispose it.
    ''' </summary>
    Private dlg As Form

    ''' <summary>
    ''' A part with configurations M8 (active) and M10 and the property 図番 three times. B-200 is at
    ''' file level, B-208 is in M8 and B-210 is in M10. Any mode that picks the configuration value
    ''' yields B-208, because M8 is active.
    ''' </summary>
    Private Const Bolt As String = "[Document]" & vbLf & "ActiveConfiguration=M8" & vbLf & "[Configuration M8]" & vbLf & "[Configuration M10]" & vbLf &
        "[Properties]" & vbLf & "図番=B-200" & vbLf & "[Properties M8]" & vbLf & "図番=B-208" & vbLf & "[Properties M10]" & vbLf & "図番=B-210" & vbLf

    ''' <summary>
    ''' ReadAllBytes needs the shipped settings file to exist. Setting the shared field with a
    ''' Nothing target hands the job this fake host, so no real connection is needed.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(dir)
        iniBefore = File.ReadAllBytes(ini)
        Part.GetType("DraviNo.MGroval").GetField("swApplication").SetValue(Nothing, app)
    End Sub

    ''' <summary>
    ''' The dialog is disposed first, then the settings file gets its original bytes back. This
    ''' holds even after a test deleted the file, since WriteAllBytes recreates it. Finally the temp
    ''' folder is removed recursively.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If dlg IsNot Nothing Then dlg.Dispose()
        File.WriteAllBytes(ini, iniBefore)
        Directory.Delete(dir, True)
    End Sub

    '---- helpers
    Private Sub Settings(ByVal name As String, Optional ByVal mode As String = "1")
        ' Writes section [FnameZokusei] with CRLF line ends in code page 932. For example,
        ' Settings("図番", "2") gives three lines: the header, Zokuseimei=図番 and ZokuseiUC=2. A name
        ' of Nothing leaves the Zokuseimei line out altogether.
        File.WriteAllText(ini, "[FnameZokusei]" & vbCrLf & If(name Is Nothing, "", "Zokuseimei=" & name & vbCrLf) & "ZokuseiUC=" & mode & vbCrLf, Cp932)
    End Sub

    ''' <summary>
    ''' Writes the document text into dir under the given name and returns the full path, ready for
    ''' app.Open.
    ''' </summary>
    Private Function Doc(ByVal name As String, ByVal text As String) As String
        Dim p = Path.Combine(dir, name)
        File.WriteAllText(p, text)
        Return p
    End Function

    ''' <summary>
    ''' File names only, sorted, so array assertions on what was saved do not depend on directory
    ''' order.
    ''' </summary>
    Private Function Saved() As List(Of String)
        Return Directory.GetFiles(dir).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToList()
    End Function

    ''' <summary>
    ''' Configuration names of a saved document joined by commas. A copy of Bolt gives "M8,M10", and
    ''' the stale file gives "Old", which tells an overwrite from no save.
    ''' </summary>
    Private Shared Function Configs(ByVal p As String) As String
        Return String.Join(",", DocFile.Load(p).FindAll("Configuration").Select(Function(c) c.Name))
    End Function

    ''' <summary>Runs the job; its dialog is read and left with the given button (Cmd_OK or Cmd_Cancel). Returns the
    ''' messages shown besides the dialog.</summary>
    Private Function Run(Optional ByVal button As String = "Cmd_OK") As String
        ' Reset so values from an earlier run in the same test cannot satisfy this run's
        ' assertions, in particular Assert.Null(shown).
        shown = Nothing
        ' The handler receives each modal form. Frm_Folder is told apart by its TextFile control;
        ' any other form is taken as a message box and answered OK.
        Using closer As New ModalCloser(New Action(Of Form)(Sub(f)
                                                               ' A message box comes first when the job stops before its dialog.
                                                               If f.Controls("TextFile") Is Nothing Then
                                                                   f.DialogResult = DialogResult.OK
                                                                   Return
                                                               End If
                                                               ' Read before the click, since the click ends the
                                                               ' dialog.
                                                               shown = {f.Controls("TextFolder").Text, f.Controls("TextFile").Text, f.Controls("LabelUC").Text}
                                                               CType(f.Controls(button), Button).PerformClick()
                                                           End Sub))
            ' FnameSet runs the whole job synchronously; every modal form it shows meanwhile goes
            ' through the handler above.
            addin.FnameSet()
            ' Texts containing 保存ファイル名 are dropped, so a run with no other message returns an
            ' empty string. PartIsSaved… checks exactly that with Assert.Empty.
            Return String.Join(vbLf, closer.Seen.Where(Function(t) Not t.Contains("保存ファイル名")))
        End Using
    End Function

    ''' <summary>Frm_Folder made and shown here (modeless), to drive its buttons directly.</summary>
    Private Function Dialog(ByVal folder As String, ByVal file As String) As Form
        ' The True argument lets Activator use a non-public parameterless constructor.
        dlg = CType(Activator.CreateInstance(Part.GetType("DraviNo.Frm_Folder"), True), Form)
        dlg.Controls("TextFolder").Text = folder
        dlg.Controls("TextFile").Text = file
        ' Shown modeless, so the test keeps control and can set text and click buttons while the
        ' form stays open.
        dlg.Show()
        Return dlg
    End Function

    '---- the job
    <Theory>
    <InlineData("1", "B-200", "ユーザー定義")>
    <InlineData("2", "B-208", "コンフィギュレーション特有")>
    <InlineData("3", "B-200", "ユーザー定義")>
    <InlineData("4", "B-208", "コンフィギュレーション特有")>
    Public Sub PartIsSavedUnderItsPropertyValueInItsFolder(ByVal mode As String, ByVal name As String, ByVal kind As String)
        ' Modes 1 and 3 take the file-level B-200 and label it user-defined. Modes 2 and 4 take
        ' the active configuration's B-208 and label it configuration-specific.
        Settings("図番", mode)
        Dim part = app.Open(Doc("Bolt.sldprt", Bolt))
        Assert.Empty(Run())
        ' The expected folder has "/" turned into "\" because the dialog shows Windows-style
        ' separators even where the temp path uses slashes.
        Assert.Equal({dir.Replace("/", "\"), name & ".SLDPRT", "(" & kind & "プロパティ：図番)"}, shown)
        Dim file = Path.Combine(dir, name & ".SLDPRT")
        ' Both configurations in the new file show that the whole document was saved, not just the
        ' active configuration.
        Assert.Equal("M8,M10", Configs(file))
        ' A plain save as: the open document is now the new file.
        Assert.Equal(file.Replace("/", "\"), part.GetPathName())
    End Sub

    ''' <summary>
    ''' With the file-level value emptied, mode 1 falls back to the configuration value B-208. With
    ''' only a file-level value present (Nut has no configuration properties), mode 2 falls back to
    ''' N-1. Modes 3 and 4 do not fall back; see MissingPropertyIsReportedAndNothingSaved.
    ''' </summary>
    <Fact>
    Public Sub EmptyFirstChoiceFallsBackToTheOtherKindOfProperty()
        Settings("図番", "1")
        app.Open(Doc("Bolt.sldprt", Bolt.Replace("図番=B-200", "図番=")))
        Run()
        Assert.Equal("B-208.SLDPRT", shown(1))
        Assert.Equal("(コンフィギュレーション特有プロパティ：図番)", shown(2))
        Settings("図番", "2")
        app.Open(Doc("Nut.sldprt", "[Configuration Default]" & vbLf & "[Properties]" & vbLf & "図番=N-1" & vbLf))
        Run()
        Assert.Equal({"N-1.SLDPRT", "(ユーザー定義プロパティ：図番)"}, shown.Skip(1))
    End Sub

    ''' <summary>
    ''' The new name takes the upper-case extension of the open document's type, so an assembly gets
    ''' .SLDASM.
    ''' </summary>
    <Fact>
    Public Sub AssemblyIsSavedWithItsOwnExtension()
        Settings("図番")
        app.Open(Doc("Unit.sldasm", "[Configuration Default]" & vbLf & "[Properties]" & vbLf & "図番=U-1" & vbLf))
        Run()
        Assert.Contains("U-1.SLDASM", Saved())
    End Sub

    <Fact>
    Public Sub DrawingTakesThePropertyFromTheModelOfItsPropertyViewOrFirstModelView()
        Settings("図番")
        Doc("Bolt.sldprt", Bolt)
        Doc("Nut.sldprt", "[Configuration Default]" & vbLf & "[Properties]" & vbLf & "図番=N-1" & vbLf)
        Dim views = "[View Detail1]" & vbLf & "Type=Detail" & vbLf & "Model=Nut.sldprt" & vbLf &
                    "[View Front]" & vbLf & "Type=Standard" & vbLf & "Model=Bolt.sldprt" & vbLf &
                    "[View Right]" & vbLf & "Type=Projected" & vbLf & "Model=Nut.sldprt" & vbLf
        app.Open(Doc("Bolt.slddrw", "[Sheet Sheet1]" & vbLf & views))
        Run()
        Assert.Equal("B-200.SLDDRW", shown(1))
        ' The saved drawing is the drawing itself, starting with its sheet line, not a copy of the
        ' model it names.
        Assert.Equal("[Sheet Sheet1]", File.ReadAllLines(Path.Combine(dir, "B-200.SLDDRW"))(0))
        app.Open(Doc("Set.slddrw", "[Sheet Sheet1]" & vbLf & "CustomPropertyView=Right" & vbLf & views))
        Run()
        Assert.Equal("N-1.SLDDRW", shown(1))
        Assert.Contains("N-1.SLDDRW", Saved())
    End Sub

    ''' <summary>
    ''' After Cancel the folder holds only the source document.
    ''' </summary>
    <Fact>
    Public Sub CancelSavesNothing()
        Settings("図番")
        app.Open(Doc("Bolt.sldprt", Bolt))
        Run("Cmd_Cancel")
        Assert.Equal({"Bolt.sldprt"}, Saved())
    End Sub

    '---- refusals
    <Theory>
    <InlineData("1", "指定されたプロパティを取得できません。（プロパティ名：材質)")>
    <InlineData("3", "指定されたユーザー定義プロパティを取得できません。（プロパティ名：材質)")>
    <InlineData("4", "指定されたｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ特有プロパティを取得できません。（プロパティ名：材質)")>
    Public Sub MissingPropertyIsReportedAndNothingSaved(ByVal mode As String, ByVal message As String)
        ' Bolt has no 材質, so every mode stops before the dialog, and modes 1, 3 and 4 each word
        ' the message differently.
        Settings("材質", mode)
        app.Open(Doc("Bolt.sldprt", Bolt))
        Assert.Contains(message, Run())
        Assert.Null(shown)
        Assert.Equal({"Bolt.sldprt"}, Saved())
    End Sub

    <Fact>
    Public Sub PropertyValueWithCharactersNotAllowedInAFileNameIsRefused()
        Settings("図番", "2")
        app.Open(Doc("Bolt.sldprt", Bolt.Replace("図番=B-208", "図番=B/208")))
        Assert.Contains("指定されたｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ特有プロパティに、使用できない文字が含まれています。", Run())
        Assert.Null(shown)
    End Sub

    <Fact>
    Public Sub SettingsFileMissingOrIncompleteIsReported()
        app.Open(Doc("Bolt.sldprt", Bolt))
        File.Delete(ini)
        Assert.Contains("環境ファイル（ZFNOption.ini）がありません。確認してください", Run())
        Settings(Nothing)
        Assert.Contains("環境ファイルのプロパティ名読込に失敗しました。ZFNOption.iniを確認してください", Run())
        Settings("図番", "5")
        Assert.Contains("環境ファイルのZokuseiUCの値が正しくありません。ZFNOption.iniを確認してください", Run())
        Assert.Null(shown)
    End Sub

    <Fact>
    Public Sub ShippedSettingsNameTheDrawingNumberFileLevelFirst()
        File.WriteAllBytes(ini, iniBefore)
        app.Open(Doc("Bolt.sldprt", Bolt))
        Run("Cmd_Cancel")
        Assert.Equal({"B-200.SLDPRT", "(ユーザー定義プロパティ：図番)"}, shown.Skip(1))
    End Sub

    <Fact>
    Public Sub RunsWithAnOverwriteQuestionLeaveNothingForTheFinalizer()
        Settings("図番")
        app.Open(Doc("Bolt.sldprt", Bolt))
        Doc("B-200.SLDPRT", "[Configuration Old]" & vbLf)
        For i = 1 To 2
            Dim shownDialog As Form = Nothing
            Dim answer As Action(Of Form) = Sub(f)
                                                ' The same dialog can be handed over again; only its
                                                ' first appearance is acted on.
                                                If f Is shownDialog Then Return
                                                If f.Controls("Cmd_OK") Is Nothing Then f.DialogResult = DialogResult.No : Return
                                                shownDialog = f
                                                ' The click is posted with BeginInvoke, so it runs
                                                ' from the dialog's own message loop once shown, not
                                                ' inside the handler.
                                                f.BeginInvoke(New Action(Sub() CType(f.Controls("Cmd_OK"), Button).PerformClick()))
                                            End Sub
            ' The same handler is given a hundred times, enough for every modal form one run may
            ' show.
            Using closer As New ModalCloser(Enumerable.Repeat(CObj(answer), 100).ToArray())
                addin.FnameSet()
                Assert.Contains("上書きしますか？", closer.AllText)
            End Using
            ' Under Mono a dialog left undisposed is finalized with the message box it owned, which ends the process.
            Assert.True(shownDialog.IsDisposed)
            ' Forcing collection and finalizers inside the loop makes any leftover form from this
            ' round be finalized before the next round starts.
            GC.Collect()
            GC.WaitForPendingFinalizers()
        Next
        Assert.Equal("Old", Configs(Path.Combine(dir, "B-200.SLDPRT")))
    End Sub

    '---- the dialog's own checks
    <Fact>
    Public Sub ExistingFileIsOverwrittenOnlyWhenConfirmed()
        app.Open(Doc("Bolt.sldprt", Bolt))
        Dim target = Doc("B-200.SLDPRT", "[Configuration Old]" & vbLf)
        Dialog(dir, "B-200.SLDPRT")
        Using closer As New ModalCloser(DialogResult.No)
            CType(dlg.Controls("Cmd_OK"), Button).PerformClick()
            Assert.Contains("この保存先フォルダには既に同名のファイルがあります。上書きしますか？", closer.AllText)
        End Using
        Assert.Equal("Old", Configs(target))
        Assert.False(dlg.Visible)
        Dialog(dir, "B-200.SLDPRT")
        Using closer As New ModalCloser(DialogResult.Yes)
            CType(dlg.Controls("Cmd_OK"), Button).PerformClick()
        End Using
        Assert.Equal("M8,M10", Configs(target))
    End Sub

    <Fact>
    Public Sub UnsavedDocumentNeedsAFolderChosenInTheFolderDialog()
        Settings("図番")
        ' A new document from a template has no path, so the dialog opens with an empty folder and
        ' only the property value, P-1, to build the name from.
        Dim part = CType(app.NewDocument("part.prtdot", 0, 0, 0), SwDocument)
        part.CustomInfo2("", "図番") = "P-1"
        Run("Cmd_Cancel")
        Assert.Equal({"", "P-1.SLDPRT"}, shown.Take(2))
        Dialog("", "P-1.SLDPRT")
        ' OK with an empty folder shows a message and saves nothing.
        Using closer As New ModalCloser()
            CType(dlg.Controls("Cmd_OK"), Button).PerformClick()
            Assert.Contains("保存先フォルダを指定してください。", closer.AllText)
        End Using
        Using closer As New ModalCloser(New Action(Of Form)(Sub(f)
                                                               ' The form handed over here is the folder browser's
                                                               ' window. Its non-public instance field "owner"
                                                               ' holds the FolderBrowserDialog, whose SelectedPath
                                                               ' is set before answering OK.
                                                               Dim fb = CType(f.GetType().GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), FolderBrowserDialog)
                                                               fb.SelectedPath = dir
                                                               f.DialogResult = DialogResult.OK
                                                           End Sub))
            CType(dlg.Controls("cmdOutFolder"), Button).PerformClick()
        End Using
        ' The path picked in the folder browser ends up in TextFolder, and the next OK saves there
        ' and makes that file the document's path.
        Assert.Equal(dir, dlg.Controls("TextFolder").Text)
        CType(dlg.Controls("Cmd_OK"), Button).PerformClick()
        Assert.Equal({"P-1.SLDPRT"}, Saved())
        Assert.Equal(Path.Combine(dir, "P-1.SLDPRT").Replace("/", "\"), part.GetPathName())
    End Sub

    '---- start
    <Fact>
    Public Sub LicenceRefusesTheLoadAndTheMenuJob()
        Assert.False(addin.ConnectToSW(app, 1))
        Assert.Empty(app.Menus)
        app.Open(Doc("Bolt.sldprt", Bolt))
        Using closer As New ModalCloser()
            addin.PririmexFnameSet()
            Assert.Contains("ライセンスの取得ができないため実行できません。", closer.AllText)
        End Using
        Assert.Equal({"Bolt.sldprt"}, Saved())
    End Sub

    <Fact>
    Public Sub UnsupportedHostVersionIsRefused()
        ' The add-in's key under HKCU is removed first; False means no error if it is absent. The
        ' revision comes from the environment variable named by SldWorksApp.RevisionSetting.
        ' LoadAddIn returning 2 goes with the refusal message. Finally clears the variable so
        ' later tests see the default revision.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\TORRILIX\BTKIT0010100SWCK2010", False)
        Environment.SetEnvironmentVariable(SldWorksApp.RevisionSetting, "33.0.0")
        Try
            Using closer As New ModalCloser()
                Assert.Equal(2, app.LoadAddIn(Part.Location))
                Assert.Contains("SolidWorks2025は、未対応バージョンのため、組込を中止します。", closer.AllText)
            End Using
        Finally
            Environment.SetEnvironmentVariable(SldWorksApp.RevisionSetting, Nothing)
        End Try
    End Sub
End Class
