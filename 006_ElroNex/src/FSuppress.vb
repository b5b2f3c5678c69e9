' Applies a suppression or visibility change to the components checked in the F_CBlist list view,
' then writes each component's resulting state back into its row. Rows are scanned in order. Each
' assembly row stores its name in LevelPart at its hierarchy level, and each checked row builds a
' component path from the names stored for the levels above it. That path is selected in the
' active SolidWorks document. The selected component gets the state chosen by the option buttons,
' and the state read back from it updates column 3 or 4 of the row. Parent assembly rows must
' therefore come before their children, and LevelPart(0) must already hold the root assembly name.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swconst

Friend Class FSuppress
    Inherits System.Windows.Forms.Form

    '----------------------------------------------------------------------------------------------------

    '【名称】状態切替
    '【機能】選択された部品の状態切替

    '----------------------------------------------------------------------------------------------------


    'Opt01	抑制
    'Opt02	ライトウェイト/抑制解除
    'Opt03	ライトウェイト
    'Opt04	非表示
    'Opt05	表示

    Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
        ' Leaves DialogResult1 unchanged, unlike the OK handler, which sets it to True before
        ' closing.
        Me.Close()
    End Sub


    Private Sub Cmd_OK_Click(ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) _
                        Handles Cmd_OK.Click
        Dim bret As Boolean
        Dim i As Integer
        Dim j As Integer
        Dim kk As Integer
        Dim chk As Integer
        Dim slasm As String
        Dim slkari As String
        Dim slRoot As String


        Dim swModel As ModelDoc2
        Dim swSelMgr As SelectionMgr
        Dim swComp As Component2
        Dim lSupp As Long

        swModel = swApplication.ActiveDoc
        swSelMgr = swModel.SelectionManager

        For i = 0 To F_CBlist.ListView1.Items.Count - 1
            ' Column 1 holds the row's hierarchy level and column 6 its component name.
            j = Int(F_CBlist.ListView1.Items(i).SubItems(1).Text)

            '[[第二引数：階層] + [第三引数：@次第二引数：アセンブリ名]]

            If UCase(Strings.Right(F_CBlist.ListView1.Items(i).Text, 7)) = ".SLDASM" Then
                '選択対象がアセンブリの場合
                slasm = F_CBlist.ListView1.Items(i).SubItems(6).Text
                ' An assembly row records its name at its own level, so deeper rows listed after
                ' it can build their paths from it.
                LevelPart(j) = slasm
            End If

            If F_CBlist.ListView1.Items(i).Checked = True Then

                '指定階層のアセンブリ名を取得
                If j = 1 Then
                    '第1階層の場合
                    slkari = F_CBlist.ListView1.Items(i).SubItems(6).Text & "@" & LevelPart(0)
                Else
                    'ROOTアセンブリ取得
                    slkari = ""
                    slRoot = LevelPart(0)
                    ' Example: LevelPart(0)="Top", LevelPart(1)="SubA-1", j=2, component "Part-1"
                    ' gives "SubA-1@Top/" and then slRoot "SubA", so the result is
                    ' "SubA-1@Top/Part-1@SubA".
                    For kk = 1 To (j - 1)
                        slkari = slkari & LevelPart(kk) & "@" & slRoot & "/"
                        ' The instance name is cut at its last hyphen to give the assembly name
                        ' that qualifies the next level; without a hyphen, the previous slRoot is
                        ' kept.
                        chk = InStrRev(LevelPart(kk), "-")
                        If chk > 0 Then
                            slRoot = Strings.Left(LevelPart(kk), chk - 1)

                        End If
                    Next kk
                    slkari = slkari & F_CBlist.ListView1.Items(i).SubItems(6).Text & "@" & slRoot
                End If

                ' With Append False, this selection replaces earlier ones, so index 1 below refers
                ' to it; bret is not checked.
                bret = swModel.Extension.SelectByID2(slkari, "COMPONENT", 0, 0, 0, False, 0, Nothing, 0)

                '処理対象のコンポーネント選択
                swComp = swSelMgr.GetSelectedObject6(1, 0)


                If Not swComp Is Nothing Then

                    If Opt01.Checked = True Then            '抑制
                        swComp.SetSuppression2(swComponentSuppressionState_e.swComponentSuppressed)

                    ElseIf Opt02.Checked = True Then        'ライトウェイト/抑制解除
                        swComp.SetSuppression2(swComponentSuppressionState_e.swComponentFullyResolved)

                    ElseIf Opt03.Checked = True Then        'ライトウェイト
                        ' Sets lightweight first, then fully lightweight.
                        swComp.SetSuppression2(swComponentSuppressionState_e.swComponentLightweight)
                        swComp.SetSuppression2(swComponentSuppressionState_e.swComponentFullyLightweight)
                    ElseIf Opt04.Checked = True Then        '非表示
                        swComp.Visible = swComponentVisibilityState_e.swComponentHidden
                    Else                                    '表示
                        swComp.Visible = True
                    End If

                    ' Visibility options update column 4, and a suppressed component is shown as
                    ' hidden even if it is visible. Suppression options update column 3 from the
                    ' state read back rather than the state requested.
                    If Opt04.Checked = True Or Opt05.Checked = True Then
                        If swComp.Visible = swComponentVisibilityState_e.swComponentHidden Then
                            F_CBlist.ListView1.Items(i).SubItems(4).Text = "非表示"
                        Else
                            If swComp.GetSuppression = swComponentSuppressionState_e.swComponentSuppressed Then
                                F_CBlist.ListView1.Items(i).SubItems(4).Text = "非表示"
                            Else
                                F_CBlist.ListView1.Items(i).SubItems(4).Text = "表示"
                            End If

                        End If
                    Else
                        lSupp = swComp.GetSuppression
                        ' A state outside these cases leaves column 3 unchanged.
                        Select Case lSupp

                            Case swComponentSuppressionState_e.swComponentFullyLightweight '完全にライトウェイト 4
                                F_CBlist.ListView1.Items(i).SubItems(3).Text = "完全にライトウェイト"

                            Case swComponentSuppressionState_e.swComponentLightweight       'ライトウェイト 1  
                                F_CBlist.ListView1.Items(i).SubItems(3).Text = "ライトウェイト"

                            Case swComponentSuppressionState_e.swComponentSuppressed        '抑制 0
                                F_CBlist.ListView1.Items(i).SubItems(3).Text = "抑制"

                            Case swComponentSuppressionState_e.swComponentFullyResolved     '完全に解体　2
                                F_CBlist.ListView1.Items(i).SubItems(3).Text = "完全に解体"

                            Case swComponentSuppressionState_e.swComponentResolved          '解体　3
                                F_CBlist.ListView1.Items(i).SubItems(3).Text = "解体"

                        End Select

                    End If
                End If
            End If
        Next

        '処理実行
        DialogResult1 = True            '"OK"
        Me.Close()
    End Sub

End Class
