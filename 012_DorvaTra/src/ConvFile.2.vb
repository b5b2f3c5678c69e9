Imports SolidWorks.Interop.swconst
Imports DorvaTra.Const_ReConvFile
Partial Public Class ConvFile

End Class
