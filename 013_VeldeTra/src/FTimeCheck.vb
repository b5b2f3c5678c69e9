Imports Microsoft.Win32

Public Class FTimeCheck

    ''' <summary>
    ''' Writes the current time to value 03 and the checkbox state to 04 ("1" checked, "0"
    ''' otherwise) under the registry key that LicCheck reads, then closes the form.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim objReg As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010", True)

        '体験の起動日時書き込み
        objReg.SetValue("03", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
        If Ck_KeIZoku.Checked = True Then
            objReg.SetValue("04", "1")
        Else
            objReg.SetValue("04", "0")
        End If
        Me.Close()

    End Sub

End Class
