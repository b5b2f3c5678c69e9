''' <summary>
''' Declares the GetTiffInfo module; nothing in it runs or stores data.
''' </summary>
Module GetTiffInfo

End Module
