Imports System.Windows.Forms
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swpublished
Imports DorvaTra.Const_ReConvFile


Partial Public Class ConvFile

End Class
