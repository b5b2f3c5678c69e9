' Stand-in for the Windows Script Runtime's Scripting.FileSystemObject, over System.IO. Not the real one: only the
' members that the kit's parts call (late-bound). Mono's CreateObject finds this class by its ProgId in the DLLs
' beside the calling assembly (or the program), so a part that uses it references this project.
' Failures raise like the real object: a missing file "File not found" (53), a missing folder "Path not found" (76).
' Paths come in Windows form ("\") and are returned so.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Scripting

    <ComVisible(True), ProgId("Scripting.FileSystemObject")>
    Public Class FileSystemObject

        Friend Shared Function Local(ByVal p As String) As String
            If Path.DirectorySeparatorChar = "\"c Then Return p
            Return p.Replace("\", "/")
        End Function

        Friend Shared Function Host(ByVal p As String) As String
            Return p.Replace("/", "\")
        End Function

        Public Function FolderExists(ByVal FolderSpec As String) As Boolean
            Return Directory.Exists(Local(FolderSpec))
        End Function

        Public Function CreateFolder(ByVal Path As String) As Folder
            Directory.CreateDirectory(Local(Path))
            Return New Folder(Local(Path))
        End Function

        Public Function GetFolder(ByVal FolderPath As String) As Folder
            If Not Directory.Exists(Local(FolderPath)) Then Throw New DirectoryNotFoundException("Path not found")
            Return New Folder(Local(FolderPath))
        End Function

        Public Function GetFile(ByVal FilePath As String) As File
            If Not IO.File.Exists(Local(FilePath)) Then Throw New FileNotFoundException("File not found", FilePath)
            Return New File(Local(FilePath))
        End Function

        Public Sub DeleteFile(ByVal FileSpec As String, Optional ByVal Force As Boolean = False)
            If Not IO.File.Exists(Local(FileSpec)) Then Throw New FileNotFoundException("File not found", FileSpec)
            IO.File.Delete(Local(FileSpec))
        End Sub

        Public Sub CopyFile(ByVal Source As String, ByVal Destination As String, Optional ByVal OverWriteFiles As Boolean = True)
            IO.File.Copy(Local(Source), Local(Destination), OverWriteFiles)
        End Sub

        ''' <summary>Raises an error when the destination exists, as the real one does.</summary>
        Public Sub MoveFile(ByVal Source As String, ByVal Destination As String)
            IO.File.Move(Local(Source), Local(Destination))
        End Sub
    End Class

    Public Class Folder
        Private ReadOnly dir As String

        Friend Sub New(ByVal localDir As String)
            dir = System.IO.Path.GetFullPath(localDir).TrimEnd(System.IO.Path.DirectorySeparatorChar)
            If dir = "" Then dir = System.IO.Path.DirectorySeparatorChar
        End Sub

        Public ReadOnly Property Path() As String
            Get
                Return FileSystemObject.Host(dir)
            End Get
        End Property

        ''' <summary>The files in name order (Count, For Each).</summary>
        Public ReadOnly Property Files() As List(Of File)
            Get
                Return Directory.GetFiles(dir).OrderBy(Function(f) f, StringComparer.Ordinal).Select(Function(f) New File(f)).ToList()
            End Get
        End Property

        ''' <summary>The subfolders in name order (Count, For Each).</summary>
        Public ReadOnly Property SubFolders() As List(Of Folder)
            Get
                Return Directory.GetDirectories(dir).OrderBy(Function(f) f, StringComparer.Ordinal).Select(Function(f) New Folder(f)).ToList()
            End Get
        End Property
    End Class

    Public Class File
        Private ReadOnly full As String

        Friend Sub New(ByVal localFile As String)
            full = System.IO.Path.GetFullPath(localFile)
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return System.IO.Path.GetFileName(full)
            End Get
        End Property
    End Class

End Namespace
