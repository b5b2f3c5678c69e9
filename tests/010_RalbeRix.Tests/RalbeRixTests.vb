Imports System.IO
Imports System.Reflection
Imports System.Text
Imports SolidWorks.Interop.sldworks
Imports RalbeRix

''' <summary>
''' Drives the forms FrmMain, frmTempSave and frmEditProp through their DefInstance and public
''' controls, against three INI files in dir. In property.ini each line has the form
''' name,number＊初期値＊default, and the number shows in the list's third column.
''' </summary>
Public Class RalbeRixTests
    Implements IDisposable

    Private Shared ReadOnly Sjis As Encoding = Encoding.GetEncoding(932)
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "ralberix-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly app As New SldWorksApp()
    ''' <summary>
    ''' The part every test reads and writes, opened once in the constructor.
    ''' </summary>
    Private ReadOnly doc As SwDocument

    ''' <summary>
    ''' 部品 is the only template, with 品名, 材質 and 重量 (default 10). Only 材質 has listed values. In the
    ''' part, B is active; file level holds 品名 and 図番, A holds 材質=SS400, and B holds 材質=SUS304 and
    ''' 重量=12. Setting m_strDir makes the forms use the INIs in dir.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(dir)
        WriteIni("templates.ini", "[テンプレート]", "1=部品")
        WriteIni("property.ini", "[部品]", "1=品名,30＊初期値＊", "2=材質,30＊初期値＊", "3=重量,3＊初期値＊10")
        WriteIni("defaultvalue.ini", "[材質]", "1=SS400", "2=SUS304")
        File.WriteAllText(Path.Combine(dir, "p.SLDPRT"), String.Join(vbLf, "[Document]", "ActiveConfiguration=B",
            "[Configuration A]", "[Configuration B]", "[Properties]", "品名=ボルト", "図番=P-001",
            "[Properties A]", "材質=SS400", "[Properties B]", "材質=SUS304", "重量=12"))
        doc = app.Open(Path.Combine(dir, "p.SLDPRT"))
        SWConnection.swApplication = app
        SWConnection.g_SwVer = "31"
        SWConnection.m_strDir = dir
    End Sub

    ''' <summary>
    ''' Disposes the default instance of each of the three forms before the folder goes.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        frmEditProp.DefInstance.Dispose()
        frmTempSave.DefInstance.Dispose()
        FrmMain.DefInstance.Dispose()
        Directory.Delete(dir, True)
    End Sub

    ''' <summary>
    ''' Lines joined with CRLF plus a final CRLF, in code page 932.
    ''' </summary>
    Private Sub WriteIni(ByVal name As String, ByVal ParamArray lines() As String)
        File.WriteAllText(Path.Combine(dir, name), String.Join(vbCrLf, lines) & vbCrLf, Sjis)
    End Sub

    Private Function ReadIni(ByVal name As String) As String
        ' CR is stripped, so expected texts are written with vbLf alone.
        Return File.ReadAllText(Path.Combine(dir, name), Sjis).Replace(vbCr, "")
    End Function

    ''' <summary>A handler that only a click or a key reaches, run as that event would.</summary>
    Private Shared Sub Raise(ByVal f As Form, ByVal handler As String)
        ' The handler is private, hence NonPublic. Setting Focused on an item raises no click, so
        ' tests call it with the form as sender.
        f.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {f, EventArgs.Empty})
    End Sub

    Private Shared Function Rows(ByVal lst As ListView) As String
        ' Items joined by ";" and subitems by "|", with the item's own text first, e.g.
        ' "品名|ボルト|30|ボルト".
        Return String.Join(";", lst.Items.Cast(Of ListViewItem).Select(Function(it) String.Join("|", it.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))))
    End Function

    ''' <summary>
    ''' Showing the main window fills its list, as ReadsFileLevelOrOneConfigurationsProperties
    ''' asserts right after.
    ''' </summary>
    Private Function MainWindow() As FrmMain
        Dim f = FrmMain.DefInstance
        f.Show()
        Return f
    End Function

    ''' <summary>The template editor opened from the main window, on the given tab (0 templates, 1 properties,
    ''' 2 default values), as a user brings the tab's controls up.</summary>
    Private Function Editor(Optional ByVal tab As Integer = 1) As frmEditProp
        ' cmdEdit opens the editor and disables the main window until the editor is closed.
        MainWindow().cmdEdit.PerformClick()
        frmEditProp.DefInstance.tabProp.SelectedIndex = tab
        Return frmEditProp.DefInstance
    End Function

    <Fact>
    Public Sub StartAddsTheMenuAndItsCallbackShowsTheMainWindowOnTheFolderOfPropEditIni()
        Dim propEdit = Path.Combine(RalbeRix.My.MyProject.Application.Info.DirectoryPath, "PropEdit.ini")
        Dim shipped = File.ReadAllBytes(propEdit)
        SWConnection.m_strDir = Nothing
        Try
            File.WriteAllText(propEdit, "[テンプレートを保存しておくフォルダ]" & vbCrLf & "1=" & dir & vbCrLf, Sjis)
            Assert.Equal(0, app.LoadAddIn(GetType(SwAddin).Assembly.Location))
            Assert.Equal(2, app.Menus.Where(Function(m) m.Item = "プロパティ管理").Count())
            Dim seen As String = Nothing
            Using closer As New ModalCloser(New Action(Of Form)(Sub(f)
                                                                    Dim m = CType(f, FrmMain)
                                                                    seen = m.cmbConfig.Text & " " & Rows(m.lstProp) & " " & String.Join(",", m.cmbTemp.Items.Cast(Of Object))
                                                                    f.Close()
                                                                End Sub))
                Assert.True(app.RunMenu("プロパティ管理"))
            End Using
            Assert.Equal(dir, SWConnection.m_strDir)
            Assert.Equal("B 品名|ボルト|30|ボルト;図番|P-001|30|P-001 ,部品", seen)
        Finally
            File.WriteAllBytes(propEdit, shipped)
        End Try
    End Sub

    <Fact>
    Public Sub ActiveConfigurationIsShown()
        ' Fills the main window's configuration box with the active configuration, B.
        SWConnection.ActiveConfigName(doc)
        Assert.Equal("B", FrmMain.DefInstance.cmbConfig.Text)
    End Sub

    <Fact>
    Public Sub ReadsFileLevelOrOneConfigurationsProperties()
        Dim f = MainWindow()
        Assert.Equal("品名|ボルト|30|ボルト;図番|P-001|30|P-001", Rows(f.lstProp))
        f.optConfig.Checked = True
        f.cmbConfig.Text = "A"
        f.cmdRead.PerformClick()
        Assert.Equal("材質|SS400|30|SS400", Rows(f.lstProp))
    End Sub

    <Fact>
    Public Sub UnknownConfigurationIsRefusedAndTheListKept()
        Dim f = MainWindow()
        f.optConfig.Checked = True
        f.cmbConfig.Text = "Z"
        Using closer As New ModalCloser()
            f.cmdRead.PerformClick()
            Assert.Contains("「Z」というコンフィギュレーションはありません", closer.AllText)
        End Using
        Assert.Equal(2, f.lstProp.Items.Count)
    End Sub

    <Fact>
    Public Sub WriteReplacesTheFileLevelProperties()
        Dim f = MainWindow()
        f.lstProp.Items(0).SubItems(1).Text = "ナット"
        f.lstProp.Items.RemoveAt(1)
        f.cmdWrite.PerformClick()
        Assert.Equal("ナット", doc.CustomInfo2("", "品名"))
        Assert.Equal(1, doc.GetCustomInfoCount2(""))
    End Sub

    <Fact>
    Public Sub WriteToOneConfigurationOrToAllWhenNoneIsNamed()
        Dim f = MainWindow()
        f.optConfig.Checked = True
        f.cmbConfig.Text = "B"
        f.cmdRead.PerformClick()
        f.lstProp.Items.RemoveAt(1)
        f.TConfig.Text = "A"
        f.cmdWrite.PerformClick()
        Assert.Equal({"材質"}, CType(doc.GetCustomInfoNames2("A"), Object()))
        Assert.Equal("SUS304", doc.CustomInfo2("A", "材質"))
        Assert.Equal(2, doc.GetCustomInfoCount2("B"))
        f.TConfig.Text = ""
        f.cmdWrite.PerformClick()
        Assert.Equal(1, doc.GetCustomInfoCount2("B"))
        Assert.Equal(2, doc.GetCustomInfoCount2(""))
    End Sub

    <Fact>
    Public Sub WriteAddKeepsWhatStands()
        Dim f = MainWindow()
        f.cmbTemp.SelectedItem = "部品"
        f.cmdWriteAdd.PerformClick()
        Assert.Equal("ボルト", doc.CustomInfo2("", "品名"))
        Assert.Equal("SS400", doc.CustomInfo2("", "材質"))
        Assert.Equal("10", doc.CustomInfo2("", "重量"))
        Assert.Equal("P-001", doc.CustomInfo2("", "図番"))
    End Sub

    <Fact>
    Public Sub TemplateLoadsNamesTypesAndDefaults()
        Dim f = MainWindow()
        f.cmbTemp.SelectedItem = "部品"
        ' 材質 has no default in the template: the first of its values in defaultvalue.ini.
        Assert.Equal("品名||30|;材質|SS400|30|;重量|10|3|", Rows(f.lstProp))
    End Sub

    <Fact>
    Public Sub ListIsSavedAsANewTemplateWithValues()
        Dim f = MainWindow()
        f.cmdTempSave.PerformClick()
        Dim s = frmTempSave.DefInstance
        s.optNewSave.Checked = True
        s.txtNewSave.Text = "ボルト類"
        s.chkValue.Checked = True
        s.cmdOK.PerformClick()
        Assert.Equal("[テンプレート]" & vbLf & "1=部品" & vbLf & "2=ボルト類" & vbLf, ReadIni("templates.ini"))
        Assert.Contains("[ボルト類]" & vbLf & "1=品名,30＊初期値＊ボルト" & vbLf & "2=図番,30＊初期値＊P-001" & vbLf, ReadIni("property.ini"))
        Assert.Equal({"", "部品", "ボルト類"}, f.cmbTemp.Items.Cast(Of String).ToArray())
        Assert.True(f.Enabled)
    End Sub

    <Fact>
    Public Sub ListOverwritesTheChosenTemplateWithoutValues()
        Dim f = MainWindow()
        f.cmbTemp.SelectedItem = "部品"
        f.lstProp.Items.RemoveAt(0)
        f.cmdTempSave.PerformClick()
        Dim s = frmTempSave.DefInstance
        s.optOverWrite.Checked = True
        s.cmdOK.PerformClick()
        Assert.Equal("[部品]" & vbLf & "1=材質,30＊初期値＊" & vbLf & "2=重量,3＊初期値＊" & vbLf, ReadIni("property.ini"))
    End Sub

    <Fact>
    Public Sub NewTemplateWithAnEmptyNameOrAnswerNoSavesNothing()
        Dim before = ReadIni("property.ini")
        MainWindow().cmdTempSave.PerformClick()
        Dim s = frmTempSave.DefInstance
        s.optNewSave.Checked = True
        s.txtNewSave.Text = "  "
        s.cmdOK.PerformClick()
        Assert.True(s.Visible)
        s.txtNewSave.Text = "部品"
        Using closer As New ModalCloser(DialogResult.No)
            s.cmdOK.PerformClick()
            Assert.Contains("上書しますか", closer.AllText)
        End Using
        Assert.True(s.Visible)
        Assert.Equal(before, ReadIni("property.ini"))
    End Sub

    <Fact>
    Public Sub BlankNameRowIsSkippedWhenSaving()
        Dim f = MainWindow()
        f.lstProp.Items.Insert(0, " ").SubItems.AddRange({"", "30", ""})
        f.cmdTempSave.PerformClick()
        Dim s = frmTempSave.DefInstance
        s.optNewSave.Checked = True
        s.txtNewSave.Text = "新"
        s.cmdOK.PerformClick()
        Assert.Contains("[新]" & vbLf & "1=品名,30＊初期値＊" & vbLf & "2=図番,30＊初期値＊" & vbLf, ReadIni("property.ini"))
    End Sub

    <Fact>
    Public Sub EditorAddsTemplateNamesAndRefusesADuplicate()
        Dim ed = Editor(0)
        Assert.False(FrmMain.DefInstance.Enabled)
        ed.txtTemp.Text = "配管"
        ed.cmdAdd_t.PerformClick()
        Assert.Equal("[テンプレート]" & vbLf & "1=部品" & vbLf & "2=配管" & vbLf, ReadIni("templates.ini"))
        ed.txtTemp.Text = "部品"
        Using closer As New ModalCloser()
            ed.cmdAdd_t.PerformClick()
            Assert.Contains("そのテンプレート名は、すでに存在しています", closer.AllText)
        End Using
        Assert.Equal(2, ed.lstTemp.Items.Count)
    End Sub

    <Fact>
    Public Sub DeletingATemplateDropsItsSectionAndTheDefaultsOfItsOwnProperties()
        WriteIni("templates.ini", "[テンプレート]", "1=部品", "2=配管")
        WriteIni("property.ini", "[部品]", "1=材質,30＊初期値＊", "[配管]", "1=材質,30＊初期値＊", "2=口径,3＊初期値＊")
        WriteIni("defaultvalue.ini", "[材質]", "1=SS400", "[口径]", "1=25")
        Dim ed = Editor(0)
        ed.lstTemp.Items(1).Focused = True
        Using closer As New ModalCloser(DialogResult.OK)
            ed.cmdDelete_t.PerformClick()
        End Using
        Assert.Equal("[テンプレート]" & vbLf & "1=部品" & vbLf, ReadIni("templates.ini"))
        Assert.DoesNotContain("配管", ReadIni("property.ini"))
        Assert.Equal("[材質]" & vbLf & "1=SS400" & vbLf, ReadIni("defaultvalue.ini"))
    End Sub

    <Fact>
    Public Sub EditorAddsAPropertyWithItsTypeAndCopiesOneFromTheMasterList()
        WriteIni("templates.ini", "[テンプレート]", "1=部品", "2=配管")
        WriteIni("property.ini", "[部品]", "1=品名,30＊初期値＊", "[配管]", "1=口径,3＊初期値＊")
        Dim ed = Editor()
        ed.txtProp.Text = "日付"
        Using closer As New ModalCloser(New Action(Of Form)(Sub(box)
                                                                box.Controls.OfType(Of TextBox)().First().Text = "4"
                                                                box.DialogResult = DialogResult.OK
                                                            End Sub))
            ed.cmdAdd_p.PerformClick()
            Assert.Contains("プロパティのタイプは？", closer.AllText)
        End Using
        ed.lstSelect_P.Items(1).Focused = True
        Raise(ed, "lstSelect_p_Click")
        ed.TSyoki.Text = "50"
        ed.cmdMoveL_p.PerformClick()
        Assert.Contains("[部品]" & vbLf & "1=品名,30＊初期値＊" & vbLf & "2=日付,64＊初期値＊" & vbLf & "3=口径,3＊初期値＊50" & vbLf, ReadIni("property.ini"))
    End Sub

    <Fact>
    Public Sub EditorRemovesAndReordersTemplateProperties()
        Dim ed = Editor()
        ed.lstProp.Items(2).Focused = True
        Raise(ed, "lstProp_Click")
        ed.cmdUp_p.PerformClick()
        Assert.Contains("[部品]" & vbLf & "1=品名,30＊初期値＊" & vbLf & "2=重量,3＊初期値＊10" & vbLf & "3=材質,30＊初期値＊" & vbLf, ReadIni("property.ini"))
        ed.lstProp.Items(0).Focused = True
        ed.cmdMoveR_p.PerformClick()
        Assert.Contains("[部品]" & vbLf & "1=重量,3＊初期値＊10" & vbLf & "2=材質,30＊初期値＊" & vbLf & "[", ReadIni("property.ini") & "[")
    End Sub

    <Fact>
    Public Sub DeletingAPropertyChosenInTheTemplateRemovesThatOneEverywhere()
        WriteIni("templates.ini", "[テンプレート]", "1=部品", "2=配管")
        WriteIni("property.ini", "[部品]", "1=材質,30＊初期値＊", "2=重量,3＊初期値＊10", "[配管]", "1=重量,3＊初期値＊")
        WriteIni("defaultvalue.ini", "[材質]", "1=SS400", "[重量]", "1=10")
        Dim ed = Editor()
        ed.lstSelect_P.Items(0).Focused = True
        ed.lstProp.Items(1).Focused = True
        Raise(ed, "lstProp_Click")
        Using closer As New ModalCloser(DialogResult.OK)
            ed.cmdDelete_p.PerformClick()
            Assert.Contains("『重量＊初期値＊10』 を削除してよろしいですか？", closer.AllText)
        End Using
        Assert.Equal("[部品]" & vbLf & "1=材質,30＊初期値＊" & vbLf, ReadIni("property.ini"))
        Assert.Equal("[材質]" & vbLf & "1=SS400" & vbLf, ReadIni("defaultvalue.ini"))
    End Sub

    <Fact>
    Public Sub DeletingAPropertyWithNothingChosenSaysSo()
        Dim ed = Editor()
        Using closer As New ModalCloser()
            ed.cmdDelete_p.PerformClick()
            Assert.Contains("何も選択されていません", closer.AllText)
        End Using
    End Sub

    <Fact>
    Public Sub EditorAddsReordersAndDeletesDefaultValues()
        ' A template named as the property: reordering the property's values must leave it alone.
        WriteIni("templates.ini", "[テンプレート]", "1=材質")
        WriteIni("property.ini", "[材質]", "1=材質,30＊初期値＊")
        Dim ed = Editor(2)
        ed.cmbProp.SelectedItem = "材質"
        Assert.Equal("SS400;SUS304", Rows(ed.lstDefault))
        ed.txtDefaultValue.Text = "A5052"
        ed.cmdAdd_d.PerformClick()
        Assert.Contains("[材質]" & vbLf & "1=SS400" & vbLf & "2=SUS304" & vbLf & "3=A5052" & vbLf, ReadIni("defaultvalue.ini"))
        Assert.Contains("[defaultvalueのlistでdelete時にbugを起こさないためのstrage]" & vbLf & "1=A5052" & vbLf, ReadIni("defaultvalue.ini"))
        ed.lstDefault.Items(2).Focused = True
        Raise(ed, "lstDefault_Click")
        ed.cmdUp_d.PerformClick()
        Assert.Contains("[材質]" & vbLf & "1=SS400" & vbLf & "2=A5052" & vbLf & "3=SUS304" & vbLf, ReadIni("defaultvalue.ini"))
        Assert.Equal("[材質]" & vbLf & "1=材質,30＊初期値＊" & vbLf, ReadIni("property.ini"))
        ed.cmdDown_d.PerformClick()
        Assert.Contains("[材質]" & vbLf & "1=SS400" & vbLf & "2=SUS304" & vbLf & "3=A5052" & vbLf, ReadIni("defaultvalue.ini"))
        Assert.Equal("[材質]" & vbLf & "1=材質,30＊初期値＊" & vbLf, ReadIni("property.ini"))
        ed.cmdUp_d.PerformClick()
        ed.lstDefault.Items(0).Focused = True
        Raise(ed, "lstDefault_Click")
        Using closer As New ModalCloser(DialogResult.OK)
            ed.cmdDelete_d.PerformClick()
        End Using
        Assert.Contains("[材質]" & vbLf & "1=A5052" & vbLf & "2=SUS304" & vbLf, ReadIni("defaultvalue.ini"))
    End Sub

    <Fact>
    Public Sub EditorOkKeepsTheEditsAndCancelRestoresTheFiles()
        Dim ed = Editor(0)
        ed.txtTemp.Text = "配管"
        ed.cmdAdd_t.PerformClick()
        ed.cmdOK.PerformClick()
        Assert.Contains("2=配管", ReadIni("templates.ini"))
        Assert.False(File.Exists(Path.Combine(dir, "templates.tmp")))
        Assert.Equal({"", "部品", "配管"}, FrmMain.DefInstance.cmbTemp.Items.Cast(Of String).ToArray())
        Dim before = ReadIni("templates.ini") & ReadIni("property.ini") & ReadIni("defaultvalue.ini")
        ed = Editor(0)
        ed.txtTemp.Text = "電装"
        ed.cmdAdd_t.PerformClick()
        ed.tabProp.SelectedIndex = 2
        ed.cmbProp.SelectedItem = "材質"
        ed.txtDefaultValue.Text = "C3604"
        ed.cmdAdd_d.PerformClick()
        ed.cmdCancel.PerformClick()
        Assert.Equal(before, ReadIni("templates.ini") & ReadIni("property.ini") & ReadIni("defaultvalue.ini"))
        Assert.False(File.Exists(Path.Combine(dir, "defaultvalue.tmp")))
        Assert.True(FrmMain.DefInstance.Enabled)
    End Sub
End Class
