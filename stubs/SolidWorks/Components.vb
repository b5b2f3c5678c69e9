' Stand-in for the CAD host (SOLIDWORKS): the components of an assembly, the feature tree and the selection of
' components. Not the real program. Document sections added here:
'   [Component <Name-N>]  one component of this assembly (top level only; a sub-assembly's own components stand in
'                         its own file):  Path=<file> (absolute; a relative one is taken from the assembly's folder),
'                         Configuration=<referenced configuration; empty = the component file's active one>,
'                         Suppression=<0 suppressed, 1 lightweight, 2 fully resolved (default), 3 resolved, 4 fully
'                         lightweight>, Visible=<0 hidden, 1 visible (default)>, Envelope=<1 an envelope>,
'                         ExcludeFromBOM=<1 left out of the bill of materials>.
'   [Document]            ExternalReference=<name of the document a derived part comes from; default none>.
'   [Feature <name>]      Type=<type name, default Extrusion>.
' Feature tree (FirstFeature/GetNextFeature): the planes, 原点, then the [Sketch], [Feature] and [Component] sections
' in file order (a component is a "Reference" feature of the same name).
' Selection path of a component: "Sub-1@Top/Bolt-1@Sub", each step "<instance>@<owning document's name>".
' A component's state (suppression, visibility, configuration) is kept in the file that lists it, also when it is
' changed through a higher assembly. Component files are loaded (not shown) when the host needs them.
Imports System.IO

Namespace SolidWorks.Interop.sldworks

    Partial Public Class SldWorksApp
        ''' <summary>The document of a file: the open one, or loaded (not shown) as the host loads an assembly's
        ''' components; Nothing when the file is missing. With keep False a loaded document is only read.</summary>
        Public Function DocumentFor(ByVal local As String, Optional ByVal keep As Boolean = True) As SwDocument
            Dim d = FindDocument(local)
            If d IsNot Nothing OrElse Not File.Exists(local) Then Return d
            d = New SwDocument(Me, Path.GetFullPath(local), DocFile.Load(local))
            If keep Then Documents.Add(d)
            Return d
        End Function

        ''' <summary>Points the component sections of a closed file from one file to another; names that follow the
        ''' file name ("Old-2") follow the new one ("New-2"), as the host shows them on the next open.</summary>
        Public Function ReplaceReferencedDocument(ByVal ReferencingDocument As String, ByVal ReferencedDocument As String, ByVal NewReference As String) As Boolean Implements SldWorks.ReplaceReferencedDocument
            Dim local = LocalPath(ReferencingDocument)
            If FindDocument(ReferencingDocument) IsNot Nothing OrElse Not File.Exists(local) Then Return False
            Dim data = DocFile.Load(local)
            Dim oldFull = Path.GetFullPath(LocalPath(ReferencedDocument))
            Dim oldBase = Path.GetFileNameWithoutExtension(oldFull) & "-"
            Dim newBase = Path.GetFileNameWithoutExtension(LocalPath(NewReference)) & "-"
            Dim n = 0
            For Each s In data.FindAll("Component")
                If Not SameReference(local, s.GetValue("Path"), oldFull) Then Continue For
                s.SetValue("Path", HostPath(NewReference))
                If s.Name.StartsWith(oldBase, StringComparison.OrdinalIgnoreCase) Then s.Name = newBase & s.Name.Substring(oldBase.Length)
                n += 1
            Next
            If n > 0 Then data.Save(local)
            Return n > 0
        End Function

        ''' <summary>
        ''' Whether a stored component path names oldFull. A relative path names the file beside the document it was read
        ''' from: for a copy, that is its source, whose path ends the way the relative path does.
        ''' </summary>
        Private Shared Function SameReference(ByVal local As String, ByVal stored As String, ByVal oldFull As String) As Boolean
            If String.Equals(SwComponent.Resolve(local, stored), oldFull, StringComparison.OrdinalIgnoreCase) Then Return True
            Dim rel = LocalPath(stored), root = Path.GetPathRoot(oldFull)
            Return Not Path.IsPathRooted(rel) AndAlso oldFull.EndsWith(Path.GetFullPath(Path.Combine(root, rel)).Substring(root.Length - 1), StringComparison.OrdinalIgnoreCase)
        End Function
    End Class

    Partial Public Class SwDocument
        Implements SelectionMgr

        ''' <summary>The components of this document's own [Component] sections.</summary>
        Public Function TopComponents() As List(Of SwComponent)
            Return Data.FindAll("Component").Select(Function(s) New SwComponent(Me, s, Nothing, Me)).ToList()
        End Function

        ''' <summary>The component named by a selection path, or Nothing.</summary>
        Public Function FindComponent(ByVal selPath As String) As SwComponent
            Dim comps = TopComponents()
            Dim found As SwComponent = Nothing
            For Each stepName In selPath.Split("/"c)
                Dim at = stepName.LastIndexOf("@"c)
                If at < 0 OrElse comps Is Nothing Then Return Nothing
                found = comps.FirstOrDefault(Function(c) String.Equals(c.Section.Name, stepName.Substring(0, at), StringComparison.OrdinalIgnoreCase) AndAlso String.Equals(c.Owner.BaseName(), stepName.Substring(at + 1), StringComparison.OrdinalIgnoreCase))
                If found Is Nothing Then Return Nothing
                comps = found.Children()
            Next
            Return found
        End Function

        Public Function BaseName() As String
            Return Path.GetFileNameWithoutExtension(GetTitle())
        End Function

        Public Function GetComponents(ByVal ToplevelOnly As Boolean) As Object Implements AssemblyDoc.GetComponents
            Dim all As New List(Of Object)
            Dim add As Action(Of List(Of SwComponent)) = Sub(cs)
                                                              For Each c In cs
                                                                  all.Add(c)
                                                                  If Not ToplevelOnly Then add(c.Children())
                                                              Next
                                                          End Sub
            add(TopComponents())
            Return all.ToArray()
        End Function

        ''' <summary>Replaces the selected components of this document's own list with another file; their names follow
        ''' the new file ("New-1"). False when the file is missing or no own component is selected.</summary>
        Public Function ReplaceComponents(ByVal FileName As String, ByVal ConfigName As String, ByVal ReplaceAllInstance As Boolean, ByVal ReAttachMates As Boolean) As Boolean Implements AssemblyDoc.ReplaceComponents
            Dim local = LocalPath(FileName)
            Dim newDoc = App.DocumentFor(local, False)
            Dim targets = SelectedComponents().Where(Function(c) c.Owner Is Me AndAlso c.Parent Is Nothing).Select(Function(c) c.Section).ToList()
            If newDoc Is Nothing OrElse targets.Count = 0 Then Return False
            If ReplaceAllInstance Then targets = TopComponents().Where(Function(c) targets.Any(Function(t) SwComponent.Resolve(LocalFile, t.GetValue("Path")) = c.FullPath())).Select(Function(c) c.Section).ToList()
            Dim base = Path.GetFileNameWithoutExtension(local)
            For Each s In targets
                s.SetValue("Path", HostPath(Path.GetFullPath(local)))
                s.SetValue("Configuration", If(newDoc.ConfigurationNames().Contains(ConfigName), ConfigName, ""))
                Dim n = 1
                While Data.Find("Component", base & "-" & n) IsNot Nothing
                    n += 1
                End While
                s.Name = base & "-" & n
            Next
            Selection.Clear()
            MarkDirty()
            Return True
        End Function

        Public Function SelectedComponents() As List(Of SwComponent)
            Return Selection.Where(Function(s) s.Key = "COMPONENT").Select(Function(s) FindComponent(s.Value)).Where(Function(c) c IsNot Nothing).ToList()
        End Function

        ''' <summary>Deletes the selected components that this document lists itself.</summary>
        Public Sub EditDelete() Implements ModelDoc2.EditDelete
            For Each c In SelectedComponents().Where(Function(x) x.Owner Is Me AndAlso x.Parent Is Nothing)
                Data.Sections.Remove(c.Section)
                MarkDirty()
            Next
            Selection.Clear()
        End Sub

        Public ReadOnly Property SelectionManager() As SelectionMgr Implements ModelDoc2.SelectionManager, ModelDoc.SelectionManager
            Get
                Return Me
            End Get
        End Property

        ''' <summary>The selected object at a 1-based index (components only), or Nothing.</summary>
        Public Function GetSelectedObject6(ByVal Index As Integer, ByVal Mark As Integer) As Object Implements SelectionMgr.GetSelectedObject6
            If Index < 1 OrElse Index > Selection.Count Then Return Nothing
            Dim s = Selection(Index - 1)
            Return If(s.Key = "COMPONENT", FindComponent(s.Value), Nothing)
        End Function

        Public Function GetExternalReferenceName() As String Implements ModelDoc2.GetExternalReferenceName
            Dim s = Data.Find("Document")
            Return If(s Is Nothing, "", s.GetValue("ExternalReference"))
        End Function

        ''' <summary>Lightweight components (suppression 1 or 4) in the whole tree.</summary>
        Public Function GetLightWeightComponentCount() As Integer
            Return CType(GetComponents(False), Object()).Count(Function(c) {1, 4}.Contains(CType(c, SwComponent).GetSuppression()))
        End Function

        Public Function ResolveAllLightWeightComponents(ByVal WarnUser As Boolean) As Integer
            For Each c As SwComponent In CType(GetComponents(False), Object())
                If {1, 4}.Contains(c.GetSuppression()) Then c.SetSuppression2(2)
            Next
            Return 0
        End Function

        Public Function FirstFeature() As Object Implements ModelDoc2.FirstFeature
            Dim list As New List(Of SwFeature)
            For Each p In PlaneNames()
                list.Add(New SwFeature(list, p, "RefPlane", Data.Find("Plane", p)))
            Next
            list.Add(New SwFeature(list, "原点", "OriginProfileFeature", Nothing))
            For Each s In Data.Sections
                Select Case s.Kind.ToLowerInvariant()
                    Case "sketch" : list.Add(New SwFeature(list, s.Name, "ProfileFeature", s))
                    Case "feature" : list.Add(New SwFeature(list, s.Name, s.GetValue("Type", "Extrusion"), s))
                    Case "component" : list.Add(New SwFeature(list, s.Name, "Reference", s, New SwComponent(Me, s, Nothing, Me)))
                End Select
            Next
            Return list(0)
        End Function
    End Class

    Partial Public Class SwConfiguration
        ''' <summary>The document as a component: its children are the document's own components.</summary>
        Public Function GetRootComponent() As Component2 Implements Configuration.GetRootComponent
            Return New SwComponent(Nothing, Nothing, Nothing, doc) With {.RootDoc = doc}
        End Function
    End Class

    Public Class SwFeature
        Implements Feature

        Private ReadOnly list As List(Of SwFeature)
        Private ReadOnly m_name As String
        Private ReadOnly typeName As String
        ''' <summary>The section the feature stands for, if any.</summary>
        Public ReadOnly Section As DocSection
        Private ReadOnly specific As Object

        Public Sub New(ByVal list As List(Of SwFeature), ByVal name As String, ByVal typeName As String, ByVal section As DocSection, Optional ByVal specific As Object = Nothing)
            Me.list = list
            m_name = name
            Me.typeName = typeName
            Me.Section = section
            Me.specific = specific
        End Sub

        Public ReadOnly Property Name() As String Implements Feature.Name
            Get
                Return m_name
            End Get
        End Property

        Public Function GetTypeName2() As String Implements Feature.GetTypeName2
            Return typeName
        End Function

        ''' <summary>The object behind the feature: a component's feature gives the component, others Nothing here.</summary>
        Public Function GetSpecificFeature2() As Object Implements Feature.GetSpecificFeature2
            Return specific
        End Function

        Public Function GetNextFeature() As Object Implements Feature.GetNextFeature
            Dim i = list.IndexOf(Me) + 1
            Return If(i < list.Count, list(i), Nothing)
        End Function
    End Class

    ''' <summary>One component as seen from a document (Context): Owner is the document whose [Component] section
    ''' this is, Parent the component above it (Nothing at the top of Context). The root component of a document
    ''' has no section: RootDoc is that document.</summary>
    Public Class SwComponent
        Implements Component2

        Public ReadOnly Owner As SwDocument
        Public ReadOnly Section As DocSection
        Public ReadOnly Parent As SwComponent
        Public ReadOnly Context As SwDocument
        Public RootDoc As SwDocument

        Public Sub New(ByVal owner As SwDocument, ByVal section As DocSection, ByVal parent As SwComponent, ByVal context As SwDocument)
            Me.Owner = owner
            Me.Section = section
            Me.Parent = parent
            Me.Context = context
        End Sub

        Public Shared Function Resolve(ByVal ownerFile As String, ByVal p As String) As String
            Dim dir = If(String.IsNullOrEmpty(ownerFile), Directory.GetCurrentDirectory(), Path.GetDirectoryName(Path.GetFullPath(ownerFile)))
            Return Path.GetFullPath(Path.Combine(dir, LocalPath(p)))
        End Function

        ''' <summary>The component's file on this machine.</summary>
        Public Function FullPath() As String
            Return If(RootDoc IsNot Nothing, RootDoc.LocalFile, Resolve(Owner.LocalFile, Section.GetValue("Path")))
        End Function

        Private Function Value(ByVal key As String, ByVal def As String) As String
            Return If(Section Is Nothing, def, Section.GetValue(key, def))
        End Function

        Private Sub SetValue(ByVal key As String, ByVal v As String)
            If Section Is Nothing Then Return
            Section.SetValue(key, v)
            Owner.MarkDirty()
        End Sub

        ''' <summary>The selection path from Context: "Sub-1@Top/Bolt-1@Sub".</summary>
        Public Function SelectPath() As String
            Dim own = Section.Name & "@" & Owner.BaseName()
            Return If(Parent Is Nothing, own, Parent.SelectPath() & "/" & own)
        End Function

        Public Function Children() As List(Of SwComponent)
            If RootDoc IsNot Nothing Then Return RootDoc.TopComponents()
            If GetSuppression() = 0 Then Return New List(Of SwComponent)
            Dim d = Owner.App.DocumentFor(FullPath())
            If d Is Nothing Then Return New List(Of SwComponent)
            Return d.Data.FindAll("Component").Select(Function(s) New SwComponent(d, s, Me, Context)).ToList()
        End Function

        Public Function GetChildren() As Object Implements Component2.GetChildren
            Return Children().Cast(Of Object).ToArray()
        End Function

        ''' <summary>The instance name; below the top of Context it carries the names above it ("Sub-1/Bolt-1").</summary>
        Public ReadOnly Property Name() As String Implements Component2.Name
            Get
                If Section Is Nothing Then Return ""
                Return If(Parent Is Nothing, Section.Name, Parent.Name & "/" & Section.Name)
            End Get
        End Property

        Public Function GetPathName() As String Implements Component2.GetPathName
            Return HostPath(FullPath())
        End Function

        Public Function GetParent() As Component2 Implements Component2.GetParent
            Return Parent
        End Function

        Public Function GetSuppression() As Integer Implements Component2.GetSuppression
            Return CInt(Value("Suppression", "2"))
        End Function

        Public Function SetSuppression2(ByVal State As Integer) As Integer Implements Component2.SetSuppression2
            SetValue("Suppression", CStr(State))
            Return 0
        End Function

        Public Property Visible() As Integer Implements Component2.Visible
            Get
                Return CInt(Value("Visible", "1"))
            End Get
            Set(ByVal value As Integer)
                SetValue("Visible", CStr(value))
            End Set
        End Property

        Public Function IsHidden(ByVal ConsiderSuppressed As Boolean) As Boolean Implements Component2.IsHidden
            Return Visible = 0 OrElse (ConsiderSuppressed AndAlso GetSuppression() = 0)
        End Function

        ''' <summary>Set only to a configuration that the component's file has.</summary>
        Public Property ReferencedConfiguration() As String Implements Component2.ReferencedConfiguration
            Get
                Dim c = Value("Configuration", "")
                If c <> "" Then Return c
                Dim d = Owner?.App.DocumentFor(FullPath(), False)
                Return If(d Is Nothing, "", d.ActiveConfigurationName())
            End Get
            Set(ByVal value As String)
                Dim d = Owner?.App.DocumentFor(FullPath(), False)
                If d IsNot Nothing AndAlso d.ConfigurationNames().Contains(value) Then SetValue("Configuration", value)
            End Set
        End Property

        ''' <summary>The component's document; Nothing while it is suppressed or lightweight.</summary>
        Public Function GetModelDoc2() As Object Implements Component2.GetModelDoc2
            If RootDoc IsNot Nothing Then Return RootDoc
            If {0, 1, 4}.Contains(GetSuppression()) Then Return Nothing
            Return Owner.App.DocumentFor(FullPath())
        End Function

        Public Function GetModelDoc() As Object Implements Component2.GetModelDoc
            Return GetModelDoc2()
        End Function

        Public Function IsEnvelope() As Boolean Implements Component2.IsEnvelope
            Return Value("Envelope", "0") = "1"
        End Function

        Public Property ExcludeFromBOM() As Boolean Implements Component2.ExcludeFromBOM
            Get
                Return Value("ExcludeFromBOM", "0") = "1"
            End Get
            Set(ByVal value As Boolean)
                SetValue("ExcludeFromBOM", If(value, "1", "0"))
            End Set
        End Property

        Public Function Select2(ByVal Append As Boolean, ByVal Mark As Integer) As Boolean Implements Component2.Select2
            If Section Is Nothing Then Return False
            If Not Append Then Context.Selection.Clear()
            Context.Selection.Add(New KeyValuePair(Of String, String)("COMPONENT", SelectPath()))
            Return True
        End Function
    End Class

End Namespace
