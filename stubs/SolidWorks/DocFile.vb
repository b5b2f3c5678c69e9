' Stand-in for the CAD host (SOLIDWORKS): the plain text file format in which the stand-in keeps its documents.
' A document is a list of sections "[Kind Name]" (the name may be empty), each holding "Key=Value" lines in order;
' a key may stand more than once. Lines starting with "#" are comments. The README describes the sections.
Imports System.IO
Imports System.Text

Namespace SolidWorks.Interop.sldworks

    Public Class DocSection
        Public Kind As String
        Public Name As String
        Public ReadOnly Lines As New List(Of KeyValuePair(Of String, String))

        Public Sub New(ByVal kind As String, ByVal name As String)
            Me.Kind = kind
            Me.Name = name
        End Sub

        Public Function GetValue(ByVal key As String, Optional ByVal def As String = "") As String
            For Each kv In Lines
                If String.Equals(kv.Key, key, StringComparison.OrdinalIgnoreCase) Then Return kv.Value
            Next
            Return def
        End Function

        Public Function HasKey(ByVal key As String) As Boolean
            Return Lines.Any(Function(kv) String.Equals(kv.Key, key, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Function GetValues(ByVal key As String) As List(Of String)
            Return Lines.Where(Function(kv) String.Equals(kv.Key, key, StringComparison.OrdinalIgnoreCase)).Select(Function(kv) kv.Value).ToList()
        End Function

        Public Sub SetValue(ByVal key As String, ByVal value As String)
            For i = 0 To Lines.Count - 1
                If String.Equals(Lines(i).Key, key, StringComparison.OrdinalIgnoreCase) Then
                    Lines(i) = New KeyValuePair(Of String, String)(Lines(i).Key, value)
                    Return
                End If
            Next
            Lines.Add(New KeyValuePair(Of String, String)(key, value))
        End Sub

        Public Sub AddValue(ByVal key As String, ByVal value As String)
            Lines.Add(New KeyValuePair(Of String, String)(key, value))
        End Sub

        Public Function RemoveKey(ByVal key As String) As Boolean
            Return Lines.RemoveAll(Function(kv) String.Equals(kv.Key, key, StringComparison.OrdinalIgnoreCase)) > 0
        End Function

        Public Function Keys() As List(Of String)
            Return Lines.Select(Function(kv) kv.Key).ToList()
        End Function
    End Class

    Public Class DocFile
        Public ReadOnly Sections As New List(Of DocSection)

        Public Shared Function Load(ByVal path As String) As DocFile
            Dim doc As New DocFile
            Dim cur As DocSection = Nothing
            For Each raw In File.ReadAllLines(path, Encoding.UTF8)
                Dim line = raw.Trim()
                If line = "" OrElse line.StartsWith("#") Then Continue For
                If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                    Dim head = line.Substring(1, line.Length - 2).Trim()
                    Dim sp = head.IndexOf(" "c)
                    cur = If(sp < 0, New DocSection(head, ""), New DocSection(head.Substring(0, sp), head.Substring(sp + 1).Trim()))
                    doc.Sections.Add(cur)
                ElseIf cur IsNot Nothing Then
                    Dim eq = line.IndexOf("="c)
                    If eq < 0 Then cur.AddValue(line, "") Else cur.AddValue(line.Substring(0, eq).Trim(), line.Substring(eq + 1).Trim())
                End If
            Next
            Return doc
        End Function

        Public Sub Save(ByVal path As String)
            Dim sb As New StringBuilder
            For Each s In Sections
                sb.Append("[").Append(s.Kind).Append(If(s.Name = "", "", " " & s.Name)).Append("]").Append(vbLf)
                For Each kv In s.Lines
                    sb.Append(kv.Key).Append("=").Append(kv.Value).Append(vbLf)
                Next
                sb.Append(vbLf)
            Next
            File.WriteAllText(path, sb.ToString(), New UTF8Encoding(False))
        End Sub

        Public Function Find(ByVal kind As String, Optional ByVal name As String = "") As DocSection
            Return Sections.FirstOrDefault(Function(s) String.Equals(s.Kind, kind, StringComparison.OrdinalIgnoreCase) AndAlso String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Function FindAll(ByVal kind As String) As List(Of DocSection)
            Return Sections.Where(Function(s) String.Equals(s.Kind, kind, StringComparison.OrdinalIgnoreCase)).ToList()
        End Function

        Public Function GetOrAdd(ByVal kind As String, Optional ByVal name As String = "") As DocSection
            Dim s = Find(kind, name)
            If s Is Nothing Then
                s = New DocSection(kind, name)
                Sections.Add(s)
            End If
            Return s
        End Function

        Public Function Clone() As DocFile
            Dim c As New DocFile
            For Each s In Sections
                Dim n As New DocSection(s.Kind, s.Name)
                n.Lines.AddRange(s.Lines)
                c.Sections.Add(n)
            Next
            Return c
        End Function
    End Class

    ''' <summary>Paths as the real host gives them (Windows form, "\") and as this machine needs them ("/").</summary>
    Public Module HostPaths
        Public Function HostPath(ByVal p As String) As String
            If p Is Nothing Then Return ""
            Return p.Replace("/", "\")
        End Function

        Public Function LocalPath(ByVal p As String) As String
            If p Is Nothing Then Return ""
            If Path.DirectorySeparatorChar = "\"c Then Return p
            Return p.Replace("\", "/")
        End Function
    End Module

End Namespace
