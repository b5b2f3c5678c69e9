Imports SolidWorks.Interop.sldworks

''' <summary>
''' 公差設定で共有する変数。007_BrivoRio も参照で使う (swApplication)。
''' </summary>
Public Module g_Hensu
    ''' <summary>
    ''' Assigned by the ConnectToSW of 007_BrivoRio; the 公差設定 add-in's own ConnectToSW stores its
    ''' host in mKosa.swApplication instead.
    ''' </summary>
    Public swApplication As SldWorks
    Public g_Kosa As Integer            '-2 初期, -1 戻る, 0..100 公差率, 200 設計寸法
    Public g_Cancel As Boolean
    Public g_sform As Boolean
    Public g_AddConfbret As Boolean
    Public g_ActChgConfbret As Boolean
    Public g_DispAnn As Boolean
    Public g_DispDim As Boolean
    Public g_ActConfNameStr As String
    Public g_ConfKSNameStr As String
    Public g_ConfBSNameStr As String
    Public m_HizyuDbl As Double
    Public m_DimTypeLng As Integer
    Public m_AglTolVal1Dbl As Double
    Public m_AglTolVal2Dbl As Double
    Public m_AglDimBSValDbl As Double
    Public m_AglDimKSValDbl As Double
End Module
