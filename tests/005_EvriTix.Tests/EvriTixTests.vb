Imports System.IO
Imports Microsoft.Win32
Imports SolidWorks.Interop.sldworks
Imports EvriTix

Public Class EvriTixTests
    Implements IDisposable

    ''' <summary>
    ''' Name of the working configuration in which KosaSet writes machining values and rate labels,
    ''' while "Default" keeps the design values; the assertions compare each dimension in both.
    ''' </summary>
    Private Const KS As String = "Default_中間公差"
    ''' <summary>
    ''' Each test instance gets its own folder from a fresh GUID in "N" form, so repeated or
    ''' parallel runs never share Block.SLDPRT; Dispose removes it again.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "evritix-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly app As New SldWorksApp()

    ' A part with a bilateral (25 -0.02/+0.04), a symmetric (40 ±0.05), an untoleranced and a driven dimension.
    Private Const Part As String =
        "[Configuration Default]" & vbLf & "[Sketch Sketch1]" & vbLf & "[Feature Boss-Extrude1]" & vbLf & "Sketch=Sketch1" & vbLf &
        "[Dimension D1@Sketch1]" & vbLf & "Value=0.025" & vbLf & "TolType=2" & vbLf & "TolMin=-0.00002" & vbLf & "TolMax=0.00004" & vbLf &
        "[Dimension D2@Sketch1]" & vbLf & "Value=0.04" & vbLf & "TolType=4" & vbLf & "TolMax=0.00005" & vbLf &
        "[Dimension D1@Boss-Extrude1]" & vbLf & "Value=0.01" & vbLf &
        "[Dimension D3@Sketch1]" & vbLf & "Value=0.03" & vbLf & "TolType=2" & vbLf & "TolMax=0.0001" & vbLf & "Driven=1" & vbLf

    ''' <summary>
    ''' xUnit builds a new instance for every test, so this setup runs before each one.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(dir)
        ' With throwOnMissing False a missing key is not an error, so every test starts without
        ' whatever an earlier run stored under this key.
        Registry.CurrentUser.DeleteSubKeyTree("Software\CKIT\BTKIT0010100SWCK2010", False)
        ' Needed again for each test because the licence test rebinds mKosa.swApplication to
        ' another host through LoadAddIn.
        mKosa.swApplication = app
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dir, True)
    End Sub

    ''' <summary>
    ''' Writes the fixed part text plus any extra lines over the previous Block.SLDPRT and opens it,
    ''' so each call yields a document in its original state.
    ''' </summary>
    Private Function Open(ByVal Optional extra As String = "") As SwDocument
        Dim file = Path.Combine(dir, "Block.SLDPRT")
        System.IO.File.WriteAllText(file, Part & extra)
        Return app.Open(file)
    End Function

    Private Shared Function Dimension(ByVal doc As SwDocument, ByVal name As String) As SwDimension
        Return New SwDimension(doc, doc.DimensionSection(name))
    End Function

    Private Shared Sub Selects(ByVal doc As SwDocument, ByVal ParamArray names() As String)
        For Each n In names
            ' Names take the "@Block" suffix from the file name Block.SLDPRT; the append argument
            ' True keeps earlier selections, so several names build one multi-selection, and a
            ' name not found fails the test at once.
            Assert.True(doc.Extension.SelectByID2(n & "@Block", "DIMENSION", 0, 0, 0, True, 0, Nothing, 0))
        Next
    End Sub

    ''' <summary>Answers for ModalCloser: each new dialog of the part gets the next step (run in its own loop), message
    ''' boxes are answered OK.</summary>
    Private Shared Function Steps(ByVal ParamArray todo() As Action(Of Form)) As Object()
        ' Dialogs already given a step; a dialog the closer reports again is left alone instead of
        ' taking the next step.
        Dim seen As New HashSet(Of Form)
        ' Index of the next step, shared by every call of the callback below.
        Dim i = 0
        Dim one As Action(Of Form) = Sub(f)
                                         ' Only forms built by the add-in's own assembly take
                                         ' steps; a form from any other assembly is closed with
                                         ' OK.
                                         If f.GetType().Assembly IsNot GetType(mKosa).Assembly Then
                                             f.DialogResult = DialogResult.OK
                                         ElseIf seen.Add(f) AndAlso i < todo.Length Then
                                             Dim s = todo(i)
                                             i += 1
                                             ' The step is copied before i moves on, and
                                             ' BeginInvoke queues it on the dialog's message loop
                                             ' so it runs once ShowDialog is pumping rather than
                                             ' inside the closer's call.
                                             f.BeginInvoke(Sub() s(f))
                                         End If
                                     End Sub
        ' The same callback fills all 400 entries, so whichever entry the closer uses, the order
        ' of steps comes only from the shared seen set and counter.
        Return Enumerable.Repeat(CObj(one), 400).ToArray()
    End Function

    ''' <summary>
    ''' Builds a step that types rate r into TKSR and presses Command1, or Command3 when design is
    ''' True, the design-value button that the reset tests show restoring design values.
    ''' </summary>
    Private Shared Function Rate(ByVal r As String, ByVal Optional design As Boolean = False) As Action(Of Form)
        Return Sub(f)
                   Dim k1 = TryCast(f, FrmUserKosa1)
                   If k1 IsNot Nothing Then
                       k1.TKSR.Text = r
                       If design Then k1.Command3.PerformClick() Else k1.Command1.PerformClick()
                   Else
                       ' Any form that is not FrmUserKosa1 is cast to frmUserKosa2 with CType, so
                       ' another form type throws InvalidCastException inside the step.
                       Dim k2 = CType(f, frmUserKosa2)
                       k2.TKSR.Text = r
                       If design Then k2.Command3.PerformClick() Else k2.Command1.PerformClick()
                   End If
               End Sub
    End Function

    <Fact>
    Public Sub AddinIsRefusedByTheLicenceAfterSettingTheHost()
        Dim other As New SldWorksApp()
        ' The load into a second host is refused (result 2, no menus), yet mKosa.swApplication
        ' already points to that host.
        Assert.Equal(2, other.LoadAddIn(GetType(mKosa).Assembly.Location))
        Assert.Same(other, mKosa.swApplication)
        Assert.Empty(other.Menus)
        Using closer As New ModalCloser()
            ' Calling the menu command directly still ends in the licence message that the closer
            ' collects.
            Call New EvriTix.SwAddin().KosaSetMenu()
            Assert.Contains("ライセンスの取得ができないため実行できません。", closer.AllText)
        End Using
    End Sub

    <Fact>
    Public Sub UnsupportedHostVersionIsRefusedWithItsMessage()
        ' The variable is process-wide, so the Finally clears it even when an assertion fails,
        ' keeping later tests on the default revision.
        Environment.SetEnvironmentVariable(SldWorksApp.RevisionSetting, "29.0.0")
        Try
            Using closer As New ModalCloser()
                Assert.Equal(2, New SldWorksApp().LoadAddIn(GetType(mKosa).Assembly.Location))
                Assert.Contains("未対応バージョンのため、組込を中止します。", closer.AllText)
            End Using
        Finally
            Environment.SetEnvironmentVariable(SldWorksApp.RevisionSetting, Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub OneDimensionGetsTheMachiningValueInTheWorkingConfiguration()
        Dim doc = Open()
        Selects(doc, "D1@Sketch1")
        Using closer As New ModalCloser(Steps(Rate("75")))
            mKosa.KosaSet()
        End Using
        Dim d = Dimension(doc, "D1@Sketch1")
        Assert.Contains(KS, doc.ConfigurationNames())
        ' 25 - 0.02 + 0.06 × 0.75 = 25.025 mm
        Assert.Equal(0.025025, d.GetSystemValue2(KS), 9)
        ' The rate is stored as a fraction of 100 (75 becomes 0.75) in the Above text of the
        ' working configuration only; Default keeps its value and an empty label.
        Assert.Equal("公差率:0.75", d.ValueIn("Above", KS, ""))
        Assert.Equal(0.025, d.GetSystemValue2("Default"), 9)
        Assert.Equal("", d.ValueIn("Above", "Default", ""))
    End Sub

    <Fact>
    Public Sub SeveralDimensionsGetOneRate()
        Dim doc = Open()
        Selects(doc, "D1@Sketch1", "D2@Sketch1", "D1@Boss-Extrude1")
        Using closer As New ModalCloser(Steps(Rate("75")))
            mKosa.KosaSet()
        End Using
        Assert.Equal(0.025025, Dimension(doc, "D1@Sketch1").GetSystemValue2(KS), 9)
        ' symmetric: 40 - 0.05 + 0.1 × 0.75 = 40.025 mm
        Assert.Equal(0.040025, Dimension(doc, "D2@Sketch1").GetSystemValue2(KS), 9)
        Assert.Equal("公差率:0.75", Dimension(doc, "D2@Sketch1").ValueIn("Above", KS, ""))
        ' D1@Boss-Extrude1 has no TolType, so it keeps 0.01 in the working configuration although
        ' it was selected.
        Assert.Equal(0.01, Dimension(doc, "D1@Boss-Extrude1").GetSystemValue2(KS), 9)
    End Sub

    <Fact>
    Public Sub DesignValueButtonResetsTheWorkingConfiguration()
        Dim doc = Open()
        ' Seeds the state a rate-1 run leaves: D1 at 25 - 0.02 + 0.06 × 1 = 25.04 mm, D2 at 40 -
        ' 0.05 + 0.1 × 1 = 40.05 mm, and a rate-1 label on D2.
        doc.Data.Find("Dimension", "D1@Sketch1").SetValue("Value@" & KS, "0.02504")
        doc.Data.Find("Dimension", "D2@Sketch1").SetValue("Value@" & KS, "0.04005")
        doc.Data.Find("Dimension", "D2@Sketch1").SetValue("Above@" & KS, "公差率:1")
        doc.Data.Sections.Add(New DocSection("Configuration", KS))
        doc.ShowConfiguration2(KS)
        Selects(doc, "D1@Sketch1", "D2@Sketch1")
        ' Rate 50 is typed, but the design button ignores it: both dimensions go back to design
        ' values and the label is cleared.
        Using closer As New ModalCloser(Steps(Rate("50", design:=True)))
            mKosa.KosaSet()
        End Using
        Assert.Equal(0.025, Dimension(doc, "D1@Sketch1").GetSystemValue2(KS), 9)
        Assert.Equal(0.04, Dimension(doc, "D2@Sketch1").GetSystemValue2(KS), 9)
        Assert.Equal("", Dimension(doc, "D2@Sketch1").ValueIn("Above", KS, ""))
    End Sub

    ''' <summary>The working configuration holds D1 at 25.04 with the label of rate 1.</summary>
    Private Function OpenShifted() As SwDocument
        Dim doc = Open()
        doc.Data.Find("Dimension", "D1@Sketch1").SetValue("Value@" & KS, "0.02504")
        doc.Data.Find("Dimension", "D1@Sketch1").SetValue("Above@" & KS, "公差率:1")
        doc.Data.Sections.Add(New DocSection("Configuration", KS))
        ' The working configuration is made active before selecting, as the configuration theory
        ' at the end shows KosaSet requires.
        doc.ShowConfiguration2(KS)
        Selects(doc, "D1@Sketch1")
        Return doc
    End Function

    <Fact>
    Public Sub SingleDialogStartsAtTheStoredRateAndItsDesignButtonResets()
        Dim doc = OpenShifted()
        Dim slider = 0
        ' Reads the slider position the dialog opened with before pressing the design button.
        Dim design As Action(Of Form) = Sub(f)
                                            slider = CType(f, FrmUserKosa1).slider1.Value
                                            CType(f, FrmUserKosa1).Command3.PerformClick()
                                        End Sub
        Using closer As New ModalCloser(Steps(design))
            mKosa.KosaSet()
        End Using
        ' The stored label rate 1 puts the slider at 100, the same percent scale as typed rates.
        Assert.Equal(100, slider)
        Assert.Equal(0.025, Dimension(doc, "D1@Sketch1").GetSystemValue2(KS), 9)
        Assert.Equal("", Dimension(doc, "D1@Sketch1").ValueIn("Above", KS, ""))
    End Sub

    <Fact>
    Public Sub SingleDialogCancelRestoresValueAndLabel()
        Dim doc = OpenShifted()
        ' Command2 is the cancel button.
        Dim cancel As Action(Of Form) = Sub(f) CType(f, FrmUserKosa1).Command2.PerformClick()
        Using closer As New ModalCloser(Steps(cancel))
            mKosa.KosaSet()
        End Using
        Assert.Equal(0.02504, Dimension(doc, "D1@Sketch1").GetSystemValue2(KS), 9)
        Assert.Equal("公差率:1", Dimension(doc, "D1@Sketch1").ValueIn("Above", KS, ""))
    End Sub

    <Fact>
    Public Sub ListOffersTheToleranceDimensionsAndSelectsTheCheckedOnes()
        Dim doc = Open()
        Dim rows As List(Of String) = Nothing
        Dim pick As Action(Of Form) = Sub(f)
                                          Dim s = CType(f, frmSentaku)
                                          ' Each row is captured as column 0, the dimension name,
                                          ' plus column 4, the tolerance type text, plus its tick;
                                          ' the three toleranced dimensions, driven D3 included,
                                          ' start ticked, while untoleranced D1@Boss-Extrude1 is
                                          ' absent.
                                          rows = s.ListView1.Items.Cast(Of ListViewItem).Select(Function(r) r.SubItems(0).Text & " " & r.SubItems(4).Text & " " & r.Checked).ToList()
                                          ' Button5 is pressed before row 0 is ticked; the D2
                                          ' assertion below shows only D1 then receives the rate.
                                          s.Button5.PerformClick()
                                          s.ListView1.Items(0).Checked = True
                                          s.Button1.PerformClick()
                                      End Sub
        Using closer As New ModalCloser(Steps(pick, Rate("50")))
            mKosa.KosaSet()
        End Using
        Assert.Equal({"D1@Sketch1@Block 上下寸法許容差 True", "D2@Sketch1@Block 普通許容差 True", "D3@Sketch1@Block 上下寸法許容差 True"}, rows)
        ' Rate 50 on D1: 25 - 0.02 + 0.06 × 0.5 = 25.01 mm, stored as 0.02501 m.
        Assert.Equal(0.02501, Dimension(doc, "D1@Sketch1").GetSystemValue2(KS), 9)
        Assert.Equal(0.04, Dimension(doc, "D2@Sketch1").GetSystemValue2(KS), 9)
        Assert.False(doc.GetUserPreferenceToggle(31))
    End Sub

    <Fact>
    Public Sub ClearButtonRemovesTheRateLabelsOfTheDesignConfigurationOnly()
        Dim doc = Open()
        Dim d = doc.Data.Find("Dimension", "D1@Sketch1")
        ' Labels are planted in both configurations so the test can tell which one Btn_Clear
        ' touches.
        d.SetValue("Above@Default", "公差率:0.5")
        d.SetValue("Above@" & KS, "公差率:0.5")
        doc.Data.Sections.Add(New DocSection("Configuration", KS))
        doc.ShowConfiguration2(KS)
        Dim clear As Action(Of Form) = Sub(f)
                                           Dim s = CType(f, frmSentaku)
                                           s.Btn_Clear.PerformClick()
                                           ' No second step is supplied, so no rate dialog is
                                           ' answered after the list.
                                           s.Button2.PerformClick()
                                       End Sub
        Using closer As New ModalCloser(Steps(clear))
            mKosa.KosaSet()
        End Using
        Assert.Equal("", Dimension(doc, "D1@Sketch1").ValueIn("Above", "Default", ""))
        Assert.Equal("公差率:0.5", Dimension(doc, "D1@Sketch1").ValueIn("Above", KS, ""))
        ' Although the cleared labels belong to Default, the working configuration is active again
        ' when the run ends.
        Assert.Equal(KS, doc.ActiveConfigurationName())
    End Sub

    <Fact>
    Public Sub BatchRateMustBeANumberFrom0To100()
        Open()
        ' The batch dialog is built and shown directly, without KosaSet, so its input checks can
        ' be driven one at a time.
        Dim f As New frmUserKosa2()
        Using closer As New ModalCloser()
            f.Show()
            f.TKSR.Text = ""
            f.Command1.PerformClick()
            Assert.Contains("公差率入力が正しくありません", closer.AllText)
            Assert.True(f.Visible)
            ' A typed 150, outside 0 to 100, is expected to be replaced by "50" in the text box.
            f.TKSR.Text = "150"
            Assert.Equal("50", f.TKSR.Text)
            f.TKSR.Text = "75.6" ' rounded by the slider
            f.Command1.PerformClick()
            ' 75.6 passes through the slider, which holds whole numbers, so g_Kosa receives 76.
            Assert.Equal(76, g_Hensu.g_Kosa)
        End Using
    End Sub

    <Theory>
    <InlineData("Default", "公差用ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ「Default_中間公差」をｱｸﾃｨﾌﾞにしてから実行してください。")>
    <InlineData("Test_中間公差", "「_中間公差」を含むｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ名は設計用ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝにはなれません。")>
    Public Sub ConfigurationNamesAreChecked(ByVal active As String, ByVal message As String)
        Dim doc = Open()
        ' Both the working name and another name with the same suffix exist, and the theory data
        ' chooses which is active.
        For Each c In {KS, "Test_中間公差"}
            doc.Data.Sections.Add(New DocSection("Configuration", c))
        Next
        doc.ShowConfiguration2(active)
        Selects(doc, "D1@Sketch1")
        Using closer As New ModalCloser()
            mKosa.KosaSet()
        End Using
        ' Each wrong active configuration yields exactly one host message and leaves D1 at its
        ' design value there.
        Assert.Contains(message, app.Messages.Single())
        Assert.Equal(0.025, Dimension(doc, "D1@Sketch1").GetSystemValue2(active), 9)
    End Sub
End Class
