' Lists every component of the active assembly, nested subassemblies included, in a modal list
' form and gathers the distinct component file names. Part_Syutoku reads the top level, and
' Part_SyutokuSub recurses into resolved subassemblies, adding rows depth-first. subSetJun
' reorders each level's children to match the feature tree. After listing, subHyouji selects each
' row's component by a built path ID to fill in its visibility column. The pieces share module
' state: swApplication must be set beforehand, sform2 is one form reused on every call, and
' strBlist/bi and LevelPart are rebuilt on each listing.
Option Explicit On

Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.swpublished

Module MdlCADTOOL
    Public G_AutoNO As String
    Public G_BCODE As String
    Public swApplication As SolidWorks.Interop.sldworks.SldWorks
    ''' <summary>
    ''' Distinct component file names without extension, in first-seen order; only indexes 0 to bi -
    ''' 1 are current.
    ''' </summary>
    Public strBlist() As String
    Private swModel As SolidWorks.Interop.sldworks.ModelDoc2
    Private swConfig As SolidWorks.Interop.sldworks.Configuration
    ''' <summary>
    ''' Count of valid entries in strBlist, shared by Part_Syutoku and every level of
    ''' Part_SyutokuSub.
    ''' </summary>
    Private bi As Integer
    ''' <summary>
    ''' Component name of the most recent assembly row at each nesting level, with the top
    ''' document's name at index 0; subHyouji builds selection paths from it.
    ''' </summary>
    Public LevelPart(20) As String

    ''' <summary>
    ''' One form instance for the module's lifetime; its ListView1 is cleared at the start of each
    ''' listing.
    ''' </summary>
    Private sform2 As F_BList = New F_BList
    Public strBlistSel As String
    Public F_CBlist As F_BList
    Public DialogResult1 As Boolean


    ''' <summary>
    ''' ANSI entry points of the Windows INI-file API; the caller passes a preallocated string as
    ''' the buffer together with its size.
    ''' </summary>
    Declare Function GetPrivateProfileString Lib "kernel32.dll" Alias "GetPrivateProfileStringA" _
    (ByVal lpAppName As String, ByVal lpKeyName As String,
    ByVal lpDefault As String, ByVal lpReturnedString As String,
    ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    Declare Function WritePrivateProfileString Lib "KERNEL32" Alias "WritePrivateProfileStringA" _
    (ByVal lpApplicationName As String,
    ByVal lpKeyName As String, ByVal lpString As String,
    ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Because of On Error Resume Next, a failing SolidWorks call skips only its own line, and the
    ''' routine carries on with whatever values are left.
    ''' </summary>
    Public Sub Part_Syutoku()
        Dim Component2Def As SolidWorks.Interop.sldworks.Component2
        Dim workName As String
        Dim workSansyouzumenn As String
        Dim workName2 As String
        Dim workhennkoukanousei As String
        Dim workhyouji As String
        Dim workTVBox As ListViewItem
        Dim workKatasikibetu As String
        Dim workZairyou As String
        Dim swFeature As SolidWorks.Interop.sldworks.Feature
        Dim strName As String
        Dim ii As Integer
        Dim jj As Integer
        Dim gg As Integer
        Dim workIndex As Integer
        Dim workOdr As Long
        Dim Test As Object
        Dim TEST2 As Object = Nothing
        Dim workFlg As Boolean
        Dim swvisibility As Boolean
        Dim swSuppression As Boolean
        Dim resEx As Boolean
        Dim workName3 As String
        Dim work2 As Integer
        On Error Resume Next
        ' Cleared on each listing, so that a later cancel keeps the ticks.
        DialogResult1 = False
        ii = 0
        sform2.ListView1.Items.Clear()

        ' The two user preferences are saved here and restored on both exit paths, so the user's
        ' settings outlive the listing.
        swvisibility = swApplication.GetUserPreferenceToggle(swUserPreferenceToggle_e.swLoadStructuredFromSLDASM)
        swSuppression = swApplication.GetUserPreferenceToggle(swUserPreferenceToggle_e.swSuppressionState)

        swApplication.SetUserPreferenceToggle(swUserPreferenceToggle_e.swLoadStructuredFromSLDASM, False)
        swApplication.SetUserPreferenceToggle(swUserPreferenceToggle_e.swSuppressionState, swUserPreferenceStateType_e.swAllConfiguration)

        swModel = swApplication.ActiveDoc
        strName = swModel.GetPathName

        ' Strips the folder and the extension, for example "C:\x\Top.SLDASM" to "Top".
        work2 = InStrRev(strName, "\")
        strName = Right(strName, Len(strName) - work2)
        work2 = InStrRev(strName, ".")
        If work2 > 0 Then strName = Microsoft.VisualBasic.Left(strName, work2 - 1)
        ReDim LevelPart(20)
        LevelPart(0) = strName

        swConfig = swModel.GetActiveConfiguration
        Component2Def = swConfig.GetRootComponent
        Test = Component2Def.GetChildren
        ' No children means nothing to list. The routine restores the preferences and returns
        ' without opening the form.
        jj = UBound(Test) 'シンボルの個数を取得
        If jj < 0 Then
            swApplication.SetUserPreferenceToggle(swUserPreferenceToggle_e.swLoadStructuredFromSLDASM, swvisibility)
            swApplication.SetUserPreferenceToggle(swUserPreferenceToggle_e.swSuppressionState, swSuppression)
            Exit Sub
        End If

        ' subSetJun writes the reordered components into TEST2, which is copied back into Test so
        ' that the loop below walks them in feature-tree order.
        Call subSetJun(swModel, Test, TEST2, jj)
        jj = UBound(TEST2)
        ReDim Test(jj)
        For gg = 0 To jj
            Test(gg) = TEST2(gg)
        Next

        ii = 0 '増やしたい場合
        ' Resetting bi lets the first ReDim Preserve strBlist(0) below cut off the names left from
        ' an earlier listing.
        bi = 0
        For Each Component2Def In Test '全てのシンボルに対して"
            ii = ii + 1
            strName = Component2Def.GetPathName
            work2 = InStrRev(strName, "\")
            workName3 = Right(strName, Len(strName) - work2)
            ' Drops the last 7 characters, which is the ".SLDPRT" or ".SLDASM" extension, for
            ' example "Bolt.SLDPRT" to "Bolt".
            strName = Left(workName3, Len(workName3) - 7)

            If bi = 0 Then
                resEx = True
            Else
                resEx = True
                For jj = 0 To bi - 1
                    If strBlist(jj) = strName Then resEx = False : Exit For
                Next
            End If
            If resEx = True Then
                ReDim Preserve strBlist(bi)
                strBlist(bi) = strName
                bi = bi + 1
            End If


            ' Takes the instance number after the last "-", for example "Bolt-3" to "3".
            work2 = InStrRev(Component2Def.Name, "-")

            workName2 = Right(Component2Def.Name, Len(Component2Def.Name) - work2)
            workName = Component2Def.Name
            workSansyouzumenn = ""
            workOdr = Component2Def.GetSuppression
            ' The codes follow swComponentSuppressionState_e. Suppressed (0) and the two
            ' lightweight states (1, 4) get their own labels, while resolved (3) and fully
            ' resolved (2) share one label.
            Select Case workOdr
                Case 4
                    workhennkoukanousei = "完全にライトウェイト"
                Case 1
                    workhennkoukanousei = "ライトウェイト"
                Case 0
                    workhennkoukanousei = "抑制"
                Case 2
                    workhennkoukanousei = "通常"
                Case 3
                    workhennkoukanousei = "通常"
            End Select
            If Component2Def.Visible = 1 Then
                workhyouji = "表示"
            Else
                workhyouji = "非表示"
            End If
            workKatasikibetu = Component2Def.ReferencedConfiguration

            ' Column order: 0 file name, 1 level, 2 instance number, 3 suppression state, 4
            ' visibility, 5 referenced configuration, 6 component name. subHyouji reads columns 1,
            ' 4 and 6.
            Dim arr As String() =
              New String() {workName3, "1", workName2, workhennkoukanousei, workhyouji, workKatasikibetu, workName}
            sform2.ListView1.Items.Add(New ListViewItem(arr))
            If UCase(Right(workName3, 7)) = ".SLDASM" Then
                ' Only resolved subassemblies are expanded; lightweight or suppressed ones appear
                ' as a single row.
                If workOdr = 2 Or workOdr = 3 Then
                    Call Part_SyutokuSub(Component2Def, ii, 2)
                End If
            End If


        Next
        swFeature = Nothing
        swApplication.SetUserPreferenceToggle(swUserPreferenceToggle_e.swLoadStructuredFromSLDASM, swvisibility)
        swApplication.SetUserPreferenceToggle(swUserPreferenceToggle_e.swSuppressionState, swSuppression)
        ' Runs after the preferences are restored, once all rows exist, because it relies on the
        ' depth-first row order.
        Call subHyouji()

        sform2.ShowDialog()

    End Sub

    ''' <summary>
    ''' Works like the top level, but reads the children of the configuration that the component
    ''' references inside its own model document, and writes Level into column 1. ii is passed
    ''' ByVal, so the increments here never reach the caller.
    ''' </summary>
    Public Sub Part_SyutokuSub(ByVal swComp2 As SolidWorks.Interop.sldworks.Component2, ByVal ii As Integer, ByVal Level As Integer)
        Dim Component2Def As SolidWorks.Interop.sldworks.Component2
        Dim workName As String
        Dim workSansyouzumenn As String
        Dim workName2 As String
        Dim workhennkoukanousei As String
        Dim workhyouji As String
        Dim workTVBox As ListViewItem
        Dim workKatasikibetu As String
        Dim workZairyou As String
        Dim swFeature As SolidWorks.Interop.sldworks.Feature
        Dim strName As String
        Dim jj As Integer
        Dim gg As Integer
        Dim workIndex As Integer
        Dim Test As Object
        Dim TEST2 As Object = Nothing
        Dim workOdr As Long

        Dim workFlg As Boolean
        ' This local shadows the module-level swModel, so recursion leaves the active document
        ' reference untouched.
        Dim swModel As ModelDoc2
        Dim swvisibility As Boolean
        Dim swSuppression As Boolean
        Dim resEx As Boolean
        Dim workName3 As String
        Dim work2 As Integer
        On Error Resume Next
        swModel = swComp2.GetModelDoc2
        Dim ss As String
        ss = swComp2.ReferencedConfiguration
        Dim swConfig1 As Configuration
        swConfig1 = swModel.GetConfigurationByName(ss)
        Test = swConfig1.GetRootComponent.GetChildren
        jj = UBound(Test) 'シンボルの個数を取得
        If jj < 0 Then Exit Sub

        Call subSetJun(swModel, Test, TEST2, jj)
        jj = UBound(TEST2)
        ReDim Test(jj)
        For gg = 0 To jj
            Test(gg) = TEST2(gg)
        Next
        For Each Component2Def In Test '全てのシンボルに対して"
            ii = ii + 1
            strName = Component2Def.GetPathName
            work2 = InStrRev(strName, "\")
            workName3 = Right(strName, Len(strName) - work2)
            strName = Left(workName3, Len(workName3) - 7)

            If bi = 0 Then
                resEx = True
            Else
                resEx = True
                For jj = 0 To bi - 1
                    If strBlist(jj) = strName Then resEx = False : Exit For
                Next
            End If
            If resEx = True Then
                ReDim Preserve strBlist(bi)
                strBlist(bi) = strName
                bi = bi + 1
            End If


            work2 = InStrRev(Component2Def.Name, "-")

            workName2 = Right(Component2Def.Name, Len(Component2Def.Name) - work2)
            workName = Component2Def.Name
            workSansyouzumenn = ""
            workOdr = Component2Def.GetSuppression
            Select Case workOdr
                Case 4
                    workhennkoukanousei = "完全にライトウェイト"
                Case 1
                    workhennkoukanousei = "ライトウェイト"
                Case 0
                    workhennkoukanousei = "抑制"
                Case 2
                    workhennkoukanousei = "通常"
                Case 3
                    workhennkoukanousei = "通常"
            End Select
            ' Column 4 is left empty at nested levels; subHyouji fills it afterwards.
            If Component2Def.IsHidden(True) = 0 Then
                workhyouji = ""
            Else
                workhyouji = ""
            End If
            workKatasikibetu = Component2Def.ReferencedConfiguration

            Dim arr As String() =
              New String() {workName3, Level, workName2, workhennkoukanousei, workhyouji, workKatasikibetu, workName}
            sform2.ListView1.Items.Add(New ListViewItem(arr))
            If UCase(Right(workName3, 7)) = ".SLDASM" Then
                If workOdr = 2 Or workOdr = 3 Then
                    Call Part_SyutokuSub(Component2Def, ii, Level + 1)
                End If
            End If


        Next


    End Sub


    ''' <summary>
    ''' Relies on each assembly row coming before its children, so that LevelPart(1) to
    ''' LevelPart(level - 1) hold the row's ancestors when the row is reached.
    ''' </summary>
    Public Sub subHyouji()
        Dim INTok As Boolean
        Dim wLevel As Integer
        Dim ss As String
        Dim wEditOwnerComp As Component2
        Dim wOwnerName As String
        Dim wBlockName As String
        Dim wTEST2 As String
        Dim wBlockNm As String
        Dim wTEST3 As String
        Dim i As Integer
        Dim j As Integer
        Dim work2 As Integer
        Dim swModel As ModelDoc2
        Dim swSelMgr As SelectionMgr
        swModel = swApplication.ActiveDoc
        swSelMgr = swModel.SelectionManager
        For i = 0 To sform2.ListView1.Items.Count - 1
            wLevel = Int(sform2.ListView1.Items(i).SubItems(1).Text)

            If UCase(Right(sform2.ListView1.Items(i).Text, 7)) = ".SLDASM" Then
                ss = sform2.ListView1.Items(i).SubItems(6).Text
                LevelPart(wLevel) = ss
            End If

            If wLevel = 1 Then
                ' A top-level row is selected as "Name@Top", where Top is the document name
                ' without extension.
                wTEST2 = sform2.ListView1.Items(i).SubItems(6).Text + "@" + LevelPart(0)
            Else

                wTEST2 = ""
                ' Each ancestor adds "Component@Owner/", and the owner then becomes that
                ' component's name without its "-N" suffix. For example, with top "Top", level-1
                ' "Sub-1" and level-2 "Bolt-2", this gives "Sub-1@Top/Bolt-2@Sub".
                wTEST3 = LevelPart(0)
                For j = 1 To wLevel - 1
                    wTEST2 = wTEST2 + LevelPart(j) + "@" + wTEST3 + "/"
                    work2 = InStrRev(LevelPart(j), "-")
                    If work2 > 0 Then wTEST3 = Microsoft.VisualBasic.Left(LevelPart(j), work2 - 1)
                Next
                wTEST2 = wTEST2 + sform2.ListView1.Items(i).SubItems(6).Text + "@" + wTEST3
            End If

            ' Append is False, so this selection replaces the previous one, and object 1 below is
            ' this row's component.
            INTok = swModel.Extension.SelectByID2(wTEST2, "COMPONENT", 0#, 0#, 0#, False, 0, Nothing, 0)

            wEditOwnerComp = swSelMgr.GetSelectedObject6(1, 0)
            ' If nothing was selected, the row keeps whatever column 4 already holds.
            If wEditOwnerComp Is Nothing Then Continue For
            If wEditOwnerComp.Visible = 0 Then
                sform2.ListView1.Items(i).SubItems(4).Text = "非表示"
            Else
                ' A suppressed component (state 0) is shown as hidden even when its Visible flag
                ' is set.
                If wEditOwnerComp.GetSuppression = 0 Then
                    sform2.ListView1.Items(i).SubItems(4).Text = "非表示"
                Else
                    sform2.ListView1.Items(i).SubItems(4).Text = "表示"

                End If
            End If

        Next


    End Sub

    ''' <summary>
    ''' Orders vntComp, the components at indexes 0 to idx, by the order of their Reference or
    ''' SplitReference features in sldDoc2's feature tree, and collects them into vntComp2.
    ''' Components that never meet a matching feature are left out.
    ''' </summary>
    Private Sub subSetJun(ByVal sldDoc2 As ModelDoc2, ByRef vntComp As Object, ByRef vntComp2 As Object, ByRef idx As Integer)
        Dim swFeat As SolidWorks.Interop.sldworks.Feature
        Dim strType As String
        Dim lngDelim As Short
        Dim recCounter As Short
        Dim strComp2 As String
        Dim k As Short

        swFeat = sldDoc2.FirstFeature
        recCounter = 0

        strType = swFeat.GetTypeName2
        ' If the first feature is itself a Reference, nothing is scanned and vntComp2 keeps its
        ' prior value.
        If UCase(strType) <> "REFERENCE" Then
            Do
                swFeat = swFeat.GetNextFeature
                If swFeat Is Nothing Then Exit Do
                strType = swFeat.GetTypeName2
                If UCase(strType) = "REFERENCE" Or UCase(strType) = "SPLITREFERENCE" Then
                    For k = 0 To idx
                        ' Matches only on the part of the component name after its last "/", for
                        ' example "Sub-1/Bolt-2" to "Bolt-2", since the feature name lacks the
                        ' parent path.
                        lngDelim = InStrRev(vntComp(k).name, "/")
                        If lngDelim = 0 Then
                            strComp2 = vntComp(k).name
                        Else
                            strComp2 = vntComp(k).name
                            strComp2 = Right(strComp2, Len(vntComp(k).name) - lngDelim)
                        End If
                        If strComp2 = swFeat.Name Then
                            If recCounter = 0 Then
                                ReDim vntComp2(0)
                            Else
                                ReDim Preserve vntComp2(recCounter)
                            End If
                            vntComp2(recCounter) = vntComp(k)
                            recCounter = recCounter + 1
                            ' Continue Do leaves the For loop and moves on to the next feature
                            ' once a match is stored.
                            Continue Do
                        End If
                    Next k
                    ' The first Reference feature with no matching component ends the whole scan.
                    Exit Do
                End If
            Loop
        End If


    End Sub


End Module
