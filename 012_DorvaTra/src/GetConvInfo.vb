''' <summary>
''' Declares the GetConvInfo module, which contains no fields, methods or state.
''' </summary>
Module GetConvInfo

End Module
