' Stand-in for the CAD host (SOLIDWORKS): what is placed on drawing sheets (notes, lines and circles), drawing views,
' sheet sizes and document preferences by number. Not the real program. Document sections added here:
'   [Sheet <name>]        further keys: PrinterPaperSize=<the page setup's printer paper, Windows DMPAPER code: 8 A3,
'                         9 A4 (default 9)>; Scale1=, Scale2=<sheet scale, Scale1:Scale2 (default 1:1)>.
'   [Note <NoteN>]        a note placed on a sheet (CreateText2): Sheet=<sheet name>, Text=<text, line breaks as \n>,
'                         X=, Y=, Height=<metres>, Angle=, Justification=, Font=<type face>, LineSpacing=,
'                         Color=<RGB number, from SetLineColor while the note is selected>.
'   [SheetSketch <sheet>] lines and circles drawn on a sheet outside any sketch, in metres: Line=x1,y1,z1,x2,y2,z2,
'                         Circle=cx,cy,cz,r; a segment's Color= and Width= follow its numbers after ";".
'   [View <name>]         a drawing view: Sheet=<sheet name (default the first)>, Visible=<1 (default) or 0>,
'                         SuppressState=<number>.
'   [Document]            ViewOnly=<1: the document is opened view-only>.
'   [DocPreferences]      document preferences by number: Double<id>=<value>.
Imports System.Globalization

Namespace SolidWorks.Interop.sldworks

    Partial Public Class SwDocument
        Implements ModelDoc

        ''' <summary>AutoInference of the sketch manager, kept with the document.</summary>
        Public AutoInferenceOn As Boolean = True

        Private Shared Function Num(ByVal d As Double) As String
            Return d.ToString("R", CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Where a drawing's lines and circles go outside any sketch: the active sheet's [SheetSketch];
        ''' Nothing in a part or assembly.</summary>
        Public Function SheetSketch() As DocSection
            If [GetType]() <> 3 Then Return Nothing
            Return Data.GetOrAdd("SheetSketch", ActiveSheetName())
        End Function

        Public Function IsOpenedViewOnly() As Boolean Implements ModelDoc2.IsOpenedViewOnly
            Dim s = Data.Find("Document")
            Return s IsNot Nothing AndAlso s.GetValue("ViewOnly") = "1"
        End Function

        ''' <summary>The first [View] of the active sheet; Nothing when it has none.</summary>
        Public Function GetFirstView() As Object Implements ModelDoc.GetFirstView, DrawingDoc.GetFirstView
            Dim first = SheetNames()(0)
            Dim views = Data.FindAll("View").Where(Function(v) v.GetValue("Sheet", first) = ActiveSheetName()).ToList()
            Return If(views.Count = 0, Nothing, New SwView(Me, views, 0))
        End Function

        Public Function CreateText2(ByVal TextString As String, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal TextHeight As Double, ByVal TextAngle As Double) As Object Implements DrawingDoc.CreateText2
            Dim s = Data.GetOrAdd("Note", "Note" & (Data.FindAll("Note").Count + 1))
            s.SetValue("Sheet", ActiveSheetName())
            s.SetValue("Text", If(TextString, "").Replace(vbCrLf, "\n").Replace(vbCr, "\n").Replace(vbLf, "\n"))
            s.SetValue("X", Num(X))
            s.SetValue("Y", Num(Y))
            s.SetValue("Height", Num(TextHeight))
            s.SetValue("Angle", Num(TextAngle))
            MarkDirty()
            Return New SwNote(Me, s)
        End Function

        ''' <summary>Colours the selected notes.</summary>
        Public Sub SetLineColor(ByVal Color As Integer) Implements DrawingDoc.SetLineColor
            For Each sel In Selection.Where(Function(x) x.Key = "NOTE")
                Dim s = Data.Find("Note", sel.Value)
                If s IsNot Nothing Then s.SetValue("Color", CStr(Color))
            Next
            MarkDirty()
        End Sub

        Public Function CreateSelectData() As SelectData Implements SelectionMgr.CreateSelectData
            Return New SwSelectData
        End Function

        Public Function GetUserPreferenceDouble(ByVal UserPreferenceValue As Integer, ByVal UserPreferenceOption As Integer) As Double Implements ModelDocExtension.GetUserPreferenceDouble
            Dim s = Data.Find("DocPreferences")
            Return If(s Is Nothing, 0, Val(s.GetValue("Double" & UserPreferenceValue, "0")))
        End Function

        Public Function SetUserPreferenceDouble(ByVal UserPreferenceValue As Integer, ByVal UserPreferenceOption As Integer, ByVal Value As Double) As Boolean Implements ModelDocExtension.SetUserPreferenceDouble
            Data.GetOrAdd("DocPreferences").SetValue("Double" & UserPreferenceValue, Num(Value))
            MarkDirty()
            Return True
        End Function
    End Class

    Partial Public Class SwSheet
        ''' <summary>The paper size code (see Drawings.vb); Width and Height in metres.</summary>
        Public Function GetSize(ByRef Width As Double, ByRef Height As Double) As Integer Implements Sheet.GetSize
            Dim p = CType(GetProperties(), Double())
            Width = p(5)
            Height = p(6)
            Return CInt(p(0))
        End Function

        Public ReadOnly Property PageSetup() As Object Implements Sheet.PageSetup
            Get
                Return New SwPageSetup(doc.Data.GetOrAdd("Sheet", m_name))
            End Get
        End Property
    End Class

    Partial Public Class SwPageSetup
        Private ReadOnly sec As DocSection

        Public Sub New(ByVal sec As DocSection)
            Me.sec = sec
        End Sub

        Public Property PrinterPaperSize() As Integer Implements PageSetup.PrinterPaperSize
            Get
                Return CInt(Val(sec.GetValue("PrinterPaperSize", "9")))
            End Get
            Set(ByVal value As Integer)
                sec.SetValue("PrinterPaperSize", CStr(value))
            End Set
        End Property
    End Class

    Partial Public Class SwSketchManager
        Public Property AutoInference() As Boolean Implements SketchManager.AutoInference
            Get
                Return doc.AutoInferenceOn
            End Get
            Set(ByVal value As Boolean)
                doc.AutoInferenceOn = value
            End Set
        End Property

        Public Function CreateCircleByRadius(ByVal XC As Double, ByVal YC As Double, ByVal Zc As Double, ByVal Radius As Double) As SketchSegment Implements SketchManager.CreateCircleByRadius
            Dim i = Add("Circle", {XC, YC, Zc, Radius})
            Return If(i < 0, Nothing, New SwSketchSegment(Target(), i))
        End Function
    End Class

    ''' <summary>A line, circle or spline: an entity line of a sketch section; Color and Width follow its numbers.</summary>
    Public Class SwSketchSegment
        Implements SketchSegment

        Public ReadOnly Section As DocSection
        Public ReadOnly Index As Integer

        Public Sub New(ByVal section As DocSection, ByVal index As Integer)
            Me.Section = section
            Me.Index = index
        End Sub

        Private Function Attr(ByVal key As String) As String
            For Each p In Section.Lines(Index).Value.Split(";"c).Skip(1)
                If p.StartsWith(key & "=") Then Return p.Substring(key.Length + 1)
            Next
            Return "0"
        End Function

        Private Sub SetAttr(ByVal key As String, ByVal value As String)
            Dim kv = Section.Lines(Index)
            Dim parts = kv.Value.Split(";"c).Where(Function(p) Not p.StartsWith(key & "=")).ToList()
            parts.Add(key & "=" & value)
            Section.Lines(Index) = New KeyValuePair(Of String, String)(kv.Key, String.Join(";", parts))
        End Sub

        Public Property Color() As Integer Implements SketchSegment.Color
            Get
                Return CInt(Val(Attr("Color")))
            End Get
            Set(ByVal value As Integer)
                SetAttr("Color", CStr(value))
            End Set
        End Property

        Public Property Width() As Integer Implements SketchSegment.Width
            Get
                Return CInt(Val(Attr("Width")))
            End Get
            Set(ByVal value As Integer)
                SetAttr("Width", CStr(value))
            End Set
        End Property
    End Class

    Public Class SwSelectData
        Implements SelectData
    End Class

    ''' <summary>A note and its annotation (one object, as the stand-in needs no more).</summary>
    Public Class SwNote
        Implements Note, Annotation

        Private ReadOnly doc As SwDocument
        Public ReadOnly Section As DocSection

        Public Sub New(ByVal doc As SwDocument, ByVal section As DocSection)
            Me.doc = doc
            Me.Section = section
        End Sub

        Public Function SetTextJustificationAtIndex(ByVal Index As Integer, ByVal Justification As Integer) As Boolean Implements Note.SetTextJustificationAtIndex
            Section.SetValue("Justification", CStr(Justification))
            Return True
        End Function

        Public Function GetAnnotation() As Object Implements Note.GetAnnotation
            Return Me
        End Function

        Public Function GetTextFormat(ByVal Index As Integer) As Object Implements Annotation.GetTextFormat
            Return New SwTextFormat With {.TypeFaceName = Section.GetValue("Font", "ＭＳ ゴシック"), .LineSpacing = Val(Section.GetValue("LineSpacing", "0"))}
        End Function

        Public Function Select3(ByVal AppendFlag As Boolean, ByVal Data As Object) As Boolean Implements Annotation.Select3
            If Not AppendFlag Then doc.Selection.Clear()
            doc.Selection.Add(New KeyValuePair(Of String, String)("NOTE", Section.Name))
            Return True
        End Function

        Public Function SetTextFormat(ByVal Index As Integer, ByVal UseDoc As Boolean, ByVal TextFormat As Object) As Boolean Implements Annotation.SetTextFormat
            Dim f = CType(TextFormat, SwTextFormat)
            Section.SetValue("Font", f.TypeFaceName)
            Section.SetValue("LineSpacing", f.LineSpacing.ToString("R", CultureInfo.InvariantCulture))
            Return True
        End Function
    End Class

    Public Class SwTextFormat
        Implements TextFormat

        Private m_face As String = ""
        Private m_spacing As Double

        Public Property TypeFaceName() As String Implements TextFormat.TypeFaceName
            Get
                Return m_face
            End Get
            Set(ByVal value As String)
                m_face = value
            End Set
        End Property

        Public Property LineSpacing() As Double Implements TextFormat.LineSpacing
            Get
                Return m_spacing
            End Get
            Set(ByVal value As Double)
                m_spacing = value
            End Set
        End Property
    End Class

    ''' <summary>A drawing view: one of the [View] sections of a sheet, in order.</summary>
    Public Class SwView
        Implements View

        Private ReadOnly doc As SwDocument
        Private ReadOnly views As List(Of DocSection)
        Private ReadOnly index As Integer

        Public Sub New(ByVal doc As SwDocument, ByVal views As List(Of DocSection), ByVal index As Integer)
            Me.doc = doc
            Me.views = views
            Me.index = index
        End Sub

        Public Function GetVisible() As Boolean Implements View.GetVisible
            Return views(index).GetValue("Visible", "1") <> "0"
        End Function

        Public Property SuppressState() As Integer Implements View.SuppressState
            Get
                Return CInt(Val(views(index).GetValue("SuppressState", "0")))
            End Get
            Set(ByVal value As Integer)
                views(index).SetValue("SuppressState", CStr(value))
                doc.MarkDirty()
            End Set
        End Property

        Public Function GetNextView() As Object Implements View.GetNextView
            Return If(index + 1 < views.Count, New SwView(doc, views, index + 1), Nothing)
        End Function
    End Class

End Namespace
