''' <summary>
''' When Button1 is clicked, opens a current-user registry key for writing and stores the local time
''' as value 03, formatted year/month/day hours:minutes:seconds. It stores "1" or "0" from the
''' Ck_KeIZoku check box as value 04, then closes the form.
''' </summary>
Public Class FTimeCheck

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim regkey As Microsoft.Win32.RegistryKey

        regkey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey( _
                           "Software\CKIT\BTKIT0010100SWCK2010", True)

        'レジストリへの書き込み
        regkey.SetValue("03", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
        If Ck_KeIZoku.Checked = True Then
            regkey.SetValue("04", "1")
        Else
            regkey.SetValue("04", "0")

        End If

        Me.Close()



    End Sub

End Class
