' Stand-in for the CAD host (SOLIDWORKS): an assembly that an add-in's code asks for by name (for example the reader
' of its form resources, System.Resources.Extensions) is looked for beside the assemblies already loaded, so in the
' add-in's own folder, as the host's loader finds what an add-in brings with it. Not the real program.
Imports System.IO
Imports System.Reflection

Namespace SolidWorks.Interop.sldworks

    Partial Public Class SldWorksApp
        Shared Sub New()
            AddHandler AppDomain.CurrentDomain.AssemblyResolve,
                Function(sender, e)
                    Dim file = New AssemblyName(e.Name).Name & ".dll"
                    For Each a In AppDomain.CurrentDomain.GetAssemblies().Where(Function(x) Not x.IsDynamic AndAlso x.Location <> "")
                        Dim candidate = Path.Combine(Path.GetDirectoryName(a.Location), file)
                        If System.IO.File.Exists(candidate) Then Return Assembly.LoadFrom(candidate)
                    Next
                    Return Nothing
                End Function
        End Sub
    End Class

End Namespace
