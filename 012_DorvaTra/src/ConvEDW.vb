Imports SolidWorks.Interop.edrawings
Imports SolidWorks.Interop.EModelViewControl
Partial Module ConvEDW

End Module
