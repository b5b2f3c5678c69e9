' Saves the current local time as value 03 under the product's registry key and the Ck_KeIZoku
' checkbox as value 04 ("1" or "0"), then closes the form.
Imports Microsoft.Win32
Public Class FTimeCheck

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim RegKeys001 As RegistryKey
        RegKeys001 = Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010", True)
        RegKeys001.SetValue("03", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
        If Ck_KeIZoku.Checked Then
            RegKeys001.SetValue("04", "1")
        Else
            RegKeys001.SetValue("04", "0")
        End If
        Me.Close()
    End Sub

End Class
