''' <summary>
''' Declares the ConvMACRO module; it has no fields or methods to call.
''' </summary>
Module ConvMACRO

End Module
