' Lists the components of the active SolidWorks assembly with checkboxes and acts on the checked
' rows. A name search checks and colours the matching rows. Replace, suppress and configuration
' run in other dialogs, which get this form through the shared F_CBlist. Delete runs here, and
' selecting rows selects the same components in SolidWorks. Rows carry the file name in Text, the
' level in column 1 and the instance name in column 6, and component paths are rebuilt from the
' shared LevelPart array as the rows are walked top to bottom; Part_Syutoku reloads the list after
' changes.
Imports SolidWorks.Interop.sldworks

Public Class F_BList

    Private Sub Cmd_Canvel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Canvel.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Opens the replace dialog once, however many rows are checked, because the loop exits after
    ''' the first checked row.
    ''' </summary>
    Private Sub Cmd_Tikan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Tikan.Click
        Dim Ftikan As New FReplace
        Dim Check As Boolean
        Dim i As Integer

        With ListView1
            For i = 0 To .Items.Count - 1
                If .Items(i).Checked Then
                    Check = True
                    F_CBlist = Me         '処理終了後に　戻る為　
                    Ftikan.ShowDialog()
                    ' DialogResult1 is a shared flag, not this form's DialogResult; the list is
                    ' reloaded only when it is set.
                    If DialogResult1 Then
                        Part_Syutoku()
                    End If

                    Exit For
                End If

            Next
        End With
        If Check = False Then
            Dim KB As Object
            KB = MsgBox("選択されている構成部品はありません。", , "構成編集ツール")
        End If
    End Sub
    ''' <summary>
    ''' Deletes every checked component from the active document after one confirmation, rebuilding
    ''' after each deletion and reloading the list at the end.
    ''' </summary>
    Private Sub Cmd_Sakujyo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Sakujyo.Click
        Dim first_flg As Boolean = True
        Dim ret As Boolean
        Dim Rowid, StrLevel, ix, rowcount As Integer
        Dim SwModel As ModelDoc2
        Dim MsgBoxReturn As Object
        Dim stBpart As String

        Dim SwComp As Component2


        Dim ic_flg As Boolean                                           'ｲﾝｽﾀﾝｽ含む親にチェックアリ判定
        Dim SwSelmgr As SelectionMgr

        Dim CL_Strlevel As String = ""
        Dim ss_BpartB As String
        Dim ck_level As Integer

        ' With this in force a failing SolidWorks call does not stop the handler; execution goes
        ' on at the next statement.
        On Error Resume Next
        SwModel = swApplication.ActiveDoc

        SwSelmgr = SwModel.SelectionManager()

        ' The count is taken once and the list is not reloaded until the end, so row indexes stay
        ' valid while components are deleted.
        rowcount = ListView1.Items.Count

        '------------------------------------------------------------------------------------------
        '　　　　１．ｲﾝｽﾀﾝｽﾁｪｯｸ　＆　部品必須チェック
        '------------------------------------------------------------------------------------------
        Rowid = 0
        ic_flg = False
        ' Stops before any confirmation or deletion when no row is checked.
        Do While Rowid < rowcount
            If ListView1.Items(Rowid).Checked = True Then
                ic_flg = True
                Exit Do
            End If
            Rowid = Rowid + 1
        Loop
        If ic_flg = False Then
            MsgBoxReturn = MsgBox("選択されている構成部品はありません。", , "構成編集ツール")
            Exit Sub
        End If

        '------------------------------------------------------------------------------------------
        Rowid = 0
        Do While Rowid < rowcount
            StrLevel = (Int(ListView1.Items.Item(Rowid).SubItems(1).Text))
            '２．PartFileNameにASM形式ファイルがある場合の処理（選択されていない場合を含む）
            If UCase(Microsoft.VisualBasic.Right(ListView1.Items(Rowid).Text, 7)) = ".SLDASM" Then
                stBpart = (ListView1.Items(Rowid).SubItems(6).Text)
                LevelPart(StrLevel) = stBpart
            End If

            '３－２.削除実行　ご選択されている場合
            '２の結果に寄らず処理実行
            If ListView1.Items(Rowid).Checked = True Then
                ' The question is asked at the first checked row, before anything is deleted, so
                ' answering No leaves the model unchanged.
                If first_flg Then
                    MsgBoxReturn = MsgBox("選択部品削除を実行します。よろしいいですか？", MsgBoxStyle.YesNo, "削除実行確認")
                    If MsgBoxReturn = MsgBoxResult.No Then
                        Exit Sub
                    End If
                    first_flg = False
                End If

                Dim SwParentModel As ModelDoc2
                ' Builds the full selection path. Example: LevelPart(0)="TOP",
                ' LevelPart(1)="SUB1-1", LevelPart(2)="SUB2-1", a level 3 row "PRT-1" gives
                ' "SUB1-1@TOP/SUB2-1@SUB1/PRT-1@SUB2".
                If StrLevel = 1 Then
                    ss_BpartB = ListView1.Items(Rowid).SubItems(6).Text & "@" & LevelPart(0)

                Else
                    ss_BpartB = ""
                    CL_Strlevel = LevelPart(0)
                    For ck_level = 1 To StrLevel - 1
                        ss_BpartB = ss_BpartB & LevelPart(ck_level) & "@" & CL_Strlevel & "/"

                        ' The owning assembly's name is the instance name cut at its last hyphen;
                        ' without a hyphen the previous name is kept.
                        ix = InStrRev(LevelPart(ck_level), "-")
                        If ix > 0 Then
                            CL_Strlevel = Microsoft.VisualBasic.Left(LevelPart(ck_level), ix - 1)
                        End If
                    Next

                    ss_BpartB = ss_BpartB & ListView1.Items(Rowid).SubItems(6).Text & "@" & CL_Strlevel

                End If

                ' Selecting in the top document with Append False replaces the current selection
                ' and resolves the component; GetSelectedObject6 uses a 1-based index.
                ret = SwModel.Extension.SelectByID2(ss_BpartB, "COMPONENT", 0, 0, 0, False, 0, Nothing, 0)
                SwComp = SwSelmgr.GetSelectedObject6(1, 0)
                ' Rowid is advanced here because Continue Do skips the increment at the end of the
                ' loop.
                If SwComp Is Nothing Then Rowid = Rowid + 1 : Continue Do

                ret = SwComp.Select2(False, 1)

                ' Nested components are deleted inside their parent's document, selected there by
                ' the short name "instance@parent" instead of the full path.
                If StrLevel > 1 Then
                    SwComp = SwComp.GetParent()
                    SwParentModel = SwComp.GetModelDoc2()
                    ss_BpartB = ListView1.Items(Rowid).SubItems(6).Text & "@" & CL_Strlevel
                    ret = False
                    ret = SwParentModel.Extension.SelectByID2(ss_BpartB, "COMPONENT", 0, 0, 0, False, 0, Nothing, 0)

                    If ret Then
                        SwParentModel.EditDelete()
                    End If
                Else
                    ret = False

                    ret = SwModel.Extension.SelectByID2(ss_BpartB, "COMPONENT", 0, 0, 0, False, 0, Nothing, 0)

                    If ret Then
                        SwModel.EditDelete()
                    End If
                End If
                ' Rebuilding after each deletion is followed by a final rebuild before the list is
                ' reloaded.
                SwModel.EditRebuild3()
            End If
            Rowid = Rowid + 1
        Loop
        SwModel.EditRebuild3()
        Part_Syutoku()

    End Sub
    ''' <summary>
    ''' Opens the suppress dialog for the checked rows, then reloads the list only if a row was
    ''' checked and DialogResult1 was set.
    ''' </summary>
    Private Sub Cmd_Kirikae_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Kirikae.Click
        Dim Fsup_Cng As New FSuppress
        Dim Check As Boolean
        Dim i As Integer
        With ListView1
            For i = 0 To .Items.Count - 1
                If .Items(i).Checked Then
                    Check = True
                    F_CBlist = Me
                    Fsup_Cng.ShowDialog()
                    Exit For
                End If
            Next
        End With
        If Check = False Then
            Dim KB As Object
            KB = MsgBox("選択されている構成部品はありません。", , "構成編集ツール")
        ElseIf DialogResult1 Then
            Part_Syutoku()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Combo_set fills the configuration dialog before it is shown; the list is not reloaded
    ''' afterwards.
    ''' </summary>
    Private Sub Cmd_Config_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Config.Click
        Dim FConfig As New FConfig
        Dim Check As Boolean
        Dim i As Integer
        With ListView1
            For i = 0 To .Items.Count - 1
                If .Items(i).Checked Then
                    Check = True
                    F_CBlist = Me
                    FConfig.Combo_set()
                    FConfig.ShowDialog()
                    Exit For
                End If
            Next
        End With
        If Check = False Then
            Dim KB As Object
            KB = MsgBox("選択されている構成部品はありません。", , "構成編集ツール")

        End If
    End Sub
    ''' <summary>
    ''' Fills the name picker from strBlist; the search text changes only when strBlistSel is
    ''' non-empty after the picker closes.
    ''' </summary>
    Private Sub Cmd_Sansyo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Sansyo.Click
        Dim FBName As New F_BnameList
        Dim i As Integer
        For i = 0 To UBound(strBlist, 1)
            FBName.LB_Bname.Items.Add(strBlist(i))
        Next
        FBName.ShowDialog()
        If strBlistSel <> "" Then
            Text_BName.Text = strBlistSel
        End If
    End Sub

    ''' <summary>
    ''' Checks and colours DodgerBlue the rows whose names match the search text, unchecking the
    ''' rest; each checked option runs its own test on every row.
    ''' </summary>
    Private Sub Cmd_Kernsaku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Kernsaku.Click
        Dim StrBpart As String
        Dim i, inst As Integer
        With ListView1
            For i = 0 To .Items.Count - 1
                ' Drops the 7-character extension, e.g. "ABC-01.SLDPRT" becomes "ABC-01", for the
                ' equal, start and end tests.
                StrBpart = Microsoft.VisualBasic.Left(ListView1.Items(i).Text, Len(ListView1.Items(i).Text) - 7)
                If Opt_equal.Checked = True Then
                    If StrBpart = Text_BName.Text Then
                        ListView1.Items(i).Checked = True
                        ListView1.Items(i).ForeColor = Color.DodgerBlue
                    Else
                        ListView1.Items(i).Checked = False
                        ListView1.Items(i).ForeColor = Color.Black
                    End If
                Else                        'Ver101 追加
                    ' In the other modes an empty search text ends the loop, so every row keeps
                    ' its current check state.
                    If Text_BName.Text = "" Then '表示テキストＢＯＸが空のとき
                        Exit For
                    End If
                End If

                If Opt_Start.Checked = True Then
                    ' Prefix test: "ABC" matches "ABC-01" because InStr returns 1.
                    inst = InStr(StrBpart, Text_BName.Text)
                    If inst = 1 Then
                        ListView1.Items(i).Checked = True
                        ListView1.Items(i).ForeColor = Color.DodgerBlue
                    Else
                        ListView1.Items(i).Checked = False
                        ListView1.Items(i).ForeColor = Color.Black
                    End If
                End If

                If Opt_End.Checked = True Then
                    ' A name shorter than the search text cannot end with it, so the row is
                    ' unchecked without comparing.
                    If Len(StrBpart) >= Len(Text_BName.Text) Then
                        If (Microsoft.VisualBasic.Right(StrBpart, Len(Text_BName.Text))) = Text_BName.Text Then
                            ListView1.Items(i).Checked = True
                            ListView1.Items(i).ForeColor = Color.DodgerBlue
                        Else
                            ListView1.Items(i).Checked = False
                            ListView1.Items(i).ForeColor = Color.Black
                        End If
                    Else
                        ListView1.Items(i).Checked = False
                        ListView1.Items(i).ForeColor = Color.Black
                    End If

                End If
                If Opt_include.Checked = True Then
                    ' This test uses the full text with its extension, so for example ".SLD"
                    ' matches every row.
                    inst = InStr(ListView1.Items(i).Text, Text_BName.Text)
                    If inst > 0 Then
                        ListView1.Items(i).Checked = True
                        ListView1.Items(i).ForeColor = Color.DodgerBlue
                    Else
                        ListView1.Items(i).Checked = False
                        ListView1.Items(i).ForeColor = Color.Black
                    End If
                End If
            Next
        End With
    End Sub

    Private Sub F_BList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Checkboxes hold the row choice that the action buttons read, which differs from the
        ' highlighted selection.
        ListView1.CheckBoxes = True
        Text_BName.Text = ""
    End Sub

    ''' <summary>
    ''' Mirrors the list selection in SolidWorks by building the same path strings as the delete
    ''' handler and selecting all of them together.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim ix As Integer
        Dim Selected_parts() As String
        Dim strBpart As String
        Dim StrLevel As Integer
        Dim Strblevel As String
        Dim swModel As ModelDoc2
        Dim flg As Boolean

        On Error Resume Next
        'ListviewによるSwフィーチャーツリー選択動作
        If ListView1.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        Dim SLI As System.Windows.Forms.ListView.SelectedListViewItemCollection = ListView1.SelectedItems
        'SW前処理
        swModel = swApplication.ActiveDoc
        Selected_parts = Nothing
        StrBpart = ""
        StrLevel = 0
        k = 0
        Strblevel = ""
        flg = False
        i = 0
        ' All rows are walked, not only the selected ones, so LevelPart holds the parents of each
        ' selected row when its path is built.
        For i = 0 To (ListView1.Items.Count - 1)
            StrLevel = (Int(ListView1.Items.Item(i).SubItems(1).Text))
            '２．PartFileNameにASM形式ファイルがある場合の処理（選択されていない場合を含む）
            If UCase(Microsoft.VisualBasic.Right(ListView1.Items(i).Text, 7)) = ".SLDASM" Then
                StrBpart = (ListView1.Items(i).SubItems(6).Text)
                LevelPart(StrLevel) = StrBpart
            End If
            For Each LV As System.Windows.Forms.ListViewItem In SLI
                If i = LV.Index Then
                    ' The array grows by one per selected row, so its order follows the list
                    ' order.
                    ReDim Preserve Selected_parts(k)
                    If StrLevel = 1 Then
                        Selected_parts(k) = ListView1.Items(i).SubItems(6).Text & "@" & LevelPart(0)
                    Else
                        Strblevel = LevelPart(0)
                        For j = 1 To StrLevel - 1
                            Selected_parts(k) = Selected_parts(k) & LevelPart(j) & "@" & Strblevel & "/"
                            ix = InStrRev(LevelPart(j), "-")
                            If ix > 0 Then
                                Strblevel = Microsoft.VisualBasic.Left(LevelPart(j), ix - 1)
                            End If
                        Next
                        Selected_parts(k) = Selected_parts(k) & ListView1.Items(i).SubItems(6).Text & "@" & Strblevel
                    End If
                    k = k + 1
                    Exit For
                End If
            Next
        Next
        'SWの選択をクリア
        swModel.ClearSelection2(True)
        '選択トレースやSWチェックは１つの配列で処理
        For i = 0 To UBound(Selected_parts)
            ' Append is True here, so every selected row adds to the selection that was cleared
            ' just before.
            flg = swModel.Extension.SelectByID2(Selected_parts(i), "COMPONENT", 0.0, 0.0, 0.0, True, 0, Nothing, 0)
        Next
    End Sub
End Class
