Imports System.IO
Imports Microsoft.Win32
Imports SolidWorks.Interop.sldworks
Imports EvmeTec

' Copy for reuse (流用コピー) on an assembly written for the host stand-in:
' Top = Plate-1, Sub-1 (Pin-1, Pin-2), Bolt-1, Bolt-2, all files in one source folder.
Public Class EvmeTecTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own root folder holding src and dest. Dispose deletes the root with both.
    ''' </summary>
    Private ReadOnly root As String = Path.Combine(Path.GetTempPath(), "evmetec-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly src As String = Path.Combine(root, "src")
    Private ReadOnly dest As String = Path.Combine(root, "dest")
    Private ReadOnly app As New SldWorksApp()

    Public Sub New()
        Directory.CreateDirectory(src)
        Directory.CreateDirectory(dest)
        Write("Plate.SLDPRT", "[Configuration Default]")
        Write("Bolt.SLDPRT", "[Configuration Default]", "[Configuration Long]")
        Write("Pin.SLDPRT", "[Configuration Default]")
        ' Component sections give absolute paths into src. Pin.SLDPRT is used twice, under Sub.
        Write("Sub.SLDASM", "[Configuration Default]", Comp("Pin-1", "Pin.SLDPRT"), Comp("Pin-2", "Pin.SLDPRT"))
        ' Bolt-1 picks the Long configuration through the extra line after its path.
        Write("Top.SLDASM", "[Configuration Default]", Comp("Plate-1", "Plate.SLDPRT"), Comp("Sub-1", "Sub.SLDASM"),
              Comp("Bolt-1", "Bolt.SLDPRT") & vbLf & "Configuration=Long", Comp("Bolt-2", "Bolt.SLDPRT"))
        ' Top is opened so that it is the document the copy job works on.
        app.Open(Path.Combine(src, "Top.SLDASM"))
        ' The job reads the application from this Shared field.
        MRCopy.swApplication = app
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable(SldWorksApp.RevisionSetting, Nothing)
        Directory.Delete(root, True)
    End Sub

    Private Sub Write(ByVal name As String, ByVal ParamArray lines() As String)
        ' Lines are joined with LF and no trailing newline.
        File.WriteAllText(Path.Combine(src, name), String.Join(vbLf, lines))
    End Sub

    Private Function Comp(ByVal name As String, ByVal file As String) As String
        Return "[Component " & name & "]" & vbLf & "Path=" & Path.Combine(src, file)
    End Function

    Private Function Snapshot(ByVal folder As String) As Dictionary(Of String, String)
        ' File name is mapped to its full text, so tests can prove that src is left unchanged.
        Return Directory.GetFiles(folder).ToDictionary(Function(f) Path.GetFileName(f), Function(f) File.ReadAllText(f))
    End Function

    ''' <summary>Runs the job: the dialog is filled and accepted, then any further dialog is answered in turn.</summary>
    Private Function Run(ByVal folder As String, ByVal prefix As String, ByVal ParamArray answers() As Object) As ModalCloser
        ' The first window shown is the copy dialog. The action fills the folder and prefix and
        ' presses OK.
        Dim fill As New Action(Of Form)(Sub(f)
                                            Dim d = CType(f, FRCopy)
                                            d.Text_Folder.Text = folder
                                            d.Text_Prefix.Text = prefix
                                            d.Cmd_OK.PerformClick()
                                        End Sub)
        ' The fill action goes first, and the given answers follow in order for any later window.
        Dim closer As New ModalCloser(New Object() {fill}.Concat(answers).ToArray())
        MRCopy.RCopy()
        ' The closer is disposed before it is returned, and callers still read its collected text.
        closer.Dispose()
        Return closer
    End Function

    <Fact>
    Public Sub CopyJobMakesARenamedAssemblyThatUsesTheRenamedParts()
        Dim before = Snapshot(src)
        Dim closer = Run(dest, "K2_")
        Assert.Contains("流用コピーが終了しました。", closer.AllText)
        ' Each source file is copied once with the prefix, so Pin appears once though it is used
        ' twice. Sorting is ordinal.
        Assert.Equal({"K2_Bolt.SLDPRT", "K2_Pin.SLDPRT", "K2_Plate.SLDPRT", "K2_Sub.SLDASM", "K2_Top.SLDASM"}, Directory.GetFiles(dest).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(n) n, StringComparer.Ordinal))
        Assert.Equal(before, Snapshot(src))

        Dim copy = app.Open(Path.Combine(dest, "K2_Top.SLDASM"))
        Dim comps = CType(CType(copy, AssemblyDoc).GetComponents(False), Object()).Cast(Of Component2).ToList()
        ' Component names take the prefix as well, with nested ones written as parent/child.
        Assert.Equal({"K2_Plate-1", "K2_Sub-1", "K2_Sub-1/K2_Pin-1", "K2_Sub-1/K2_Pin-2", "K2_Bolt-1", "K2_Bolt-2"}, comps.Select(Function(c) c.Name))
        ' The first dest.Length + 4 characters cover the separator and "K2_", so every component
        ' must point into dest with the prefix.
        Assert.All(comps, Sub(c) Assert.Equal(Path.Combine(dest, "K2_"), LocalPath(c.GetPathName()).Substring(0, dest.Length + 4)))
        ' Bolt-1 keeps its Long configuration in the copy.
        Assert.Equal("Long", comps(4).ReferencedConfiguration)
    End Sub

    <Fact>
    Public Sub CopyOfAnAssemblyWithRelativePathsUsesTheCopies()
        ' Sub is rewritten with a bare relative path, and Frame uses both the bare form and the
        ' ".\" form.
        Write("Sub.SLDASM", "[Configuration Default]", "[Component Pin-1]", "Path=Pin.SLDPRT")
        Write("Frame.SLDASM", "[Configuration Default]", "[Component Sub-1]", "Path=Sub.SLDASM", "[Component Bolt-1]", "Path=.\Bolt.SLDPRT")
        app.Open(Path.Combine(src, "Frame.SLDASM"))
        Run(dest, "R7_")
        Dim copy = app.Open(Path.Combine(dest, "R7_Frame.SLDASM"))
        Dim comps = CType(CType(copy, AssemblyDoc).GetComponents(False), Object()).Cast(Of Component2).ToList()
        ' Both relative forms resolve to the prefixed copies in dest.
        Assert.Equal({Path.Combine(dest, "R7_Sub.SLDASM"), Path.Combine(dest, "R7_Pin.SLDPRT"), Path.Combine(dest, "R7_Bolt.SLDPRT")}, comps.Select(Function(c) LocalPath(c.GetPathName())))
    End Sub

    <Fact>
    Public Sub CopyOntoTheSourceItselfIsRefused()
        Dim before = Snapshot(src)
        ' With an empty prefix, the targets are the source files themselves, and the run is
        ' refused even with Yes given to any question.
        Dim closer = Run(src, "", DialogResult.Yes)
        Assert.Contains("コピー元と同じファイルにはコピーできません。", closer.AllText)
        Assert.Equal(before, Snapshot(src))
    End Sub

    <Fact>
    Public Sub NoFolderIsRefused()
        ' A folder that is only a space counts as no folder.
        Dim closer = Run(" ", "K2_")
        Assert.Contains("コピー先フォルダーを指定してください。", closer.AllText)
        Assert.Empty(Directory.GetFiles(dest))
    End Sub

    <Fact>
    Public Sub MissingFolderIsRefused()
        Dim closer = Run(Path.Combine(root, "nowhere"), "K2_")
        Assert.Contains("コピー先フォルダーがありません。", closer.AllText)
        ' The job does not create a missing folder.
        Assert.False(Directory.Exists(Path.Combine(root, "nowhere")))
    End Sub

    <Fact>
    Public Sub ExistingNameIsOverwrittenOnlyWhenTheUserAgrees()
        File.WriteAllText(Path.Combine(dest, "K2_Pin.SLDPRT"), "keep")
        ' Answering No stops the whole copy: only the file written before remains, with its text
        ' unchanged.
        Dim closer = Run(dest, "K2_", DialogResult.No)
        Assert.Contains("次のファイルは既にあります。上書きしますか？", closer.AllText)
        Assert.Contains("K2_Pin.SLDPRT", closer.AllText)
        Assert.Equal({"K2_Pin.SLDPRT"}, Directory.GetFiles(dest).Select(Function(f) Path.GetFileName(f)))
        Assert.Equal("keep", File.ReadAllText(Path.Combine(dest, "K2_Pin.SLDPRT")))

        ' Answering Yes writes all five files, and Pin's copy replaces "keep".
        Run(dest, "K2_", DialogResult.Yes)
        Assert.Equal(5, Directory.GetFiles(dest).Length)
        Assert.Equal(File.ReadAllText(Path.Combine(src, "Pin.SLDPRT")), File.ReadAllText(Path.Combine(dest, "K2_Pin.SLDPRT")))
    End Sub

    <Fact>
    Public Sub CancelCopiesNothing()
        ' Cancel on the copy dialog ends the job with no further window.
        Using closer As New ModalCloser(DialogResult.Cancel)
            MRCopy.RCopy()
            Assert.Single(closer.Seen)
        End Using
        Assert.Empty(Directory.GetFiles(dest))
    End Sub

    <Fact>
    Public Sub AddInIsRefusedByTheLicenceCheckAndItsCommandSaysSo()
        ' The licence failure mark from an earlier run is cleared before loading.
        Registry.CurrentUser.DeleteSubKeyTree("Software\CKIT\BTKIT0010100SWCK2010", False)
        Assert.Equal(2, app.LoadAddIn(GetType(SwAddin).Assembly.Location))
        Assert.Empty(app.Menus)
        Using closer As New ModalCloser()
            Dim addin As New SwAddin()
            ' The command runs after a refused connection, reports the missing licence and copies
            ' nothing.
            addin.ConnectToSW(app, 1)
            addin.PririmexRcopy()
            Assert.Contains("ライセンスの取得ができないため実行できません。", closer.AllText)
        End Using
        Assert.Empty(Directory.GetFiles(dest))
    End Sub

    <Fact>
    Public Sub UnsupportedVersionIsRefusedWithItsMessage()
        Registry.CurrentUser.DeleteSubKeyTree("Software\TORRILIX\BTKIT0010100SWCK2010", False)
        ' The major number 33 is above the supported range and is named in the message as 2025.
        Environment.SetEnvironmentVariable(SldWorksApp.RevisionSetting, "33.0.0")
        Using closer As New ModalCloser()
            Assert.Equal(2, app.LoadAddIn(GetType(SwAddin).Assembly.Location))
            Assert.Contains("SolidWorks2025は、未対応バージョンのため、組込を中止します。", closer.AllText)
        End Using
    End Sub
End Class
