''' <summary>
''' On button click, writes the local time to registry value "03" and the Ck_KeIZoku state as "1" or
''' "0" to value "04" under one current-user key, then closes the form.
''' </summary>
Public Class FTimeCheck

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim access As Microsoft.Win32.RegistryKey
        access = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010", True)

        access.SetValue("03", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
        If Ck_KeIZoku.Checked = True Then
            access.SetValue("04", "1")
        Else
            access.SetValue("04", "0")
        End If
        Me.Close()

    End Sub

End Class
