' Sets dimensions of the active SolidWorks part to a chosen point inside their tolerance band, in
' a working configuration named after the active one plus "_中間公差", reading the original values
' from the base configuration. KosaSet drives the flow: it checks the configurations, filters the
' selection through ChgDimKSbret, and when nothing qualifies lists toleranced dimensions with
' Sunpo_Syutoku and loops back to read the selection again. One qualifying dimension is handed to
' the single-dimension dialog through g_DisPlayDimObj and g_DimObj; several are handled here after
' a second dialog, each found again by full name after every configuration switch. The rate left
' in g_Hensu.g_Kosa chooses the path: 200 restores the base value through ChangeDimValtoSK, and
' other values divided by 100 feed ChangeDimValtoMKS, which computes the value with DimValKirisage
' and sets display precision with ZeroAwaseDim. AllClear then removes the text written above the
' dimensions and the model is rebuilt.
Imports System.Drawing.Printing
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swpublished
Imports System.Windows.Forms

Module mKosa
    ''' <summary>
    ''' Must be assigned before any routine here runs, since each one reads the active document
    ''' through it.
    ''' </summary>
    Public swApplication As SldWorks
    ''' <summary>
    ''' Reassigned from the application's active document by KosaSet and AllClear; KosaSet sets it
    ''' to Nothing when it ends normally.
    ''' </summary>
    Public swActiveDoc As ModelDoc2
    ''' <summary>
    ''' Set only in the single-dimension path of KosaSet just before Kosa1_Show, and set to Nothing
    ''' with g_DimObj at the end of KosaSet.
    ''' </summary>
    Public g_DisPlayDimObj As DisplayDimension ''寸法オブジェクト
    Public g_DimObj As Dimension ''寸法オブジェクト

    '==========================
    '公差指示選択チェック
    '
    Public Function ChgDimKSbret(SelMgrObj As SelectionMgr, ObjNo As Short) As Boolean
        ' KosaSet passes indices from 1 to the selection count; anything that is not a dimension
        ' is rejected before it is cast to DisplayDimension.
        If SelMgrObj.GetSelectedObjectType2(ObjNo) <> swSelectType_e.swSelDIMENSIONS Then
            Return False
        End If
        Dim DisplayDimObj As DisplayDimension ''寸法オブジェクト
        DisplayDimObj = SelMgrObj.GetSelectedObject4(ObjNo)
        Dim DimObj As Dimension ''寸法オブジェクト
        DimObj = DisplayDimObj.GetDimension
        ' Reference, read-only and driven dimensions are rejected; KosaSet later writes values to
        ' accepted ones with SetSystemValue3.
        If DimObj.IsReference() Then
            Return False
        End If
        If DimObj.ReadOnly Then
            Return False
        End If
        ''被駆動
        If DimObj.DrivenState = swDimensionDrivenState_e.swDimensionDriven Then
            Return False
        End If
        Dim toltype As Integer
        toltype = DimObj.GetToleranceType()
        ' Only these four tolerance types pass; any other type, including none, returns False.
        If Not (toltype = swTolType_e.swTolBILAT Or toltype = swTolType_e.swTolFIT Or toltype = swTolType_e.swTolFITWITHTOL Or toltype = swTolType_e.swTolSYMMETRIC) Then
            Return False
        End If
        Return True
    End Function

    '==========================
    '公差指示設定値を採寸値へ変更
    '
    Public Function ChangeDimValtoSK(swPartDoc As ModelDoc2, DisplayDimObj As DisplayDimension, _
            ConfBSNameStr As String, ConfKSNameStr As String) As Double
        ' Resets the dimension to the value stored in the base configuration, writing it into the
        ' active configuration only, and removes the text above the dimension that carries the rate label.
        ' ConfKSNameStr is not read.
        Dim DimObj As Dimension ''寸法オブジェクト
        Dim DimSKVal As Double '寸法表示値
        DimObj = DisplayDimObj.GetDimension

        '採寸値取得処理
        DimSKVal = DimObj.GetSystemValue2(ConfBSNameStr)

        ''採寸値へ変更
        Dim DimType As Integer
        DimType = Val(DisplayDimObj.GetType) '角寸法かどうか調べる

        '採寸値をセット
        Dim bool As Integer
        ' swThisConfiguration limits the write to the active configuration, which KosaSet has
        ' already switched to the working configuration before calling this.
        bool = DimObj.SetSystemValue3(DimSKVal, swSetValueInConfiguration_e.swThisConfiguration, Nothing)

        ''公差クリア
        DisplayDimObj.SetText(swDimensionTextParts_e.swDimensionTextCalloutAbove, "")

        ' The value is in system units, as GetSystemValue2 returns it, and KosaSet keeps it in
        ' toVal1.
        Return DimSKVal
    End Function

    '==========================
    '公差指示設定値を公差中間の採寸値へ変更
    '
    Public Function ChangeDimValtoMKS(swPartDoc As ModelDoc2, DisplayDimObj As DisplayDimension, _
            ConfBSNameStr As String, ConfKSNameStr As String, HizyuDbl As Double, tolValVar As Object) As Double
        ' Computes the value at rate HizyuDbl across the band from tolValVar(0) (lower) to
        ' tolValVar(1) (upper), adjusts display precision and reapplies the limits; the returned
        ' value is not written here, KosaSet writes it afterwards with SetSystemValue3.
        Dim DimObj As Dimension ''寸法オブジェクト
        Dim DimSKVal As Double '基本寸法値
        Dim KS0Int As Integer
        Dim KS1Int As Integer
        Dim altNP0, altNP1, HenkoInt, intUnits As Integer
        Dim bret As Boolean
        DimObj = DisplayDimObj.GetDimension

        '採寸値取得処理
        ''各コンフィグで作成された寸法の公差値がBSとKSとで一致していないのでKS値を先にセット。
        DimSKVal = DimObj.GetSystemValue2(ConfBSNameStr)

        ''採寸値がない場合はKSから取得
        If DimSKVal = 0 Then
            ' A base value of exactly zero is treated as missing, so a dimension whose real value
            ' is zero also takes the working configuration's value.
            DimSKVal = DimObj.GetSystemValue2(ConfKSNameStr)
        End If
        Dim DimType As Integer
        DimType = Val(DisplayDimObj.GetType) '角寸法かどうか調べる

        '公差指示の寸法値を公差中間へ変更
        Dim bool As Boolean
        ' KS0Int, the primary tolerance precision, is the decimal count DimValKirisage rounds to,
        ' plus one digit.
        KS0Int = DisplayDimObj.GetPrimaryTolPrecision '公差精度を取得
        KS1Int = DisplayDimObj.GetAlternatePrecision '公差精度を取得

        altNP0 = DisplayDimObj.GetAlternateTolPrecision '代替単位側表示精度を取得（inch小数点以下）
        ' This document preference reaches DimValKirisage as intDocUnits and is compared there
        ' with swMETER for angular dimensions.
        altNP1 = swPartDoc.Extension.GetUserPreferenceInteger(51, 0) '代替単位側表示精度を取得（inch寸法）
        intUnits = DisplayDimObj.GetUnits ''寸法単位取得処理

        ''公差中間の設定値へ変更
        Dim HenkoDblVal As Double '公差中間の設定値へ変更値
        HenkoDblVal = DimValKirisage(DimSKVal, tolValVar(0), tolValVar(1), _
                        KS0Int, HizyuDbl, DimType, altNP1, intUnits)

        ''設定値の公差を再設定
        bool = ZeroAwaseDim(HenkoDblVal, DisplayDimObj)
        bool = DimObj.SetToleranceValues(tolValVar(0), tolValVar(1))

        Return HenkoDblVal

    End Function

    '==========================
    '採寸値決定
    '   
    Private Function DimValKirisage(DimValDbl As Double, TolVal0Dbl As Double, TolVal1Dbl As Double, _
                                    KetaInt As Integer, HizyuDbl As Double, DimType As Integer, intDocUnits As Integer, intUnits As Integer) As Double
        ' Returns lower limit + band width × HizyuDbl, computed in thousandths of the system unit,
        ' rounded to KetaInt + 1 decimals and divided by 1000 again. Example: value 0.010, limits
        ' -0.0001 and 0.0002, rate 0.5, KetaInt 2: 9.9 + 0.003 × 50 = 10.05; × 1000 = 10050;
        ' adding 0.5 and Int give 10050; back to 10.05, then 0.01005.
        Dim KsDimVal As Double '上下設定差分の枠削り設定
        Dim smvalStr, tempStr, smtol0DimValStr As String
        Dim [ctype], i, smtol0DimTenaiInt As Integer
        '上下の設定差分と公差率の設定を使用して枠ぎりの設定値を求める
        KsDimVal = (DimValDbl + TolVal0Dbl) * 1000
        Dim HoshoDbl, DaitaiDbl As Double, StrtolValStr As String
        ' DaitaiDbl is one hundredth of the band width, so the next step's factor HizyuDbl × 100
        ' gives width × rate; rate 0 yields the lower limit and 1 the upper limit.
        DaitaiDbl = (TolVal1Dbl - TolVal0Dbl) * 1000 / 100
        ''端数カット
        ''公差率を考慮した端数値を求める
        HoshoDbl = DaitaiDbl * (HizyuDbl * 100)

        ''枠取り値 ※※要求による修正
        KsDimVal = KsDimVal + HoshoDbl

        '公差表示精度で掛けて整数化
        KsDimVal = KsDimVal * (10 ^ (KetaInt + 1))
        tempStr = ""
        smtol0DimValStr = ""
        smtol0DimTenaiInt = 0
        '小数点以上を取得（1単位あたり）

        If DimType = swDimensionType_e.swAngular AndAlso intDocUnits = swLengthUnit_e.swMETER AndAlso intUnits = -1 OrElse _
        DimType = swDimensionType_e.swAngular AndAlso intUnits = swLengthUnit_e.swMETER Then
            ' Keeps the digits after the point as text so they can be appended again after
            ' truncation. With no point in the text, nothing is kept.
            If InStr(KsDimVal, ".") > 0 Then smvalStr = Mid(KsDimVal, InStr(KsDimVal, ".") + 1) Else smvalStr = ""
            ' Starts at the index of the last digit before the point; with no point IndexOf gives
            ' -1, the start is -2 and the loop does not run.
            smtol0DimTenaiInt = CInt(KsDimVal.ToString.IndexOf(".")) - 1
            ' Counts zeros at the end of the integer part, moving left and stopping at the first
            ' other digit; the text "1200.5" gives tempStr "00", since the For bound is fixed at 3
            ' while the index moves.
            For i = 0 To smtol0DimTenaiInt ''小数点以上
                If KsDimVal.ToString.Chars(smtol0DimTenaiInt) = "0" Then
                    tempStr = tempStr + "0"
                    smtol0DimTenaiInt = smtol0DimTenaiInt - 1
                Else
                    Exit For ''0以外が検出されたら終了
                End If
            Next i
        Else
            ' Only this branch adds 0.5, so Int rounds half up here; in the angular branch Int
            ' simply rounds down.
            KsDimVal = KsDimVal + 0.5 '四捨五入処理
        End If
        KsDimVal = Int(KsDimVal) '四捨五入
        KsDimVal = KsDimVal / (10 ^ (KetaInt + 1)) '換算寸法値算出処理
        KsDimVal = KsDimVal / 1000
        ' smvalStr is still Nothing after the non-angular branch, and VB compares Nothing equal to
        ' "", so the rounded number is returned without the text rebuild.
        If smvalStr <> "" Then
            If tempStr <> "" Then
                ' The text joins the rescaled number, the counted zeros and the fractional digits
                ' kept before rounding; it replaces the value only when IsNumeric accepts it.
                StrtolValStr = KsDimVal.ToString & tempStr & smvalStr
            Else
                StrtolValStr = KsDimVal.ToString & smvalStr
            End If
            If IsNumeric(StrtolValStr) Then
                KsDimVal = CDbl(StrtolValStr)
            End If
        End If
        Return KsDimVal

    End Function
    '
    '==========================
    '採寸値を指定小数位で整数に変換する
    '   
    Public Function ChangeAglDim(DimValDbl As Double, KetaInt As Short) As Double
        ' Converts radians to degrees and rounds half up to KetaInt + 1 decimals. Example: 0.5 rad
        ' is 28.6479 degrees; with KetaInt 1, × 100 = 2864.79, adding 0.5 and Int give 2865, so
        ' 28.65 is returned.
        Dim cri As Double '四捨五入用
        ''ラジアンを角度に変換
        cri = DimValDbl * 180 / Math.PI
        '角度表示精度に合わせて整数化
        cri = cri * (10 ^ (KetaInt + 1))
        '小数点２位で四捨五入
        cri = cri + 0.5 '四捨五入処理
        cri = Int(cri) '四捨五入
        cri = cri / (10 ^ (KetaInt + 1)) '代替単位換算寸法値算出処理
        Return cri
    End Function

    '==========================
    '公差をクリア（設定値に0合わせ処理）
    Public Function ZeroAwaseDim(DimValDbl As Double, DisplayDimObj As DisplayDimension) As Boolean
        ' Scales the value by 1000 and 10^KS0Int, then compares Int of it with Int of it plus 0.9;
        ' they match only when the part after the point is below 0.1. Example: 1050.0 gives 1050
        ' twice, so precision stays KS0Int and True is returned; 1050.5 gives 1050 and 1051, so
        ' primary and alternate precision rise by one and False is returned.
        Dim cri As Double '四捨五入用
        Dim KS0Int As Integer
        Dim KS1Int As Integer
        Dim altNP0, altNP1, bret As Integer
        Dim DecEqCheck, DeciNum As Double '小数点分離用
        KS0Int = DisplayDimObj.GetPrimaryTolPrecision '公差精度を取得
        KS1Int = DisplayDimObj.GetAlternatePrecision '公差精度を取得

        altNP0 = DisplayDimObj.GetAlternateTolPrecision '代替単位側表示精度を取得（inch小数点以下）

        '表示精度に合わせて整数化
        cri = DimValDbl * 1000 * (10 ^ (KS0Int))

        ''小数点以下分離
        DecEqCheck = Int(cri)
        cri = cri + 0.9
        DeciNum = Int(cri)
        '小数点以下が１つ上がるか確認
        ''小数点があがるときは精度を上げる※四捨五入により表記を変化させるため
        If DecEqCheck = DeciNum Then
            ' In both branches the tolerance precision stays KS0Int and altNP0 is passed back
            ' unchanged.
            bret = DisplayDimObj.SetPrecision(False, KS0Int, KS1Int, KS0Int, altNP0)
            ZeroAwaseDim = True
        Else
            bret = DisplayDimObj.SetPrecision(False, KS0Int + 1, KS1Int + 1, KS0Int, altNP0)
            ZeroAwaseDim = False
        End If
        Return ZeroAwaseDim

    End Function

    '==========================
    '１寸法個別 公差設定（枠削り指示）
    Public Sub Kosa1_Show()
        ' ShowDialog blocks until the form closes; KosaSet reads g_Hensu.g_Kosa only after this
        ' returns.
        Dim frm As New FrmUserKosa1
        frm.ShowDialog()
    End Sub

    '==========================
    '２寸法 公差設定（枠削り指示）
    Public Sub Kosa2_Show()
        ' KosaSet sets g_Hensu.g_Kosa to 50 before this call, so that value stays if the form
        ' leaves it unchanged.
        Dim frm As New frmUserKosa2
        frm.ShowDialog()
    End Sub
    '==========================
    '寸法の取得
    '
    Public Sub Sunpo_Syutoku()
        ' Fills the frmSentaku list from every display dimension of every feature that has a
        ' tolerance, is driven or not driven, and is not read-only; each row holds full name,
        ' value text, upper and lower limit, and a tolerance type label.
        Dim swModel As ModelDoc2
        Dim tempString As String, tempString2 As String, DimValTdbl As Decimal
        Dim nFeatureName As String '名称
        Dim featTypeName As String 'フィーチャータイプ名
        Dim objName As String '寸法オブジェクト名
        Dim valName As String '寸法値
        Dim KDType As String '寸法タイプ（ﾍﾞｰｼｯｸ・普通寸法等）
        Dim tolMax As Double '公差最大値
        Dim tolMin As Double '公差最小値

        Dim swSelBoolean As Boolean
        Dim [ctype] As Long
        Dim DisPlayDimObj As DisplayDimension ''寸法オブジェクト
        Dim DimObj As Dimension ''寸法オブジェクト
        Dim tolObjVar As IDimensionTolerance
        Dim features As SolidWorks.Interop.sldworks.Feature
        swModel = swApplication.ActiveDoc
        KDType = ""
        Dim frmSelbox As New frmSentaku
        Dim blistCnt, i As Integer
        Dim tolChkbret As Boolean

        '図面設定を取得
        g_Hensu.g_DispAnn = swModel.GetUserPreferenceToggle(31)
        g_Hensu.g_DispDim = swModel.GetUserPreferenceToggle(32)

        '注釈を表示する
        swModel.SetUserPreferenceToggle(31, True)
        '寸法を表示する
        swModel.SetUserPreferenceToggle(32, True)

        i = 0
        features = swModel.IFirstFeature
        Do Until features Is Nothing
            DisPlayDimObj = features.GetFirstDisplayDimension
            Do Until DisPlayDimObj Is Nothing
                DimObj = DisPlayDimObj.GetDimension
                nFeatureName = features.Name
                objName = DimObj.FullName
                tolObjVar = DimObj.Tolerance
                featTypeName = features.GetTypeName

                ' Searches the rows already added for this full name, so a dimension reached again
                ' in the traversal is listed once.
                blistCnt = frmSelbox.ListView1.Items.Count
                tolChkbret = False
                i = 0
                Do While i < blistCnt
                    If frmSelbox.ListView1.Items(i).SubItems(0).Text = objName Then
                        tolChkbret = True
                        Exit Do
                    End If
                    i = i + 1
                Loop

                If Not tolChkbret _
                    AndAlso (DimObj.DrivenState = swDimensionDrivenState_e.swDimensionDriven _
                    Or DimObj.DrivenState = swDimensionDrivenState_e.swDimensionNotDriven) _
                    AndAlso (tolObjVar.Type <> swTolType_e.swTolNONE _
                    And Not DimObj.ReadOnly) Then ''公差指示のついているもの

                    valName = DimObj.FullName
                    DimValTdbl = DimObj.Value

                    Dim LineArray() As String
                    Dim activeConfig As Configuration
                    If DisPlayDimObj.GetType = swDimensionType_e.swAngular Then
                        activeConfig = swModel.GetActiveConfiguration()
                        Dim DimAngle As Double
                        Dim AngleDp, TolDp As Integer
                        Dim SystemVal As Double

                        AngleDp = DisPlayDimObj.GetPrimaryPrecision2
                        TolDp = DisPlayDimObj.GetPrimaryTolPrecision2
                        ' A precision of -2 is replaced by document preference 52; a tolerance
                        ' precision of -3 takes the angle precision.
                        If AngleDp = -2 Then
                            AngleDp = swModel.Extension.GetUserPreferenceInteger(52, 0)
                        End If

                        Select Case TolDp
                            Case -2
                                TolDp = swModel.Extension.GetUserPreferenceInteger(52, 0)
                            Case -3
                                TolDp = AngleDp
                        End Select
                        ' The angle comes in radians from the active configuration and both limits
                        ' go through ChangeAglDim, so all three appear as rounded degrees.
                        SystemVal = DimObj.GetSystemValue2(activeConfig.Name)

                        DimAngle = ChangeAglDim(SystemVal, AngleDp)
                        tempString = DimAngle.ToString '設定値表示書き換え処理
                        tolMax = ChangeAglDim(tolObjVar.GetMaxValue, TolDp) ''公差代替値を取得
                        tolMin = ChangeAglDim(tolObjVar.GetMinValue, TolDp)
                    Else
                        ' "#.00" shows two decimals with no leading zero below 1, e.g. 0.5 becomes
                        ' ".50"; the limits are multiplied by 1000.
                        tempString = Format(DimValTdbl, "#.00")
                        tolMax = tolObjVar.GetMaxValue * 1000 ''公差最大値取得
                        tolMin = tolObjVar.GetMinValue * 1000 ''公差最小値取得
                    End If
                    ''公差タイプ
                    Select Case tolObjVar.Type
                        Case swTolType_e.swTolBASIC  '1
                            KDType = "ﾍﾞｰｼｯｸ"
                        Case swTolType_e.swTolBILAT
                            KDType = "上下寸法許容差"
                        Case swTolType_e.swTolLIMIT
                            KDType = "許容限界寸法"
                        Case swTolType_e.swTolSYMMETRIC
                            KDType = "普通許容差"
                        Case swTolType_e.swTolMIN
                            KDType = "MIN"
                        Case swTolType_e.swTolMAX
                            KDType = "MAX"
                        Case swTolType_e.swTolMETRIC '7
                            KDType = "はめあい"
                        Case swTolType_e.swTolFIT '8
                            KDType = "はめあい公差"
                        Case swTolType_e.swTolFITWITHTOL '9
                            KDType = "はめあい(公差のみ)"
                        Case swTolType_e.swTolFITTOLONLY  '10
                            KDType = "swTolFITTOLONLY"
                        Case swTolType_e.swTolBLOCK  '11
                            KDType = "swTolBLOCK"
                        Case swTolType_e.swTolGENERAL  '12
                            KDType = "swTolGENERAL"
                    End Select
                    [ctype] = tolObjVar.Type
                    ' tolMax and tolMin become text because the array is String.
                    LineArray = {valName, tempString, tolMax, tolMin, KDType}
                    frmSelbox.ListView1.Items.Add(New System.Windows.Forms.ListViewItem(LineArray))
                    ' g_sform is False on the first listing from KosaSet, so each row starts
                    ' checked; on later listings SelectByID2 appends each dimension to the
                    ' selection and only rows whose selection fails start checked.
                    If Not g_Hensu.g_sform Then
                        'プロパティシートからの場合は選択済み
                        frmSelbox.ListView1.Items(frmSelbox.ListView1.Items.Count - 1).Checked = True
                    Else
                        swSelBoolean = swModel.Extension.SelectByID2(valName, "DIMENSION", 0, 0, 0, True, 0, Nothing, 0)
                        If swSelBoolean = False Then
                            'プロパティシートではない場合は選択
                            frmSelbox.ListView1.Items(frmSelbox.ListView1.Items.Count - 1).Checked = True
                        End If

                    End If
                End If
                DisPlayDimObj = features.GetNextDisplayDimension(DisPlayDimObj)
            Loop
            features = features.GetNextFeature
        Loop

        ' Blocks until the form closes; KosaSet then reads g_Hensu.g_Cancel and re-reads the
        ' document selection.
        frmSelbox.ShowDialog()
    End Sub
    '==========================
    '公差設定
    Public Sub KosaSet()
        ' Stops before any change when there is no active configuration or when the active one's
        ' name conflicts with the working-configuration naming.
        Dim ConfNameStr As String '選択しているコンフィグ名
        Dim DefConf As Configuration
        Dim ConfBKNameStr As String '設計用コンフィグ名
        Dim ConfBSNameStr As String '基本寸法用コンフィグ名
        Dim ConfKSNameStr As String '公差作業用コンフィグ名
        Dim swSelBoolean As Boolean
        Dim brshtn, brshtV As String
        Dim TempConfBSNameStr As String
        Dim cri As Double
        Dim swBaseConfObj, swDiseKSConfig As SolidWorks.Interop.sldworks.Configuration
        Dim swConfObj As SolidWorks.Interop.sldworks.Configuration
        Dim strFeat As SolidWorks.Interop.sldworks.Feature
        Dim i, bret As Short
        Dim DimObjLine As Dimension
        Dim dimVar As DisplayDimension
        Dim ifType As Integer
        Dim ifType2 As Integer

        Dim confBSName, confBKName, confKSName, acrtconfName, confTKName, confHKName, confssname As String
        Dim SelectMgr As SelectionMgr
        Dim selCnt, ssCnt As Short
        Dim chgDimTempStr As String
        Dim ret As Integer

        Dim ObjNo As Short
        Dim sssNo, ssNo As Short
        Dim tempStr00 As String
        Dim DimPosO, DimPos As Short
        Dim Strtoldbl, toVal1, toVal2, Tempconfdkkdbl As Double
        Dim hizyu As Double
        Dim StrtolValStr As String
        Dim KidouFileName, KidouFilePath As String
        Dim ChgStrtolPatStr, Pidx As Integer
        Dim swSelString As String
        Dim shtName As String
        Dim sText, valName, konfKNa, konfNum, tnfName As String
        Dim StrTab As Short
        Dim newconf As String
        Dim tolval(2) As Double
        swActiveDoc = swApplication.ActiveDoc
        DefConf = swActiveDoc.GetActiveConfiguration()
        If DefConf Is Nothing Then Exit Sub

        acrtconfName = DefConf.Name()

        ' The working name is the active name plus the marker; later steps split names at the last
        ' marker to recover the base name.
        confTKName = acrtconfName & "_中間公差" '中間公差コンフィグ名

        swDiseKSConfig = swActiveDoc.GetConfigurationByName(confTKName)
        ' A working configuration already existing for the active one means the base configuration
        ' is active, so the routine asks for the working one and stops.
        If swDiseKSConfig IsNot Nothing Then '中間公差コンフィグが既にある場合終了
            confKSName = acrtconfName & Chr(33) & Chr(35) & Chr(36) & Chr(37) & Chr(37) & Chr(36) & Chr(35) & Chr(33) & Chr(36) & Chr(36) & "中間公差"
            ret = swApplication.SendMsgToUser2("APIｶｽﾀﾏｲｽﾞ　㈱サンプル" & vbCrLf & _
                               "公差用ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ「" & confTKName & "」をｱｸﾃｨﾌﾞにしてから実行してください。", _
                                swMessageBoxIcon_e.swMbStop, swMessageBoxBtn_e.swMbOk)
            Exit Sub
        End If

        ' With the marker in the active name, the text before its last occurrence must name an
        ' existing configuration and the marker must end the name; "Default_中間公差" gives base
        ' "Default".
        StrTab = InStrRev(acrtconfName, "_中間公差")
        If StrTab <> 0 Then '中間公差コンフィグのため設計用コンフィグをベースにする
            confBKName = Left(acrtconfName, StrTab - 1)
            confKSName = Mid(acrtconfName, StrTab)
            swBaseConfObj = swActiveDoc.GetConfigurationByName(confBKName)
            If swBaseConfObj Is Nothing Or confKSName <> "_中間公差" Then
                ret = swApplication.SendMsgToUser2("APIｶｽﾀﾏｲｽﾞ　㈱サンプル" & vbCrLf & _
                        "「_中間公差」を含むｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ名は設計用ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝにはなれません。" & vbCrLf & _
                        "設計用ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝには「_中間公差」が含まれない名前を使用してください。", swMessageBoxIcon_e.swMbStop, swMessageBoxBtn_e.swMbOk)
                Exit Sub
            End If

            confKSName = Mid(acrtconfName, StrTab + 1)
            confssname = confBKName & Chr(33) & Chr(35) & Chr(36) & Chr(37) & Chr(37) & Chr(36) & Chr(35) & Chr(33) & Chr(36) & Chr(36) & confKSName '仮の設計用名称をセットする。

        End If
        ' False marks the first pass; it becomes True after a listing, which changes how rows
        ' start checked and how a -1 result is handled.
        g_Hensu.g_sform = False
TyoHuku:
        ' Each return to this label re-reads the document and selection, since a listing may have
        ' changed what is selected.
        swActiveDoc = swApplication.ActiveDoc
        SelectMgr = swActiveDoc.SelectionManager
        selCnt = SelectMgr.GetSelectedObjectCount

        chgDimTempStr = ""
        ssCnt = 0
        ' Qualifying indices are kept as text, each followed by "_"; indices 2 and 5 give "2_5_".
        For i = 1 To selCnt
            swSelBoolean = ChgDimKSbret(SelectMgr, i)
            If swSelBoolean Then
                chgDimTempStr = chgDimTempStr & i & Chr(95)
                ssCnt = ssCnt + 1
            End If
        Next i
        ' The marker decides whether a working configuration must be added (g_AddConfbret) and
        ' which name serves as the base.
        StrTab = InStrRev(acrtconfName, "_中間公差")
        If StrTab = 0 Then
            g_Hensu.g_AddConfbret = True
            confBSNameStr = acrtconfName '基本寸法用コンフィグ名
        Else
            g_Hensu.g_AddConfbret = False
            confTKName = acrtconfName
            confBSNameStr = Left(acrtconfName, StrTab - 1)
        End If

        i = 0
        ' No qualifying selection: list the dimensions and return to read the selection again,
        ' unless the list was cancelled.
        If ssCnt = 0 Then 'オブジェクト取得処理
            ''選択オブジェクト取得
            ''目的：公差指示のある
            '       寸法タイプを取得
            '       引出し図面&引出し状態
            '       被駆動状態
            Sunpo_Syutoku()
            g_Hensu.g_sform = True
            If g_Hensu.g_Cancel Then GoTo objEnd
            GoTo TyoHuku
        ElseIf ssCnt > 1 Then
            g_Hensu.g_ConfKSNameStr = confTKName
            g_Hensu.g_ConfBSNameStr = confBSNameStr
            g_Hensu.g_Kosa = 50
            Kosa2_Show()
            newconf = New String(Chr(0), 250)
            StrTab = Len(newconf)
            ' -1 from the dialog: after a listing, list again; on the first pass, rebuild and
            ' stop.
            If g_Hensu.g_Kosa = -1 Then
                If g_Hensu.g_sform Then
                    Sunpo_Syutoku()
                    If g_Hensu.g_Cancel Then GoTo objEnd
                    GoTo TyoHuku
                Else
                    swActiveDoc.Rebuild(2)
                    Exit Sub
                End If
            End If
            ' Full names are collected first because the selection is cleared and configurations
            ' are switched below.
            Dim blistName(ssCnt - 1) As String
            Dim ssselname As String
            sssNo = ObjNo
            ssselname = chgDimTempStr

            StrTab = InStr(ssselname, "_")
            ssNo = 0
            Do While StrTab <> 0 '
                sssNo = Left(ssselname, StrTab - 1)
                dimVar = SelectMgr.GetSelectedObject4(sssNo) '寸法オブジェクト選択
                DimObjLine = dimVar.GetDimension ''寸法オブジェクト取得
                blistName(ssNo) = DimObjLine.FullName
                ssselname = Mid(ssselname, StrTab + 1)
                StrTab = InStr(ssselname, "_")
                ssNo = ssNo + 1
            Loop
            StrTab = InStr(chgDimTempStr, "_")
            ssNo = 0
            ' The working configuration is added only when the active name had no marker.
            If g_Hensu.g_AddConfbret Then '中間公差コンフィグが無い場合は追加
                swActiveDoc.ClearSelection2(True)
                swDiseKSConfig = swActiveDoc.AddConfiguration3(confTKName, "公差用", "", 16)
            End If

            swSelBoolean = swActiveDoc.ShowConfiguration2(g_Hensu.g_ConfBSNameStr)
            swActiveDoc.ClearSelection2(True)
            ' First pass, in the base configuration: clears the text above each chosen dimension
            ' unless the rate is 200.
            For ssNo = 0 To ssCnt - 1
                tempStr00 = blistName(ssNo)
                StrTab = InStr(blistName(ssNo), "@")
                tempStr00 = Mid(tempStr00, StrTab + 1)
                StrTab = InStr(tempStr00, "@")
                tempStr00 = Left(tempStr00, StrTab - 1)
                strFeat = swActiveDoc.FeatureByName(tempStr00)
                dimVar = strFeat.GetFirstDisplayDimension
                DimObjLine = dimVar.GetDimension
                Do Until blistName(ssNo) = DimObjLine.FullName
                    dimVar = strFeat.GetNextDisplayDimension(dimVar)
                    ' Continue For skips a dimension whose full name is not found under that
                    ' feature.
                    If dimVar Is Nothing Then Continue For
                    DimObjLine = dimVar.GetDimension ''寸法オブジェクト取得
                Loop
                If g_Hensu.g_Kosa <> 200 Then ''公差クリア
                    dimVar.SetText(swDimensionTextParts_e.swDimensionTextCalloutAbove, "") ''既存の公差をクリア
                    swActiveDoc.Rebuild(2) ''再構築
                End If
            Next
            swSelBoolean = swActiveDoc.ShowConfiguration2(g_Hensu.g_ConfKSNameStr)
            For ssNo = 0 To ssCnt - 1
                tempStr00 = blistName(ssNo)
                StrTab = InStr(blistName(ssNo), "@")
                tempStr00 = Mid(tempStr00, StrTab + 1)
                StrTab = InStr(tempStr00, "@")
                tempStr00 = Left(tempStr00, StrTab - 1)

                swSelBoolean = swActiveDoc.ShowConfiguration2(g_Hensu.g_ConfBSNameStr)
                strFeat = swActiveDoc.FeatureByName(tempStr00)
                dimVar = strFeat.GetFirstDisplayDimension
                DimObjLine = dimVar.GetDimension
                Do Until blistName(ssNo) = DimObjLine.FullName
                    dimVar = strFeat.GetNextDisplayDimension(dimVar)
                    If dimVar Is Nothing Then Continue For
                    DimObjLine = dimVar.GetDimension ''寸法オブジェクト取得
                Loop
                ' Symmetric tolerances are kept as (-max, max) and other types as (min, max).
                If DimObjLine.Tolerance.Type = swTolType_e.swTolSYMMETRIC Then
                    tolval(0) = -1 * DimObjLine.Tolerance.GetMaxValue
                    tolval(1) = DimObjLine.Tolerance.GetMaxValue
                Else
                    tolval(0) = DimObjLine.Tolerance.GetMinValue
                    tolval(1) = DimObjLine.Tolerance.GetMaxValue
                End If

                ' The limits are read again after showing base then working, and this reading
                ' replaces the first one.
                swSelBoolean = swActiveDoc.ShowConfiguration2(g_Hensu.g_ConfBSNameStr)
                swSelBoolean = swActiveDoc.ShowConfiguration2(g_Hensu.g_ConfKSNameStr)
                strFeat = swActiveDoc.FeatureByName(tempStr00)
                dimVar = strFeat.GetFirstDisplayDimension
                DimObjLine = dimVar.GetDimension
                Do Until blistName(ssNo) = DimObjLine.FullName
                    dimVar = strFeat.GetNextDisplayDimension(dimVar)
                    If dimVar Is Nothing Then Continue For
                    DimObjLine = dimVar.GetDimension ''寸法オブジェクト取得
                Loop

                If DimObjLine.Tolerance.Type = swTolType_e.swTolSYMMETRIC Then
                    tolval(0) = -1 * DimObjLine.Tolerance.GetMaxValue
                    tolval(1) = DimObjLine.Tolerance.GetMaxValue
                Else
                    tolval(0) = DimObjLine.Tolerance.GetMinValue
                    tolval(1) = DimObjLine.Tolerance.GetMaxValue
                End If

                swSelBoolean = swActiveDoc.ShowConfiguration2(g_Hensu.g_ConfKSNameStr)
                strFeat = swActiveDoc.FeatureByName(tempStr00)
                dimVar = strFeat.GetFirstDisplayDimension
                DimObjLine = dimVar.GetDimension
                Do Until blistName(ssNo) = DimObjLine.FullName
                    dimVar = strFeat.GetNextDisplayDimension(dimVar)
                    If dimVar Is Nothing Then Continue For
                    DimObjLine = dimVar.GetDimension ''寸法オブジェクト取得
                Loop

                ' The base value, or the working value when the base gives zero, is written to the
                ' working configuration before the limits are applied and the rate-specific value
                ' is computed.
                Strtoldbl = DimObjLine.GetSystemValue2(confBSNameStr) '基本寸法用コンフィグの採寸値を取得
                If Strtoldbl = 0 Then Strtoldbl = DimObjLine.GetSystemValue2(confTKName) ''採寸値がない場合はKSから取得

                ret = DimObjLine.SetSystemValue3(Strtoldbl, swSetValueInConfiguration_e.swThisConfiguration, Nothing)

                swSelBoolean = DimObjLine.SetToleranceValues(tolval(0), tolval(1))
                If DimObjLine.Tolerance.Type = swTolType_e.swTolSYMMETRIC Then
                    tolval(0) = -1 * DimObjLine.Tolerance.GetMaxValue
                    tolval(1) = DimObjLine.Tolerance.GetMaxValue
                Else
                    tolval(0) = DimObjLine.Tolerance.GetMinValue
                    tolval(1) = DimObjLine.Tolerance.GetMaxValue
                End If
                ' 200 restores the base value; other rates are divided by 100, so the default 50
                ' gives 0.5, the middle of the band.
                If g_Hensu.g_Kosa = 200 Then
                    toVal1 = ChangeDimValtoSK(swActiveDoc, dimVar, confBSNameStr, confTKName) ''基本寸法の採寸値へ変更
                Else
                    hizyu = g_Hensu.g_Kosa / 100
                    toVal1 = ChangeDimValtoMKS(swActiveDoc, dimVar, confBSNameStr, confTKName, hizyu, tolval) ''公差中間の採寸値へ変更
                End If
                swActiveDoc.Rebuild(2) ''再構築

                sText = DimObjLine.FullName
                DimPos = InStrRev(sText, "@")
                sText = Left(sText, DimPos - 1) ''名称の'@'を外す
                DimPos = InStrRev(sText, "@")
                valName = Mid(sText, DimPos + 1)
                sText = Left(sText, DimPos - 1)
                DimPos = InStrRev(confTKName, "_中間公差")
                shtName = Left(confTKName, DimPos - 1)
                konfKNa = Mid(confTKName, DimPos + 1)

                confKSName = sText & Chr(33) & Chr(35) & Chr(36) & Chr(37) & Chr(37) & Chr(36) & Chr(35) & Chr(33) & Chr(36) & Chr(36) & _
                    valName & Chr(33) & Chr(35) & Chr(36) & Chr(37) & Chr(37) & Chr(36) & Chr(35) & Chr(33) & _
                    Chr(36) & Chr(36) & shtName & Chr(33) & Chr(35) & Chr(36) & Chr(37) & Chr(37) & Chr(36) & Chr(35) & Chr(33) & Chr(36) & Chr(36) & konfKNa
                ' The rate goes above the dimension and the value is written again; for angular
                ' dimensions it is converted to rounded degrees and passed divided by 1000,
                ' because ZeroAwaseDim multiplies by 1000.
                If g_Hensu.g_Kosa <> 200 Then
                    konfNum = CStr(hizyu)
                    StrTab = InStrRev(confTKName, "_中間公差")
                    tnfName = Left(confTKName, StrTab - 1)
                    konfKNa = Mid(confTKName, StrTab + 1)
                    dimVar.SetText(swDimensionTextParts_e.swDimensionTextCalloutAbove, "公差率:" & konfNum)
                    ret = DimObjLine.SetSystemValue3(toVal1, swSetValueInConfiguration_e.swThisConfiguration, Nothing) '設定値の設定
                    ifType = dimVar.GetType
                    If ifType = swDimensionType_e.swAngular Then ''角寸法のとき
                        ifType2 = dimVar.GetPrimaryTolPrecision '公差精度を取得
                        toVal2 = ChangeAglDim(toVal1, ifType2)

                        swSelBoolean = ZeroAwaseDim(toVal2 / 1000, dimVar) '0合わせをする

                    End If
                Else
                    swSelBoolean = swActiveDoc.ShowConfiguration2(g_Hensu.g_ConfKSNameStr)
                    dimVar.SetText(swDimensionTextParts_e.swDimensionTextCalloutAbove, "")
                End If
                ' The limits are written once more after the value has changed.
                swSelBoolean = DimObjLine.SetToleranceValues(tolval(0), tolval(1))
            Next ssNo
            swActiveDoc.ClearSelection2(True)
            ' AllClear removes the text above every toleranced dimension before the final rebuild.
            AllClear()
            swActiveDoc.Rebuild(2) ''再構築

        Else

            ' Exactly one qualifying selection: its index is the text before the first "_", and
            ' the dimension is kept in the module fields for the single-dimension dialog.
            tempStr00 = chgDimTempStr
            StrTab = InStr(tempStr00, "_") '
            sssNo = Left(tempStr00, StrTab - 1)

            g_DisPlayDimObj = SelectMgr.GetSelectedObject4(sssNo) '寸法オブジェクト選択

            g_DimObj = g_DisPlayDimObj.GetDimension ''寸法オブジェクト取得

            g_Hensu.g_ActConfNameStr = acrtconfName
            g_Hensu.g_ConfKSNameStr = confTKName
            g_Hensu.g_ConfBSNameStr = confBSNameStr
            Kosa1_Show()
            ' -1 after a listing lists again and returns to the selection step unless cancelled.
            If g_Hensu.g_Kosa = -1 Then
                If g_Hensu.g_sform Then
                    Sunpo_Syutoku()
                    If Not g_Hensu.g_Cancel Then GoTo TyoHuku
                    swActiveDoc.Rebuild(2)
                Else
                    swActiveDoc.Rebuild(2)
                End If
            End If
            AllClear()
            swActiveDoc.Rebuild(2) ''再構築
        End If

        ' These releases are skipped when a cancelled listing jumps to objEnd.
        g_DimObj = Nothing ''寸法オブジェクト用変数の解放
        g_DisPlayDimObj = Nothing ''寸法オブジェクト用変数の解放
        swActiveDoc = Nothing
objEnd:
    End Sub

    ''' <summary>
    ''' Clears the text above every toleranced dimension except in features of type
    ''' ProfileFeature. When a working configuration is active, the base one is shown during the
    ''' clearing and the working one is shown again afterwards.
    ''' </summary>
    Public Sub AllClear()
        Dim SelConf As SolidWorks.Interop.sldworks.Configuration = Nothing
        Dim SelConfBret As Boolean
        Dim SelConfName As String
        Dim defConf As SolidWorks.Interop.sldworks.Configuration = Nothing
        Dim ConfName As String
        Dim ConfTargetPos As Short
        Dim ConfTargetName As String
        Dim strFeat As SolidWorks.Interop.sldworks.Feature = Nothing
        Dim sweModel As ModelDoc2
        Dim vDimension As DisplayDimension = Nothing
        Dim dimVar As Dimension
        Dim ObjTol As IDimensionTolerance
        Dim objLName As String
        Dim _noConfName As String '基準コンフィグでは判断でき無い名称
        swActiveDoc = swApplication.ActiveDoc
        defConf = swActiveDoc.GetActiveConfiguration()
        If defConf Is Nothing Then Exit Sub
        ConfName = defConf.Name
        ConfTargetPos = InStrRev(ConfName, "_中間公差")
        ' The Short position serves as the condition, so any non-zero position counts as found.
        If ConfTargetPos Then
            ConfTargetName = Left(ConfName, ConfTargetPos - 1)
        Else
            ConfTargetName = ConfName
        End If
        If ConfTargetName <> ConfName Then
            SelConfBret = swActiveDoc.ShowConfiguration2(ConfTargetName)
        End If
        '---
        swActiveDoc.ClearSelection2(True)
        strFeat = swActiveDoc.IFirstFeature
        Do Until strFeat Is Nothing
            vDimension = strFeat.GetFirstDisplayDimension
            Do Until vDimension Is Nothing
                dimVar = vDimension.GetDimension
                ObjTol = dimVar.Tolerance
                objLName = strFeat.GetTypeName
                ' And evaluates both sides; dimensions in features of type ProfileFeature are left
                ' as they are.
                If ObjTol.Type <> swTolType_e.swTolNONE And objLName <> "ProfileFeature" Then ''公差があるとき
                    ' Text is only written when something is there.
                    If vDimension.GetText(swDimensionTextParts_e.swDimensionTextCalloutAbove) <> "" Then
                        vDimension.SetText(swDimensionTextParts_e.swDimensionTextCalloutAbove, "")
                    End If
                End If
                vDimension = strFeat.GetNextDisplayDimension(vDimension)
            Loop
            strFeat = strFeat.GetNextFeature
        Loop
        If ConfTargetName <> ConfName Then
            SelConfBret = swActiveDoc.ShowConfiguration2(ConfName)
        End If
        ' The rebuild runs after the working configuration has been shown again.
        SelConfBret = swActiveDoc.EditRebuild3()
    End Sub
End Module
