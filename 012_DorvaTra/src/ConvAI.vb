''' <summary>
''' Six public string fields, shared project-wide, that any code can set.
''' </summary>
Module ConvAI
    Public g_ConvTypeS As String
    Public g_ConvVerS As String
    Public g_ConvLineS As String
    Public g_ConvFontS As String
    Public g_ConvScaleS As String
    Public g_MSheetS As String
End Module
