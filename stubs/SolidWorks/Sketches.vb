' Stand-in for the CAD host (SOLIDWORKS): selection and sketches of a document. Not the real program.
' Document sections added here:
'   [Plane <name>]      a reference plane; a document with none has the host's default planes 正面, 平面, 右側面.
'   [Sketch <name>]     Plane=<plane name> for a 2D sketch, Plane=3D for a 3D sketch; then one line per entity, in metres:
'                       Point=x,y,z   Line=x1,y1,z1,x2,y2,z2   Spline=x1,y1,z1,x2,y2,z2,...   Relation=<constraint>
'                       (in a 2D sketch z is 0: the entities lie on the plane).
Imports System.Globalization

Namespace SolidWorks.Interop.sldworks

    Partial Public Class SldWorksApp
        Private m_userControl As Boolean

        Public Function GetProcessID() As Integer Implements SldWorks.GetProcessID
            Return Process.GetCurrentProcess().Id
        End Function

        Public Property UserControl() As Boolean Implements SldWorks.UserControl
            Get
                Return m_userControl
            End Get
            Set(ByVal value As Boolean)
                m_userControl = value
            End Set
        End Property
    End Class

    Partial Public Class SwDocument
        ''' <summary>What is selected: (type in capitals, name) pairs, in order.</summary>
        Public ReadOnly Selection As New List(Of KeyValuePair(Of String, String))

        Public Function PlaneNames() As List(Of String)
            Dim names = Data.FindAll("Plane").Select(Function(s) s.Name).ToList()
            Return If(names.Count = 0, New List(Of String) From {"正面", "平面", "右側面"}, names)
        End Function

        Public Function SelectByID2(ByVal Name As String, ByVal Type As String, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal Append As Boolean, ByVal Mark As Integer, ByVal Callout As Object, ByVal SelectOption As Integer) As Boolean Implements ModelDocExtension.SelectByID2
            If Not Append Then Selection.Clear()
            If UCase(Type) = "DIMENSION" Then Return SelectDimension(Name, Append)
            Dim found As Boolean
            Select Case UCase(Type)
                Case "PLANE" : found = PlaneNames().Contains(Name)
                Case "SKETCH" : found = Data.Find("Sketch", Name) IsNot Nothing
                Case "COMPONENT" : found = FindComponent(Name) IsNot Nothing
                Case "CONFIGURATIONS" : found = ConfigurationNames().Contains(Name)
            End Select
            If found Then Selection.Add(New KeyValuePair(Of String, String)(UCase(Type), Name))
            Return found
        End Function

        Public Sub ClearSelection() Implements ModelDoc2.ClearSelection
            Selection.Clear()
        End Sub

        Public Sub ViewZoomtofit2() Implements ModelDoc2.ViewZoomtofit2
        End Sub

        Public ReadOnly Property SketchManager() As SketchManager Implements ModelDoc2.SketchManager, ModelDoc.SketchManager
            Get
                Return New SwSketchManager(Me)
            End Get
        End Property

        Public Function GetActiveSketch2() As Object Implements ModelDoc2.GetActiveSketch2
            Return If(ActiveSketch Is Nothing, Nothing, New SwSketch(ActiveSketch))
        End Function

        ''' <summary>Opens the selected sketch for editing again.</summary>
        Public Sub EditSketch() Implements ModelDoc2.EditSketch
            Dim sel = Selection.FirstOrDefault(Function(s) s.Key = "SKETCH")
            If sel.Value IsNot Nothing Then ActiveSketch = Data.Find("Sketch", sel.Value)
            Selection.Clear()
        End Sub

        Public Sub SketchAddConstraints(ByVal IdStr As String) Implements ModelDoc2.SketchAddConstraints
            If ActiveSketch IsNot Nothing Then ActiveSketch.AddValue("Relation", IdStr)
        End Sub

        Public Sub SketchConstraintsDelAll() Implements ModelDoc2.SketchConstraintsDelAll
            If ActiveSketch IsNot Nothing Then ActiveSketch.RemoveKey("Relation")
        End Sub

        ''' <summary>Opens a new sketch on a plane (or "3D"); nothing is selected afterwards.</summary>
        Public Sub OpenSketch(ByVal prefix As String, ByVal plane As String)
            ActiveSketch = New DocSection("Sketch", prefix & (Data.FindAll("Sketch").Count + 1))
            ActiveSketch.AddValue("Plane", plane)
            Data.Sections.Add(ActiveSketch)
            Selection.Clear()
            MarkDirty()
        End Sub

        ''' <summary>Leaves the sketch being edited; it stays selected.</summary>
        Public Sub CloseSketch()
            Selection.Clear()
            Selection.Add(New KeyValuePair(Of String, String)("SKETCH", ActiveSketch.Name))
            ActiveSketch = Nothing
        End Sub
    End Class

    Partial Public Class SwSketchManager
        Implements SketchManager

        Private ReadOnly doc As SwDocument

        Public Sub New(ByVal doc As SwDocument)
            Me.doc = doc
        End Sub

        ''' <summary>Toggles a 2D sketch: closes the one being edited, or opens one on the selected plane (none without).</summary>
        Public Sub InsertSketch(ByVal UpdateEditRebuild As Boolean) Implements SketchManager.InsertSketch
            If doc.ActiveSketch IsNot Nothing Then
                doc.CloseSketch()
                Return
            End If
            Dim plane = doc.Selection.FirstOrDefault(Function(s) s.Key = "PLANE").Value
            If plane IsNot Nothing Then doc.OpenSketch("Sketch", plane)
        End Sub

        ''' <summary>Toggles a 3D sketch (no plane needed).</summary>
        Public Sub Insert3DSketch(ByVal UpdateEditRebuild As Boolean) Implements SketchManager.Insert3DSketch
            If doc.ActiveSketch IsNot Nothing Then doc.CloseSketch() Else doc.OpenSketch("3DSketch", "3D")
        End Sub

        Public ReadOnly Property ActiveSketch() As Sketch Implements SketchManager.ActiveSketch
            Get
                Return doc.GetActiveSketch2()
            End Get
        End Property

        ''' <summary>Adds an entity line to the sketch being edited; its index, or -1 without one.</summary>
        ''' <summary>The sketch being edited; in a drawing without one, the active sheet (see Annotations.vb).</summary>
        Private Function Target() As DocSection
            Return If(doc.ActiveSketch, doc.SheetSketch())
        End Function

        Private Function Add(ByVal kind As String, ByVal v As Double()) As Integer
            Dim s = Target()
            If s Is Nothing Then Return -1
            If SwSketch.Is2D(s) Then
                For i = 2 To v.Length - 1 Step 3
                    v(i) = 0
                Next
            End If
            s.AddValue(kind, SwSketch.Join(v))
            doc.MarkDirty()
            Return s.Lines.Count - 1
        End Function

        Public Function CreatePoint(ByVal X As Double, ByVal Y As Double, ByVal Z As Double) As SketchPoint Implements SketchManager.CreatePoint
            Dim i = Add("Point", {X, Y, Z})
            Return If(i < 0, Nothing, New SwSketchPoint(doc.ActiveSketch, i))
        End Function

        Public Function CreateLine(ByVal X1 As Double, ByVal Y1 As Double, ByVal Z1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal Z2 As Double) As SketchSegment Implements SketchManager.CreateLine
            Dim i = Add("Line", {X1, Y1, Z1, X2, Y2, Z2})
            Return If(i < 0, Nothing, New SwSketchLine(Target(), i))
        End Function

        ''' <summary>PointData: x,y,z of each point through which the spline passes (two points at least).</summary>
        Public Function CreateSpline(ByVal PointData As Object) As SketchSegment Implements SketchManager.CreateSpline
            Dim v = CType(PointData, IEnumerable).Cast(Of Object).Select(Function(o) CDbl(o)).ToArray()
            If v.Length < 6 OrElse v.Length Mod 3 <> 0 Then Return Nothing
            Dim i = Add("Spline", v)
            Return If(i < 0, Nothing, New SwSketchSpline(Target(), i))
        End Function
    End Class

    Public Class SwSketch
        Implements Sketch

        Public ReadOnly Section As DocSection

        Public Sub New(ByVal section As DocSection)
            Me.Section = section
        End Sub

        Public Shared Function Is2D(ByVal s As DocSection) As Boolean
            Return s.GetValue("Plane") <> "3D"
        End Function

        Public Shared Function Join(ByVal v As IEnumerable(Of Double)) As String
            Return String.Join(",", v.Select(Function(d) d.ToString("R", CultureInfo.InvariantCulture)))
        End Function

        Public Shared Function Numbers(ByVal text As String) As Double()
            Return text.Split(";"c)(0).Split(","c).Select(Function(t) Double.Parse(t, CultureInfo.InvariantCulture)).ToArray()
        End Function

        ''' <summary>The sketch points: each Point, then each distinct end or fit point of the lines and splines; Nothing when none.</summary>
        Public Function GetSketchPoints2() As Object Implements Sketch.GetSketchPoints2
            Dim pts As New List(Of Object)
            Dim seen As New HashSet(Of String)
            For i = 0 To Section.Lines.Count - 1
                Dim kv = Section.Lines(i)
                If kv.Key = "Point" Then
                    pts.Add(New SwSketchPoint(Section, i))
                ElseIf kv.Key = "Line" OrElse kv.Key = "Spline" Then
                    Dim v = Numbers(kv.Value)
                    For j = 0 To v.Length - 3 Step 3
                        If seen.Add(Join({v(j), v(j + 1), v(j + 2)})) Then pts.Add(New SwSketchPoint(Section, -1, v(j), v(j + 1), v(j + 2)))
                    Next
                End If
            Next
            Return If(pts.Count = 0, Nothing, pts.ToArray())
        End Function
    End Class

    ''' <summary>A sketch point: a Point line of the sketch (index), whose coordinates can be set; or an end point of a segment (-1).</summary>
    Public Class SwSketchPoint
        Implements SketchPoint

        Private ReadOnly sec As DocSection
        Private ReadOnly index As Integer
        Private ReadOnly v As Double()

        Public Sub New(ByVal sec As DocSection, ByVal index As Integer, ByVal ParamArray xyz As Double())
            Me.sec = sec
            Me.index = index
            v = If(index < 0, xyz, SwSketch.Numbers(sec.Lines(index).Value))
        End Sub

        Private Sub SetAt(ByVal i As Integer, ByVal value As Double)
            If i = 2 AndAlso SwSketch.Is2D(sec) Then Return
            v(i) = value
            If index >= 0 Then sec.Lines(index) = New KeyValuePair(Of String, String)("Point", SwSketch.Join(v))
        End Sub

        Public Property X() As Double Implements SketchPoint.X
            Get
                Return v(0)
            End Get
            Set(ByVal value As Double)
                SetAt(0, value)
            End Set
        End Property

        Public Property Y() As Double Implements SketchPoint.Y
            Get
                Return v(1)
            End Get
            Set(ByVal value As Double)
                SetAt(1, value)
            End Set
        End Property

        Public Property Z() As Double Implements SketchPoint.Z
            Get
                Return v(2)
            End Get
            Set(ByVal value As Double)
                SetAt(2, value)
            End Set
        End Property
    End Class

    Public Class SwSketchLine
        Inherits SwSketchSegment
        Implements SketchLine
        Public Sub New(ByVal section As DocSection, ByVal index As Integer)
            MyBase.New(section, index)
        End Sub
    End Class

    Public Class SwSketchSpline
        Inherits SwSketchSegment
        Implements SketchSpline
        Public Sub New(ByVal section As DocSection, ByVal index As Integer)
            MyBase.New(section, index)
        End Sub
    End Class

End Namespace
