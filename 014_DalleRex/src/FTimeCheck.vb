' On Button1, stamps the current local time and the Ck_KeIZoku state into a current-user registry
' key, then closes the form.
Imports Microsoft.Win32
Public Class FTimeCheck

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010", True)

        ' Quoted separators stay literal whatever the culture, e.g. 2004/04/21 09:05:03.
        key.SetValue("03", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
        If Ck_KeIZoku.Checked = True Then
            key.SetValue("04", "1")
        Else
            key.SetValue("04", "0")
        End If

        Me.Close()
    End Sub
End Class
