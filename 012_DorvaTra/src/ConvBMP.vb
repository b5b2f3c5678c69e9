Imports SolidWorks.Interop.swconst
Imports DorvaTra.Const_ReConvFile
Partial Module ConvBMP

End Module
