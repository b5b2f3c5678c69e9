Imports System.IO
Imports System.Reflection
Imports System.Text
Imports Microsoft.Win32
Imports SolidWorks.Interop.sldworks

' Drives 009's numbering dialog (frmSaiban) as a user does, behind the licence check, against a numbering INI and a
' part made here. The client INI beside the add-in is pointed at that numbering INI for the test and put back after.
Public Class SolviTixTests
    Implements IDisposable

    ''' <summary>
    ''' The add-in's assembly, for reaching frmSaiban, MdlCADTOOL and MdlCommon by name.
    ''' </summary>
    Private Shared ReadOnly Part As Assembly = GetType(SolviTix.SwAddin).Assembly
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "solvitix-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The numbering INI lives inside dir, so Dispose removes it with the folder.
    ''' </summary>
    Private ReadOnly sv As String = Path.Combine(dir, "AutoNo-SV.ini")
    ''' <summary>
    ''' The client INI is a shared file beside the add-in. The constructor snapshots it before
    ''' overwriting it, and Dispose writes it back.
    ''' </summary>
    Private ReadOnly client As String = Path.Combine(My.Application.Info.DirectoryPath, "AutoNo-Client.ini")
    Private ReadOnly clientBefore As Byte()
    Private ReadOnly app As New SldWorksApp()
    ''' <summary>
    ''' The last frmSaiban shown. OK disposes it itself, hence the IsDisposed check in Dispose.
    ''' </summary>
    Private form As Form
    Private Shared ReadOnly Cp932 As Encoding = Encoding.GetEncoding(932)

    ''' <summary>
    ''' clientBefore must be read before the client INI is overwritten, or Dispose would restore the
    ''' test's text. SVINIFILE then points at sv, which starts with no counter lines. The registry
    ''' key is removed, with no error if absent, and the host is handed to the module's shared
    ''' field.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(dir)
        clientBefore = File.ReadAllBytes(client)
        File.WriteAllText(client, "[サーバ情報]" & vbCrLf & "SVINIFILE=" & sv & vbCrLf, Cp932)
        Numbering("")
        Registry.CurrentUser.DeleteSubKeyTree("Software\CKIT\BTKIT0010100SWCK2010", False)
        Part.GetType("SolviTix.MdlCADTOOL").GetField("swApplication").SetValue(Nothing, app)
    End Sub

    ''' <summary>
    ''' Also clears the revision variable that UnsupportedVersionIsRefusedWithItsMessage sets.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If form IsNot Nothing AndAlso Not form.IsDisposed Then form.Dispose()
        File.WriteAllBytes(client, clientBefore)
        Environment.SetEnvironmentVariable(SldWorksApp.RevisionSetting, Nothing)
        Directory.Delete(dir, True)
    End Sub

    '---- helpers
    ''' <summary>The numbering INI: two categories, four digits, revisions A to E, plus the given counter lines.</summary>
    Private Sub Numbering(ByVal counters As String, Optional ByVal useRevision As String = "1")
        ' Category 0 has code P-*-A and category 1 has code ASM. The counters text is spliced
        ' straight before [属性名], so each counter line must end in CRLF. The [属性名] entries give the
        ' property names the dialog writes.
        File.WriteAllText(sv, "[入力情報]" & vbCrLf & "分類0=部品図,P-*-A" & vbCrLf & "分類1=組立図,ASM" & vbCrLf &
                          "[自動採番]" & vbCrLf & "改版使用=" & useRevision & vbCrLf & "桁数=4" & vbCrLf & "改版=ABCDE" & vbCrLf & counters &
                          "[属性名]" & vbCrLf & "分類=分類" & vbCrLf & "図面番号=図面番号" & vbCrLf & "改版=改版" & vbCrLf, Cp932)
    End Sub

    ''' <summary>
    ''' The whole INI text; tests look for counter lines such as "P-*-A=0002" in it.
    ''' </summary>
    Private Function Counters() As String
        Return File.ReadAllText(sv, Cp932)
    End Function

    ''' <summary>
    ''' Overwrites model.sldprt with one configuration, Default, and the given file-level property
    ''' lines (vbLf separated), then opens it.
    ''' </summary>
    Private Function Model(Optional ByVal props As String = "") As SwDocument
        Dim p = Path.Combine(dir, "model.sldprt")
        File.WriteAllText(p, "[Configuration Default]" & vbLf & "[Properties]" & vbLf & props)
        Return app.Open(p)
    End Function

    Private Function ShowDialog() As Form
        ' Non-public constructor allowed; Show keeps it modeless so the test can fill and click
        ' it.
        form = CType(Activator.CreateInstance(Part.GetType("SolviTix.frmSaiban"), True), Form)
        form.Show()
        Return form
    End Function

    ''' <summary>
    ''' Searches nested controls too. Single throws unless exactly one control has the name.
    ''' </summary>
    Private Function Ctl(Of T As Control)(ByVal name As String) As T
        Return CType(form.Controls.Find(name, True).Single(), T)
    End Function

    Private Sub Click(ByVal name As String)
        Ctl(Of Button)(name).PerformClick()
    End Sub

    Private Sub Choose(ByVal category As Integer)
        ' Index 0 is the blank entry; 1 is 部品図 and 2 is 組立図, as the first test asserts.
        Ctl(Of ComboBox)("cmbDAIBUNRUI").SelectedIndex = category
    End Sub

    '---- the job
    <Fact>
    Public Sub TwoRunsGiveSuccessiveNumbersAndWriteTheProperties()
        Dim doc = Model()
        For Each expected In {"P-0001-A", "P-0002-A"}
            ShowDialog()
            Assert.Equal({"", "部品図", "組立図"}, Ctl(Of ComboBox)("cmbDAIBUNRUI").Items.Cast(Of String)())
            Assert.False(Ctl(Of Button)("cmdOK").Enabled)
            Choose(1)
            Click("cmdAutoNo")
            Assert.Equal(expected, Ctl(Of TextBox)("txtZUMENBANGOU").Text)
            Click("cmdOK")
            Assert.True(form.IsDisposed)
            Assert.Equal("部品図", doc.CustomInfo2("", "分類"))
            Assert.Equal(expected, doc.CustomInfo2("", "図面番号"))
        Next
        Assert.Contains("P-*-A=0002", Counters())
    End Sub

    <Fact>
    Public Sub CounterOfACodeWithoutStarIsRaisedAndAppended()
        Numbering("ASM=0041" & vbCrLf)
        Dim doc = Model()
        ShowDialog()
        Choose(2)
        Click("cmdAutoNo")
        Assert.Equal("ASM0042", Ctl(Of TextBox)("txtZUMENBANGOU").Text)
        Assert.Contains("ASM=0042", Counters())
    End Sub

    <Theory>
    <InlineData("", "B")>
    <InlineData("C", "D")>
    <InlineData("e", "A")>
    <InlineData("X", "A")>
    Public Sub RevisionStepsToTheNextLetterOfTheList(current As String, expected As String)
        Dim doc = Model("分類=部品図" & vbLf & "図面番号=P-0007-A" & vbLf & "改版=" & current & vbLf)
        ShowDialog()
        Assert.Equal("P-0007-A", Ctl(Of TextBox)("txtZUMENBANGOU").Text)
        Click("cmdKaihan")
        Assert.Equal(expected, Ctl(Of TextBox)("TxtKAIHAN").Text)
        Click("cmdOK")
        Assert.Equal(expected, doc.CustomInfo2("", "改版"))
        Assert.Equal("P-0007-A", doc.CustomInfo2("", "図面番号"))
    End Sub

    <Fact>
    Public Sub WithoutRevisionUseTheRevisionIsHiddenAndNotWritten()
        Numbering("", "0")
        Dim doc = Model()
        ShowDialog()
        Assert.False(Ctl(Of Button)("cmdKaihan").Visible)
        Choose(2)
        Click("cmdAutoNo")
        Click("cmdOK")
        Assert.Equal("ASM0001", doc.CustomInfo2("", "図面番号"))
        Assert.False(doc.Data.Find("Properties").HasKey("改版"))
    End Sub

    <Theory>
    <InlineData(1, "P-001-A", "図面番号の書式が正しくありません。")>
    <InlineData(1, "Q-0001-A", "図面番号の書式が分類ｺｰﾄﾞと一致していません。")>
    <InlineData(1, "P-0001-B", "図面番号の書式が分類ｺｰﾄﾞと一致していません。")>
    <InlineData(2, "ASX0001", "図面番号の先頭が分類ｺｰﾄﾞから始まっていません。")>
    Public Sub MalformedNumberIsRefusedAndNothingWritten(category As Integer, number As String, message As String)
        Dim doc = Model()
        ShowDialog()
        Choose(category)
        Click("cmdAutoNo")
        Ctl(Of TextBox)("txtZUMENBANGOU").Text = number
        Using closer As New ModalCloser()
            Click("cmdOK")
            Assert.Contains(message, closer.AllText)
        End Using
        Assert.False(form.IsDisposed)
        Assert.Equal("", doc.CustomInfo2("", "図面番号"))
    End Sub

    <Fact>
    Public Sub CancelAfterANumberAsksAndNoKeepsTheDialog()
        Model()
        ShowDialog()
        Choose(1)
        Click("cmdAutoNo")
        Using closer As New ModalCloser(DialogResult.No)
            Click("cmdCANCEL")
            Assert.Contains("変更内容を保存せずに終了しようとしています。続行しますか？", closer.AllText)
        End Using
        Assert.False(form.IsDisposed)
    End Sub

    '---- the start: environment check, licence, reference parts, version gate
    <Fact>
    Public Sub MissingNumberingIniOrClientEntryStopsTheJobWithItsMessage()
        Model()
        File.Delete(sv)
        Using closer As New ModalCloser()
            Call New SolviTix.SwAddin().UpdSeisakuPrtProp()
            Assert.Contains("指定された環境ファイルが見つかりませんでした。", closer.AllText)
        End Using
        File.WriteAllText(client, "[サーバ情報]" & vbCrLf, Cp932)
        Using closer As New ModalCloser()
            Call New SolviTix.SwAddin().UpdSeisakuPrtProp()
            Assert.Contains("サーバー情報が読み込めませんでした。", closer.AllText)
        End Using
    End Sub

    <Fact>
    Public Sub LicenceRefusesTheLoadAndTheJob()
        Assert.Equal(2, app.LoadAddIn(Part.Location))
        Assert.Empty(app.Menus)
        Model()
        Using closer As New ModalCloser()
            Call New SolviTix.SwAddin().UpdSeisakuPrtProp()
            Assert.Contains("ライセンスの取得ができないため実行できません。", closer.AllText)
        End Using
    End Sub

    <Theory>
    <InlineData("31", "", "材質=SS400", False)>
    <InlineData("31", "", "材質=fromparent+SS400", True)>
    <InlineData("31", "Default", "材質=fromparent+SS400", True)>
    <InlineData("20", "Default", "材質=fromparent+SS400", True)>
    Public Sub PropertiesFromAParentMarkAReferencePart(version As String, config As String, prop As String, expected As Boolean)
        Dim doc = Model()
        doc.Data.GetOrAdd("Properties", config).AddValue(prop.Split("="c)(0), prop.Split("="c)(1))
        Part.GetType("SolviTix.MdlCommon").GetField("g_SwVer").SetValue(Nothing, version)
        Dim isRef = Part.GetType("SolviTix.MdlCADTOOL").GetMethod("fncIsReferenceAtt").Invoke(Nothing, {CType(doc, ModelDoc2)})
        Assert.Equal(expected, isRef)
    End Sub

    <Fact>
    Public Sub UnsupportedVersionIsRefusedWithItsMessage()
        Environment.SetEnvironmentVariable(SldWorksApp.RevisionSetting, "29.0.0")
        Using closer As New ModalCloser()
            Assert.Equal(2, app.LoadAddIn(Part.Location))
            Assert.Contains("未対応バージョンのため、組込を中止します。", closer.AllText)
        End Using
        Assert.NotNull(Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010").GetValue("99"))
    End Sub
End Class
