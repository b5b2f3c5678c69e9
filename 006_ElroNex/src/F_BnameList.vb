' Shows a list of names and returns the pick through strBlistSel: the selected item on OK or
' double-click, or an empty string on cancel.
Imports System.Windows.Forms

Public Class F_BnameList

    Private Sub Command10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command10.Click
        '選択解除
        strBlistSel = ""
        Me.Close()
    End Sub

    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
        strBlistSel = LB_Bname.SelectedItem
        Me.Close()
    End Sub

    Private Sub LB_Bname_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LB_Bname.MouseDoubleClick
        strBlistSel = LB_Bname.SelectedItem
        Me.Close()
    End Sub
End Class
