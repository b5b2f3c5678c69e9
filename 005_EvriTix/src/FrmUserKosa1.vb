' Lets the user choose a tolerance rate from 0 to 100 for the globally selected dimension and
' write the resulting value into the tolerance configuration. Load locks the document, reads the
' dimension's values in the active and base configurations, captures its tolerance and any stored
' rate, and seeds the slider. slider1set is the shared recalculation path used by Load, the slider
' and the text box. The OK button writes the value and the rate text, and Cancel or closing with
' the window box restores the captured text and value. g_Hensu.g_Kosa records which path ran, so
' FormClosing knows whether to restore.
Option Strict Off
Option Explicit On

Partial Public Class FrmUserKosa1
	Inherits System.Windows.Forms.Form
Private Const m_p_sret As String = "aHizyu"
Private m_DimObj As SolidWorks.Interop.sldworks.Dimension
Private m_DimNameStr As String
Private m_a_sret As String
''' <summary>
''' Value in the active configuration, written back by both restore paths.
''' </summary>
Private m_ActDimValDbl As Double
''' <summary>
''' Computed value for the tolerance configuration, recomputed by slider1set on every rate change.
''' </summary>
Private m_DimKSValDbl As Double
Private m_DimBSValDbl As Double
''' <summary>
''' Only elements 0 and 1 are used, holding the lower and upper tolerance.
''' </summary>
Private m_TolValVar(2) As Double
Private Const MaxStr As String = "最大公差"
Private Const MidStr As String = "中間公差"
Private Const MinStr As String = "最小公差"
''' <summary>
''' Original contents of text slot 3 from Load; an empty value means there is nothing to restore.
''' </summary>
Private m_ret As String


Private Sub FrmUserKosa1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
    Dim DimObj As SolidWorks.Interop.sldworks.Dimension
    Dim DisPlayDimObj As SolidWorks.Interop.sldworks.DisplayDimension
    Dim FeatureObj1 As SolidWorks.Interop.sldworks.Feature
    Dim GAzyu As Double
    Dim PrimaryT As Integer
    Dim ret As Boolean
    Dim retlng As Integer
    Dim toku As Boolean
    Dim ST As Short
    Dim FeatNameStr As String
    Dim Da_ret As String

    swActiveDoc.Lock()      'ロック
    g_Hensu.g_Kosa = -2     'フラグ保持 -2は初期状態　１取り消し、0上書き、-1プレビューだけ

    m_DimObj = g_DisPlayDimObj.GetDimension
    m_DimNameStr = m_DimObj.FullName
    m_ActDimValDbl = m_DimObj.GetSystemValue2((g_Hensu.g_ActConfNameStr))

    m_DimBSValDbl = m_DimObj.GetSystemValue2((g_Hensu.g_ConfBSNameStr))

    FeatNameStr = m_DimObj.FullName
    ' FullName holds the feature name between its first two "@" signs, so "D1@Sketch1@Part1" gives
    ' "Sketch1"; at least two "@" are required.
    ST = InStr(FeatNameStr, "@")
    FeatNameStr = Mid(FeatNameStr, ST + 1)
    ST = InStr(FeatNameStr, "@")
    FeatNameStr = Strings.Left(FeatNameStr, ST - 1)

    toku = swActiveDoc.ShowConfiguration2((g_Hensu.g_ConfBSNameStr))

    FeatureObj1 = swActiveDoc.FeatureByName(FeatNameStr)
    ' フィーチャの最初の表示寸法を取得
    DisPlayDimObj = FeatureObj1.GetFirstDisplayDimension
    DimObj = DisPlayDimObj.GetDimension

    ' The display dimension returned by g_DisPlayDimObj is not reused; the feature's own display
    ' dimension with the same full name is found instead, so the dimension must belong to that
    ' feature.
    Do While m_DimNameStr <> DimObj.FullName

        DisPlayDimObj = FeatureObj1.GetNextDisplayDimension(DisPlayDimObj)
        DimObj = DisPlayDimObj.GetDimension
    Loop
    DisPlayDimObj.SetText(3, "")

    '寸法の公差値を取得
    If DimObj.Tolerance.Type = 4 Then
        m_TolValVar(0) = -1 * DimObj.Tolerance.GetMaxValue
        m_TolValVar(1) = DimObj.Tolerance.GetMaxValue
    Else
        m_TolValVar(0) = DimObj.Tolerance.GetMinValue
        m_TolValVar(1) = DimObj.Tolerance.GetMaxValue
    End If

    toku = swActiveDoc.ShowConfiguration2((g_Hensu.g_ConfKSNameStr))

    ' A base value of zero falls back to the value in the tolerance configuration.
    If m_DimBSValDbl = 0 Then
        m_DimBSValDbl = m_DimObj.GetSystemValue2((g_Hensu.g_ConfKSNameStr))
    End If

    '公差率を取得
    Da_ret = g_DisPlayDimObj.GetText(3)
    m_ret = Da_ret
    ' The rate follows the colon, so "公差率:0.3" has the colon at position 4 and yields 0.3; text
    ' without a colon defaults to 0.5.
    retlng = InStr(Da_ret, ":")
    If retlng > 0 Then
        g_Hensu.m_HizyuDbl = Val(Strings.Right(Da_ret, Len(Da_ret) - retlng))
    Else : g_Hensu.m_HizyuDbl = 0.5
    End If

    GAzyu = ChangeDimValtoSK(swActiveDoc, g_DisPlayDimObj, (g_Hensu.g_ConfBSNameStr), (g_Hensu.g_ConfKSNameStr))

    toku = swActiveDoc.ShowConfiguration2((g_Hensu.g_ConfKSNameStr))
    ' Puts the base value back while the tolerance configuration is shown, after ChangeDimValtoSK
    ' has run.
    retlng = m_DimObj.SetSystemValue3(m_DimBSValDbl, 1, Nothing) '基準寸法値に戻す
    g_DisPlayDimObj.SetText(3, "")    '表示寸法の公差テキスト削除

    toku = m_DimObj.SetToleranceValues(m_TolValVar(0), m_TolValVar(1))

    ret = swActiveDoc.EditRebuild3()

    ' Tolerance is read again after the rebuild, so later calculations use what the document now
    ' holds.
    If m_DimObj.Tolerance.Type = 4 Then
        m_TolValVar(0) = -1 * m_DimObj.Tolerance.GetMaxValue
        m_TolValVar(1) = m_DimObj.Tolerance.GetMaxValue
    Else
        m_TolValVar(0) = m_DimObj.Tolerance.GetMinValue
        m_TolValVar(1) = m_DimObj.Tolerance.GetMaxValue
    End If

    Dim s1 As String
    Dim atret As String
    s1 = m_DimNameStr
    ST = InStrRev(s1, "@", -1, vbBinaryCompare)
    s1 = Strings.Left(s1, ST - 1)
    ST = InStrRev(s1, "@", -1, vbBinaryCompare)
    atret = Mid(s1, ST + 1)
    s1 = Strings.Left(s1, ST - 1)

    ' The slider works in hundredths, so a rate of 0.5 becomes 50; slider1set then fills
    ' m_DimKSValDbl and Text1.
    slider1.Value = g_Hensu.m_HizyuDbl * 100

    slider1set()

    ' Reapplied only when the active configuration differs from the base one.
    If g_Hensu.g_ActConfNameStr <> g_Hensu.g_ConfBSNameStr Then
        retlng = m_DimObj.SetSystemValue3(m_DimBSValDbl, 1, Nothing) '基準寸法値に戻す
        toku = m_DimObj.SetToleranceValues(m_TolValVar(0), m_TolValVar(1))
    End If
    ret = swActiveDoc.EditRebuild3()
    PrimaryT = g_DisPlayDimObj.GetPrimaryTolPrecision()
    g_Hensu.m_DimTypeLng = CInt(Val(g_DisPlayDimObj.GetType))

    ' Type 3 values go through ChangeAglDim at the primary tolerance precision; other values are
    ' system values scaled by 1000 for display.
    If g_Hensu.m_DimTypeLng = 3 Then
        g_Hensu.m_AglTolVal1Dbl = ChangeAglDim(m_TolValVar(0), CShort(PrimaryT))
        g_Hensu.m_AglTolVal2Dbl = ChangeAglDim(m_TolValVar(1), CShort(PrimaryT))

        g_Hensu.m_AglDimBSValDbl = ChangeAglDim(m_DimBSValDbl, CShort(PrimaryT))
        g_Hensu.m_AglDimKSValDbl = ChangeAglDim(m_DimKSValDbl, CShort(PrimaryT))

        Text2.Text = g_Hensu.m_AglDimBSValDbl
        Text1.Text = g_Hensu.m_AglDimKSValDbl
    Else
        Text2.Text = m_DimBSValDbl * 1000
        Text1.Text = m_DimKSValDbl * 1000
    End If

End Sub
'----------------------------------------
Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
    ' The flag is no longer -2, so FormClosing skips its restore and the values set during Load
    ' and by the slider stay in the model.
    swActiveDoc.UnLock()
    g_Hensu.g_Kosa = -1
    Me.Close()
End Sub

Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click

    Dim AddConfret As String
    Dim ConfObj3 As SolidWorks.Interop.sldworks.Configuration

    Dim DimObj As SolidWorks.Interop.sldworks.Dimension
    Dim DimTypeLng As Integer
    Dim DisPlayDimObj As SolidWorks.Interop.sldworks.DisplayDimension
    Dim FeatureObj1 As SolidWorks.Interop.sldworks.Feature

    Dim retlng As Integer     'ローカル変数宣言

    Dim toku As Boolean     'ローカル変数宣言
    Dim DimNameStr As String
    Dim ST As Short
    Dim FeatNameStr As String

    Dim PrimaryT As Integer
    Dim GAzyu As Double
    Dim HizyuStr As String = ""

    g_Hensu.g_Kosa = 0
    swActiveDoc.UnLock()
    FeatNameStr = g_Hensu.g_ConfKSNameStr
    ' Requires the tolerance configuration name to contain "_中間公差", otherwise Left gets a negative
    ' length.
    ST = InStrRev(g_Hensu.g_ConfKSNameStr, "_中間公差", -1, vbBinaryCompare)
    FeatNameStr = Strings.Left(g_Hensu.g_ConfKSNameStr, ST - 1)

    ' Creates and shows the tolerance configuration when it does not exist yet.
    If g_Hensu.g_AddConfbret = True Then
        ST = InStrRev(g_Hensu.g_ConfKSNameStr, "_中間公差", -1, vbBinaryCompare)
        FeatNameStr = Strings.Left(g_Hensu.g_ConfKSNameStr, ST - 1)
        AddConfret = Mid(g_Hensu.g_ConfKSNameStr, ST + 1)

        ConfObj3 = swActiveDoc.AddConfiguration3((g_Hensu.g_ConfKSNameStr), "公差用", "", 16)
        toku = swActiveDoc.ShowConfiguration2((g_Hensu.g_ConfKSNameStr))
        g_Hensu.g_ActChgConfbret = False
        ConfObj3 = Nothing
    End If

    ' Slider 35 gives "0.35", stored below as "公差率:0.35", which Load parses back into the rate
    ' next time.
    HizyuStr = slider1.Value / 100

    DimNameStr = m_DimObj.FullName

    FeatNameStr = m_DimObj.FullName
    ST = InStr(FeatNameStr, "@")
    FeatNameStr = Mid(FeatNameStr, ST + 1)
    ST = InStr(FeatNameStr, "@")
    FeatNameStr = Strings.Left(FeatNameStr, ST - 1)

    FeatureObj1 = swActiveDoc.FeatureByName(FeatNameStr)
    ' フィーチャの最初の表示寸法を取得
    DisPlayDimObj = FeatureObj1.GetFirstDisplayDimension

    DimObj = DisPlayDimObj.GetDimension

    Do Until DimNameStr = DimObj.FullName

        DisPlayDimObj = FeatureObj1.GetNextDisplayDimension(DisPlayDimObj)
        DimObj = DisPlayDimObj.GetDimension

    Loop
    toku = swActiveDoc.ShowConfiguration2((g_Hensu.g_ConfKSNameStr))

    DisPlayDimObj.SetText(3, "公差率:" & HizyuStr)
    toku = swActiveDoc.EditRebuild3()
    ' Writes the value computed by slider1set into the tolerance configuration, which was shown
    ' just before.
    retlng = DimObj.SetSystemValue3(CDbl(m_DimKSValDbl), 1, Nothing)
    DimTypeLng = CInt(Val(DisPlayDimObj.GetType))
    If DimTypeLng = 3 Then
        PrimaryT = DisPlayDimObj.GetPrimaryTolPrecision()
        GAzyu = ChangeAglDim(m_DimKSValDbl, CShort(PrimaryT))
        ' Type 3 only: the converted value is divided by 1000 before ZeroAwaseDim receives it.
        toku = ZeroAwaseDim(GAzyu / 1000, DisPlayDimObj)
    End If

    '寸法の公差値を設定
    toku = DimObj.SetToleranceValues(m_TolValVar(0), m_TolValVar(1))

    '選択解除
    swActiveDoc.ClearSelection2(True)
    DimObj = Nothing
    DisPlayDimObj = Nothing
    toku = swActiveDoc.EditRebuild3()
    ' With the flag at 0, FormClosing performs no restore and only clears the shared globals.
    Me.Close()
    DimObj = Nothing
    DisPlayDimObj = Nothing
    FeatureObj1 = Nothing
End Sub

Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
    Dim DimObj As SolidWorks.Interop.sldworks.Dimension
    Dim DisPlayDimObj As SolidWorks.Interop.sldworks.DisplayDimension
    Dim DimNameStr As String
    Dim FeatureObj1 As SolidWorks.Interop.sldworks.Feature
    Dim ST As Short
    Dim FeatNameStr As String
    Dim retlng As Integer
    Dim ret As Object

    swActiveDoc.UnLock()
    DimNameStr = m_DimObj.FullName

    FeatNameStr = m_DimObj.FullName
    ST = InStr(FeatNameStr, "@")
    FeatNameStr = Mid(FeatNameStr, ST + 1)
    ST = InStr(FeatNameStr, "@")
    FeatNameStr = Strings.Left(FeatNameStr, ST - 1)

    ' With no original text there is nothing to put back, and only the rebuild and flag update
    ' run.
    If m_ret <> "" Then
        ret = swActiveDoc.ShowConfiguration2((g_Hensu.g_ConfKSNameStr))
        g_DisPlayDimObj.SetText(3, m_ret)
        ret = swActiveDoc.EditRebuild3()

        FeatureObj1 = swActiveDoc.FeatureByName(FeatNameStr)
        ' フィーチャの最初の表示寸法を取得
        DisPlayDimObj = FeatureObj1.GetFirstDisplayDimension

        DimObj = DisPlayDimObj.GetDimension

        Do Until DimNameStr = DimObj.FullName

            DisPlayDimObj = FeatureObj1.GetNextDisplayDimension(DisPlayDimObj)
            DimObj = DisPlayDimObj.GetDimension
        Loop
        ' Puts back the value and tolerance captured in Load, undoing what slider1set and Load
        ' changed.
        retlng = DimObj.SetSystemValue3(m_ActDimValDbl, 1, Nothing)
        ret = DimObj.SetToleranceValues(m_TolValVar(0), m_TolValVar(1))

        swActiveDoc.ClearSelection2(True)
    End If

    ret = swActiveDoc.EditRebuild3()
    m_DimObj = Nothing
    g_Hensu.g_Kosa = -1
    'cancel Called
    Me.Close()
End Sub
Private Sub frmUsetKosa_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
    Dim Cancel As Boolean = eventArgs.Cancel
    Dim toku As Boolean     'ローカル変数宣言
    Dim DimObj As SolidWorks.Interop.sldworks.Dimension
    Dim DisPlayDimObj As SolidWorks.Interop.sldworks.DisplayDimension
    Dim DimNameStr As String
    Dim retlng As Integer
    Dim FeatureObj1 As SolidWorks.Interop.sldworks.Feature
    Dim ST As Short
    Dim FeatNameStr As String
    swActiveDoc.UnLock()
    ' Reached with -2 only when no button ran, for example when the window's close box is used; it
    ' then performs the same restore as Command2.
    If g_Hensu.g_Kosa = -2 Then         'フラグ保持 -2は初期状態　１取り消し、0上書き、-1プレビューだけ ｘボタンで閉じた時に前画面に戻す

        g_Hensu.g_Kosa = -1

        DimNameStr = m_DimObj.FullName

        FeatNameStr = m_DimObj.FullName
        ST = InStr(FeatNameStr, "@")
        FeatNameStr = Mid(FeatNameStr, ST + 1)
        ST = InStr(FeatNameStr, "@")
        FeatNameStr = Strings.Left(FeatNameStr, ST - 1)

        If m_ret <> "" Then
            toku = swActiveDoc.ShowConfiguration2((g_Hensu.g_ConfKSNameStr))
            g_DisPlayDimObj.SetText(3, m_ret)
            toku = swActiveDoc.EditRebuild3()

            FeatureObj1 = swActiveDoc.FeatureByName(FeatNameStr)
            ' フィーチャの最初の表示寸法を取得
            DisPlayDimObj = FeatureObj1.GetFirstDisplayDimension

            DimObj = DisPlayDimObj.GetDimension

            Do Until DimNameStr = DimObj.FullName

                DisPlayDimObj = FeatureObj1.GetNextDisplayDimension(DisPlayDimObj)
                DimObj = DisPlayDimObj.GetDimension
            Loop
            retlng = DimObj.SetSystemValue3(m_ActDimValDbl, 1, Nothing)
            toku = DimObj.SetToleranceValues(m_TolValVar(0), m_TolValVar(1))

            swActiveDoc.ClearSelection2(True)
        End If
    End If



    ' Runs for every close path, so the selected dimension and configuration names must be set
    ' again before the form is shown next time.
    g_DimObj = Nothing
    g_DisPlayDimObj = Nothing
    g_Hensu.g_ActConfNameStr = Nothing
    g_Hensu.g_ConfKSNameStr = Nothing
    g_Hensu.g_ConfBSNameStr = Nothing

    eventArgs.Cancel = Cancel
End Sub

Private Sub slider1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles slider1.Scroll
    slider1set()
End Sub
Private Sub slider1set()
    Dim PrimaryT As Integer
    PrimaryT = g_DisPlayDimObj.GetPrimaryTolPrecision()

    ' Slider 75 gives a rate of 0.75; TKSR mirrors the slider, and ChangeDimValtoMKS receives the
    ' rate and tolerance bounds.
    g_Hensu.m_HizyuDbl = slider1.Value / 100
    TKSR.Text = slider1.Value
    m_DimKSValDbl = ChangeDimValtoMKS(swActiveDoc, g_DisPlayDimObj, g_Hensu.g_ConfBSNameStr, g_Hensu.g_ConfKSNameStr, g_Hensu.m_HizyuDbl, m_TolValVar)
    ' Only Text1 is refreshed here, and Text2 keeps the base value set in Load.
    If g_Hensu.m_DimTypeLng = 3 Then
        g_Hensu.m_AglDimKSValDbl = ChangeAglDim(m_DimKSValDbl, CShort(PrimaryT))
        Text1.Text = g_Hensu.m_AglDimKSValDbl
    Else
        Text1.Text = m_DimKSValDbl * 1000
    End If
End Sub

Private Sub TKSR_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TKSR.TextChanged

    ' Empty text is ignored, so the box can be cleared while typing without resetting the slider.
    If TKSR.Text = "" Then
        '何もしない
    Else
        If Not IsNumeric((TKSR.Text)) Then '文字が数字でない場合
            ' Replacing the text raises TextChanged again; the nested call handles "50", and when
            ' slider1set writes the same text back, no further event is raised.
            TKSR.Text = "50"
        End If
        ' Values outside 0 to 100 reset the slider to the default of 50 rather than being clamped.
        If ((Val(TKSR.Text) >= 0) And (Val(TKSR.Text) <= 100)) Then
            slider1.Value = Val(TKSR.Text)
        Else
            slider1.Value = 50
        End If
        slider1set()
    End If
End Sub
End Class
