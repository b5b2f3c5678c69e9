Imports System.IO
Imports Microsoft.Win32
Imports SolidWorks.Interop.sldworks

''' <summary>
''' Each test runs on a fresh instance, so every test starts from the constructor's state: the shell
''' log is redirected and the add-in's two registry trees under the current user are gone.
''' </summary>
Public Class GaldeNixTests
    Implements IDisposable

    ''' <summary>
    ''' Path of the temporary file that shell calls are logged to. Each logged call is one
    ''' tab-separated line, which the hole-text test reads back. Dispose deletes the file.
    ''' </summary>
    Private ReadOnly shellLog As String = Path.GetTempFileName()
    ''' <summary>
    ''' The add-in assembly's path is used in two ways: LoadAddIn loads it, and its folder is where
    ''' the hole-text workbook is expected.
    ''' </summary>
    Private ReadOnly addinPath As String = GetType(GaldeNix.SwAddin).Assembly.Location

    Public Sub New()
        Environment.SetEnvironmentVariable("SWNATIVE_SHELL_LOG", shellLog)
        ' Passing False to DeleteSubKeyTree makes a missing key no error, so a clean machine
        ' passes too.
        Registry.CurrentUser.DeleteSubKeyTree("Software\TORRILIX\BTKIT0010100SWCK2010", False)
        Registry.CurrentUser.DeleteSubKeyTree("Software\CKIT\BTKIT0010100SWCK2010", False)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The environment is process-wide, so the revision one test sets is cleared here before
        ' the next test runs.
        Environment.SetEnvironmentVariable(SldWorksApp.RevisionSetting, Nothing)
        Environment.SetEnvironmentVariable("SWNATIVE_SHELL_LOG", Nothing)
        File.Delete(shellLog)
    End Sub

    <Theory>
    <InlineData("30.0.0", "2022")>
    <InlineData("31.2.0", "2023")>
    <InlineData("32.1.0", "2024")>
    Public Sub HoleTextJobHandsTheWorkbookOfTheHostVersionToTheShell(rev As String, year As String)
        Environment.SetEnvironmentVariable(SldWorksApp.RevisionSetting, rev)
        GaldeNix.ASText.swApplication = New SldWorksApp()
        GaldeNix.ASText.ASTHen()
        ' Single fails unless exactly one shell call was logged during the job.
        Dim line = File.ReadAllLines(shellLog).Single()
        ' Backslashes are forced on the expected path and on the logged line, so the comparison
        ' holds whichever separator either side uses.
        Dim expected = Path.GetDirectoryName(addinPath).Replace("/", "\") & "\穴寸法テキスト編集ツール" & year & ".xls"
        Assert.Equal("ShellExecute" & vbTab & "open" & vbTab & expected & vbTab, line.Replace("/", "\"))
    End Sub

    <Fact>
    Public Sub UnsupportedVersionIsRefusedWithItsMessageAndRemembered()
        Environment.SetEnvironmentVariable(SldWorksApp.RevisionSetting, "33.0.0")
        Dim app As New SldWorksApp()
        Using closer As New ModalCloser()
            Assert.Equal(2, app.LoadAddIn(addinPath))
            Assert.Contains("SolidWorks2025は、未対応バージョンのため、組込を中止します。", closer.AllText)
        End Using
        ' The value "99" is written on refusal. The second load below depends on it to stay
        ' silent.
        Assert.NotNull(Registry.CurrentUser.OpenSubKey("Software\TORRILIX\BTKIT0010100SWCK2010").GetValue("99"))
        ' A second refusal within 30 seconds stays silent (the time is kept to the second).
        Threading.Thread.Sleep(1100)
        Using closer As New ModalCloser()
            Assert.Equal(2, app.LoadAddIn(addinPath))
            ' An empty Seen means that no modal window appeared at all.
            Assert.Empty(closer.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub LicenceCheckRefusesTheLoadAndMarksTheFailure()
        Dim app As New SldWorksApp()
        ' No revision is set here, so the refusal comes from the licence check. A refused load
        ' adds no menus.
        Assert.Equal(2, app.LoadAddIn(addinPath))
        Assert.Empty(app.Menus)
        ' The licence failure is marked as value "02" under the second registry tree that the
        ' constructor cleared.
        Assert.Equal("Colection Kit", Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010").GetValue("02"))
        Using closer As New ModalCloser()
            ' This add-in object was never connected, yet its command still reports the missing
            ' licence.
            Dim addin As New GaldeNix.SwAddin()
            addin.PririmexASText()
            Assert.Contains("ライセンスの取得ができないため実行できません。", closer.AllText)
        End Using
    End Sub

    <Fact>
    Public Sub RegistrationWritesAndDeletesTheHostKeys()
        Dim t = GetType(GaldeNix.SwAddin)
        ' The registration keys are named by the class GUID in braces: the add-in key under
        ' LocalMachine and the startup key under CurrentUser.
        Dim addinKey = "SOFTWARE\SolidWorks\Addins\{" & t.GUID.ToString() & "}"
        Dim startKey = "Software\SolidWorks\AddInsStartup\{" & t.GUID.ToString() & "}"
        GaldeNix.SwAddin.RegisterFunction(t)
        Assert.Equal("GaldeNix", Registry.LocalMachine.OpenSubKey(addinKey).GetValue("Title"))
        ' The startup key's default value is set to 1.
        Assert.Equal(1, Registry.CurrentUser.OpenSubKey(startKey).GetValue(Nothing))
        GaldeNix.SwAddin.UnregisterFunction(t)
        ' After unregistering, OpenSubKey returns Nothing for both keys, so both were removed.
        Assert.Null(Registry.LocalMachine.OpenSubKey(addinKey))
        Assert.Null(Registry.CurrentUser.OpenSubKey(startKey))
    End Sub
End Class
