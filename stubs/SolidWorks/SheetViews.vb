' Stand-in for the CAD host (SOLIDWORKS): the views of one sheet and the model a view refers to. Not the real program.
' Document sections used here:
'   [Sheet <name>]  further key: CustomPropertyView=<the view whose model gives the sheet's properties (default none)>.
'   [View <name>]   on the sheet named by its Sheet= key (default the first sheet); Model= as in Views.vb.
Namespace SolidWorks.Interop.sldworks

    Partial Public Class SwSheet
        Public ReadOnly Property CustomPropertyView() As String Implements Sheet.CustomPropertyView
            Get
                Dim s = doc.Data.Find("Sheet", m_name)
                Return If(s Is Nothing, "", s.GetValue("CustomPropertyView"))
            End Get
        End Property

        ''' <summary>The views on this sheet in file order; Nothing when it has none.</summary>
        Public Function GetViews() As Object Implements Sheet.GetViews
            Dim first = doc.SheetNames()(0)
            Dim views = doc.Data.FindAll("View").Where(Function(v) v.GetValue("Sheet", first) = m_name).ToList()
            If views.Count = 0 Then Return Nothing
            Return Enumerable.Range(0, views.Count).Select(Function(i) CObj(New SwView(doc, views, i))).ToArray()
        End Function
    End Class

    Partial Public Class SwView
        Public ReadOnly Property Name() As String Implements View.Name
            Get
                Return views(index).Name
            End Get
        End Property

        ''' <summary>The shown model's document (loaded by the host as LoadModel does); Nothing when it has none.</summary>
        Public ReadOnly Property ReferencedDocument() As ModelDoc2 Implements View.ReferencedDocument
            Get
                Return Model()
            End Get
        End Property
    End Class

End Namespace
