''' <summary>
''' Declares the GetCADFiles module with no members, so nothing here runs.
''' </summary>
Module GetCADFiles

End Module
