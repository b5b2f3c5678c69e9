Imports System.IO
Imports SolidWorks.Interop.sldworks
Imports BrivoRio
Imports EvriTix

Public Class BrivoRioTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh per-instance folder keeps each test's drawing and models apart.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "brivorio-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly app As New SldWorksApp()

    Public Sub New()
        Directory.CreateDirectory(dir)
        ' An assembly of a plate, two bolts and a sub-assembly with a pin; the plate and the bolts name their material.
        Write("Top.SLDASM", "[Component Plate-1]", "Path=Plate.SLDPRT", "[Component Bolt-1]", "Path=Bolt.SLDPRT",
              "[Component Bolt-2]", "Path=Bolt.SLDPRT", "[Component Sub-1]", "Path=Sub.SLDASM")
        Write("Sub.SLDASM", "[Component Pin-1]", "Path=Pin.SLDPRT")
        ' Plate and Bolt carry the 材質 property that OptL3 reads; Pin has an empty section.
        Write("Plate.SLDPRT", "[Properties]", "材質=SS400")
        Write("Bolt.SLDPRT", "[Properties]", "材質=SCM435")
        Write("Pin.SLDPRT", "[Properties]")
        g_Hensu.swApplication = app
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dir, True)
    End Sub

    Private Function Write(ByVal name As String, ByVal ParamArray lines() As String) As String
        Dim file = Path.Combine(dir, name)
        ' Relative Path entries in the assemblies resolve against this folder; the full path is
        ' returned for opening.
        System.IO.File.WriteAllLines(file, lines)
        Return file
    End Function

    ''' <summary>A drawing of the assembly: a standard and a projected view, and optionally a section view of the
    ''' sub-assembly.</summary>
    Private Function Drawing(ByVal withSection As Boolean) As SwDocument
        ' Both views show Top.SLDASM, so they must receive identical layers.
        Dim lines As New List(Of String) From {"[View Drawing View1]", "Type=Standard", "Model=Top.SLDASM", "[View Drawing View2]", "Type=Projected", "Model=Top.SLDASM"}
        If withSection Then lines.AddRange({"[View Section View A-A]", "Type=Section", "Model=Sub.SLDASM"})
        Return app.Open(Write("Top.SLDDRW", lines.ToArray()))
    End Function

    ''' <summary>Runs the form with the given options checked; returns what the messages said.</summary>
    Private Shared Function Run(ByVal ParamArray opts() As String) As String
        Dim f As New FrmLayer()
        f.Show()
        For Each o In opts
            ' A leading "=" gives the property name for TZokusei; any other entry checks the
            ' option through its private "_" backing field.
            If o.StartsWith("=") Then
                f.TZokusei.Text = o.Substring(1)
            Else
                CType(f.GetType().GetField("_" & o, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), RadioButton).Checked = True
            End If
        Next
        Using closer As New ModalCloser()
            f.Cmd_実行.PerformClick()
            f.Close()
            Return closer.AllText
        End Using
    End Function

    Private Shared Function Layers(ByVal doc As SwDocument, ByVal view As String) As String
        ' Turns a view's Layer@ keys into "component=layer" pairs in file order.
        Return String.Join(",", doc.Data.Find("View", view).Lines.Where(Function(l) l.Key.StartsWith("Layer@")).Select(Function(l) l.Key.Substring(6) & "=" & l.Value))
    End Function

    <Fact>
    Public Sub MenuOfTheDrawingPutsEachPartOnItsOwnNumberedLayer()
        Dim other As New SldWorksApp()
        ' Result 0 means the add-in loaded with its menu, and g_Hensu.swApplication is rebound to
        ' this host.
        Assert.Equal(0, other.LoadAddIn(GetType(FrmLayer).Assembly.Location))
        Assert.Same(other, g_Hensu.swApplication)
        Dim doc = other.Open(Drawing(False).LocalFile)
        Assert.True(other.RunMenu("レイヤ振分"))
        Dim f = Application.OpenForms.OfType(Of FrmLayer).Single()
        f.Cmd_実行.PerformClick()
        Assert.False(f.Visible)
        ' One numbered layer per distinct part, in tree order: Plate Layer1, both bolts Layer2,
        ' Sub Layer3.
        Assert.Equal({"Layer1", "Layer2", "Layer3"}, CType(doc.GetLayerManager(), SwLayerMgr).GetLayerList())
        Assert.Equal("Plate-1=Layer1,Bolt-1=Layer2,Bolt-2=Layer2,Sub-1=Layer3", Layers(doc, "Drawing View1"))
        Assert.Equal(Layers(doc, "Drawing View1"), Layers(doc, "Drawing View2"))
        ' The layers live in the open document only; the file on disk has none.
        Assert.False(File.ReadAllText(doc.LocalFile).Contains("Layer@"))
    End Sub

    <Fact>
    Public Sub LayersNamedAfterTheComponentsPerPartOrPerInstance()
        Dim doc = Drawing(False)
        Run("OptL2")
        Assert.Equal("Plate-1=Plate,Bolt-1=Bolt,Bolt-2=Bolt,Sub-1=Sub", Layers(doc, "Drawing View1"))
        doc = Drawing(False)
        ' OptD2 names layers per instance instead of per part.
        Run("OptL2", "OptD2")
        Assert.Equal("Plate-1=Plate-1,Bolt-1=Bolt-1,Bolt-2=Bolt-2,Sub-1=Sub-1", Layers(doc, "Drawing View2"))
    End Sub

    <Fact>
    Public Sub LayersNamedAfterACustomPropertyOrTheNameWhereItIsEmpty()
        Dim doc = Drawing(False)
        Run("OptL3", "=材質")
        ' Sub has no 材質, so its layer falls back to the name.
        Assert.Equal("Plate-1=SS400,Bolt-1=SCM435,Bolt-2=SCM435,Sub-1=Sub", Layers(doc, "Drawing View1"))
        Assert.Contains("SS400", CType(CType(doc.GetLayerManager(), SwLayerMgr).GetLayerList(), String()))
    End Sub

    <Fact>
    Public Sub WholeTreeLayersThePartsInsideSubAssemblies()
        Dim doc = Drawing(False)
        Run("OptS2")
        ' OptS2 descends into Sub-1, so Pin-1 takes Layer3.
        Assert.Equal("Plate-1=Layer1,Bolt-1=Layer2,Bolt-2=Layer2,Sub-1/Pin-1=Layer3", Layers(doc, "Drawing View1"))
    End Sub

    <Fact>
    Public Sub SectionViewsAreLayeredAfterSaveAndReopenWithoutReusingNumbers()
        Dim first = Drawing(True)
        Run()
        ' With a section view the drawing is saved and closed, so the results are read back from
        ' the file.
        Assert.DoesNotContain(first, app.Documents)
        Dim saved = DocFile.Load(first.LocalFile)
        Assert.Equal("Plate-1=Layer1,Bolt-1=Layer2,Bolt-2=Layer2,Sub-1=Layer3", String.Join(",", saved.Find("View", "Drawing View1").Lines.Where(Function(l) l.Key.StartsWith("Layer@")).Select(Function(l) l.Key.Substring(6) & "=" & l.Value)))
        ' The pin is new in the second pass: it gets the next number, not Layer1 again.
        Assert.Equal("Layer4", saved.Find("View", "Section View A-A").GetValue("Layer@Pin-1"))
        Assert.Equal("0", saved.Find("View", "Section View A-A").GetValue("DisplayMode"))
    End Sub

    <Fact>
    Public Sub InputChecks()
        Assert.Contains("対象図面がありません", Run())
        Drawing(False)
        Assert.Contains("属性項目名が入力されていません", Run("OptL3", "= "))
        Dim part = app.Open(Path.Combine(dir, "Plate.SLDPRT"))
        ' With a part active there is no message and no layer is written into the part.
        Assert.Equal("", Run())
        Assert.Null(part.Data.Find("Layer", "Layer1"))
    End Sub
End Class
