''' <summary>
''' Declares the GetSaveInfo module, which holds no members or shared state.
''' </summary>
Module GetSaveInfo

End Module
