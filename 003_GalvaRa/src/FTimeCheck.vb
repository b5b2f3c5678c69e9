' Stores the current local time as value 03 of the kit's key under HKEY_CURRENT_USER, sets 04 to
' "1" or "0" from the Ck_KeIZoku checkbox, then closes the form.
Imports Microsoft.Win32
Public Class FTimeCheck

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim reg As RegistryKey

        reg = Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010", True)

        reg.SetValue("03", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))

        If Ck_KeIZoku.Checked Then
            reg.SetValue("04", "1")
        Else
            reg.SetValue("04", "0")
        End If

        Me.Close()
    End Sub
End Class
