' Reads and writes a fixed set of document-level custom properties on SolidWorks models, and
' checks whether a model has any custom property that links to a parent. The read and write
' functions share the property names and the EDABAN_SW switch from MdlDefine, so they handle the
' third property only when that switch is "1". Both return 0 on success, and 1 on an empty
' property list or on any runtime error. The check walks the document-level properties first, then
' those of each configuration, and stops at the first match.
Imports SolidWorks.Interop.sldworks
Module MdlCADTOOL
    ''' <summary>
    ''' Module-level, so one object is shared by everything that uses this module.
    ''' </summary>
    Public swApplication As SldWorks

    ''' <summary>
    ''' Clears the three fields of t_asb, then fills each one whose property name appears in the
    ''' document-level list (empty configuration name), matching names exactly. A field whose
    ''' property is absent stays empty.
    ''' </summary>
    Public Function cFncGetPropertyASM(ByRef swModel As ModelDoc2, ByRef t_asb As MdlDefine.typeASB) As Short
        On Error GoTo ErrorHandler

        Dim vCustomPropName As Object
        Dim lCustomPropCnt As Short
        Dim i As Short
        Dim strConfiguration As String
        Dim strCustomPropVal As String


        strConfiguration = ""
        vCustomPropName = swModel.GetCustomInfoNames2(strConfiguration)
        lCustomPropCnt = -1
        ' UBound gives the last index, so an empty list yields -1 and the function returns 1
        ' before t_asb is cleared.
        lCustomPropCnt = UBound(vCustomPropName)
        If lCustomPropCnt = -1 Then
            cFncGetPropertyASM = 1
            Exit Function
        End If

        With t_asb
            .strBUNRUI = ""
            .strZUMENBANGOU = ""
            .strKAIHAN = ""
        End With


        ' Runs from 0 through the last index inclusive, and names other than the three are
        ' skipped.
        For i = 0 To lCustomPropCnt
            If vCustomPropName(i) = MdlDefine.D_PROP_BUNRUI_ASB Then
                t_asb.strBUNRUI = swModel.CustomInfo2(strConfiguration, vCustomPropName(i))
            ElseIf vCustomPropName(i) = MdlDefine.D_PROP_ZUMENBANGOU_ASB Then
                t_asb.strZUMENBANGOU = swModel.CustomInfo2(strConfiguration, vCustomPropName(i))
            ElseIf vCustomPropName(i) = MdlDefine.D_PROP_KAIHAN_ASB Then
                '枝番をを使用する場合展開は属性へ
                If MdlDefine.EDABAN_SW = "1" Then
                    ' If EDABAN_SW is anything other than "1", strKAIHAN stays empty even when the
                    ' property exists.
                    t_asb.strKAIHAN = swModel.CustomInfo2(strConfiguration, vCustomPropName(i))
                End If
            End If
        Next

        cFncGetPropertyASM = 0
        Exit Function

' Any runtime error above lands here, so a read that fails partway returns 1, and the fields
' filled before the error keep their values.
ErrorHandler:
        cFncGetPropertyASM = 1
    End Function

    ''' <summary>
    ''' The add step must come first: the write loop assigns only to names found in the list read
    ''' back afterwards, so a property that was never added would not be written.
    ''' </summary>
    Public Function cFncPutPropertyASM(ByRef swModel As ModelDoc2, ByRef strSorK As String, ByRef t_asb As MdlDefine.typeASB) As Short
        On Error GoTo ErrorHandler

        Dim bRet As Boolean
        Dim vCustomPropName As Object
        Dim lCustomPropCnt As Short
        Dim i As Short
        Dim strConfiguration As String

        '
        ' まず、カスタムプロパティーを無条件に追加してみて
        ' 既に存在しているセルなら外部でエラーになるた
        ' め無視する。
        '
        strConfiguration = ""
        ' The Boolean results are overwritten and never checked, so a failed add does not stop the
        ' function.
        bRet = swModel.AddCustomInfo3(strConfiguration, MdlDefine.D_PROP_BUNRUI_ASB, 30, "")
        bRet = swModel.AddCustomInfo3(strConfiguration, MdlDefine.D_PROP_ZUMENBANGOU_ASB, 30, "")
        If MdlDefine.EDABAN_SW = "1" Then
            bRet = swModel.AddCustomInfo3(strConfiguration, MdlDefine.D_PROP_KAIHAN_ASB, 30, "")
        End If

        'カスタムプロパティー数を取得します。
        strConfiguration = ""
        ' Read after the adds so that newly created names are included.
        vCustomPropName = swModel.GetCustomInfoNames2(strConfiguration)
        lCustomPropCnt = -1
        lCustomPropCnt = UBound(vCustomPropName)
        If lCustomPropCnt = -1 Then
            cFncPutPropertyASM = 1
            Exit Function
        End If


        '
        ' 項目リスト内の項目を 1 つずつ処理します。
        '

        For i = 0 To lCustomPropCnt
            ' Each property found by name gets the matching t_asb field, and properties outside
            ' the three keep their values.
            If vCustomPropName(i) = MdlDefine.D_PROP_BUNRUI_ASB Then
                swModel.CustomInfo2(strConfiguration, vCustomPropName(i)) = t_asb.strBUNRUI
            ElseIf vCustomPropName(i) = MdlDefine.D_PROP_ZUMENBANGOU_ASB Then
                swModel.CustomInfo2(strConfiguration, vCustomPropName(i)) = t_asb.strZUMENBANGOU
            ElseIf vCustomPropName(i) = MdlDefine.D_PROP_KAIHAN_ASB Then
                '枝番をを使用する場合展開は属性へ
                If MdlDefine.EDABAN_SW = "1" Then
                    ' Gated the same way as the add step, so the third property is written only
                    ' when EDABAN_SW is "1".
                    swModel.CustomInfo2(strConfiguration, vCustomPropName(i)) = t_asb.strKAIHAN
                End If
            End If
        Next

        ' A return of 1 from the handler can leave properties that were assigned earlier already
        ' changed.
        cFncPutPropertyASM = 0
        Exit Function

ErrorHandler:
        cFncPutPropertyASM = 1
    End Function

    ''' <summary>
    ''' Returns True when any custom property, at document level or in any configuration, is linked
    ''' or has a value containing "fromparent+"; otherwise it returns False. If g_SwVer is above 25,
    ''' the CustomPropertyManager path is used; otherwise the older ModelDoc2 custom-info calls are
    ''' used.
    ''' </summary>
    Public Function fncIsReferenceAtt(ByRef objPart As ModelDoc2) As Boolean


        Dim bRet As Boolean
        Dim iI As Integer
        Dim iJ As Integer
        Dim iK As Integer
        Dim vVal As String
        Dim vCusom As String
        Dim vCon As String

        bRet = False
        Dim strValOut As String
        Dim strValOut2 As String
        Dim logic As Boolean
        Dim logic2 As Boolean
        '参照形状属性
        'カスタムプロパティーを取得します。
        Dim swModelDocExt As ModelDocExtension = Nothing
        Dim swCustPropMgr As CustomPropertyManager = Nothing
        vVal = ""
        vCusom = ""
        vCon = ""

        If g_SwVer > 25 Then

            swModelDocExt = objPart.Extension
            swCustPropMgr = swModelDocExt.CustomPropertyManager("")

            If swCustPropMgr.Count > 0 Then
                For iI = 0 To swCustPropMgr.Count - 1
                    strValOut = ""
                    strValOut2 = ""
                    logic2 = False
                    logic = False

                    ' GetNames() is called again on each pass to pick the iI-th name.
                    vVal = swCustPropMgr.GetNames()(iI)
                    ' Get6 fills vCusom with the raw value expression and strValOut with the
                    ' resolved value. logic2 receives the was-resolved flag, and logic receives
                    ' the link-to-property flag.
                    swCustPropMgr.Get6(vVal, True, vCusom, strValOut, logic2, logic)
                    If logic = True Then
                        bRet = True
                        GoTo fncIsReferenceAtt_Exit
                    Else
                        ' "fromparent+" is 11 characters long, so the length test skips values too
                        ' short to hold it before the search runs.
                        If Len(vCusom) > 10 Then
                            If InStr(vCusom, "fromparent+") > 0 Then
                                bRet = True
                                GoTo fncIsReferenceAtt_Exit
                            End If
                        End If

                    End If
                Next
            End If
            ' Released before the configuration pass reuses the variable for each configuration's
            ' manager.
            swCustPropMgr = Nothing

            'コンフィグレーション
            If objPart.GetConfigurationCount > 0 Then
                ' Each configuration name gets its own property manager, which is checked by the
                ' same two rules as the document level.
                For iJ = 0 To objPart.GetConfigurationCount - 1
                    vCon = objPart.GetConfigurationNames()(iJ)
                    swCustPropMgr = swModelDocExt.CustomPropertyManager(vCon)
                    If swCustPropMgr.Count > 0 Then
                        For iI = 0 To swCustPropMgr.Count - 1
                            strValOut = ""
                            strValOut2 = ""
                            logic2 = False
                            logic = False
                            vVal = swCustPropMgr.GetNames()(iI)
                            swCustPropMgr.Get6(vVal, True, vCusom, strValOut, logic2, logic)
                            If logic = True Then
                                bRet = True
                                GoTo fncIsReferenceAtt_Exit
                            Else
                                If Len(vCusom) > 10 Then
                                    If InStr(vCusom, "fromparent+") > 0 Then
                                        bRet = True
                                        GoTo fncIsReferenceAtt_Exit
                                    End If
                                End If
                            End If
                        Next
                    End If
                    swCustPropMgr = Nothing
                Next

            End If

            ' Reached only when nothing matched, so the function returns its default False without
            ' going through the exit label.
            Exit Function

        Else
            ' On the older path only the value text is tested for "fromparent+", because there is
            ' no link flag to read.
            If objPart.GetCustomInfoCount > 0 Then
                For iI = 0 To objPart.GetCustomInfoCount - 1
                    vVal = objPart.GetCustomInfoNames()(iI)
                    ' The empty configuration name reads the document-level value.
                    vCusom = (objPart.GetCustomInfoValue("", vVal))
                    If Len(vCusom) > 10 Then
                        If InStr(vCusom, "fromparent+") > 0 Then
                            bRet = True
                            GoTo fncIsReferenceAtt_Exit
                        End If
                    End If
                Next
            End If
            If objPart.GetConfigurationCount > 0 Then
                For iJ = 0 To objPart.GetConfigurationCount - 1
                    vCon = objPart.GetConfigurationNames()(iJ)
                    ' Names and count come from the list of configuration vCon; each name is then
                    ' looked up in configuration vCon.
                    If objPart.GetCustomInfoCount2(vCon) > 0 Then
                        For iI = 0 To objPart.GetCustomInfoCount2(vCon) - 1
                            vVal = objPart.GetCustomInfoNames2(vCon)(iI)
                            vCusom = objPart.GetCustomInfoValue(vCon, vVal)
                            If Len(vCusom) > 10 Then
                                If InStr(vCusom, "fromparent+") > 0 Then
                                    bRet = True
                                    GoTo fncIsReferenceAtt_Exit
                                End If
                            End If
                        Next
                    End If
                Next

            End If
        End If

        Exit Function

' Reached only by the jumps above, and each of them sets bRet to True first.
fncIsReferenceAtt_Exit:
        fncIsReferenceAtt = bRet

    End Function


End Module
