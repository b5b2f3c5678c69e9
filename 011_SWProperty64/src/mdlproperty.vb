' Reads a column layout from an INI file in the executable's folder, walks the active SolidWorks
' document and, for an assembly, its component tree, and fills the property grid of
' frmPropertyEdit with one row per document. fncGetINICompAtt and subGetINIOutput need to run
' first, because they fill G_INI_COMPATT and the flags that subGetData reads. subGetData turns
' each G_INI_COMPATT entry into one or two columns held in parallel module arrays. It then writes
' one "??"-joined row per document into G_OUTDATA, beside G_LEVEL, G_FNAME and G_Parent, through
' fncGetVFData and the recursive GetCompChild, which share the document being read through the
' field SldDoc2. subSetForm builds the grid columns and rows from these arrays, and fncClear
' empties the row data afterwards.
Imports System
Imports Microsoft.VisualBasic
Imports System.IO
Imports System.Drawing
Imports System.Windows.Forms

Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.Marshal
Imports System.Reflection

Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst

Module mdlproperty
    ''' <summary>
    ''' Resolved against the executable's folder by fncGetINICompAtt and subGetINIOutput, so the INI
    ''' file must sit beside the program.
    ''' </summary>
    Public Const G_ININAME_PROP = "EvteVel.ini" 'iniファイル名

    '//CompAttカラムの外部入力
    Public Const D_INI_GETATTSW = "GetAttSW"
    Public Const D_INI_GETATT_KEY = "GetAtt"
    ''' <summary>
    ''' Mode from [GetAttSW] GetAtt: "1" adds the document's own custom property names as columns,
    ''' "2" adds those of the configuration passed to subGetData, and any other value adds none. A
    ''' missing key is written back as "0".
    ''' </summary>
    Public G_INI_GETATT As String

    Public Const D_INI_COMPATT = "CompAtt"
    Public Const D_INI_COMPATT_KEY = "CompAtt"
    ''' <summary>
    ''' Six comma-separated fields per entry: a code, the property name, the display name, the scope
    ''' (U for the document, C for a configuration), the source (SYS, SW or NUM), and a last field
    ''' that is "Unique" for the key column or, from index 3 on, the path of a list file for combo
    ''' items. Entries 0 to 2 are the fixed file, folder and configuration columns, and every loop
    ''' that reads definitions leaves out the last slot.
    ''' </summary>
    Public G_INI_COMPATT() As String

    '//除外対象
    Public Const D_INI_JYOGAI = "Jyogai"
    ''' <summary>
    ''' Flags from [Jyogai]; each one set to "1" makes GetCompChild skip envelope components,
    ''' components excluded from the bill of materials, and hidden components respectively.
    ''' </summary>
    Public G_INI_ENVELOPE As String
    Public G_INI_BUHINHYO As String
    Public G_INI_HIDE As String

    '//システムデータ
    Public Const D_INI_SYSTEM = "SystemData"
    ''' <summary>
    ''' Five visibility flags read from [SystemData], in this order: level, file name, folder name,
    ''' configuration name and evaluated-value columns. In subSetForm a 0 hides the matching column,
    ''' and a key missing from the file is saved as 1.
    ''' </summary>
    Public G_INI_SYSTEM() As Integer

    Public Const D_INI_STATUS = "Status1"
    Public Const D_INI_SELSW = "SelSW"
    Public Const D_INI_COMBOERR = "ComboErr"

    '//MAXアセンブリサイズ
    Public Const D_INI_MAXSW = "MaxSW"

    '//dialogsボックスサイズ
    Public Const D_INI_DLGSIZEX = "DlgSizeX"
    Public Const D_INI_DLGSIZEY = "DlgSizeY"

    Public G_INI_SAMENAME As String
    ''' <summary>
    ''' "1" ticks the selection check box of every row that subSetForm adds.
    ''' </summary>
    Public G_INI_SELSW As String
    ''' <summary>
    ''' "1" adds the fixed item 該当無し to each list combo; any other value adds the values the rows
    ''' already hold in that column.
    ''' </summary>
    Public G_INI_COMBOERR As String

    '//CSV出力
    Public Const D_INI_CSVOUT = "CsvOut"
    Public Const D_INI_CSVOUTF = "CsvFolder"
    Public Const D_INI_CSVOUTHD = "CsvHeader"
    Public Const D_INI_OUT_COLUMN_TYPE = "OutColumnType"

    Public G_INI_CSVFOLDER As String
    Public G_INI_CSVHEADER As String

    Public Enum ExportColumnType
        TextOnly = 0
        EvaluatedValueOnly = 1
        BothData = 2
    End Enum
    Public iniOutColumnType As String

    '//CSV取込
    Public Const D_INI_CSVIN = "CsvIN"
    Public Const D_INI_CSVINKEY = "CsvINKey"
    Public G_INI_CSVINKEY As String

    Public G_EditCHK As Boolean = False

    '// フォーム上のグリッドに設定される「評価値」列数にかかわらない、固定値としての列数
    Public Const FIXED_COLUMN_COUNT As Integer = 3      ' Level, File, Config

    '// 「評価値」列に使用するラベル名
    Public Const EVALUATED_VALUE_COLUMN_NAME As String = "(評価値)"

    ''' <summary>
    ''' One entry per document row, with every field preceded by "??", so element 0 of a split row
    ''' is empty and column j sits at position j + 1. An empty string marks a row that was merged
    ''' into an earlier one. The index matches G_LEVEL, G_FNAME and G_Parent.
    ''' </summary>
    Public G_OUTDATA() As String

    ''' <summary>
    ''' Display names of all columns, joined with "??" but with no leading separator, so a split
    ''' index here equals the column index.
    ''' </summary>
    Public G_TITLE As String
    Public G_Item As String

    '//インスタンス
    Dim SldDoc As ModelDoc2
    ''' <summary>
    ''' The active document and its active configuration, read at the start of subGetData; swConfig
    ''' stays set for the configuration combo in subSetForm.
    ''' </summary>
    Dim swConfig As Configuration
    ''' <summary>
    ''' Root component of the active configuration, where the component walk starts.
    ''' </summary>
    Dim RootComponent As Object
    ''' <summary>
    ''' The document being read at the moment. subSetJun and fncGetVFData read this field directly,
    ''' so each caller sets it to the document it is working on before calling them.
    ''' </summary>
    Dim SldDoc2 As ModelDoc2
    ''' <summary>
    ''' Configuration names of the active document, listed by subSetForm in the configuration combo.
    ''' </summary>
    Dim VCName As Object
    ''' <summary>
    ''' Parallel per-column arrays filled by subGetData from the matching G_INI_COMPATT fields.
    ''' Array index c shows in grid column c + 2, because the selection and level columns come
    ''' first.
    ''' </summary>
    Dim strAttcombination() As String
    Dim strAttName() As String
    Dim strname() As String
    Dim strAttType() As String
    Dim strAttGetS() As String
    Dim strUnique() As String
    Dim strSpINI_CompAtt() As String '//INI読込み時に列単位に入れる配列
    Dim isEvaluatedValueColumn() As Boolean '//対象カラムは「評価値」表示を行うか？

    ''' <summary>
    ''' True when any column's source is NUM; only then does fncGetVFData merge repeated components
    ''' into one counted row.
    ''' </summary>
    Dim G_NUMFLAG As Boolean
    ''' <summary>
    ''' Split position (column + 1) of the last NUM column in the row fncGetVFData has just built;
    ''' subSetNum raises that field and the one before it.
    ''' </summary>
    Dim G_NUMIDX As Short
    ''' <summary>
    ''' Column index of the first column marked Unique, held as text; it names the key field used
    ''' for merging and for indentation.
    ''' </summary>
    Dim G_UNIIDX As String
    Dim G_LEVEL() As Integer
    ''' <summary>
    ''' Comma-led lists of the level and full path of every row shown, appended by subSetForm as it
    ''' fills the grid.
    ''' </summary>
    Dim G_LEVEL2 As String
    Dim G_FNAME() As String
    Dim G_FNAME2 As String
    Dim G_Parent() As String
    '//外部参照対策 0219
    Public G_UNIQUE As String
    '//INIファイルパス
    Public strINIPath As String 'ステータスINI
    ''' <summary>
    ''' UBound of G_INI_COMPATT right after the INI file is read, before subGetData appends document
    ''' properties; subSetForm uses it to tell INI columns from added ones.
    ''' </summary>
    Private CompAttCount As Short

    'function subGetData　起動時の全データ取得・サイズチェック・メニュー設定
    Function subGetData(ByRef FileN As String, ByRef Rev As String, ByRef CnfN As String) As Boolean
        Dim strFile As String
        Dim j As Integer, Cnt As Integer
        Dim k As Short
        Dim intIdx As Integer
        Dim jj As Object
        Dim lonValue As Long
        Dim CompChk As Boolean
        Dim SelcntSet As Integer
        Dim Nw_Att As String
        Dim AttCode As String
        Dim SW_Attribute As Object


        ' Adds the document's properties to the column list when the GetAtt mode asks for it,
        ' builds the column arrays and the title, and writes the document's own row at index 0.
        ' For an assembly it then adds one row per component below that row. CnfN is read only in
        ' mode "2".
        SldDoc = swApplication.ActiveDoc '
        swConfig = SldDoc.GetActiveConfiguration
        VCName = Nothing
        VCName = SldDoc.GetConfigurationNames '

        ' Example for mode 1: a document property "Weight" that has no U entry yet becomes
        ' "0,Weight,Weight,U,SW,". It takes the former last slot, and the array grows by one so
        ' that the last slot stays empty.
        If G_INI_GETATT = "1" Then
            Cnt = UBound(G_INI_COMPATT)
            SW_Attribute = SldDoc.Extension.CustomPropertyManager("").GetNames
            SelcntSet = SldDoc.Extension.CustomPropertyManager("").Count
            If SelcntSet > 0 Then
                For k = 0 To SelcntSet - 1
                    ' UNIT_OF_MEASURE is never turned into a column.
                    If SW_Attribute(k) <> "UNIT_OF_MEASURE" Then

                        AttCode = "0,"
                        Nw_Att = AttCode & SW_Attribute(k) & "," & SW_Attribute(k) & ",U,SW,"

                        CompChk = False
                        ' The search covers every slot except the last, including entries added
                        ' earlier in this loop, so each name is added at most once for scope U.
                        For j = 0 To UBound(G_INI_COMPATT) - 1
                            strSpINI_CompAtt = Split(G_INI_COMPATT(j), ",")
                            If strSpINI_CompAtt(1) = SW_Attribute(k) And strSpINI_CompAtt(3) = "U" Then
                                CompChk = True
                                Exit For
                            End If
                        Next

                        If CompChk = False Then
                            Cnt = Cnt + 1
                            ReDim Preserve G_INI_COMPATT(Cnt)
                            G_INI_COMPATT(Cnt - 1) = Nw_Att
                        End If
                    End If
                Next
            End If


        ElseIf G_INI_GETATT = "2" Then
            ' Same as mode 1 but for the properties of configuration CnfN with scope C, so a name
            ' that already exists only as U is still added as C.
            Cnt = UBound(G_INI_COMPATT)
            SW_Attribute = SldDoc.Extension.CustomPropertyManager(CnfN).GetNames
            SelcntSet = SldDoc.Extension.CustomPropertyManager(CnfN).Count
            If SelcntSet > 0 Then
                For k = 0 To SelcntSet - 1
                    If SW_Attribute(k) <> "UNIT_OF_MEASURE" Then

                        AttCode = "0,"
                        Nw_Att = AttCode & SW_Attribute(k) & "," & SW_Attribute(k) & ",C,SW,"

                        CompChk = False
                        For j = 0 To UBound(G_INI_COMPATT) - 1
                            strSpINI_CompAtt = Split(G_INI_COMPATT(j), ",")
                            If strSpINI_CompAtt(1) = SW_Attribute(k) And strSpINI_CompAtt(3) = "C" Then
                                CompChk = True
                                Exit For
                            End If
                        Next

                        If CompChk = False Then
                            Cnt = Cnt + 1
                            ReDim Preserve G_INI_COMPATT(Cnt)
                            G_INI_COMPATT(Cnt - 1) = Nw_Att
                        End If
                    End If
                Next
            End If

        End If

        RootComponent = swConfig.GetRootComponent

        'FeatureManagerデザインツリーからすべて情報を取得する
        '属性数は Att + CmpAtt*2 まで
        intIdx = 3 + (UBound(G_INI_COMPATT) - 3) * 2
        ReDim strAttcombination(intIdx)
        ReDim strAttName(intIdx)
        ReDim strname(intIdx)
        ReDim strAttType(intIdx)
        ReDim strAttGetS(intIdx)
        ReDim strUnique(intIdx)
        ReDim isEvaluatedValueColumn(intIdx)

        G_NUMFLAG = False

        For intIdx2 As Short = 0 To intIdx - 1

            ' Maps a column to its entry: columns 0 to 2 read entries 0 to 2, columns 3 and 4 read
            ' entry 3, columns 5 and 6 read entry 4, and so on.
            Dim readINI_CompAtt = If(3 > intIdx2, intIdx2, 3 + (intIdx2 - 3) \ 2)
            strSpINI_CompAtt = Split(G_INI_COMPATT(readINI_CompAtt), ",")
            strAttcombination(intIdx2) = strSpINI_CompAtt(0)
            strAttName(intIdx2) = strSpINI_CompAtt(1)
            strname(intIdx2) = strSpINI_CompAtt(2)
            strAttType(intIdx2) = UCase(strSpINI_CompAtt(3))
            strAttGetS(intIdx2) = UCase(strSpINI_CompAtt(4))
            strUnique(intIdx2) = strSpINI_CompAtt(5)
            ' Marks the second column of each pair, which shows the evaluated value instead of the
            ' raw text.
            isEvaluatedValueColumn(intIdx2) = IndexIsEvaluatedValueColumn(intIdx2)
            If strAttGetS(intIdx2) = "NUM" Then
                G_NUMFLAG = True
            End If
            ' Every entry adds a header name, since subSetForm indexes spTITLE by column index.
            If intIdx2 = 0 Then
                G_TITLE = strname(intIdx2)
            Else
                G_TITLE = G_TITLE & "??" & strname(intIdx2)
            End If
        Next


        ' The full path is stored in G_FNAME(0) and is compared when NUM rows are merged.
        strFile = SldDoc.GetPathName  'ファイルパス

        '// まず、ドキュメント自身を走査する。その際、子コンポーネントが持つコンフィグは含めない
        SldDoc2 = SldDoc
        ' Resets the row arrays to a single slot for the top document: index 0, level 0, no
        ' parent, and the active configuration.
        ReDim G_OUTDATA(0)
        ReDim G_LEVEL(0)
        ReDim G_FNAME(0)
        ReDim G_Parent(0)
        G_NUMIDX = 0
        Dim intTmpIdx As Integer = 0
        Dim level As Integer = 0
        fncGetVFData(intTmpIdx, level, SldDoc2, swConfig.Name, "", strFile)
        subGetData = True

        '//旧外部参照対策
        If UCase(Right(SldDoc.GetPathName(), 7)) = ".SLDASM" Then
            ' If the user declines to resolve lightweight components, no component rows are read
            ' at all.
            If CObj(SldDoc).GetLightWeightComponentCount > 0 Then
                jj = MsgBox("対象アセンブリはライトウェイト構成部品を含んでいます。解除して処理を続行しますか？", vbYesNo, "解除確認")
                If jj = vbYes Then
                    lonValue = CObj(SldDoc).ResolveAllLightWeightComponents(False)
                    ' Children of the root start at level 1.
                    GetCompChild(RootComponent, 1)
                End If
            Else
                GetCompChild(RootComponent, 1)
            End If
        End If

        ' Only the document references are dropped; swConfig and VCName stay set for subSetForm.
        SldDoc = Nothing
        SldDoc2 = Nothing
    End Function

    Private Function IndexIsEvaluatedValueColumn(ByVal currentColumnIndex As Integer) As Boolean
        ' Example: index 3 gives offset 1 (raw), 4 gives 2 (evaluated), 5 gives 3 (raw) and 6
        ' gives 4 (evaluated). Indexes 0 to 2 give 0 or less, so they are never evaluated columns.
        Dim zeroIndexColumnOffset As Integer = currentColumnIndex - FIXED_COLUMN_COUNT + 1
        Return (zeroIndexColumnOffset > 0) And (zeroIndexColumnOffset Mod 2 = 0)
    End Function

    '//子コンポーネント取得
    Sub GetCompChild(ByVal Comp As Component2, ByRef level As Integer)
        Dim vntcomp
        Dim vntComp2
        Dim strCompList() As String
        Dim swComp As Component2
        Dim strChildConfigName As String
        Dim i As Integer, j As Integer, k As Integer, IDx As Integer
        Dim lonSuppState As Long
        Dim Parent As String
        Dim boolstatus As Boolean

        Dim isEnvelope As Boolean
        Dim isExcludeFBom As Boolean
        Dim lngVisible As Long

        Dim strConfName As String
        Dim strFName As String
        Dim swConf As Configuration
        Dim k2 As Integer

        vntComp2 = Nothing
        ' Appends one row for each shown child of Comp, in feature tree order, and recurses into
        ' each child right after writing its row. G_OUTDATA therefore lists the tree depth first,
        ' with every parent before its children. level is the level written for the children of
        ' Comp.
        vntcomp = Comp.GetChildren


        ' k is the highest child index; when there are no children, nothing is written.
        k = UBound(vntcomp)
        If k < 0 Then
            Exit Sub
        End If

        'Feature取得順にソート
        Call subSetJun(vntcomp, vntComp2, k)
        ' subSetJun walks SldDoc2, which the caller has set to Comp's document. If nothing
        ' matched, vntComp2 holds no array and the original order is kept. If some components
        ' matched, only those remain.
        If fncIdxChk(vntComp2) = -1 Then
            vntComp2 = vntcomp
        End If

        '//編集後の数を取得
        k = UBound(vntComp2)
        ' Copies the ordered list back into vntcomp, and the loop below works on that copy.
        ReDim vntcomp(k)

        '2016/11/08 end
        For IDx = 0 To k
            vntcomp(IDx) = vntComp2(IDx)
        Next

        strCompList = Nothing
        Parent = ""

        '2016/11/08 add Parentパス取得
        k2 = InStrRev(Comp.GetPathName, "\")
        Parent = Right(Comp.GetPathName, Len(Comp.GetPathName) - k2)

        For IDx = 0 To k
            swComp = vntcomp(IDx)
            lonSuppState = swComp.GetSuppression

            strFName = swComp.GetPathName

            ' A suppressed child is skipped together with its subtree. A lightweight child is
            ' resolved so it can be read, then set back to lightweight at Comp_Next, which every
            ' path through the loop reaches.
            Select Case lonSuppState
                Case swComponentSuppressionState_e.swComponentSuppressed
                    GoTo Comp_Next
                Case swComponentSuppressionState_e.swComponentLightweight
                    boolstatus = swComp.SetSuppression2(swComponentSuppressionState_e.swComponentFullyResolved)
            End Select
            ' Each filter applies only when its flag from [Jyogai] is "1".
            If G_INI_ENVELOPE = "1" Then
                isEnvelope = swComp.IsEnvelope
                If isEnvelope Then
                    GoTo Comp_Next
                End If
            End If

            If G_INI_BUHINHYO = "1" Then
                isExcludeFBom = swComp.ExcludeFromBOM
                If isExcludeFBom Then
                    GoTo Comp_Next
                End If
            End If

            If G_INI_HIDE = "1" Then
                lngVisible = swComp.Visible
                If lngVisible = 0 Then
                    GoTo Comp_Next
                End If
            End If

            ' The child's document becomes SldDoc2. fncGetVFData reads it for this row, and the
            ' recursive call below uses it for its feature order.
            SldDoc2 = swComp.GetModelDoc

            '2016/11/08 add
            j = InStrRev(vntcomp(IDx).GetPathName, "\")
            strChildConfigName = Mid(vntcomp(IDx).GetPathName, j + 1)
            swConf = SldDoc2.GetActiveConfiguration()
            ' The row shows the configuration this component instance references, not the child
            ' document's active one.
            strConfName = swComp.ReferencedConfiguration

            ' Appends one slot at the end of all four row arrays, so they keep the same length.
            i = UBound(G_OUTDATA) + 1

            ReDim Preserve G_OUTDATA(i)
            ReDim Preserve G_LEVEL(i)
            ReDim Preserve G_FNAME(i)
            ReDim Preserve G_Parent(i)
            If fncIdxChk(strCompList) = -1 Then
                ReDim strCompList(0)
                strCompList(0) = strChildConfigName & "_" & strConfName

            Else
                ReDim Preserve strCompList(UBound(strCompList) + 1)
                strCompList(UBound(strCompList)) = strChildConfigName & "_" & strConfName
            End If
            ' The child row gets the current level and Comp's file name as its parent.
            fncGetVFData(i, level, SldDoc2, strConfName, Parent, strFName)

            i = i + 1

            ' Recursing here, before the next sibling, places the child's subtree directly below
            ' its row.
            Call GetCompChild(vntcomp(IDx), level + 1)

Comp_Next:
            ' Puts a component that was resolved above back into its lightweight state.
            If lonSuppState = swComponentSuppressionState_e.swComponentLightweight Then
                boolstatus = swComp.SetSuppression2(swComponentSuppressionState_e.swComponentLightweight)
            End If

            swComp = Nothing
            SldDoc2 = Nothing
        Next
    End Sub

    Private Sub subjun(ByRef vntcomp As Object, ByRef idx As Short)

        Dim vntCompTemp() As Object

        Dim swFeat As Feature
        Dim strDimName As String
        Dim strDim As String
        Dim strMe As String
        Dim i, j As Short
        Dim pos As Short

        vntCompTemp = vntcomp
        ReDim vntcomp(idx)

        swFeat = SldDoc2.FirstFeature()
        j = 0
        Do While Not swFeat Is Nothing
            If CDbl(g_SwVer) >= CShort("16") Then
                strDim = swFeat.GetTypeName2
            Else
                strDim = swFeat.GetTypeName
            End If
            If UCase(strDim) = "REFERENCE" Or UCase(strDim) = "SPLITREFERENCE" Then
                If swFeat.GetSpecificFeature2 Is Nothing Then
                    strMe = swFeat.Name

                    For i = 0 To idx
                        If Not vntCompTemp(i) Is Nothing Then
                            strDimName = vntCompTemp(i).name

                            pos = InStrRev(strDimName, "/")
                            strDimName = Right(strDimName, Len(strDimName) - pos)

                            If strDimName = strMe Then
                                vntcomp(j) = vntCompTemp(i)
                                j = j + 1
                                vntCompTemp(i) = Nothing
                                Exit For

                            End If
                        End If
                    Next
                Else
                    vntcomp(j) = swFeat.GetSpecificFeature2
                    j = j + 1
                End If


            End If
            swFeat = swFeat.GetNextFeature
        Loop
        ReDim Preserve vntcomp(j - 1)
        idx = j - 1

        vntCompTemp = Nothing
    End Sub

    '// 部品またはアセンブリ自身に外部参照からの属性が設定されているか？
    Public Function fncIsReferenceAtt(ByRef objPart As ModelDoc2) As Boolean

        Dim i As Integer
        Dim k As Integer
        Dim strPropName As String
        Dim strVal As String
        Dim strResVal As String
        Dim strConfName As String
        Dim lngValNum As Long

        Dim swPropMgr As CustomPropertyManager
        Dim swPropMgr2 As ModelDocExtension

        ' Reports whether any custom property of objPart, at file level or in any configuration,
        ' takes its value from a parent. Above version 25, a property counts when Get6 sets its
        ' last output flag. On both paths, a raw value longer than 10 characters that contains
        ' "fromparent+" also counts. The first hit returns True at once.
        fncIsReferenceAtt = False
        strPropName = ""
        strVal = ""
        strConfName = ""

        ' The newer path reads the file-level properties first, then those of each configuration,
        ' through CustomPropertyManager.
        If g_SwVer > 25 Then
            swPropMgr2 = objPart.Extension
            swPropMgr = swPropMgr2.CustomPropertyManager("")
            If swPropMgr.Count > 0 Then
                For i = 0 To swPropMgr.Count - 1
                    Dim isResolved As Boolean = False
                    Dim boolGetVal As Boolean = False
                    strPropName = ""
                    strResVal = ""
                    strPropName = swPropMgr.GetNames(i)
                    swPropMgr.Get6(strPropName, True, strVal, strResVal, isResolved, boolGetVal)
                    If boolGetVal Then
                        fncIsReferenceAtt = True
                        Exit Function
                    ElseIf Len(strVal) > 10 Then
                        lngValNum = InStr(strVal, "fromparent+")
                        If lngValNum > 0 Then
                            fncIsReferenceAtt = True
                            Exit Function
                        End If
                    End If
                Next i
            End If
            swPropMgr = Nothing

            If objPart.GetConfigurationCount > 0 Then
                For k = 0 To objPart.GetConfigurationCount - 1

                    ' Each configuration is checked in turn, by name.
                    strConfName = objPart.GetConfigurationNames(k)

                    swPropMgr = swPropMgr2.CustomPropertyManager(strConfName)

                    If swPropMgr.Count > 0 Then
                        For i = 0 To swPropMgr.Count - 1
                            Dim isResolved As Boolean = False
                            Dim boolGetVal As Boolean = False
                            strPropName = ""
                            strResVal = ""
                            strPropName = swPropMgr.GetNames(i)
                            swPropMgr.Get6(strPropName, True, strVal, strResVal, isResolved, boolGetVal)
                            If boolGetVal Then
                                fncIsReferenceAtt = True
                                Exit Function
                            ElseIf Len(strVal) > 10 Then
                                lngValNum = InStr(strVal, "fromparent+")
                                If lngValNum > 0 Then
                                    fncIsReferenceAtt = True
                                    Exit Function
                                End If
                            End If
                        Next i
                    End If
                Next k
            End If
        Else

            ' The older path uses the GetCustomInfo calls and checks only the raw text for
            ' "fromparent+".
            If objPart.GetCustomInfoCount > 0 Then

                For i = 0 To objPart.GetCustomInfoCount - 1
                    strPropName = objPart.GetCustomInfoNames(i)
                    strVal = objPart.GetCustomInfoValue("", strPropName)
                    If Len(strVal) > 10 Then
                        lngValNum = InStr(strVal, "fromparent+")
                        If lngValNum > 0 Then
                            fncIsReferenceAtt = True
                            Exit Function
                        End If
                    End If
                Next i
            End If

            If objPart.GetConfigurationCount > 0 Then
                For k = 0 To objPart.GetConfigurationCount - 1

                    strConfName = objPart.GetConfigurationNames(k)

                    ' The names come from the list of configuration strConfName, and each one is
                    ' looked up in that configuration.
                    If objPart.GetCustomInfoCount2(strConfName) > 0 Then

                        For i = 0 To objPart.GetCustomInfoCount2(strConfName) - 1
                            strPropName = objPart.GetCustomInfoNames2(strConfName)(i)
                            strVal = objPart.GetCustomInfoValue(strConfName, strPropName)
                            If Len(strVal) > 10 Then
                                lngValNum = InStr(strVal, "fromparent+")
                                If lngValNum > 0 Then
                                    fncIsReferenceAtt = True
                                    Exit Function
                                End If
                            End If
                        Next i
                    End If
                Next k
            End If
        End If


    End Function

    ''' <summary>
    ''' Copies the components of vntComp into vntComp2 in the order their features appear in
    ''' SldDoc2's tree. Features are skipped up to the first Reference or SplitReference one. From
    ''' there, each such feature whose name equals the part of a component name after its last "/"
    ''' adds that component, and the first one without a match ends the walk. If the very first
    ''' feature is of type Reference, nothing is copied. idx is the highest index of vntComp.
    ''' </summary>
    Private Sub subSetJun(ByRef vntComp As Object, ByRef vntComp2 As Object, ByRef idx As Integer)
        Dim swFeat As Feature
        Dim sglName As Short
        Dim strMe As String
        Dim strDimName As String
        Dim CompID As Short
        Dim idx2 As Short
        Dim strDim As String

        swFeat = SldDoc2.FirstFeature()

        CompID = 0

        'FeatureManagerデザインツリー情報を取得する
        If CShort(Left(swApplication.RevisionNumber, 2)) >= CShort("16") Then
            strDim = swFeat.GetTypeName2
        Else
            strDim = swFeat.GetTypeName
        End If
        If UCase(strDim) <> "REFERENCE" Then
            Do
                swFeat = swFeat.GetNextFeature
                If swFeat Is Nothing Then
                    Exit Sub
                End If

                If CShort(Left(swApplication.RevisionNumber, 2)) >= CShort("16") Then
                    strDim = swFeat.GetTypeName2
                Else
                    strDim = swFeat.GetTypeName
                End If

                If UCase(strDim) = "REFERENCE" Or UCase(strDim) = "SPLITREFERENCE" Then
                    For idx2 = 0 To idx
                        ' A component name such as "Sub-1/Bolt-2" is compared by its last segment,
                        ' "Bolt-2"; a name without "/" is compared whole.
                        sglName = InStrRev(vntComp(idx2).name, "/")

                        If sglName = 0 Then
                            strDimName = vntComp(idx2).name
                        Else
                            strMe = vntComp(idx2).name
                            strDimName = Right(strMe, Len(vntComp(idx2).name) - sglName)
                        End If

                        If strDimName = swFeat.Name Then
                            If CompID = 0 Then
                                ' vntComp2 grows by one slot for each match, so it holds only
                                ' matched components, in feature order.
                                ReDim vntComp2(0)     '2016/04/19 0315変更
                            Else
                                ReDim Preserve vntComp2(CompID)
                            End If
                            vntComp2(CompID) = vntComp(idx2)
                            CompID = CompID + 1
                            Continue Do
                        End If

                    Next
                    Exit Do
                End If
            Loop
        End If
    End Sub

    '//読込んだサブアセンブリ・部品の表示項目を配列に格納します
    Private Sub fncGetVFData(ByRef intIdx As Integer, ByRef level As Integer, _
                        ByRef pDoc As ModelDoc2, ByRef strConfN As String, ByVal strparent As String, ByRef strFLName As String)

        Dim swDimVal As String
        Dim j As Short
        Dim strSpOutdata() As String
        Dim startAttNum As Short
        Dim Config2 As Configuration
        Dim swdimtypeval As String
        Dim swfnameval As Integer, swfnameval2 As Integer
        Dim swFName As String
        Dim swconfname As String
        Dim swDimVal2 As String
        Dim spAtt() As String '2017/02/06 1
        Dim spComAtt() As String
        Dim swCustomPropertyManager As CustomPropertyManager
        Dim swModelDocExt As ModelDocExtension

        ' Builds row intIdx of G_OUTDATA for pDoc by appending "??" and one field for each column.
        ' When a NUM column exists, it then folds the row into an earlier matching one. Property
        ' values are read from SldDoc2, so the caller sets it to pDoc first. strConfN picks the
        ' configuration whose C properties are read.
        swdimtypeval = ""
        G_LEVEL(intIdx) = level
        ' The file and its parent, which the merge of NUM rows below compares.
        G_FNAME(intIdx) = strFLName
        G_Parent(intIdx) = strparent

        G_NUMIDX = 0
        startAttNum = 0
        G_OUTDATA(intIdx) = "" '2017 02 06
        G_UNIIDX = ""
        ' The loop also reaches the extra last element, whose source is empty, so the row ends
        ' with an empty field that subSetForm skips.
        For j = 0 To UBound(strAttcombination)

            ' With the entries fncGetINICompAtt creates, column 0 (file name) is marked Unique, so
            ' G_UNIIDX becomes "0".
            If strUnique(j) = "Unique" And G_UNIIDX = "" Then
                G_UNIIDX = j
            End If
            Select Case strAttGetS(j)
                Case "SYS" 'システムデータ：グリッド上項目のみ
                    Select Case strAttName(j)
                        ' Filled only by an entry whose property name is レベル; both branches write
                        ' the level number.
                        Case "レベル"
                            If level = 0 Then
                                G_OUTDATA(intIdx) = G_OUTDATA(intIdx) & "??" & level
                            Else
                                G_OUTDATA(intIdx) = G_OUTDATA(intIdx) & "??" & level
                            End If
                        ' Keeps the text after the last backslash, for example C:\w\bolt.sldprt
                        ' gives bolt.sldprt.
                        Case "ファイル名"
                            swFName = pDoc.GetPathName()
                            swfnameval = InStrRev(swFName, "\")
                            swFName = Right(swFName, Len(swFName) - swfnameval)
                            If pDoc IsNot Nothing Then
                                G_OUTDATA(intIdx) = G_OUTDATA(intIdx) & "??" & swFName
                            Else
                                G_OUTDATA(intIdx) = G_OUTDATA(intIdx) & "??"
                            End If
                        ' Drops the last seven characters, the length of a .sldprt or .sldasm
                        ' extension, so bolt.sldprt gives bolt.
                        Case "ファイル名のみ"
                            swFName = pDoc.GetPathName()
                            swfnameval = InStrRev(swFName, "\")
                            swFName = Right(swFName, Len(swFName) - swfnameval)
                            If pDoc IsNot Nothing Then
                                G_OUTDATA(intIdx) = G_OUTDATA(intIdx) & "??" & Left(swFName, Len(swFName) - 7)
                            Else
                                G_OUTDATA(intIdx) = G_OUTDATA(intIdx) & "??"
                            End If
                        ' Keeps the text before the last backslash, for example C:\w\bolt.sldprt
                        ' gives C:\w.
                        Case "フォルダ名"
                            swFName = pDoc.GetPathName()
                            swfnameval = InStrRev(swFName, "\")
                            swFName = Left(swFName, swfnameval - 1)
                            If pDoc IsNot Nothing Then
                                G_OUTDATA(intIdx) = G_OUTDATA(intIdx) & "??" & swFName
                            Else
                                G_OUTDATA(intIdx) = G_OUTDATA(intIdx) & "??"
                            End If
                        Case "コンフィギュレーション名"
                            If pDoc IsNot Nothing Then
                                G_OUTDATA(intIdx) = G_OUTDATA(intIdx) & "??" & strConfN
                            Else
                                G_OUTDATA(intIdx) = G_OUTDATA(intIdx) & "??"
                            End If

                        Case Else
                            G_OUTDATA(intIdx) = G_OUTDATA(intIdx) & "??"
                    End Select

                Case "SW"
                    Select Case strAttType(j)
                        ' Reads by configuration name without making that configuration active. If
                        ' the name isn't found, the field stays empty.
                        Case "C"
                            swDimVal = ""
                            swDimVal2 = ""

                            'コンフィグレーション名を対象とする あらかじめActiveConfigurationにしない
                            Config2 = SldDoc2.GetConfigurationByName(strConfN)
                            If Config2 IsNot Nothing Then
                                ' Get2 returns the raw text first and the evaluated value second;
                                ' the evaluated column of a pair takes the second.
                                Config2.CustomPropertyManager.Get2(
                                    strAttName(j),
                                    swDimVal, swDimVal2)
                                Config2 = Nothing
                            End If
                            G_OUTDATA(intIdx) = G_OUTDATA(intIdx) & "??" & If(isEvaluatedValueColumn(j), swDimVal2, swDimVal)

                        ' Reads the document-level properties, which are the same for every
                        ' configuration.
                        Case "U"
                            swDimVal = ""
                            swDimVal2 = ""
                            ' 2019/01/05 add 
                            swModelDocExt = SldDoc2.Extension
                            If swModelDocExt IsNot Nothing Then
                                swModelDocExt.CustomPropertyManager("").Get2(
                                    strAttName(j),
                                    swDimVal, swDimVal2)
                                swModelDocExt = Nothing
                            End If
                            G_OUTDATA(intIdx) = G_OUTDATA(intIdx) & "??" & If(isEvaluatedValueColumn(j), swDimVal2, swDimVal)
                        Case Else
                            G_OUTDATA(intIdx) = G_OUTDATA(intIdx) & "??"
                    End Select
                ' Every new row counts 1. Both columns of a NUM entry write "1", and the later
                ' column leaves G_NUMIDX at its split position.
                Case "NUM"
                    G_OUTDATA(intIdx) = G_OUTDATA(intIdx) & "??" & "1"
                    G_NUMIDX = j + 1
                Case Else

                    G_OUTDATA(intIdx) = G_OUTDATA(intIdx) & "??"

            End Select
        Next j

        G_NUMIDX = G_NUMIDX


        ' startAttNum stays 0, so this only turns the index into a number; G_UNIIDX + 1 is then
        ' the key's split position.
        G_UNIIDX = CShort(G_UNIIDX) - startAttNum

        ' Skipped for the top row, where UBound is 0. For a later row, the first earlier non-empty
        ' row with the same key field, full path, level and parent takes the count, and this row
        ' is cleared. Example: two instances of bolt.sldprt under one sub-assembly at level 2
        ' leave one row whose NUM fields read 2. The configuration is not compared.
        If G_NUMFLAG = True And UBound(G_OUTDATA) <> 0 Then
            spAtt = Split(G_OUTDATA(intIdx), "??")
            For j = 0 To UBound(G_OUTDATA) - 1
                If G_OUTDATA(j) <> "" Then
                    spComAtt = Split(G_OUTDATA(j), "??")
                    If spAtt(CShort(G_UNIIDX + 1)) = spComAtt(CShort(G_UNIIDX + 1)) Then
                        If G_FNAME(intIdx) = G_FNAME(j) And (G_LEVEL(intIdx) = G_LEVEL(j)) And (G_Parent(intIdx) = G_Parent(j)) Then
                            Call subSetNum(spComAtt, spAtt, intIdx, j)
                            Exit For
                        End If
                    End If
                End If
            Next
        End If

        spComAtt = Nothing
        spAtt = Nothing
        strSpOutdata = Nothing

    End Sub

    ''' <summary>
    ''' Adds one to the NUM fields (the evaluated one and the raw one before it) of the earlier row
    ''' intidx2 and clears row intIdx. If the NUM columns are 3 and 4, G_NUMIDX is 5 and both counts
    ''' of "1" become "2".
    ''' </summary>
    Public Sub subSetNum(ByRef strSpOutdata() As String, ByRef strSpOutdata2() As String, _
                            ByRef intIdx As Integer, ByRef intidx2 As Short)

        ' Both NUM fields of the earlier row must hold numbers; each one goes up by one, whatever
        ' the current row holds.
        strSpOutdata(G_NUMIDX) = CShort(strSpOutdata(G_NUMIDX)) + 1
        strSpOutdata(G_NUMIDX - 1) = CShort(strSpOutdata(G_NUMIDX - 1)) + 1
        G_OUTDATA(intidx2) = ""

        ' Element 0 of a split row is the empty text before the first "??", so starting at 1 and
        ' putting "??" before each field rebuilds the same layout.
        For R As Short = 1 To UBound(strSpOutdata)
            G_OUTDATA(intidx2) = G_OUTDATA(intidx2) & "??" & strSpOutdata(R)
        Next
        ' An emptied row is skipped by subSetForm and by later merges.
        G_OUTDATA(intIdx) = ""
    End Sub

    '//設定ファイルからデータの読込：CompAtt用
    Public Function fncGetINICompAtt() As Boolean
        Dim Key As String
        Dim strReadINI As String

        Dim Cnt As Short
        Dim SetCnt As Short

        ' Returns False, after showing a message, as soon as a CompAtt entry doesn't have exactly
        ' five commas; otherwise returns True.
        fncGetINICompAtt = True
        '//INIファイルからデータの読込
        strINIPath = My.Application.Info.DirectoryPath & "\" & G_ININAME_PROP


        ReDim G_INI_SYSTEM(5)

        ' "ERR" marks a key that could not be read. The default "1" is then used and written back,
        ' so the file gains the key.
        strReadINI = fncSysIniRead(D_INI_SYSTEM, "レベル", strINIPath)
        If strReadINI = "ERR" Then
            strReadINI = 1
            fncWriteValueString(D_INI_SYSTEM, "レベル", "1", strINIPath)
        End If
        G_INI_SYSTEM(0) = Int(strReadINI)

        strReadINI = fncSysIniRead(D_INI_SYSTEM, "ファイル名", strINIPath)
        If strReadINI = "ERR" Then
            strReadINI = 1
            fncWriteValueString(D_INI_SYSTEM, "ファイル名", "1", strINIPath)
        End If
        G_INI_SYSTEM(1) = Int(strReadINI)

        strReadINI = fncSysIniRead(D_INI_SYSTEM, "フォルダ名", strINIPath)
        If strReadINI = "ERR" Then
            strReadINI = 1
            fncWriteValueString(D_INI_SYSTEM, "フォルダ名", "1", strINIPath)
        End If
        G_INI_SYSTEM(2) = Int(strReadINI)

        strReadINI = fncSysIniRead(D_INI_SYSTEM, "コンフィギュレーション名", strINIPath)
        If strReadINI = "ERR" Then
            strReadINI = 1
            fncWriteValueString(D_INI_SYSTEM, "コンフィギュレーション名", "1", strINIPath)
        End If
        G_INI_SYSTEM(3) = Int(strReadINI)

        strReadINI = fncSysIniRead(D_INI_SYSTEM, "評価値", strINIPath)
        If strReadINI = "ERR" Then
            strReadINI = 1
            fncWriteValueString(D_INI_SYSTEM, "評価値", "1", strINIPath)
        End If
        G_INI_SYSTEM(4) = Int(strReadINI)

        '// 固定カラム数はこの通り3つしかないので、ハードコードは問題なし
        ReDim G_INI_COMPATT(3)
        ' Entry 0 is the only one marked Unique here, which makes the file name the key column for
        ' merging and indentation.
        G_INI_COMPATT(0) = "0,ファイル名,ファイル名,U,SYS,Unique"
        G_INI_COMPATT(1) = "0,フォルダ名,フォルダ名,U,SYS,"
        G_INI_COMPATT(2) = "0,コンフィギュレーション名,ｺﾝﾌｨｷﾞｭﾚｰｼｮﾝ名,U,SYS,"

        '//Att取得方法判断    0130 IDX
        G_INI_GETATT = fncSysIniRead(D_INI_GETATTSW, D_INI_GETATT_KEY, strINIPath)
        ' A missing GetAtt key means mode 0, which adds no document properties.
        If G_INI_GETATT = "ERR" Then
            G_INI_GETATT = 0
            fncWriteValueString(D_INI_GETATTSW, D_INI_GETATT_KEY, "0", strINIPath)
        End If

        SetCnt = 1
        Cnt = 0


        '//比較属性列     0103取得失敗改善
        Do While strReadINI <> "ERR"

            Key = D_INI_COMPATT_KEY & SetCnt
            strReadINI = fncSysIniRead(D_INI_COMPATT, Key, strINIPath)
            If strReadINI <> "ERR" Then
                'カンマの数は 5でないとエラー
                If CheckComma(strReadINI) <> 5 Then

                    MsgBox("設定ファイル - [" & D_INI_COMPATT & "] - " & "Att" & SetCnt & vbCr &
                        "カンマの数が違います。確認してください", MsgBoxStyle.Exclamation, "設定ファイル読み込み")

                    fncGetINICompAtt = False
                    Exit Function
                End If
            End If

            ReDim Preserve G_INI_COMPATT(SetCnt + 2)
            G_INI_COMPATT(SetCnt + 2) = strReadINI
            ' カウント処理
            SetCnt = SetCnt + 1
        Loop
        ' Saved before subGetData appends document properties, so it marks where the INI entries
        ' end.
        CompAttCount = UBound(G_INI_COMPATT)
    End Function

    '// 設定ファイルからデータの読込
    Public Sub subGetINIOutput()

        '//INIファイルからデータの読込：通常
        strINIPath = My.Application.Info.DirectoryPath & "\" & G_ININAME_PROP
        ' No defaults are written here; only the value "1" turns each option on.
        G_INI_SELSW = fncSysIniRead(D_INI_STATUS, D_INI_SELSW, strINIPath)
        G_INI_COMBOERR = fncSysIniRead(D_INI_STATUS, D_INI_COMBOERR, strINIPath)


        G_INI_SAMENAME = fncSysIniRead(D_INI_STATUS, "同一名称", strINIPath)

        G_INI_ENVELOPE = fncSysIniRead(D_INI_JYOGAI, "エンベロープ", strINIPath)
        G_INI_BUHINHYO = fncSysIniRead(D_INI_JYOGAI, "部品表除外", strINIPath)
        G_INI_HIDE = fncSysIniRead(D_INI_JYOGAI, "非表示", strINIPath)


    End Sub

    '//グリッドにデータをセット
    Public Sub subSetForm(ByRef NEWfrmvf As frmPropertyEdit)
        Dim strText As String
        Dim IDX As Integer, idx2 As Integer
        Dim fnum As Long
        Dim Cnt As Integer, Cnt2 As Integer
        Dim CommaCount As Integer
        Dim spTITLE() As String
        Dim CmbVc() As Object ' Dimension
        Dim spData() As String
        Dim kaList As Boolean
        Dim HENSets As Integer
        Dim chkData As Boolean
        Dim HEN, HEN2, HEN3 As String
        Dim HEN11, HEN22, HEN33 As String

        Dim swColumn1 As New DataGridViewCheckBoxColumn()
        Dim swColumn2 As New DataGridViewComboBoxColumn()

        ' Fills NEWfrmvf's configuration combo and grid from what subGetData left. Grid column 0
        ' is a selection check box, column 1 shows the level, and column c + 2 shows data column
        ' c. Errors are passed over, so a step that fails leaves its cell or column as it was.
        On Error Resume Next

        NEWfrmvf.cmb_Config.Items.Clear()

        '' VariableColumnに入っている値をコンボリストに入れる
        For Cnt = 0 To UBound(VCName)
            NEWfrmvf.cmb_Config.Items.Add(VCName(Cnt))
        Next
        NEWfrmvf.cmb_Config.Text = swConfig.Name

        '// 「評価値」カラムを除く、CompAtt内の比較・履歴の数
        spTITLE = Split(G_TITLE, "??")
        ' Counts the columns that get a list-file combo: index 3 or above, not an evaluated
        ' column, and a non-blank last field. One combo column object is made for each.
        CommaCount = 0
        For IDX = 0 To UBound(spTITLE)
            If (Not Trim(strUnique(IDX)) = "") And (IDX >= 3) And (Not isEvaluatedValueColumn(IDX)) Then
                CommaCount = CommaCount + 1
            End If
        Next
        ReDim CmbVc(CommaCount)

        For IDX = 0 To CommaCount - 1
            CmbVc(IDX) = New DataGridViewComboBoxColumn()
        Next

        '//一列目にチェックボックス
        With swColumn1
            .HeaderText = "選択"
            .Name = "選択"
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .CellTemplate = New DataGridViewCheckBoxCell()
            .ReadOnly = False
        End With

        With NEWfrmvf.DataGrid1 '0201 MultiSelect = False の場合 .DataGrid1.CurrentCell.Selected = True

            .RowCount = 0
            .ColumnCount = 0
            .Refresh()
            .ReadOnly = False
            .EditMode = DataGridViewEditMode.EditOnEnter
            .Columns.Insert(0, swColumn1)

            .TopLeftHeaderCell.Value = "NO."
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .RowHeadersWidth = 75
            '//一列目にレベル
            .Columns.Add("レベル", "レベル")
            .Columns(1).SortMode = DataGridViewColumnSortMode.Programmatic
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .Columns(1).Resizable = DataGridViewTriState.True
            .Columns(1).ReadOnly = True
            CommaCount = 0
            If G_INI_SYSTEM(0) = 0 Then
                .Columns(1).Visible = False
            End If

            For IDX = 0 To UBound(spTITLE)
                If (Not Trim(strUnique(IDX)) = "") And (IDX >= 3) And (Not isEvaluatedValueColumn(IDX)) Then
                    Dim strUnique2 = strUnique(IDX)
                    ' A relative list path is taken from the executable's folder; for example
                    ' ".\a.txt" becomes that folder followed by "\a.txt".
                    If Left(strUnique2, 2) = ".\" Then
                        strUnique2 = My.Application.Info.DirectoryPath & Right(strUnique2, Len(strUnique2) - 1)
                    ElseIf Left(strUnique2, 1) = "." Then
                        strUnique2 = My.Application.Info.DirectoryPath & "\" & Right(strUnique2, Len(strUnique2) - 1)
                    End If
                    ' Only a list file that exists turns the column into a combo; otherwise it
                    ' becomes a plain text column.
                    If Dir(strUnique2, vbNormal) <> "" Then
                        CmbVc(CommaCount).HeaderText = spTITLE(IDX)
                        CmbVc(CommaCount).Name = spTITLE(IDX)
                        CmbVc(CommaCount).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                        CmbVc(CommaCount).ReadOnly = False
                        CmbVc(CommaCount).AutoComplete = False
                        CmbVc(CommaCount).Resizable = DataGridViewTriState.True
                        fnum = FreeFile()
                        chkData = False
                        FileOpen(fnum, strUnique2, OpenMode.Input)
                        Do While Not EOF(fnum)
                            strText = LineInput(fnum)
                            CmbVc(CommaCount).Items.Add(strText)
                            chkData = True
                        Loop
                        FileClose(fnum)
                        '0201 新の新時
                        If G_INI_COMBOERR = "1" Then
                            CmbVc(CommaCount).Items.Add("該当無し")
                        Else
                            ' Adds each distinct value the rows hold in this column after the
                            ' file's lines, so a cell's current value is always one of the combo's
                            ' items.
                            For idx2 = 0 To UBound(G_OUTDATA)
                                If G_OUTDATA(idx2) <> "" Then
                                    ' Dropping the first two characters removes the leading "??",
                                    ' so spData(IDX) is data column IDX.
                                    spData = Split(Right(G_OUTDATA(idx2), Len(G_OUTDATA(idx2)) - 2), "??")
                                    kaList = False
                                    For HENSets = 0 To CmbVc(CommaCount).Items.Count - 1
                                        If CmbVc(CommaCount).Items(HENSets) = spData(IDX) Then
                                            kaList = True
                                            Exit For
                                        End If
                                    Next HENSets
                                    If kaList = False Then
                                        CmbVc(CommaCount).Items.Add(spData(IDX))
                                    End If
                                End If
                            Next idx2
                        End If

                        ' An empty list file gives a plain text column instead of the combo.
                        If chkData = True Then
                            NEWfrmvf.DataGrid1.Columns.Insert(IDX + 2, CmbVc(CommaCount))
                            CommaCount = CommaCount + 1
                        Else
                            CmbVc(CommaCount).Items.Clear()

                            HEN = spTITLE(IDX) & If(isEvaluatedValueColumn(IDX), EVALUATED_VALUE_COLUMN_NAME, "")
                            HEN2 = If(isEvaluatedValueColumn(IDX), EVALUATED_VALUE_COLUMN_NAME, spTITLE(IDX))
                            .Columns.Add(HEN, HEN2)
                            .Columns(IDX + 2).SortMode = DataGridViewColumnSortMode.Programmatic
                            .Columns(IDX + 2).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                            .Columns(IDX + 2).Resizable = DataGridViewTriState.True
                        End If
                    Else

                        HEN11 = spTITLE(IDX) & If(isEvaluatedValueColumn(IDX), EVALUATED_VALUE_COLUMN_NAME, "")
                        HEN22 = If(isEvaluatedValueColumn(IDX), EVALUATED_VALUE_COLUMN_NAME, spTITLE(IDX))
                        .Columns.Add(HEN11, HEN22) '//’2006'0828
                        .Columns(IDX + 2).SortMode = DataGridViewColumnSortMode.Programmatic
                        .Columns(IDX + 2).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                        .Columns(IDX + 2).Resizable = DataGridViewTriState.True
                    End If
                Else
                    ' An evaluated column's Name gets "(評価値)" appended, which sets it apart from
                    ' its raw partner with the same title, while its header shows only "(評価値)".
                    HEN33 = spTITLE(IDX) & (If(isEvaluatedValueColumn(IDX), EVALUATED_VALUE_COLUMN_NAME, ""))
                    HEN3 = If(isEvaluatedValueColumn(IDX), EVALUATED_VALUE_COLUMN_NAME, spTITLE(IDX))
                    .Columns.Add(HEN33, HEN3) '//’2006'0828
                    .Columns(IDX + 2).SortMode = DataGridViewColumnSortMode.Programmatic
                    .Columns(IDX + 2).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    .Columns(IDX + 2).Resizable = DataGridViewTriState.True

                End If

                ' Fixed columns 0 to 2 use flags 1 to 3 (file, folder, configuration); flag 0 was
                ' already used for the level column.
                If IDX < 3 Then
                    If G_INI_SYSTEM(IDX + 1) = 0 Then
                        .Columns(IDX + 2).Visible = False
                    End If

                    '////ファイル名とフォルダ名はReadOnly
                    .Columns(IDX + 2).ReadOnly = True
                Else
                    ' Evaluated columns are hidden when the 評価値 flag is 0, and they are always
                    ' read-only.
                    .Columns(IDX + 2).Visible = Not (isEvaluatedValueColumn(IDX) And (G_INI_SYSTEM(4) = 0))
                    .Columns(IDX + 2).ReadOnly = isEvaluatedValueColumn(IDX)
                End If

                ' 比較と履歴の色設定
                Dim intHikaku As Integer = (CompAttCount + (CompAttCount - 3))
                If intHikaku > IDX Then
                    If strAttType(IDX) = "C" Then
                        .Columns(IDX + 2).DefaultCellStyle.BackColor = Color.Yellow
                    End If
                Else
                    .Columns(IDX + 2).DefaultCellStyle.BackColor = Color.LightCyan
                End If

                ' 計算値のみのカラムも、色設定
                If isEvaluatedValueColumn(IDX) Then
                    .Columns(IDX + 2).DefaultCellStyle.BackColor = SystemColors.ControlLight
                End If

            Next
            Cnt2 = 0
            ' Emptied, merged rows are skipped. Cnt2 counts only the grid rows, so the row numbers
            ' stay continuous.
            For Cnt = 0 To UBound(G_OUTDATA)

                If G_OUTDATA(Cnt) <> "" Then
                    .Rows.Add()

                    .Rows(Cnt2).HeaderCell.Value = CStr(Cnt2 + 1)


                    If G_INI_SELSW = "1" Then
                        .Rows(Cnt2).Cells(0).Value = True
                    End If

                    ' The loop stops before the empty trailing field that fncGetVFData adds.
                    spData = Split(Right(G_OUTDATA(Cnt), Len(G_OUTDATA(Cnt)) - 2), "??")
                    'レベル設定
                    .Rows(Cnt2).Cells(1).Value = G_LEVEL(Cnt)
                    For IDX = 0 To UBound(spData) - 1
                        ' The key cell is indented by one space per level. The first row's key,
                        ' which is the top document's, is kept in G_UNIQUE.
                        If IDX = CInt(G_UNIIDX) Then
                            If Cnt2 = 0 Then
                                G_UNIQUE = spData(IDX)

                            End If
                            .Rows(Cnt2).Cells(IDX + 2).Value = Space(G_LEVEL(Cnt)) & spData(IDX)
                            G_LEVEL2 = G_LEVEL2 & "," & G_LEVEL(Cnt)
                            G_FNAME2 = G_FNAME2 & "," & G_FNAME(Cnt)
                        Else
                            .Rows(Cnt2).Cells(IDX + 2).Value = Trim(spData(IDX))
                            ' The other cells become editable unless ColumnNameIsForEvaluatedValue
                            ' accepts the column's name.
                            If Not ColumnNameIsForEvaluatedValue(.Columns(IDX + 2).Name) Then
                                .Rows(Cnt2).Cells(IDX + 2).ReadOnly = False
                            End If
                        End If
                    Next

                    Cnt2 = Cnt2 + 1
                End If
            Next Cnt

            .Rows(0).Cells(0).Selected = True

            ' CheckSame is shown only when the grid has two or more rows.
            If .RowCount <= 1 Then
                NEWfrmvf.CheckSame.Visible = False
            Else
                NEWfrmvf.CheckSame.Visible = True
            End If

        End With

        'Grid Width
        GridWidth_Read(NEWfrmvf)

        spTITLE = Nothing 'table off
        spData = Nothing 'table off

    End Sub

    Private Sub GridWidth_Read(ByRef NEWfrmvf As frmPropertyEdit)

        Dim fnum, lcnt As Long
        Dim strText As String
        Dim i As Integer
        Dim TTT As Integer
        Dim strDir As String

        'Grid Widthの記録・復元

        On Error Resume Next

        ' Restores column widths from GridWidth.txt in the executable's folder, one line per
        ' column in column order, starting with the selection column. Lines beyond the column
        ' count are ignored, Val reads the leading number of each line, and errors are passed
        ' over.
        fnum = FreeFile()
        strDir = My.Application.Info.DirectoryPath & "\" & "GridWidth.txt"
        If Dir(strDir, vbNormal) <> "" Then
            FileOpen(fnum, strDir, OpenMode.Input)
            i = 0
            TTT = NEWfrmvf.DataGrid1.ColumnCount
            Do While Not EOF(fnum)
                strText = LineInput(fnum)
                NEWfrmvf.DataGrid1.Columns(i).Width = Val(strText)
                i = i + 1
                If i >= TTT Then Exit Do
            Loop
            FileClose(fnum)
        End If
    End Sub

    ' 配列添え字（データなしは-1）
    Public Function fncIdxChk(ByVal Data) As Short
        On Error Resume Next
        ' If UBound fails, for example on Nothing or on a value that isn't an array, On Error
        ' Resume Next skips the assignment below and -1 remains.
        fncIdxChk = -1
        fncIdxChk = UBound(Data)
    End Function

    ''' <summary>Clears what a run left in this module (rows, titles, the tree lists) once the window has closed.</summary>
    Public Sub fncClear()
        ' The column arrays, G_INI_COMPATT and CompAttCount are kept; subGetData rebuilds the
        ' column arrays on its next run.
        G_OUTDATA = Nothing
        G_LEVEL = Nothing
        G_FNAME = Nothing
        G_Parent = Nothing
        G_LEVEL2 = ""
        G_FNAME2 = ""
        G_TITLE = ""
        G_UNIQUE = ""
    End Sub


End Module
