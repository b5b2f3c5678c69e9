' Runs when OK is pressed: stamps the current local time into value "03" under a per-user registry
' key, stores the checkbox state as "1" or "0" in value "04", then closes the form.
Imports Microsoft.Win32

Public Class FTimeCheck

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'ＯＫボタンをクリックし、レジストリを更新し、画面をクローズ

        'Key取得
        Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010", True)

        ' Quoting the separators keeps the slashes and colons literal whatever the locale.
        key.SetValue("03", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))

        '次回以降このメッセージを表示しない
        If Ck_KeIZoku.Checked = True Then
            key.SetValue("04", "1")
        Else
            key.SetValue("04", "0")
        End If

        Me.Close()

    End Sub

End Class
