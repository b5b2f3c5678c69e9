' A settings dialog that writes one slot of the GetIniInfo arrays, chosen by the number in SSW,
' from its option buttons, check box and UpDown1 when OK is pressed; Cancel closes without writing
' anything.
Option Explicit On

Public Class FrmPrSyosai

    Private Sub cmd__Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd__Cancel.Click

        Close()

    End Sub

    ''' <summary>
    ''' UpDown1 is only editable while Opt_Scl2 is chosen, which OK saves as HFit "1".
    ''' </summary>
    Private Sub Opt_Scl1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Opt_Scl1.CheckedChanged
        UpDown1.Enabled = False
    End Sub

    Private Sub Opt_Scl2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Opt_Scl2.CheckedChanged
        UpDown1.Enabled = True
    End Sub

    Private Sub cmd_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_OK.Click
        Dim IX As Integer
        ' SSW must hold a number that is a valid index; Int rounds down, so "2.7" gives 2.
        IX = Int(SSW.Text)
        If Opt_Scl1.Checked = True Then
            GetIniInfo.HFit(IX) = "0"
        Else
            GetIniInfo.HFit(IX) = "1"
        End If
        ' Saved even while UpDown1 is disabled.
        GetIniInfo.HScale(IX) = UpDown1.Value
        If Opt_Color1.Checked = True Then
            GetIniInfo.HColor(IX) = "0"
        ElseIf Opt_Color2.Checked = True Then
            GetIniInfo.HColor(IX) = "1"
        Else
            GetIniInfo.HColor(IX) = "2"
        End If
        If CB_HQ.Checked = True Then
            GetIniInfo.HHq(IX) = "1"
        Else
            GetIniInfo.HHq(IX) = "0"
        End If

        Close()

    End Sub

    Private Sub FrmPrSyosai_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
