''' <summary>
''' Moves custom properties between the active SolidWorks document and the ListView lstProp on
''' FrmMain. Start gets the document that the other routines receive as ModelObj. ReadConfig fills
''' the list, and WriteConfig or WriteConfigADD write it back, at file level or per configuration
''' depending on optUser and optConfig. The list columns are shared by both directions: the name is
''' the item text, column 1 holds the value, column 2 the numeric type code and column 3 the second
''' value read. Public globals carry state between callers: fncIsReferenceAtt reads g_SwVer to pick
''' an API, and setIniFile sets m_strDir. Most routines trap errors in a message box, but
''' fncIsReferenceAtt has no handler.
''' </summary>
Module SWConnection
Public swApplication As SolidWorks.Interop.sldworks.SldWorks
Public swActiveDoc As SolidWorks.Interop.sldworks.ModelDoc2
''' <summary>
''' Read through CDbl in fncIsReferenceAtt, where a value above 25 selects the CustomPropertyManager
''' path, so it must hold text that parses as a number or that call raises an error.
''' </summary>
Public g_SwVer As String
Public m_strDir As String

''' <summary>
''' ANSI Win32 INI reader. lpReturnedString is passed ByVal as a String, so a caller must pre-fill
''' it with at least nSize characters to receive the value; the return is the number of characters
''' copied.
''' </summary>
Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" _
(<MarshalAs(UnmanagedType.LPStr)> ByVal lpAppName As String, _
<MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, _
<MarshalAs(UnmanagedType.LPStr)> ByVal lpDefault As String, _
ByVal lpReturnedString As String, _
ByVal nSize As Integer, _
<MarshalAs(UnmanagedType.LPStr)> ByVal inifilename As String) As Integer


Public Function Start(ByRef swAppObj As SolidWorks.Interop.sldworks.SldWorks, _
ByRef ModelObj As SolidWorks.Interop.sldworks.ModelDoc2, _
ByRef swSelMgr As SolidWorks.Interop.sldworks.SelectionMgr) As Boolean
    On Error GoTo PROC_ERR

    ' ActiveDoc is Nothing when no document is open; swSelMgr is then left as the caller passed
    ' it, so callers must test ModelObj before use.
    ModelObj = swAppObj.ActiveDoc
    If Not ModelObj Is Nothing Then
        swSelMgr = ModelObj.SelectionManager
    End If

    On Error GoTo 0
    Exit Function

PROC_ERR:
    ' Every handler in this module follows this pattern: it shows Err.Description and Err.Source,
    ' then falls out of the function with its Boolean result left at the default False.
    MsgBox(Err.Description & vbCr & "At Line: " & Err.Source, vbCritical)

End Function

''' <summary>
''' Puts the active configuration's name into cmbConfig's text, which is the name ReadConfig's
''' configuration branch reads, so a following read targets the active configuration.
''' </summary>
Public Function ActiveConfigName(ByRef ModelObj As SolidWorks.Interop.sldworks.ModelDoc2) As Boolean

    Dim swConfig As SolidWorks.Interop.sldworks.Configuration
    Dim swConfigurationManager As SolidWorks.Interop.sldworks.ConfigurationManager

    On Error GoTo PROC_ERR

    swConfigurationManager = ModelObj.ConfigurationManager
    swConfig = swConfigurationManager.ActiveConfiguration
    FrmMain.DefInstance.cmbConfig.Text = swConfig.Name

    On Error GoTo 0
    Exit Function

PROC_ERR:
    MsgBox(Err.Description & vbCr & "At Line: " & Err.Source, vbCritical)
End Function


''' <summary>
''' Rebuilds lstProp from the model, one row per property. In both branches column 1 takes
''' CustomInfo2, column 2 the type code and column 3 GetCustomInfoValue; the two branches only swap
''' which local variable holds which value.
''' </summary>
Public Function ReadConfig(ByRef ModelObj As SolidWorks.Interop.sldworks.ModelDoc2) As Boolean

    Dim strConfigName As String
    Dim blnExist As Boolean

    'ｶｽﾀﾑﾌﾟﾛﾊﾟﾃｨ使用時
    Dim varpropNames As Object
    Dim varPropVals As Object
    Dim varResolvedVals As Object
    Dim iwProNum As Short
    Dim intPropCnt As Integer
    Dim lngType As Integer
    Dim strVal As String
    Dim strResolvedVal As String

    'ｺﾝﾌｨｸﾞﾌﾟﾛﾊﾟﾃｨ使用時
    Dim swConfig As SolidWorks.Interop.sldworks.Configuration


    On Error GoTo PROC_ERR

    If FrmMain.DefInstance.optUser.Checked = True Then 'ﾕｰｻﾞｰﾌﾟﾛﾊﾟﾃｨにチェックがある時
        ' The empty configuration name selects the file-level property list; names and count are
        ' fetched once and used together as a 0-based array and its length.
        varpropNames = ModelObj.GetCustomInfoNames2("")
        intPropCnt = ModelObj.GetCustomInfoCount2("")
        ' Clearing first makes each row's index equal iwProNum, which the Items.Item(iwProNum)
        ' lookups below rely on.
        FrmMain.DefInstance.lstProp.Items.Clear()
        For iwProNum = 0 To intPropCnt - 1

            lngType = ModelObj.GetCustomInfoType3("", _
                varpropNames(iwProNum))

            strVal = ModelObj.GetCustomInfoValue("", _
                varpropNames(iwProNum))

            strResolvedVal = ModelObj.CustomInfo2("", _
                varpropNames(iwProNum))
            'ﾋﾟｯｸﾘｽﾄへのセット
            FrmMain.DefInstance.lstProp.Items.Insert(iwProNum, varpropNames(iwProNum))
            ' A row just inserted from a string has exactly one subitem, its own text, so Count is
            ' 1 and the Else paths insert columns 1, 2 and 3 in that order; each insert must
            ' follow the previous one or the index would be out of range.
            If FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems.Count > 1 Then
                FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems(1).Text = strResolvedVal
            Else
                FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems.Insert(1, _
                    New ListViewItem.ListViewSubItem(Nothing, strResolvedVal))
            End If
            If FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems.Count > 2 Then
                FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems(2).Text = CStr(lngType)
            Else
                FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems.Insert(2, _
                    New ListViewItem.ListViewSubItem(Nothing, CStr(lngType)))
            End If
            If FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems.Count > 3 Then
                FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems(3).Text = strVal
            Else
                FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems.Insert(3, _
                    New ListViewItem.ListViewSubItem(Nothing, strVal))
            End If
        Next
    End If

    ' Tested independently of optUser; if both were checked, this branch would clear and replace
    ' the rows built above.
    If FrmMain.DefInstance.optConfig.Checked = True Then 'ｺﾝﾌｨｸﾞﾌﾟﾛﾊﾟﾃｨ時
        blnExist = False

        strConfigName = FrmMain.DefInstance.cmbConfig.Text

        'ｺﾝﾌｨｸﾞ選択処理
        '移動元のｺﾝﾌｨｸﾞ選択、ｺﾝﾌｨｸﾞ存在確認
        For iwProNum = 1 To FrmMain.DefInstance.cmbConfig.Items.Count
            ' The loop is 1-based, hence the -1. The match is exact and case-sensitive, and an
            ' empty combo list leaves blnExist False, so an edited or unlisted name stops here
            ' with a warning before lstProp is touched.
            If strConfigName = FrmMain.DefInstance.cmbConfig.Items(iwProNum - 1) Then
                blnExist = True
                Exit For
            End If
        Next

        If blnExist = False Then
            MsgBox("「" & strConfigName & "」というコンフィギュレーションはありません" _
                & vbCr & "(コンフィギュレーション名を書き換えてはいけません)", vbExclamation _
                , "注意")
            Exit Function
        End If

        ' The property names come from the Configuration object through ByRef arrays that are
        ' reset to Nothing first, while the per-property values below are read through ModelObj
        ' with the same configuration name.
        swConfig = ModelObj.GetConfigurationByName(strConfigName)
        varpropNames = Nothing
        varResolvedVals = Nothing
        varPropVals = Nothing
        '存在する場合、選択
        intPropCnt = swConfig.GetCustomProperties(varpropNames, varResolvedVals, varPropVals)

        FrmMain.DefInstance.lstProp.Items.Clear()

        For iwProNum = 0 To intPropCnt - 1

            lngType = ModelObj.GetCustomInfoType3(strConfigName, varpropNames(iwProNum))
            ' strVal and strResolvedVal swap sources compared with the file-level branch, so
            ' column 1 still shows CustomInfo2 and column 3 GetCustomInfoValue.
            strVal = ModelObj.CustomInfo2(strConfigName, varpropNames(iwProNum))
            strResolvedVal = ModelObj.GetCustomInfoValue(strConfigName, varpropNames(iwProNum))


            'ﾋﾟｯｸﾘｽﾄへのセット
            FrmMain.DefInstance.lstProp.Items.Insert(iwProNum, varpropNames(iwProNum))
            If FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems.Count > 1 Then
                FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems(1).Text = strVal
            Else
                FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems.Insert(1, _
                    New ListViewItem.ListViewSubItem(Nothing, strVal))
            End If
            If FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems.Count > 2 Then
                FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems(2).Text = CStr(lngType)
            Else
                FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems.Insert(2, _
                    New ListViewItem.ListViewSubItem(Nothing, CStr(lngType)))
            End If
            If FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems.Count > 3 Then
                FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems(3).Text = strResolvedVal
            Else
                FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems.Insert(3, _
                    New ListViewItem.ListViewSubItem(Nothing, strResolvedVal))
            End If
        Next
    End If

    On Error GoTo 0
    Exit Function

PROC_ERR:
    MsgBox(Err.Description & vbCr & "At Line: " & Err.Source, vbCritical)

End Function

''' <summary>
''' Replaces the model's properties with the list's rows: every existing property in the chosen
''' scope is deleted, then each row is added back.
''' </summary>
Public Function WriteConfig(ByRef ModelObj As SolidWorks.Interop.sldworks.ModelDoc2) As Boolean

    Dim lngtype1 As Integer
    Dim iwProNum As Short
    Dim intPropCnt As Integer
    Dim intConfigCnt As Integer
    Dim strConfigNames As Object
    Dim strConfigName As String
    Dim swConfig As SolidWorks.Interop.sldworks.Configuration
    Dim varpropNames As Object
    Dim varPropVals As Object
    Dim varResolvedVals As Object

    On Error GoTo PROC_ERR

    If FrmMain.DefInstance.optUser.Checked = True Then 'ﾕｰｻﾞｰﾌﾟﾛﾊﾟﾃｨにチェックがある時
        'ﾌﾟﾛﾊﾟﾃｨ削除
        varpropNames = ModelObj.GetCustomInfoNames2("")
        intPropCnt = ModelObj.GetCustomInfoCount2("")

        ' Deleting everything before adding means rows removed from the list also disappear from
        ' the model; the names array was fetched before any deletion, so the indexes stay valid
        ' while deleting.
        For iwProNum = 1 To intPropCnt
            ModelObj.DeleteCustomInfo2("", varpropNames(iwProNum - 1))
        Next

        'ﾌﾟﾛﾊﾟﾃｨ作成
        For iwProNum = 0 To FrmMain.DefInstance.lstProp.Items.Count - 1
            ' A blank type column falls back to code 30, which TypeTranslation labels as text. A
            ' non-numeric type makes CInt raise an error that jumps to the handler; properties
            ' already deleted stay deleted and the later rows are not added.
            If Trim(FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems(2).Text) = "" Then 'タイプ
                ModelObj.AddCustomInfo3("", FrmMain.DefInstance.lstProp.Items.Item(iwProNum).Text _
                    , CInt("30"), FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems(1).Text)
            Else
                ModelObj.AddCustomInfo3("", FrmMain.DefInstance.lstProp.Items.Item(iwProNum).Text _
                    , CInt(FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems(2).Text) _
                    , FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems(1).Text)
            End If
        Next
    End If

    'コンフィグレーションプロパティの処理
    varpropNames = Nothing
    varPropVals = Nothing
    varResolvedVals = Nothing
    ' Configuration scope comes from TConfig, not from the cmbConfig box that ReadConfig checks.
    If FrmMain.DefInstance.optConfig.Checked = True Then 'ｺﾝﾌｨｸﾞﾌﾟﾛﾊﾟﾃｨ時
        'ｺﾝﾌｨｸﾞﾌﾟﾛﾊﾟﾃｨ削除
        Dim strConfigAll As Boolean

        strConfigAll = False

        strConfigName = FrmMain.DefInstance.TConfig.Text

        'ｺﾝﾌｨｸﾞ選択処理
        '全コンフィグ対象チェック
        If Trim(strConfigName) = "" Then
            ' A blank TConfig means every configuration in the model. UBound gives the last index,
            ' not a count, so with three configurations intConfigCnt is 2 and the loop runs for
            ' indexes 0, 1 and 2.
            strConfigNames = ModelObj.GetConfigurationNames
            intConfigCnt = UBound(strConfigNames, 1)
            strConfigName = strConfigNames(0)
        Else
            ' A named configuration gives intConfigCnt 0, so the loop runs once with the name set
            ' above.
            strConfigNames = ""
            intConfigCnt = 0
        End If

        For lngtype1 = 0 To intConfigCnt
            ' When intConfigCnt is below 1 (a single named configuration, or a model whose name
            ' array has only index 0), the name set before the loop is kept; otherwise index
            ' lngtype1 is taken.
            If intConfigCnt < 1 Then
            Else
                strConfigName = strConfigNames(lngtype1)
            End If

            swConfig = ModelObj.GetConfigurationByName(strConfigName)
            ' GetCustomProperties supplies this configuration's current names and count for the
            ' deletion loop, again before any deletion so the array indexes stay valid.
            intPropCnt = swConfig.GetCustomProperties(varpropNames, varResolvedVals, varPropVals)

            For iwProNum = 1 To intPropCnt
                ModelObj.DeleteCustomInfo2(strConfigName, varpropNames(iwProNum - 1))
            Next

            'ﾌﾟﾛﾊﾟﾃｨ作成
            For iwProNum = 0 To FrmMain.DefInstance.lstProp.Items.Count - 1
                If Trim(FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems(2).Text) = "" Then 'タイプ
                    ModelObj.AddCustomInfo3(strConfigName, _
                        FrmMain.DefInstance.lstProp.Items.Item(iwProNum).Text _
                        , CInt("30"), FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems(1).Text)
                Else
                    ModelObj.AddCustomInfo3(strConfigName, _
                        FrmMain.DefInstance.lstProp.Items.Item(iwProNum).Text _
                        , CInt(FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems(2).Text), _
                        FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems(1).Text)
                End If
            Next
        Next
    End If

    On Error GoTo 0
    Exit Function

PROC_ERR:
    MsgBox(Err.Description & vbCr & "At Line: " & Err.Source, vbCritical)

End Function

''' <summary>
''' Same scope selection and row-to-property mapping as WriteConfig, but nothing is deleted first,
''' so the list's rows are added on top of the properties already in the model.
''' </summary>
Public Function WriteConfigADD(ByRef ModelObj As SolidWorks.Interop.sldworks.ModelDoc2) As Boolean

    Dim strConfigName As String
    Dim strConfigNames As Object
    Dim intConfigCnt As Integer
    Dim lngtype1 As Integer
    Dim iwProNum As Short
    Dim swConfig As SolidWorks.Interop.sldworks.Configuration
    Dim intPropCnt As Integer
    Dim varpropNames As Object
    Dim varResolvedVals As Object
    Dim varPropVals As Object

    On Error GoTo PROC_ERR

    If FrmMain.DefInstance.optUser.Checked = True Then 'ﾕｰｻﾞｰﾌﾟﾛﾊﾟﾃｨにチェックがある時
        'ﾌﾟﾛﾊﾟﾃｨ作成
        varpropNames = ModelObj.GetCustomInfoNames2("")
        intPropCnt = ModelObj.GetCustomInfoCount2("")
        For iwProNum = 0 To FrmMain.DefInstance.lstProp.Items.Count - 1
            If Trim(FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems(2).Text) = "" Then 'タイプ
                ModelObj.AddCustomInfo3("", FrmMain.DefInstance.lstProp.Items.Item(iwProNum).Text _
                    , CInt("30"), FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems(1).Text)
            Else
                ModelObj.AddCustomInfo3("", FrmMain.DefInstance.lstProp.Items.Item(iwProNum).Text _
                   , CInt(FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems(2).Text), _
                    FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems(1).Text)
            End If
        Next
    End If

    varpropNames = Nothing
    varPropVals = Nothing
    varResolvedVals = Nothing
    'コンフィグレーションプロパティの処理
    If FrmMain.DefInstance.optConfig.Checked = True Then 'ｺﾝﾌｨｸﾞﾌﾟﾛﾊﾟﾃｨ時

        Dim blnStrConfigAll As Boolean

        blnStrConfigAll = False

        strConfigName = FrmMain.DefInstance.TConfig.Text

        'ｺﾝﾌｨｸﾞ選択処理
        '全コンフィグ対象チェック
        If Trim(strConfigName) = "" Then
            strConfigNames = ModelObj.GetConfigurationNames
            intConfigCnt = UBound(strConfigNames, 1)
            strConfigName = strConfigNames(0)
        Else
            strConfigNames = ""
            intConfigCnt = 0
        End If

        ' One pass per target configuration, chosen exactly as in WriteConfig: every configuration
        ' when TConfig is blank, otherwise only the named one.
        For lngtype1 = 0 To intConfigCnt
            If intConfigCnt < 1 Then
            Else
                strConfigName = strConfigNames(lngtype1)
            End If

            swConfig = ModelObj.GetConfigurationByName(strConfigName)
            intPropCnt = swConfig.GetCustomProperties(varpropNames, varResolvedVals, varPropVals)

            'ﾌﾟﾛﾊﾟﾃｨ作成
            For iwProNum = 0 To FrmMain.DefInstance.lstProp.Items.Count - 1
                If Trim(FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems(2).Text) = "" Then 'タイプ
                    ModelObj.AddCustomInfo3(strConfigName, FrmMain.DefInstance.lstProp.Items.Item(iwProNum).Text _
                       , CInt("30"), FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems(1).Text)
                Else
                    ModelObj.AddCustomInfo3(strConfigName, FrmMain.DefInstance.lstProp.Items.Item(iwProNum).Text _
                        , CInt(FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems(2).Text), _
                         FrmMain.DefInstance.lstProp.Items.Item(iwProNum).SubItems(1).Text)
                End If
            Next
        Next
    End If

    On Error GoTo 0
    Exit Function

PROC_ERR:
    MsgBox(Err.Description & vbCr & "At Line: " & Err.Source, vbCritical)

End Function

Sub setIniFile()

    Dim vDirName As Object, bolRtn As Boolean

    ' Read through frmTempSave: building the template editor here would fill its lists before
    ' m_strDir is known, and that stale editor would be the one used afterwards.
    With frmTempSave.DefInstance
        bolRtn = .INILoad("テンプレートを保存しておくフォルダ", _
        My.Application.Info.DirectoryPath & "\PropEdit.ini", vDirName)

    End With
    ' m_strDir takes element 0 of the array INILoad fills from PropEdit.ini in the executable's
    ' folder: key 1.
    m_strDir = vDirName(0)

End Sub

''' <summary>
''' Maps a numeric type code to its display label: 3 gives number (数字), 30 text (ﾃｷｽﾄ), 64 date (日付)
''' and 11 yes/no (有無); any other code returns the empty string set first.
''' </summary>
Public Function TypeTranslation(ByRef lngType As Integer) As String

    On Error GoTo PROC_ERR

    TypeTranslation = ""
    Select Case lngType
        Case 3
            TypeTranslation = "数字"
        Case 30
            TypeTranslation = "ﾃｷｽﾄ"
        Case 64
            TypeTranslation = "日付"
        Case 11
            TypeTranslation = "有無"
    End Select

    On Error GoTo 0
    Exit Function

PROC_ERR:
    MsgBox(Err.Description & vbCr & "At Line: " & Err.Source, MsgBoxStyle.Critical)
End Function
''' <summary>
''' Returns on the first property found to reference external data, checking file-level properties
''' before each configuration's properties. Errors are not trapped here and reach the caller.
''' </summary>
Public Function fncIsReferenceAtt(ByRef objPart As SolidWorks.Interop.sldworks.ModelDoc2) As Boolean
    '----------------------------------------------------------
    ' 機能: 指定したパーツに外部参照カスタムプロパティがあるか
    ' 戻値 (Boolean)
    '      True:外部参照あり     False:外部参照なし
    '----------------------------------------------------------
    Dim intCnt1 As Integer
    Dim intCnt2 As Integer
    Dim strKey As String
    Dim strValue As String
    Dim strResolved As String
    Dim strConfigName As String
    Dim swModelDocExt As SolidWorks.Interop.sldworks.ModelDocExtension
    Dim swCusPropMgr As SolidWorks.Interop.sldworks.CustomPropertyManager
    Dim bolFlag As Boolean
    Dim bolLinked As Boolean
    Dim strResolvedValOut As String
    Dim varConfigPropNames As Object
    '初期化
    fncIsReferenceAtt = False
    intCnt1 = 0
    intCnt2 = 0
    strKey = ""
    strValue = ""
    strConfigName = ""
    ' Picks the API by version: above 25 the CustomPropertyManager and Get6 calls are used;
    ' otherwise the older ModelDoc2 custom-info calls.
    If CDbl(g_SwVer) > 25 Then
        swModelDocExt = objPart.Extension
        'ユーザー・ファイル・プロパティ
        swCusPropMgr = swModelDocExt.CustomPropertyManager("")
        If swCusPropMgr.Count > 0 Then
            For intCnt1 = 0 To swCusPropMgr.Count - 1 'Step を同じ（1）にする
                strResolved = ""
                strResolvedValOut = ""
                bolLinked = False
                bolFlag = False
                'プロパティ名の取得
                strKey = swCusPropMgr.GetNames(intCnt1)
                'リンクされているときTrue
                swCusPropMgr.Get6(strKey, True, strValue, strResolvedValOut, bolLinked, bolFlag)
                If bolFlag = True Then
                    fncIsReferenceAtt = True
                    Exit Function
                End If
                ' The marker "fromparent+" is 11 characters long, so a value of 10 or fewer
                ' characters cannot contain it and is skipped before the InStr search.
                If Len(strValue) > 10 Then
                    If InStr(strValue, "fromparent+") > 0 Then
                        fncIsReferenceAtt = True
                        Exit Function
                    End If
                End If
            Next intCnt1
        End If
        swCusPropMgr = Nothing
        'コンフィグレーション数のカウント
        If objPart.GetConfigurationCount > 0 Then  'コンフィグレーション毎にループする
            For intCnt2 = 0 To objPart.GetConfigurationCount - 1
                ' The configuration name array is fetched again on each pass and indexed by
                ' intCnt2; each configuration gets its own property manager.
                strConfigName = objPart.GetConfigurationNames(intCnt2)
                'プロパティの数だけループする
                swCusPropMgr = swModelDocExt.CustomPropertyManager(strConfigName)
                If swCusPropMgr.Count > 0 Then
                    For intCnt1 = 0 To swCusPropMgr.Count - 1
                        strResolved = ""
                        strResolvedValOut = ""
                        bolLinked = False
                        bolFlag = False
                        'プロパティ名の取得
                        strKey = swCusPropMgr.GetNames(intCnt1)
                        'リンクされているときTrue
                        swCusPropMgr.Get6(strKey, True, strValue, strResolvedValOut, bolFlag, bolLinked)
                        ' bolLinked is in the sixth position in this call, so this is the same
                        ' test as the bolFlag check in the file-level loop.
                        If bolLinked = True Then
                            fncIsReferenceAtt = True
                            Exit Function
                        End If
                        If Len(strValue) > 10 Then
                            If InStr(strValue, "fromparent+") > 0 Then
                                fncIsReferenceAtt = True
                                Exit Function
                            End If
                        End If
                    Next
                End If
            Next
        End If
    Else
        '外部参照指定アトリビュートの読取
        If objPart.GetCustomInfoCount > 0 Then
            ' Older path: the file-level names come from GetCustomInfoNames indexed per pass, and
            ' the values come from GetCustomInfoValue with the empty configuration name.
            For intCnt1 = 0 To objPart.GetCustomInfoCount - 1
                'プロパティ名の取得
                strKey = objPart.GetCustomInfoNames(intCnt1)
                'プロパティ値（解決後の値）の取得
                strValue = objPart.GetCustomInfoValue("", strKey)
                '外部参照指定の記述があればTrueを返して終了
                If Len(strValue) > 10 Then
                    If InStr(strValue, "fromparent+") > 0 Then
                        fncIsReferenceAtt = True
                        Exit Function
                    End If
                End If
            Next
        End If
        'コンフィグレーション数のカウント

        If objPart.GetConfigurationCount > 0 Then  'コンフィグレーション毎にループする

            For intCnt2 = 0 To objPart.GetConfigurationCount - 1
                'プロパティの数だけループする
                strConfigName = objPart.GetConfigurationNames(intCnt2)

                ' In this branch the count and names come from each configuration's own list.
                varConfigPropNames = objPart.GetCustomInfoNames2(strConfigName)
                ' The count is re-read for each configuration and bounds the index into the names
                ' array fetched just above for that same configuration.
                If objPart.GetCustomInfoCount2(strConfigName) > 0 Then
                    For intCnt1 = 0 To objPart.GetCustomInfoCount2(strConfigName) - 1
                        'プロパティ名の取得
                        strKey = varConfigPropNames(intCnt1)

                        'プロパティ値（解決後の値）の取得
                        strValue = objPart.GetCustomInfoValue(strConfigName, strKey)
                        '外部参照指定の記述があればTrueを返して終了
                        If Len(strValue) > 10 Then
                            ' Same marker test as above: the first configuration property whose
                            ' value contains the marker ends the search with True; if none is
                            ' found, the result stays False.
                            If InStr(strValue, "fromparent+") > 0 Then
                                fncIsReferenceAtt = True
                                Exit Function
                            End If
                        End If
                    Next intCnt1
                End If
            Next intCnt2
        End If
    End If
End Function
End Module
