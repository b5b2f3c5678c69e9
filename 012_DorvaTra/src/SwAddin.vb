Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst

Partial Class SwAddin

    Public Sub CreateCube()
        Dim FeaMgr As FeatureManager
        Dim part As ModelDoc2

        'Get the part default template
        Dim strDefaultTemplate As String = iSwApp.GetUserPreferenceStringValue(swUserPreferenceStringValue_e.swDefaultTemplatePart)

        'Create a new part
        part = iSwApp.NewDocument(strDefaultTemplate, _
                                 CInt(swDwgPaperSizes_e.swDwgPaperA2size), 0, 0)

        'Start creating a box
        part.InsertSketch2(True)
        part.SketchRectangle(0, 0, 0, 0.1, 0.1, 0.1, False)
        FeaMgr = part.FeatureManager

        'Make the box (1.0E-01 * 1.0E-01 * 1.0E-01)
        FeaMgr.FeatureExtrusion(True, False, False, 0, 0, 0.1, 0.0, False, False, _
                                False, False, 0.0, 0.0, False, False, False, False, True, False, False)
    End Sub

End Class
