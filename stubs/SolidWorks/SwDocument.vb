' Stand-in for the CAD host (SOLIDWORKS): one open document (part, assembly or drawing, by the file's extension).
' One object answers to ModelDoc2 and to its type's interface, as in the real host. Its content is a DocFile.
Imports System.IO

Namespace SolidWorks.Interop.sldworks

    Public Class SwDocument
        Implements ModelDoc2, PartDoc, AssemblyDoc, DrawingDoc, ModelDocExtension, ConfigurationManager, FeatureManager

        Public ReadOnly App As SldWorksApp
        ''' <summary>The file on this machine ("/"); empty for a new document never saved.</summary>
        Public LocalFile As String
        Public Data As DocFile
        Public NewType As Integer
        Public NewTitle As String
        Private m_visible As Boolean = True
        Private m_dirty As Boolean

        Public Sub New(ByVal app As SldWorksApp, ByVal localFile As String, ByVal data As DocFile)
            Me.App = app
            Me.LocalFile = localFile
            Me.Data = data
        End Sub

        Public Shared Function TypeOfFile(ByVal fileName As String) As Integer
            Select Case Path.GetExtension(fileName).ToLowerInvariant()
                Case ".sldprt" : Return 1
                Case ".sldasm" : Return 2
                Case ".slddrw" : Return 3
            End Select
            Return 0
        End Function

        Public Function GetTitle() As String Implements ModelDoc2.GetTitle
            Return If(LocalFile = "", NewTitle, Path.GetFileName(LocalFile))
        End Function

        Public Function GetPathName() As String Implements ModelDoc2.GetPathName
            Return If(LocalFile = "", "", HostPath(LocalFile))
        End Function

        Public Shadows Function [GetType]() As Integer Implements ModelDoc2.GetType
            Return If(LocalFile = "", NewType, TypeOfFile(LocalFile))
        End Function

        Public Property Visible() As Boolean Implements ModelDoc2.Visible
            Get
                Return m_visible
            End Get
            Set(ByVal value As Boolean)
                ' Only the flag is stored, and no document window is shown or hidden as it is in
                ' the host.
                m_visible = value
            End Set
        End Property

        Public Function GetNext() As Object Implements ModelDoc2.GetNext
            Dim i = App.Documents.IndexOf(Me)
            Return If(i >= 0 AndAlso i + 1 < App.Documents.Count, App.Documents(i + 1), Nothing)
        End Function

        Public ReadOnly Property Extension() As ModelDocExtension Implements ModelDoc2.Extension, DrawingDoc.Extension
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property FeatureManager() As FeatureManager Implements ModelDoc2.FeatureManager
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property ConfigurationManager() As ConfigurationManager Implements ModelDoc2.ConfigurationManager
            Get
                Return Me
            End Get
        End Property

        Public Sub MarkDirty()
            m_dirty = True
        End Sub

        '---- custom properties: section [Properties] for the file, [Properties <configuration>] for one configuration
        Public Function CustomPropertyManager(ByVal ConfigName As String) As CustomPropertyManager Implements ModelDocExtension.CustomPropertyManager
            Return New SwCustomPropertyManager(Me, If(ConfigName, ""))
        End Function

        Public Property CustomInfo2(ByVal Configuration As String, ByVal FieldName As String) As String Implements ModelDoc2.CustomInfo2
            Get
                Dim s = Data.Find("Properties", If(Configuration, ""))
                Return If(s Is Nothing, "", s.GetValue(FieldName))
            End Get
            Set(ByVal value As String)
                Data.GetOrAdd("Properties", If(Configuration, "")).SetValue(FieldName, value)
                MarkDirty()
            End Set
        End Property

        Public Function AddCustomInfo3(ByVal Configuration As String, ByVal FieldName As String, ByVal FieldType As Integer, ByVal FieldValue As String) As Boolean Implements ModelDoc2.AddCustomInfo3
            Return CustomPropertyManager(Configuration).Add2(FieldName, FieldType, FieldValue) = 1
        End Function

        Public Function DeleteCustomInfo2(ByVal Configuration As String, ByVal FieldName As String) As Boolean Implements ModelDoc2.DeleteCustomInfo2
            Return CustomPropertyManager(Configuration).Delete(FieldName) = 0
        End Function

        Public Function GetCustomInfoNames() As Object Implements ModelDoc2.GetCustomInfoNames
            Return GetCustomInfoNames2("")
        End Function

        Public Function GetCustomInfoNames2(ByVal Configuration As String) As Object Implements ModelDoc2.GetCustomInfoNames2
            Return CustomPropertyManager(Configuration).GetNames()
        End Function

        Public Function GetCustomInfoCount() As Integer Implements ModelDoc2.GetCustomInfoCount
            Return GetCustomInfoCount2("")
        End Function

        Public Function GetCustomInfoCount2(ByVal Configuration As String) As Integer Implements ModelDoc2.GetCustomInfoCount2
            Return CustomPropertyManager(Configuration).Count
        End Function

        Public Function GetCustomInfoValue(ByVal Configuration As String, ByVal FieldName As String) As String Implements ModelDoc2.GetCustomInfoValue
            Return CustomInfo2(Configuration, FieldName)
        End Function

        Public Function GetCustomInfoType3(ByVal Configuration As String, ByVal FieldName As String) As Integer Implements ModelDoc2.GetCustomInfoType3
            Return New SwCustomPropertyManager(Me, If(Configuration, "")).GetType2(FieldName)
        End Function

        ''' <summary>Summary information, section [Summary], keyed by the field's number.</summary>
        Public Property SummaryInfo(ByVal FieldId As Integer) As String Implements ModelDoc2.SummaryInfo
            Get
                Dim s = Data.Find("Summary")
                Return If(s Is Nothing, "", s.GetValue(CStr(FieldId)))
            End Get
            Set(ByVal value As String)
                Data.GetOrAdd("Summary").SetValue(CStr(FieldId), value)
                MarkDirty()
            End Set
        End Property

        '---- configurations: sections [Configuration <name>]; [Document] ActiveConfiguration=<name>
        ''' <summary>The names of the sections of a kind, in order; the host's one default when there are none.</summary>
        Public Function SectionNames(ByVal kind As String, ByVal fallback As String) As List(Of String)
            Dim names = Data.FindAll(kind).Select(Function(s) s.Name).ToList()
            If names.Count = 0 Then names.Add(fallback)
            Return names
        End Function

        ''' <summary>The name that [Document] keeps under the key, if it is one of the names; else the first.</summary>
        Public Function ActiveName(ByVal key As String, ByVal names As List(Of String)) As String
            Dim s = Data.Find("Document")
            Dim n = If(s Is Nothing, "", s.GetValue(key))
            Return If(names.Contains(n), n, names(0))
        End Function

        Public Function ConfigurationNames() As List(Of String)
            Return SectionNames("Configuration", "Default")
        End Function

        Public Function ActiveConfigurationName() As String
            Return ActiveName("ActiveConfiguration", ConfigurationNames())
        End Function

        Public Function GetConfigurationNames() As Object Implements ModelDoc2.GetConfigurationNames
            Return ConfigurationNames().Cast(Of Object).ToArray()
        End Function

        Public Function GetConfigurationCount() As Integer Implements ModelDoc2.GetConfigurationCount
            Return ConfigurationNames().Count
        End Function

        Public Function GetActiveConfiguration() As Object Implements ModelDoc2.GetActiveConfiguration
            Return New SwConfiguration(Me, ActiveConfigurationName())
        End Function

        Public ReadOnly Property ActiveConfiguration() As Configuration Implements ConfigurationManager.ActiveConfiguration
            Get
                Return New SwConfiguration(Me, ActiveConfigurationName())
            End Get
        End Property

        Public Function GetConfigurationByName(ByVal Name As String) As Object Implements ModelDoc2.GetConfigurationByName
            Return If(ConfigurationNames().Contains(Name), New SwConfiguration(Me, Name), Nothing)
        End Function

        Public Function ShowConfiguration2(ByVal ConfigurationName As String) As Boolean Implements ModelDoc2.ShowConfiguration2
            If Not ConfigurationNames().Contains(ConfigurationName) Then Return False
            Data.GetOrAdd("Document").SetValue("ActiveConfiguration", ConfigurationName)
            Return True
        End Function

        Public Function ShowConfiguration(ByVal ConfigurationName As String) As Boolean Implements ModelDoc2.ShowConfiguration
            Return ShowConfiguration2(ConfigurationName)
        End Function

        '---- saving; a name of another kind than the document's own is an export (see ExportTo)
        Public Sub Save() Implements ModelDoc2.Save
            Save2(True)
        End Sub

        Public Function Save2(ByVal Silent As Boolean) As Integer Implements ModelDoc2.Save2
            If LocalFile = "" Then Return 1
            Data.Save(LocalFile)
            m_dirty = False
            Return 0
        End Function

        Public Function Save3(ByVal Options As Integer, ByRef Errors As Integer, ByRef Warnings As Integer) As Boolean Implements ModelDoc2.Save3
            Errors = Save2(True)
            Warnings = 0
            Return Errors = 0
        End Function

        Public Function SaveAs(ByVal NewName As String) As Boolean Implements ModelDoc2.SaveAs
            Return SaveAs4(NewName, 0, 0, 0, 0)
        End Function

        Public Function SaveAs4(ByVal Name As String, ByVal Version As Integer, ByVal Options As Integer, ByRef Errors As Integer, ByRef Warnings As Integer) As Boolean Implements ModelDoc2.SaveAs4, DrawingDoc.SaveAs4
            Errors = 0
            Warnings = 0
            Dim local = LocalPath(Name)
            Try
                If TypeOfFile(local) = 0 Then
                    ExportTo(local)
                    Return True
                End If
                Data.Save(local)
                ' A copy leaves the document where it was; a plain save-as moves it to the new name.
                If (Options And 2) = 0 Then LocalFile = Path.GetFullPath(local)
                m_dirty = False
                App.RaiseChanged()
                Return True
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
                Errors = 1
                Return False
            End Try
        End Function

        ''' <summary>Writes an export (PDF, TIFF, DXF, DWG, eDrawings...): the renderer is not rebuilt, so the file records
        ''' what was asked: its kind, the source document and the document's content.</summary>
        Public Overridable Sub ExportTo(ByVal local As String)
            Dim rec As New DocFile
            Dim s = rec.GetOrAdd("Export")
            s.SetValue("Kind", Path.GetExtension(local).TrimStart("."c).ToUpperInvariant())
            s.SetValue("Source", GetPathName())
            s.SetValue("Configuration", ActiveConfigurationName())
            RecordExportSheets(s)
            For Each sec In Data.Sections
                rec.Sections.Add(sec)
            Next
            rec.Save(local)
        End Sub

        Public Function GetSaveFlag() As Boolean Implements ModelDoc2.GetSaveFlag
            Return m_dirty
        End Function

        Public Sub SetSaveFlag() Implements ModelDoc2.SetSaveFlag
            m_dirty = True
        End Sub

        Public Function EditRebuild3() As Boolean Implements ModelDoc2.EditRebuild3
            ' Always True, without rebuilding anything, unlike the host, which rebuilds the model
            ' and returns False when the rebuild fails.
            Return True
        End Function


        Public Sub ClearSelection2(ByVal All As Boolean) Implements ModelDoc2.ClearSelection2
            Selection.Clear()
        End Sub

        '---- sketches and features: [Sketch <n>] sections with one line per entity
        Public ActiveSketch As DocSection

        Public Function InsertSketch2(ByVal UpdateEditRebuild As Boolean) As Boolean Implements ModelDoc2.InsertSketch2
            If ActiveSketch Is Nothing Then
                ActiveSketch = New DocSection("Sketch", "Sketch" & (Data.FindAll("Sketch").Count + 1))
                Data.Sections.Add(ActiveSketch)
            Else
                ActiveSketch = Nothing
            End If
            MarkDirty()
            Return True
        End Function

        Public Function SketchRectangle(ByVal Val1 As Double, ByVal Val2 As Double, ByVal Z1 As Double, ByVal Val3 As Double, ByVal Val4 As Double, ByVal Z2 As Double, ByVal Val5 As Boolean) As Boolean Implements ModelDoc2.SketchRectangle
            If ActiveSketch Is Nothing Then Return False
            ' This stub records the corners as a single Rectangle line and ignores Val5, whereas
            ' the host sketches the rectangle as four lines.
            ActiveSketch.AddValue("Rectangle", String.Join(",", {Val1, Val2, Z1, Val3, Val4, Z2}.Select(Function(v) v.ToString(Globalization.CultureInfo.InvariantCulture))))
            Return True
        End Function

        Public Function FeatureExtrusion(ByVal Sd As Boolean, ByVal Flip As Boolean, ByVal Dir As Boolean, ByVal T1 As Integer, ByVal T2 As Integer, ByVal D1 As Double, ByVal D2 As Double, ByVal Dchk1 As Boolean, ByVal Dchk2 As Boolean, ByVal Ddir1 As Boolean, ByVal Ddir2 As Boolean, ByVal Dang1 As Double, ByVal Dang2 As Double, ByVal OffsetReverse1 As Boolean, ByVal OffsetReverse2 As Boolean, ByVal TranslateSurface1 As Boolean, ByVal TranslateSurface2 As Boolean, ByVal Merge As Boolean, ByVal UseFeatScope As Boolean, ByVal UseAutoSelect As Boolean) As Object Implements FeatureManager.FeatureExtrusion
            ' Only D1 is kept, and a feature is added even when no sketch is selected, unlike the
            ' host, which builds the extrusion from the selected sketch and returns Nothing when
            ' it cannot.
            Dim f = Data.GetOrAdd("Feature", "Extrude" & (Data.FindAll("Feature").Count + 1))
            f.SetValue("Depth", D1.ToString(Globalization.CultureInfo.InvariantCulture))
            MarkDirty()
            Return f
        End Function
    End Class

    Public Class SwConfiguration
        Implements Configuration

        Private ReadOnly doc As SwDocument
        Private m_name As String

        Public Sub New(ByVal doc As SwDocument, ByVal name As String)
            Me.doc = doc
            m_name = name
        End Sub

        Public Property Name() As String Implements Configuration.Name
            Get
                Return m_name
            End Get
            Set(ByVal value As String)
                Dim s = doc.Data.GetOrAdd("Configuration", m_name)
                For Each p In doc.Data.FindAll("Properties").Where(Function(x) x.Name = m_name)
                    p.Name = value
                Next
                For Each c In doc.Data.FindAll("Configuration").Where(Function(x) x.GetValue("Parent") = m_name)
                    c.SetValue("Parent", value)
                Next
                s.Name = value
                m_name = value
                doc.MarkDirty()
            End Set
        End Property

        Public ReadOnly Property CustomPropertyManager() As CustomPropertyManager Implements Configuration.CustomPropertyManager
            Get
                Return New SwCustomPropertyManager(doc, m_name)
            End Get
        End Property

        Public Function GetParent() As Configuration Implements Configuration.GetParent
            Dim s = doc.Data.Find("Configuration", m_name)
            Dim p = If(s Is Nothing, "", s.GetValue("Parent"))
            Return If(p = "", Nothing, New SwConfiguration(doc, p))
        End Function

        Public Function GetChildren() As Object Implements Configuration.GetChildren
            Dim kids = doc.Data.FindAll("Configuration").Where(Function(x) x.GetValue("Parent") = m_name).Select(Function(x) CObj(New SwConfiguration(doc, x.Name))).ToArray()
            Return If(kids.Length = 0, Nothing, kids)
        End Function

        ''' <summary>This configuration's custom properties: names, evaluated values and types; returns their count.</summary>
        Public Function GetCustomProperties(ByRef PropNames As Object, ByRef PropValues As Object, ByRef PropTypes As Object) As Integer Implements Configuration.GetCustomProperties
            Dim m As New SwCustomPropertyManager(doc, m_name)
            Dim names = If(m.GetNames(), New Object() {})
            PropNames = names
            PropValues = CType(names, Object()).Select(Function(n) CObj(m.Resolve(m.Get(CStr(n))))).ToArray()
            PropTypes = CType(names, Object()).Select(Function(n) CObj(m.GetType2(CStr(n)))).ToArray()
            Return CType(names, Object()).Length
        End Function
    End Class

    Public Class SwCustomPropertyManager
        Implements CustomPropertyManager

        Private ReadOnly doc As SwDocument
        Private ReadOnly config As String

        Public Sub New(ByVal doc As SwDocument, ByVal config As String)
            Me.doc = doc
            Me.config = config
        End Sub

        Private Function Section(Optional ByVal create As Boolean = False) As DocSection
            Return If(create, doc.Data.GetOrAdd("Properties", config), doc.Data.Find("Properties", config))
        End Function

        Public ReadOnly Property Count() As Integer Implements CustomPropertyManager.Count
            Get
                Dim s = Section()
                Return If(s Is Nothing, 0, s.Lines.Count)
            End Get
        End Property

        Public Function GetNames() As Object Implements CustomPropertyManager.GetNames
            Dim s = Section()
            If s Is Nothing OrElse s.Lines.Count = 0 Then Return Nothing
            Return s.Keys().Cast(Of Object).ToArray()
        End Function

        ''' <summary>The evaluated value: $PRP:"name" takes the named property of this document (configuration first),
        ''' "SW-File Name" and "SW-Configuration Name" what they say.</summary>
        Public Function Resolve(ByVal value As String) As String
            ' Only a value that is wholly one $PRP or $PRPSHEET link is evaluated in this stub,
            ' and $PRPSHEET is looked up in this document, whereas the host also evaluates links
            ' inside longer text and takes $PRPSHEET from the model shown on the drawing sheet.
            Dim m = Text.RegularExpressions.Regex.Match(value, "^\$PRP(SHEET)?:""(.*)""$")
            If Not m.Success Then Return value
            Dim n = m.Groups(2).Value
            If n = "SW-File Name" Then Return Path.GetFileNameWithoutExtension(doc.GetTitle())
            If n = "SW-Configuration Name" Then Return If(config = "", doc.ActiveConfigurationName(), config)
            For Each c In {config, ""}.Distinct()
                Dim s = doc.Data.Find("Properties", c)
                If s IsNot Nothing AndAlso s.HasKey(n) Then Return Resolve(s.GetValue(n))
            Next
            Return ""
        End Function

        Public Function [Get](ByVal FieldName As String) As String Implements CustomPropertyManager.Get
            Dim s = Section()
            Return If(s Is Nothing, "", s.GetValue(FieldName))
        End Function

        Public Function Get2(ByVal FieldName As String, ByRef ValOut As String, ByRef ResolvedValOut As String) As Boolean Implements CustomPropertyManager.Get2
            Return Get4(FieldName, False, ValOut, ResolvedValOut)
        End Function

        Public Function Get4(ByVal FieldName As String, ByVal UseCached As Boolean, ByRef ValOut As String, ByRef ResolvedValOut As String) As Boolean
            Dim s = Section()
            Dim found = s IsNot Nothing AndAlso s.HasKey(FieldName)
            ' UseCached is ignored in this stub, and the value is always evaluated again, unlike
            ' the host, where True returns the cached value instead.
            ValOut = If(found, s.GetValue(FieldName), "")
            ResolvedValOut = Resolve(ValOut)
            Return found
        End Function

        Public Function Get5(ByVal FieldName As String, ByVal UseCached As Boolean, ByRef ValOut As String, ByRef ResolvedValOut As String, ByRef WasResolved As Boolean) As Integer
            Dim found = Get4(FieldName, UseCached, ValOut, ResolvedValOut)
            WasResolved = found AndAlso ValOut <> ResolvedValOut
            Return If(found, If(WasResolved, 2, 0), 1)
        End Function

        Public Function Get6(ByVal FieldName As String, ByVal UseCached As Boolean, ByRef ValOut As String, ByRef ResolvedValOut As String, ByRef WasResolved As Boolean, ByRef LinkToProperty As Boolean) As Integer Implements CustomPropertyManager.Get6
            Dim r = Get5(FieldName, UseCached, ValOut, ResolvedValOut, WasResolved)
            LinkToProperty = ValOut.StartsWith("$PRP")
            Return r
        End Function

        ''' <summary>1 when added; 0 when the name already stands (Add2 keeps the old value).</summary>
        Public Function Add2(ByVal FieldName As String, ByVal FieldType As Integer, ByVal FieldValue As String) As Integer Implements CustomPropertyManager.Add2
            Return Add3(FieldName, FieldType, FieldValue, 0)
        End Function

        ''' <summary>OverwriteExisting: 0 only if new, 1 delete and add, 2 replace the value.</summary>
        Public Function Add3(ByVal FieldName As String, ByVal FieldType As Integer, ByVal FieldValue As String, ByVal OverwriteExisting As Integer) As Integer
            Dim s = Section(True)
            If s.HasKey(FieldName) Then
                If OverwriteExisting = 0 Then Return 0
                If OverwriteExisting = 1 Then s.RemoveKey(FieldName)
            End If
            s.SetValue(FieldName, If(FieldValue, ""))
            doc.MarkDirty()
            Return 1
        End Function

        Public Function [Set](ByVal FieldName As String, ByVal FieldValue As String) As Integer Implements CustomPropertyManager.Set
            Dim s = Section()
            If s Is Nothing OrElse Not s.HasKey(FieldName) Then Return 1
            s.SetValue(FieldName, If(FieldValue, ""))
            doc.MarkDirty()
            Return 0
        End Function


        Public Function Delete(ByVal FieldName As String) As Integer Implements CustomPropertyManager.Delete
            Dim s = Section()
            If s Is Nothing OrElse Not s.RemoveKey(FieldName) Then Return 1
            doc.MarkDirty()
            Return 0
        End Function


        ''' <summary>The stand-in keeps no type with a value: every property is text (30).</summary>
        Public Function GetType2(ByVal FieldName As String) As Integer
            Dim s = Section()
            Return If(s IsNot Nothing AndAlso s.HasKey(FieldName), 30, 0)
        End Function
    End Class

End Namespace
