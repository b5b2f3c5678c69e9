Imports System.IO
Imports SolidWorks.Interop.sldworks

''' <summary>
''' 流用コピー (copy for reuse): the job of this part, missing from the repository and written here in its plainest
''' working form. The active assembly and every component file it uses are copied into a folder under new names
''' (prefix + old name), and the copies are pointed at the copied components through the host.
''' </summary>
Module MRCopy
    Public swApplication As SldWorks

    ''' <summary>
    ''' Every check comes before the first File.Copy, so each early Exit Sub leaves the destination
    ''' folder untouched.
    ''' </summary>
    Public Sub RCopy()
        Dim swModel As ModelDoc2 = swApplication.ActiveDoc
        Dim frm As New FRCopy
        ' Anything but OK ends the job here, including Cancel, Esc or closing the box; the
        ' dialog's buttons set DialogResult themselves.
        If frm.ShowDialog() <> DialogResult.OK Then Exit Sub
        Dim folder As String = Trim(frm.Text_Folder.Text)
        Dim prefix As String = Trim(frm.Text_Prefix.Text)
        If folder = "" Then
            MsgBox("コピー先フォルダーを指定してください。", vbExclamation, "流用コピー")
            Exit Sub
        End If
        If Not Directory.Exists(folder) Then
            MsgBox("コピー先フォルダーがありません。" & vbCr & folder, vbExclamation, "流用コピー")
            Exit Sub
        End If

        ' 元ファイル → 新ファイル（アセンブリと構成部品、各１回）、参照元と参照先の組
        Dim newNames As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        ' newNames matches paths ignoring case, so a file used by many instances is copied once;
        ' refs gets one pair per instance, the document that holds it and the file it uses, so
        ' pairs can repeat.
        Dim refs As New List(Of String())
        Dim top As String = swModel.GetPathName
        ' Takes the name after the last backslash: with folder D:\c and prefix N_, C:\w\Top.SLDASM
        ' becomes D:\c\N_Top.SLDASM.
        newNames(top) = Path.Combine(folder, prefix & Mid(top, InStrRev(top, "\") + 1))
        ' GetComponents(False) returns components at every level, so the parts inside
        ' sub-assemblies are copied too.
        For Each comp As Component2 In CType(swModel, AssemblyDoc).GetComponents(False)
            Dim p As String = comp.GetPathName
            If Not newNames.ContainsKey(p) Then newNames(p) = Path.Combine(folder, prefix & Mid(p, InStrRev(p, "\") + 1))
            ' A top-level component has no parent component, so its reference belongs to the
            ' assembly itself.
            Dim parent As Component2 = comp.GetParent
            refs.Add({If(parent Is Nothing, top, parent.GetPathName), p})
        Next
        ' Stops when any destination is its own source, compared ignoring case, for example an
        ' empty prefix with the source's own folder.
        If newNames.Any(Function(kv) String.Equals(Path.GetFullPath(kv.Key.Replace("\"c, "/"c)), Path.GetFullPath(kv.Value), StringComparison.OrdinalIgnoreCase)) Then
            MsgBox("コピー元と同じファイルにはコピーできません。" & vbCr & folder, vbExclamation, "流用コピー")
            Exit Sub
        End If

        ' Existing destinations are gathered into one message, so the user answers once; Yes lets
        ' File.Copy overwrite them.
        Dim exists As String = String.Join(vbCr, newNames.Values.Where(Function(f) File.Exists(f)))
        If exists <> "" Then
            If MsgBox("次のファイルは既にあります。上書きしますか？" & vbCr & exists, vbYesNo Or vbQuestion, "流用コピー") <> MsgBoxResult.Yes Then Exit Sub
        End If

        ' All copies exist before any reference is replaced, because each replacement is made in a
        ' copied owner.
        For Each kv In newNames
            File.Copy(kv.Key, kv.Value, True)
        Next
        For Each r In refs
            ' In the copied owner, the reference to the old component path is switched to that
            ' component's copy.
            swApplication.ReplaceReferencedDocument(newNames(r(0)), r(1), newNames(r(1)))
        Next
        MsgBox("流用コピーが終了しました。" & vbCr & newNames(top), vbInformation, "流用コピー")
    End Sub
End Module

''' <summary>Asks for the destination folder and the prefix of the new names.</summary>
Friend Class FRCopy
    Inherits Form

    Friend WithEvents Text_Folder As New TextBox With {.Location = New Point(12, 28), .Width = 300}
    Friend WithEvents Cmd_Sansyo As New Button With {.Text = "参照", .Location = New Point(318, 26), .Width = 60}
    Friend WithEvents Text_Prefix As New TextBox With {.Location = New Point(12, 76), .Width = 150}
    ''' <summary>
    ''' A DialogResult on the button closes the modal form and becomes what ShowDialog returns.
    ''' </summary>
    Friend WithEvents Cmd_OK As New Button With {.Text = "実行", .Location = New Point(222, 112), .DialogResult = DialogResult.OK}
    Friend WithEvents Cmd_Cancel As New Button With {.Text = "キャンセル", .Location = New Point(303, 112), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Text = "流用コピー"
        ClientSize = New Size(390, 148)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        AcceptButton = Cmd_OK
        CancelButton = Cmd_Cancel
        Controls.AddRange({New Label With {.Text = "コピー先フォルダー", .Location = New Point(12, 10), .AutoSize = True}, Text_Folder, Cmd_Sansyo,
                           New Label With {.Text = "新しい名前の接頭語", .Location = New Point(12, 58), .AutoSize = True}, Text_Prefix, Cmd_OK, Cmd_Cancel})
    End Sub

    Private Sub Cmd_Sansyo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cmd_Sansyo.Click
        Using dlg As New FolderBrowserDialog With {.SelectedPath = Text_Folder.Text}
            If dlg.ShowDialog() = DialogResult.OK Then Text_Folder.Text = dlg.SelectedPath
        End Using
    End Sub
End Class
