' Stand-in for the CAD host (SOLIDWORKS): what a drawing view shows (its model and components), and the layer of each
' component in a view. Not the real program. Document sections added here:
'   [View <name>]  further keys: Type=<Standard (default), Named, Projected, Section, Detail or Auxiliary>,
'                  Model=<the part or assembly shown; a relative path is taken from the drawing's folder>,
'                  DisplayMode=<set by SetDisplayMode3>, Layer@<component name>=<the layer of that component in this
'                  view; "Sub-1/Pin-1" for a component of a sub-assembly, "" for the view's root>.
'   [Layer <name>] made by LayerMgr.AddLayer (False when it is there already).
Namespace SolidWorks.Interop.sldworks

    Partial Public Class SwDocument
        Public Function EditRebuild() As Boolean Implements DrawingDoc.EditRebuild
            Return True
        End Function
    End Class

    Partial Public Class SwLayerMgr
        Public Function AddLayer(ByVal Name As String, ByVal Description As String, ByVal Color As Integer, ByVal Style As Integer, ByVal Width As Integer) As Boolean Implements LayerMgr.AddLayer
            If String.IsNullOrEmpty(Name) OrElse doc.Data.Find("Layer", Name) IsNot Nothing Then Return False
            doc.Data.GetOrAdd("Layer", Name)
            doc.MarkDirty()
            Return True
        End Function
    End Class

    Partial Public Class SwView
        Public ReadOnly Property Type() As Integer Implements View.Type
            Get
                Return [Enum].Parse(GetType(SolidWorks.Interop.swconst.swDrawingViewTypes_e), "swDrawing" & views(index).GetValue("Type", "Standard") & "View", True)
            End Get
        End Property

        ''' <summary>The shown model's document, loaded (not shown) as the host does; Nothing for a missing file.</summary>
        Public Function Model() As SwDocument
            If views(index).GetValue("Model") = "" Then Return Nothing
            Return doc.App.DocumentFor(SwComponent.Resolve(doc.LocalFile, views(index).GetValue("Model")))
        End Function

        Public Function LoadModel() As Boolean Implements View.LoadModel
            Return Model() IsNot Nothing
        End Function

        Public ReadOnly Property RootDrawingComponent() As DrawingComponent Implements View.RootDrawingComponent
            Get
                Dim m = Model()
                If m Is Nothing Then Return Nothing
                Return New SwDrawingComponent(Me, New SwComponent(Nothing, Nothing, Nothing, m) With {.RootDoc = m})
            End Get
        End Property

        Public Function SetDisplayMode3(ByVal UseParent As Boolean, ByVal Mode As Integer, ByVal Facetted As Boolean, ByVal Edges As Boolean) As Boolean Implements View.SetDisplayMode3
            views(index).SetValue("DisplayMode", CStr(Mode))
            doc.MarkDirty()
            Return True
        End Function

        Public Property LayerOf(ByVal component As String) As String
            Get
                Return views(index).GetValue("Layer@" & component)
            End Get
            Set(ByVal value As String)
                views(index).SetValue("Layer@" & component, value)
                doc.MarkDirty()
            End Set
        End Property
    End Class

    ''' <summary>A component as a drawing view shows it.</summary>
    Public Class SwDrawingComponent
        Implements DrawingComponent

        Private ReadOnly view As SwView
        Private ReadOnly comp As SwComponent

        Public Sub New(ByVal view As SwView, ByVal comp As SwComponent)
            Me.view = view
            Me.comp = comp
        End Sub

        Public Function GetChildrenCount() As Integer Implements DrawingComponent.GetChildrenCount
            Return comp.Children().Count
        End Function

        Public Function GetChildren() As Object Implements DrawingComponent.GetChildren
            Return comp.Children().Select(Function(c) CObj(New SwDrawingComponent(view, c))).ToArray()
        End Function

        Public ReadOnly Property Component() As Component2 Implements DrawingComponent.Component
            Get
                Return comp
            End Get
        End Property

        Public ReadOnly Property Name() As String Implements DrawingComponent.Name
            Get
                Return comp.Name
            End Get
        End Property

        Public Property Layer() As String Implements DrawingComponent.Layer
            Get
                Return view.LayerOf(comp.Name)
            End Get
            Set(ByVal value As String)
                view.LayerOf(comp.Name) = value
            End Set
        End Property
    End Class

End Namespace
