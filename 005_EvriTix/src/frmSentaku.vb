' Shows a checklist of dimension names in ListView1 and, on execute, reselects only the checked
' ones in the active SolidWorks document, reporting the outcome through g_Hensu.g_Cancel. Both the
' execute and cancel buttons first run the same pass over every listed name before acting. Cancel
' also empties the list. Closing the form by any route then turns annotations or feature
' dimensions off again when g_Hensu records them as off.
Imports SolidWorks.Interop.swconst

Public Class frmSentaku

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ListView1.CheckBoxes = True
        ' The flag defaults to cancelled, so closing the window without pressing either button is
        ' treated as a cancel.
        g_Hensu.g_Cancel = True

    End Sub

    '実行ボタン
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim sTarget As String
        Dim bRet As Boolean
        Dim swModel As SolidWorks.Interop.sldworks.ModelDoc2
        Dim i, MaxLine As Integer

        '選択スタックをクリア
        swModel = mKosa.swApplication.ActiveDoc
        i = 0
        MaxLine = ListView1.Items.Count
        ' The first column of every row is passed to SelectByID2 as a dimension name with Append
        ' True; a name that is not found returns False and is skipped.
        Do While i < MaxLine
            sTarget = ListView1.Items.Item(CInt(i.ToString)).SubItems(0).Text
            bRet = swModel.Extension.SelectByID2(sTarget, "DIMENSION", 0, 0, 0, True, 0, Nothing, 0)
            ' A second identical call runs only when the first one succeeded, as part of the pass
            ' that the comment above calls clearing the selection stack.
            If bRet Then
                sTarget = ListView1.Items.Item(CInt(i.ToString)).SubItems(0).Text
                bRet = swModel.Extension.SelectByID2(sTarget, "DIMENSION", 0, 0, 0, True, 0, Nothing, 0)
            End If
            i = i + 1
        Loop
        ' Only this path sets the flag to False, and the caller can read it after the form has
        ' closed.
        g_Hensu.g_Cancel = False

        '再選択
        i = 0
        Do While i < MaxLine
            ' Unchecked rows are skipped, so they stay in whatever state the pass above left them.
            If ListView1.Items(i).Checked = True Then
                sTarget = ListView1.Items.Item(CInt(i.ToString)).SubItems(0).Text
                bRet = swModel.Extension.SelectByID2(sTarget, "DIMENSION", 0, 0, 0, True, 0, Nothing, 0)
            End If
            i = i + 1
        Loop

        ' Closing raises FormClosed, which reapplies the recorded display settings.
        Me.Close()

    End Sub

    'キャンセルボタン
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim sTarget As String
        Dim bRet As Boolean
        Dim swModel As SolidWorks.Interop.sldworks.ModelDoc2
        Dim i, MaxLine As Integer

        '選択スタックをクリア
        swModel = mKosa.swApplication.ActiveDoc
        i = 0
        MaxLine = ListView1.Items.Count
        Do While i < MaxLine
            sTarget = ListView1.Items.Item(CInt(i.ToString)).SubItems(0).Text
            bRet = swModel.Extension.SelectByID2(sTarget, "DIMENSION", 0, 0, 0, True, 0, Nothing, 0)
            If bRet Then
                sTarget = ListView1.Items.Item(CInt(i.ToString)).SubItems(0).Text
                bRet = swModel.Extension.SelectByID2(sTarget, "DIMENSION", 0, 0, 0, True, 0, Nothing, 0)
            End If
            i = i + 1
        Loop
        'レポート表示を削除
        ListView1.Items.Clear()
        g_Hensu.g_Cancel = True 'キャンセル時、強制クリアの制御を行う

        Me.Close()

    End Sub


    '全選択
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim i As Integer = 0
        Dim MaxLine As Integer = ListView1.Items.Count
        i = 0
        ' Count is read once before the loop, and no rows are added or removed inside it, so the
        ' cached bound stays valid.
        Do While i < MaxLine
            ListView1.Items(i).Checked = True
            i = i + 1
        Loop
    End Sub

    '全解除
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim i As Integer = 0
        Dim MaxLine As Integer = ListView1.Items.Count
        i = 0
        Do While i < MaxLine
            ListView1.Items(i).Checked = False
            i = i + 1
        Loop
    End Sub

    '上部テキスト クリア（設計用ＣＦ上部テキスト ボタン）
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Clear.Click
        Call mKosa.AllClear()
    End Sub

    '表示設定の復元
    Private Sub frmSentaku_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim swModel As SolidWorks.Interop.sldworks.ModelDoc2

        ' Only toggles that g_Hensu records as off are touched; settings recorded as on are left
        ' as they are.
        swModel = mKosa.swApplication.ActiveDoc

        '注釈非表示
        If g_Hensu.g_DispAnn = False Then
            swModel.SetUserPreferenceToggle(swUserPreferenceToggle_e.swDisplayAnnotations, False)
        End If

        '寸法非表示
        If g_Hensu.g_DispDim = False Then
            swModel.SetUserPreferenceToggle(swUserPreferenceToggle_e.swDisplayFeatureDimensions, False)
        End If

    End Sub

End Class
