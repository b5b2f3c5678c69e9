''' <summary>
''' Attribute for classes only, carrying a description, title and startup-load flag.
''' </summary>
<AttributeUsage(AttributeTargets.Class)> _
Class SwAddinAttribute
    Inherits Attribute

    Public Description As String = ""
    Public Title As String = ""
    Public LoadAtStartup As Boolean = False

    Public Sub Reserved()
    End Sub

End Class
