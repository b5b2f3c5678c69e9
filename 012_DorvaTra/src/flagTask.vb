''' <summary>
''' Declares the flagTask module; it contains no fields, methods or state.
''' </summary>
Module flagTask

End Module
