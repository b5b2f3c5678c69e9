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

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "dorvatra-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly outDir As String = Path.Combine(dir, "out")
    Private ReadOnly app As New SldWorksApp()
    Private ReadOnly addinPath As String = GetType(SwAddin).Assembly.Location
    Private ReadOnly iniPath As String = Path.Combine(Path.GetDirectoryName(addinPath), "SetDefault.ini")
    Private ReadOnly logPath As String = Path.Combine(Path.GetDirectoryName(addinPath), "連続変換.log")
    Private ReadOnly shellLog As String = Path.GetTempFileName()
    Private ReadOnly iniBefore As Byte()
    Private main As Frm_初期画面

    Public Sub New()
        Directory.CreateDirectory(dir)
        iniBefore = File.ReadAllBytes(iniPath)
        Environment.SetEnvironmentVariable("SWNATIVE_SHELL_LOG", shellLog)
        Registry.CurrentUser.DeleteSubKeyTree("Software\CKIT\BTKIT0010100SWCK2010", False)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If main IsNot Nothing AndAlso Not main.IsDisposed Then main.Dispose()
        File.WriteAllBytes(iniPath, iniBefore)
        Environment.SetEnvironmentVariable("SWNATIVE_SHELL_LOG", Nothing)
        Environment.SetEnvironmentVariable(SldWorksApp.RevisionSetting, Nothing)
        File.Delete(shellLog)
        Directory.Delete(dir, True)
    End Sub

    '---- helpers
    ''' <summary>A drawing file in the stand-in's format: sheets given as "name:size" (size 12 = user, 0.5 x 0.4 m).</summary>
    Private Function Drawing(ByVal name As String, ByVal ParamArray sheets As String()) As String
        Dim p = Path.Combine(dir, name)
        Dim sb As New StringBuilder
        For Each s In sheets
            Dim parts = s.Split(":"c)
            sb.AppendLine("[Sheet " & parts(0) & "]").AppendLine("Size=" & parts(1))
            If parts(1) = "12" Then sb.AppendLine("Width=0.5").AppendLine("Height=0.4")
        Next
        sb.AppendLine("[Layer 寸法]").AppendLine("Visible=1").AppendLine("[Layer 隠れ線]").AppendLine("Visible=0")
        File.WriteAllText(p, sb.ToString())
        Return p
    End Function

    ''' <summary>The start behind the licence check, then the main window with A100 (two sheets) and B200 listed.</summary>
    Private Sub Start(Optional ByVal files As String() = Nothing)
        Dim addin As New SwAddin()
        Assert.False(addin.ConnectToSW(app, 1))
        main = New Frm_初期画面()
        main.Show()
        Application.DoEvents()
        For Each f In If(files, {Drawing("A100.slddrw", "Sheet1:8", "Sheet2:12"), Drawing("B200.slddrw", "Sheet1:6")})
            main.AddFile(f)
        Next
        main.Text1.Text = outDir
    End Sub

    ''' <summary>Chooses 変換実行; the settings dialog is filled by setup (late-bound: the dialog class is the
    ''' part's own) and confirmed with OK; later message boxes get the answers given.</summary>
    Private Function Convert(ByVal setup As Action(Of Object), ByVal ParamArray answers As Object()) As ModalCloser
        Dim fill As Action(Of Form) = Sub(f)
                                          Dim dlg As Object = f
                                          setup(dlg)
                                          f.BeginInvoke(New Action(Sub() dlg.OkCmd.PerformClick()))
                                      End Sub
        Dim closer As New ModalCloser({CObj(fill)}.Concat(answers).ToArray())
        main.m19.PerformClick()
        Return closer
    End Function

    Private Function Record(ByVal name As String) As DocSection
        Dim p = Path.Combine(outDir, name)
        Assert.True(File.Exists(p), name & " missing")
        Return DocFile.Load(p).Find("Export")
    End Function

    Private Function LogLines() As String()
        Return File.ReadAllLines(logPath, Encoding.UTF8)
    End Function

    Private Function Results() As String()
        Return main.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(3).Text).ToArray()
    End Function

    '---- jobs
    <Fact>
    Public Sub DxfJobWritesOneFilePerDrawingWithTheVersionAndSheetOptions()
        Start()
        Using closer = Convert(Sub(d) d.Op_1.Checked = True)
            Assert.Contains("変換正常終了", closer.AllText)
        End Using
        Assert.Equal("DXF", Record("A100.dxf").GetValue("Kind"))
        Assert.Equal("Sheet1,Sheet2", Record("A100.dxf").GetValue("Sheets"))
        Assert.Equal("DXF", Record("B200.dxf").GetValue("Kind"))
        Assert.Equal({"OK", "OK"}, Results())
        Assert.Equal(8, app.GetUserPreferenceIntegerValue(0))
        Assert.Equal(2, app.GetUserPreferenceIntegerValue(253))
        Dim log = LogLines()
        Assert.EndsWith("　変換開始", log(0))
        Assert.Equal({"A100.dxf　;OK", "B200.dxf　;OK"}, log.Skip(1).Take(2).ToArray())
        Assert.EndsWith("　変換終了", log(3))
    End Sub
End Class
