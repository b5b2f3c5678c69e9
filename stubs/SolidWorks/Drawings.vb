' Stand-in for the CAD host (SOLIDWORKS): drawing sheets, layers, PDF export data, file version history and string-list
' preferences. Not the real program. Document sections added here:
'   [Sheet <name>]   one sheet of a drawing, in order:  Size=<paper size, swDwgPaperSizes_e: 0 A-landscape ... 6 A4,
'                    7 A4-portrait, 8 A3, 9 A2, 10 A1, 11 A0, 12 user size (default 6)>, Width=, Height=<metres
'                    (default 0.297, 0.21)>. A drawing with no [Sheet] section has one sheet "Sheet1".
'   [Document]       ActiveSheet=<the active sheet's name; default the first sheet>.
'   [Layer <name>]   one layer:  Visible=<1 shown (default), 0 hidden>.
' An export of a drawing (SaveAs4 or Extension.SaveAs to a non-native kind) adds to its [Export] record
' Sheets=<the sheets exported, comma-separated: those set in the PDF export data, else all> and ActiveSheet=.
' VersionHistory is Nothing for a missing or empty (0-byte) file, which the host cannot read.
Imports System.IO

Namespace SolidWorks.Interop.sldworks

    Partial Public Class SldWorksApp
        Public Function VersionHistory(ByVal FileName As String) As Object Implements SldWorks.VersionHistory
            Dim local = LocalPath(FileName)
            If Not File.Exists(local) OrElse New FileInfo(local).Length = 0 Then Return Nothing
            Return New String() {"SolidWorks stand-in " & RevisionNumber()}
        End Function

        Public Function GetExportFileData(ByVal FileType As Integer) As Object Implements SldWorks.GetExportFileData
            Return New SwExportPdfData
        End Function

        Public Function GetUserPreferenceStringListValue(ByVal UserPreference As Integer) As String Implements SldWorks.GetUserPreferenceStringListValue
            Return CStr(Pref("L", UserPreference, ""))
        End Function

        Public Sub SetUserPreferenceStringListValue(ByVal UserPreference As Integer, ByVal Value As String) Implements SldWorks.SetUserPreferenceStringListValue
            Preferences("L" & UserPreference) = Value
        End Sub
    End Class

    Partial Public Class SwDocument
        ''' <summary>Sheets named in the export data of the Extension.SaveAs under way; Nothing for all.</summary>
        Private m_exportSheets As List(Of String)

        Public Function SheetNames() As List(Of String)
            Return SectionNames("Sheet", "Sheet1")
        End Function

        Public Function ActiveSheetName() As String
            Return ActiveName("ActiveSheet", SheetNames())
        End Function

        Public Function GetSheetCount() As Integer Implements DrawingDoc.GetSheetCount
            Return SheetNames().Count
        End Function

        Public Function GetSheetNames() As Object Implements DrawingDoc.GetSheetNames
            Return SheetNames().ToArray()
        End Function

        Public Function ActivateSheet(ByVal Name As String) As Boolean Implements DrawingDoc.ActivateSheet
            If Not SheetNames().Contains(Name) Then Return False
            Data.GetOrAdd("Document").SetValue("ActiveSheet", Name)
            Return True
        End Function

        Public Function GetCurrentSheet() As Object Implements DrawingDoc.GetCurrentSheet
            Return New SwSheet(Me, ActiveSheetName())
        End Function

        Public Function GetLayerManager() As Object Implements ModelDoc2.GetLayerManager, DrawingDoc.GetLayerManager
            Return New SwLayerMgr(Me)
        End Function

        Public Function SaveAs(ByVal Name As String, ByVal Version As Integer, ByVal Options As Integer, ByVal ExportData As Object, ByRef Errors As Integer, ByRef Warnings As Integer) As Boolean Implements ModelDocExtension.SaveAs
            Dim pdf = TryCast(ExportData, SwExportPdfData)
            m_exportSheets = If(pdf Is Nothing, Nothing, pdf.Sheets)
            Try
                Return SaveAs4(Name, Version, Options, Errors, Warnings)
            Finally
                m_exportSheets = Nothing
            End Try
        End Function

        ''' <summary>The sheets an export of this drawing holds (see the top of this file).</summary>
        Private Sub RecordExportSheets(ByVal s As DocSection)
            If [GetType]() <> 3 Then Return
            s.SetValue("Sheets", String.Join(",", If(m_exportSheets, SheetNames())))
            s.SetValue("ActiveSheet", ActiveSheetName())
        End Sub
    End Class

    Partial Public Class SwSheet
        Implements Sheet

        Private ReadOnly doc As SwDocument
        Private ReadOnly m_name As String

        Public Sub New(ByVal doc As SwDocument, ByVal name As String)
            Me.doc = doc
            m_name = name
        End Sub

        Public Function GetName() As String Implements Sheet.GetName
            Return m_name
        End Function

        ''' <summary>(paper size, template, scale numerator, scale denominator, first angle, width, height, same custom
        ''' properties view) as the real host gives them.</summary>
        Public Function GetProperties() As Object Implements Sheet.GetProperties
            Dim s = doc.Data.Find("Sheet", m_name)
            Dim v = Function(k As String, d As String) Val(If(s Is Nothing, d, s.GetValue(k, d)))
            Return New Double() {v("Size", "6"), 0, v("Scale1", "1"), v("Scale2", "1"), 0, v("Width", "0.297"), v("Height", "0.21"), 1}
        End Function
    End Class

    Public Class SwLayerMgr
        Implements LayerMgr

        Private ReadOnly doc As SwDocument

        Public Sub New(ByVal doc As SwDocument)
            Me.doc = doc
        End Sub

        Public Function GetLayerList() As Object Implements LayerMgr.GetLayerList
            Return doc.Data.FindAll("Layer").Select(Function(s) s.Name).ToArray()
        End Function

        Public Function GetLayer(ByVal Name As String) As Object Implements LayerMgr.GetLayer
            Dim s = doc.Data.Find("Layer", Name)
            Return If(s Is Nothing, Nothing, New SwLayer(doc, s))
        End Function

        Public Function DeleteLayer(ByVal Name As String) As Boolean Implements LayerMgr.DeleteLayer
            Dim s = doc.Data.Find("Layer", Name)
            If s Is Nothing Then Return False
            doc.Data.Sections.Remove(s)
            doc.MarkDirty()
            Return True
        End Function
    End Class

    Public Class SwLayer
        Implements Layer

        Private ReadOnly doc As SwDocument
        Private ReadOnly sec As DocSection

        Public Sub New(ByVal doc As SwDocument, ByVal sec As DocSection)
            Me.doc = doc
            Me.sec = sec
        End Sub

        Public Property Visible() As Boolean Implements Layer.Visible
            Get
                Return sec.GetValue("Visible", "1") <> "0"
            End Get
            Set(ByVal value As Boolean)
                sec.SetValue("Visible", If(value, "1", "0"))
                doc.MarkDirty()
            End Set
        End Property
    End Class

    ''' <summary>PDF export data: the sheets to export (SetSheets), which Extension.SaveAs records.</summary>
    Public Class SwExportPdfData
        Implements ExportPdfData

        ''' <summary>Nothing: all sheets.</summary>
        Public Sheets As List(Of String)

        ''' <summary>Which: 3 (swExportData_ExportSpecifiedSheets) the sheets given; any other value all sheets.</summary>
        Public Function SetSheets(ByVal Which As Integer, ByVal SheetNames As Object) As Boolean Implements ExportPdfData.SetSheets
            Sheets = If(Which = 3, CType(SheetNames, IEnumerable).Cast(Of Object).Select(Function(x) CStr(x)).ToList(), Nothing)
            Return True
        End Function
    End Class

End Namespace
