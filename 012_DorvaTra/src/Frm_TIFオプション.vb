' Enables or disables the merge options with the merge checkbox, and sets a shared load flag when
' the form loads. FileCheck walks the main form's list and builds each output path from the item's
' own folder or the common folder. If any output already exists, it asks once whether to overwrite
' all of them.
Option Strict Off
Option Explicit On
Partial Friend Class Frm_TIFオプション
    Inherits System.Windows.Forms.Form

    Private Sub Ch_Merge_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Ch_Merge.CheckStateChanged

        ' Only Unchecked disables both controls; Checked and Indeterminate enable them.
        If Ch_Merge.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            MDist.Enabled = False
            Ch_hq.Enabled = False
        Else
            MDist.Enabled = True
            Ch_hq.Enabled = True
        End If

    End Sub
    Private Sub Frm_TIFオプション_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        g_LoadSW = True
    End Sub

    Function FileCheck(ByVal ChkStyle As String) As Boolean

        Dim flName As String
        Dim flPath As String
        Dim DeskDir As String
        Dim PathName As String
        Dim OKCount As Integer
        Dim Pos As Integer

        OKCount = GetIniInfo.Frm_Main.ListView1.Items.Count

        For cnt As Integer = 0 To OKCount - 1

            DeskDir = GetIniInfo.Frm_Main.ListView1.Items(cnt).Text
            ' With SaveCheck on, an item whose second column is blank falls back to the common
            ' folder in Text1.
            If GetIniInfo.Frm_Main.SaveCheck.Checked = True Then
                flPath = GetIniInfo.Frm_Main.ListView1.Items(cnt).SubItems(1).Text
                If flPath = "" Then flPath = GetIniInfo.Frm_Main.Text1.Text
            Else
                flPath = GetIniInfo.Frm_Main.Text1.Text
            End If

            ' Ensures flPath ends with exactly one appended backslash before the file name is
            ' joined.
            If Microsoft.VisualBasic.Right(flPath, 1) = "\" Then
                PathName = Microsoft.VisualBasic.Left(flPath, Len(flPath) - 1)
            Else
                PathName = flPath
                flPath = flPath & "\"
            End If

            ' The last dot is used, so "a.b.SLDDRW" gives "a.b"; a name without a dot is used whole.
            Pos = InStrRev(DeskDir, ".")
            ' For "abc", Pos becomes 4 and flName is "abc".
            If Pos = 0 Then Pos = Len(DeskDir) + 1
            flName = Microsoft.VisualBasic.Left(DeskDir, Pos - 1)

            ' ChkStyle is appended straight after the dot-less base name, so "a.b.SLDDRW" with
            ' ".tif" tests "a.b.tif".
            If Dir(flPath & flName & ChkStyle) <> "" Then

                Select Case MessageBox.Show("変換先に同名ファイルが存在します。全て上書きしますか？", "上書き確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)

                    Case DialogResult.OK
                        ' OK approves overwriting every file, so the remaining items are not
                        ' checked.
                        Exit For

                    Case DialogResult.Cancel
                        MessageBox.Show("変換を中止しました。", "確認", MessageBoxButtons.OK)
                        Return False
                End Select

            End If

        Next

        ' Also reached when nothing clashes or the list is empty.
        Return True

    End Function

End Class
