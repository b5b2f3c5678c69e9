' Parses the command string built by fncCsvOUT and, for the "V" menu, loads settings and data,
' then shows the property editing form. Main_Renamed relies on globals set beforehand, such as
' g_strCmnd, g_Load, g_MaxSW, g_Width and g_Height. It resets state through fncClear after the
' modal form closes.
Imports System.Windows.Forms
Module mdlStart
    Public wNEWfrmvf As frmPropertyEdit
    Private strAD(3) As String ''ファイル
    Public CheckSameV As Integer = 0
    Sub Main_Renamed()

        Dim strExt As String
        Dim i, intX As Short
        On Error GoTo Err_S
        Cursor.Current = Cursors.WaitCursor
        ' Splits off three "???"-separated fields: "part1.SLDPRT??????Default???VP" gives
        ' "part1.SLDPRT", "" and "Default", leaving "VP". With fewer separators Left fails, and
        ' control jumps to Err_S.
        For i = 0 To 2
            intX = InStr(g_strCmnd, "???")
            strAD(i) = Left(g_strCmnd, intX - 1)
            g_strCmnd = Mid(g_strCmnd, intX + 3)
        Next

        g_Menu = g_strCmnd
        strExt = Left(g_Menu, 1)
        If strExt = "F" Then
        ElseIf strExt = "V" Then
            '初期値のらセット
            If fncGetINICompAtt() = False Then Exit Sub
            '出力先
            Call subGetINIOutput()
            If subGetData(strAD(0), strAD(1), strAD(2)) = False Then Exit Sub

            If g_Load = 0 Then
                wNEWfrmvf = New frmPropertyEdit
            End If
            Call subSetForm(wNEWfrmvf)
            G_EditCHK = True
            '画面に表示する****************************************
            If CheckSameV = 0 Then
                If G_INI_SAMENAME = "1" Then
                    ' Setting False and then True forces a change even when the box is already
                    ' checked, so a checked-state change is always raised.
                    wNEWfrmvf.CheckSame.Checked = False
                    wNEWfrmvf.CheckSame.Checked = True
                Else
                    wNEWfrmvf.CheckSame.Checked = False
                End If
            ElseIf CheckSameV = 1 Then
                wNEWfrmvf.CheckSame.Checked = False
                wNEWfrmvf.CheckSame.Checked = True
            Else
                wNEWfrmvf.CheckSame.Checked = False
            End If

            If g_MaxSW = "1" Then
                wNEWfrmvf.WindowState = FormWindowState.Maximized
            Else
                wNEWfrmvf.Height = g_Height
                wNEWfrmvf.Width = g_Width
            End If
            g_Show = True
            ' With g_Load nonzero, the existing form is reused and the routine returns before
            ' fncClear.
            If g_Load = 0 Then
                wNEWfrmvf.ShowDialog()
                G_EditCHK = False
            Else
                G_EditCHK = True
                Exit Sub
            End If

        End If
        fncClear()
        Exit Sub
Err_S:
        MsgBox(CStr(Err.Number) & "_" & Err.Description, MsgBoxStyle.Critical, "プロパティ編集")

    End Sub
End Module
