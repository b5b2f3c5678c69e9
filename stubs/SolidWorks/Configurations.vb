' Stand-in for the CAD host (SOLIDWORKS): adding and deleting configurations, design table, document lock.
' Not the real program. Document sections added here:
'   [Configuration <name>]  further keys: Comment=, Description=<the configuration's comment and description>.
'   [DesignTable]           its presence means the document has a design table (no keys are read).
Namespace SolidWorks.Interop.sldworks

    Partial Public Class SwDocument
        ''' <summary>Set by Lock, cleared by UnLock (the host then refuses edits by the user; nothing else).</summary>
        Public Locked As Boolean

        Public Sub Lock() Implements ModelDoc2.Lock
            Locked = True
        End Sub

        Public Sub UnLock() Implements ModelDoc2.UnLock
            Locked = False
        End Sub

        Public Function HasDesignTable() As Boolean Implements ModelDocExtension.HasDesignTable
            Return Data.Find("DesignTable") IsNot Nothing
        End Function

        ''' <summary>A new configuration made from the active one (its properties are copied), which becomes active.
        ''' Nothing when the name is taken.</summary>
        Public Function AddConfiguration(ByVal Name As String, ByVal Comment As String, ByVal AlternateName As String, ByVal Options As Integer, ByVal ParentConfigName As String, ByVal Description As String) As Configuration Implements ConfigurationManager.AddConfiguration
            If ConfigurationNames().Contains(Name) Then Return Nothing
            Dim active = ActiveConfigurationName()
            Data.GetOrAdd("Configuration", active)
            Dim s = Data.GetOrAdd("Configuration", Name)
            If ParentConfigName <> "" Then s.SetValue("Parent", ParentConfigName)
            If Comment <> "" Then s.SetValue("Comment", Comment)
            If Description <> "" Then s.SetValue("Description", Description)
            Dim props = Data.Find("Properties", active)
            If props IsNot Nothing Then Data.GetOrAdd("Properties", Name).Lines.AddRange(props.Lines)
            ShowConfiguration2(Name)
            MarkDirty()
            Return New SwConfiguration(Me, Name)
        End Function

        ''' <summary>Deletes a configuration with its properties and the configurations derived from it. The active
        ''' configuration cannot be deleted (False), nor a missing one.</summary>
        Public Function DeleteConfiguration(ByVal ConfigurationName As String) As Boolean Implements ModelDoc2.DeleteConfiguration
            If Not ConfigurationNames().Contains(ConfigurationName) OrElse ConfigurationName = ActiveConfigurationName() Then Return False
            For Each child In Data.FindAll("Configuration").Where(Function(c) c.GetValue("Parent") = ConfigurationName).ToList()
                DeleteConfiguration(child.Name)
            Next
            Data.Sections.RemoveAll(Function(x) {"configuration", "properties"}.Contains(x.Kind.ToLowerInvariant()) AndAlso x.Name = ConfigurationName)
            MarkDirty()
            Return True
        End Function
    End Class

    Partial Public Class SwConfiguration
        Public Property Comment() As String Implements Configuration.Comment
            Get
                Dim s = doc.Data.Find("Configuration", m_name)
                Return If(s Is Nothing, "", s.GetValue("Comment"))
            End Get
            Set(ByVal value As String)
                doc.Data.GetOrAdd("Configuration", m_name).SetValue("Comment", value)
                doc.MarkDirty()
            End Set
        End Property

        Public Property Description() As String Implements Configuration.Description
            Get
                Dim s = doc.Data.Find("Configuration", m_name)
                Return If(s Is Nothing, "", s.GetValue("Description"))
            End Get
            Set(ByVal value As String)
                doc.Data.GetOrAdd("Configuration", m_name).SetValue("Description", value)
                doc.MarkDirty()
            End Set
        End Property
    End Class

End Namespace
