''' <summary>
''' A dialog that returns its result through the shared g_Kosa: -1 on cancel or on closing without
''' choosing, a validated 0–100 rate from one button, or 200 from another. The slider and the text
''' box mirror each other.
''' </summary>
Public Class frmUserKosa2

    Private Sub Dialog1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'オンロード時
        g_Kosa = -1
        slider1.Value = 50
        TKSR.Text = slider1.Value '公差率初期表示
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        'キャンセルボタン押下時
        g_Kosa = -1
        Me.Close()
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        '加工寸法ボタン押下時
        If IsNumeric(TKSR.Text) Then
            ' Int rounds down, so "42.7" gives 42 and "-0.5" gives -1, which the range check then
            ' rejects.
            g_Kosa = Int(TKSR.Text)
            If g_Kosa >= 0 And g_Kosa <= 100 Then
                Me.Close()
            Else
                MsgBox("公差率入力が正しくありません", , "エラー")
            End If
        Else
            MsgBox("公差率入力が正しくありません", , "エラー")
        End If
    End Sub

    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        '設計寸法ボタン押下時
        g_Kosa = 200
        Me.Close()
    End Sub

    Private Sub slider1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles slider1.Scroll

        '公差バー スクロール時
        TKSR.Text = slider1.Value
    End Sub

    Private Sub TKSR_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TKSR.TextChanged
        If TKSR.Text <> "" Then
            If Not (IsNumeric(TKSR.Text)) Then TKSR.Text = "50"
            If Val(TKSR.Text) >= 0 And Val(TKSR.Text) <= 100 Then
                slider1.Value = Val(TKSR.Text)
            Else
                slider1.Value = 50
            End If
            ' Writing the slider's value back normalises the text, so "042" becomes "42".
            TKSR.Text = slider1.Value
        End If
        
    End Sub
End Class
