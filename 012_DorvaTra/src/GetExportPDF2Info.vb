''' <summary>
''' Declares the GetExportPDF2Info module; it has no members and no state.
''' </summary>
Module GetExportPDF2Info

End Module
