''' <summary>
''' A dialog for six user-defined sheet sizes, each a width, a height and a combo-box value. On
''' load, each entry of GetIniInfo.PUserSIze is split into the six rows of text boxes and combos. On
''' OK, every non-blank width and height is checked before anything is saved. Each row is then
''' written back as a "W*H,combo" string to the "Print" section of SetDefault.ini and to the same
''' in-memory array, so the saving and loading formats must stay matched. Cancel closes without
''' saving anything.
''' </summary>
Public Class FrmUserSize

    Private Sub cmd__Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd__Cancel.Click

        ' Nothing is written to the ini file or to GetIniInfo here, so edits made in the dialog
        ' are discarded.
        Me.Close()

    End Sub

    Private Sub FrmUserSize_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'エラー処理をする
        On Error Resume Next
        For i = 0 To 5
            Dim tempStr As String = GetIniInfo.PUserSIze(i)
            ' The stored format is "W*H,combo". For example, "100*200,x" gives index 4, so the
            ' width is "100". The remainder "200,x" has a comma at 4, giving height "200" and
            ' combo "x". An entry with no "*" leaves the whole row unchanged.
            Dim index As Integer = InStr(tempStr, "*")
            If index > 0 Then
                Select Case i
                    Case 0
                        Me.TextW1.Text = Strings.Left(tempStr, index - 1)
                        tempStr = Strings.Right(tempStr, Len(tempStr) - index)

                        index = InStr(tempStr, ",")
                        If index > 0 Then
                            Me.TextH1.Text = Strings.Left(tempStr, index - 1)
                            Me.YSCombo1.Text = Strings.Right(tempStr, Len(tempStr) - index)
                        Else
                            Me.TextH1.Text = tempStr
                        End If
                    Case 1
                        Me.TextW2.Text = Strings.Left(tempStr, index - 1)
                        tempStr = Strings.Right(tempStr, Len(tempStr) - index)

                        index = InStr(tempStr, ",")
                        If index > 0 Then
                            Me.TextH2.Text = Strings.Left(tempStr, index - 1)
                            Me.YSCombo2.Text = Strings.Right(tempStr, Len(tempStr) - index)
                        Else
                            Me.TextH2.Text = tempStr
                        End If
                    Case 2
                        Me.TextW3.Text = Strings.Left(tempStr, index - 1)
                        tempStr = Strings.Right(tempStr, Len(tempStr) - index)

                        index = InStr(tempStr, ",")
                        If index > 0 Then
                            Me.TextH3.Text = Strings.Left(tempStr, index - 1)
                            Me.YSCombo3.Text = Strings.Right(tempStr, Len(tempStr) - index)
                        Else
                            Me.TextH3.Text = tempStr
                        End If
                    Case 3
                        Me.TextW4.Text = Strings.Left(tempStr, index - 1)
                        tempStr = Strings.Right(tempStr, Len(tempStr) - index)

                        index = InStr(tempStr, ",")
                        If index > 0 Then
                            Me.TextH4.Text = Strings.Left(tempStr, index - 1)
                            Me.YSCombo4.Text = Strings.Right(tempStr, Len(tempStr) - index)
                        Else
                            Me.TextH4.Text = tempStr
                        End If
                    Case 4
                        Me.TextW5.Text = Strings.Left(tempStr, index - 1)
                        tempStr = Strings.Right(tempStr, Len(tempStr) - index)

                        index = InStr(tempStr, ",")
                        If index > 0 Then
                            Me.TextH5.Text = Strings.Left(tempStr, index - 1)
                            Me.YSCombo5.Text = Strings.Right(tempStr, Len(tempStr) - index)
                        Else
                            Me.TextH5.Text = tempStr
                        End If
                    Case 5
                        Me.TextW6.Text = Strings.Left(tempStr, index - 1)
                        tempStr = Strings.Right(tempStr, Len(tempStr) - index)

                        index = InStr(tempStr, ",")
                        If index > 0 Then
                            Me.TextH6.Text = Strings.Left(tempStr, index - 1)
                            Me.YSCombo6.Text = Strings.Right(tempStr, Len(tempStr) - index)
                        Else
                            Me.TextH6.Text = tempStr
                        End If
                End Select
            End If
        Next


    End Sub

    Private Sub cmd_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_OK.Click

        ' These arrays let one loop handle all six rows. Bounds of 6 give slots 0 to 6, but only 0
        ' to 5 are filled and read.
        Dim TextW(6) As Object
        Dim TextH(6) As Object
        Dim YSCombo(6) As Object

        TextW(0) = Me.TextW1
        TextW(1) = Me.TextW2
        TextW(2) = Me.TextW3
        TextW(3) = Me.TextW4
        TextW(4) = Me.TextW5
        TextW(5) = Me.TextW6

        TextH(0) = Me.TextH1
        TextH(1) = Me.TextH2
        TextH(2) = Me.TextH3
        TextH(3) = Me.TextH4
        TextH(4) = Me.TextH5
        TextH(5) = Me.TextH6

        YSCombo(0) = Me.YSCombo1
        YSCombo(1) = Me.YSCombo2
        YSCombo(2) = Me.YSCombo3
        YSCombo(3) = Me.YSCombo4
        YSCombo(4) = Me.YSCombo5
        YSCombo(5) = Me.YSCombo6

        'チェック
        For i = 0 To 5
            ' A blank field passes the check, so empty rows are allowed. Both blank with an empty
            ' combo saves "*,", which loads back as three empty values.
            If Trim(TextW(i).Text) <> "" Then
                If Not IsNumeric(Trim(TextW(i).Text)) Then
                    MsgBox("シートサイズ横に数字以外が入力されています", , "エラー")
                    ' Focus moves to the offending box and the sub exits before the write loop
                    ' runs. One bad field therefore prevents all six rows from being saved.
                    TextW(i).Select()
                    Exit Sub
                ElseIf Trim(TextW(i).Text) <= 0 Then
                    MsgBox("シートサイズ横に負の値が入力されています", , "エラー")
                    TextW(i).Select()
                    Exit Sub
                End If
            End If

            If Trim(TextH(i).Text) <> "" Then
                If Not IsNumeric(Trim(TextH(i).Text)) Then
                    MsgBox("シートサイズ縦に数字以外が入力されています", , "エラー")
                    TextH(i).Select()
                    Exit Sub
                ElseIf Trim(TextH(i).Text) <= 0 Then
                    MsgBox("シートサイズ縦に負の値が入力されています", , "エラー")
                    TextH(i).Select()
                    Exit Sub
                End If
            End If
        Next

        'ユーザーサイズを書込む
        Dim tempStr As String
        Dim name As String
        For i = 0 To 5
            ' The string is built in the same layout that FrmUserSize_Load parses, so the saved
            ' value reopens in the same row.
            tempStr = Trim(TextW(i).Text) & "*" & Trim(TextH(i).Text) & "," & YSCombo(i).Text
            Select Case i
                Case 0
                    name = "PUser1"
                    ' Row i is stored under key PUser(i+1) in the "Print" section of
                    ' SetDefault.ini, in the application's own folder.
                    WriteValueString("Print", name, tempStr, My.Application.Info.DirectoryPath + "\SetDefault.ini")
                Case 1
                    name = "PUser2"
                    WriteValueString("Print", name, tempStr, My.Application.Info.DirectoryPath + "\SetDefault.ini")
                Case 2
                    name = "PUser3"
                    WriteValueString("Print", name, tempStr, My.Application.Info.DirectoryPath + "\SetDefault.ini")
                Case 3
                    name = "PUser4"
                    WriteValueString("Print", name, tempStr, My.Application.Info.DirectoryPath + "\SetDefault.ini")
                Case 4
                    name = "PUser5"
                    WriteValueString("Print", name, tempStr, My.Application.Info.DirectoryPath + "\SetDefault.ini")
                Case 5
                    name = "PUser6"
                    WriteValueString("Print", name, tempStr, My.Application.Info.DirectoryPath + "\SetDefault.ini")
            End Select

            ' Updating the in-memory array as well keeps it in step with the file, so the next
            ' load of this form shows the values just saved.
            GetIniInfo.PUserSIze(i) = tempStr

        Next

        ' The form closes only after all six rows pass validation and are written.
        Me.Close()

    End Sub
End Class
