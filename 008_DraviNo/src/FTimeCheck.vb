' Records the current local time and the Ck_KeIZoku check box as registry values "03" and "04",
' then closes the form.
Imports Microsoft.Win32

Public Class FTimeCheck

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim RegFrm As RegistryKey

        RegFrm = Registry.CurrentUser.OpenSubKey("Software\CKIT\BTKIT0010100SWCK2010", True)
        ' Quoted separators keep / and : literal whatever the culture's date and time separators
        ' are.
        RegFrm.SetValue("03", Format(My.Computer.Clock.LocalTime, "yyyy'/'MM'/'dd HH':'mm':'ss"))
        If Ck_KeIZoku.Checked Then
            RegFrm.SetValue("04", "1")
        Else
            RegFrm.SetValue("04", "0")
        End If

        Me.Close()
    End Sub


End Class
