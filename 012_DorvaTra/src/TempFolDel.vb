''' <summary>
''' Declares the TempFolDel module, which has no members and holds no state.
''' </summary>
Module TempFolDel
End Module
