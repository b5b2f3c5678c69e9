''' <summary>
''' Declares the ConvEXE module, which has no members and holds no state.
''' </summary>
Module ConvEXE

End Module
