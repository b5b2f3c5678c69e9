' Saves the active SolidWorks document to a folder and file name taken from two text boxes. The
' folder can also be picked with a folder browser. The OK handler rejects a blank folder and asks
' before overwriting an existing file. It then saves silently in the current format and reports
' the error code if the save fails.
Imports SolidWorks.Interop.swconst

Friend Class Frm_Folder

	Private Sub Cmd_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_OK.Click
		Dim error_codeVB6 As Integer
		Dim warningsVB6 As Integer
		Dim flgVB6 As Boolean
		Dim SWModel As SolidWorks.Interop.sldworks.ModelDoc2
		Dim pathV As String
		pathV = ""

		'フォルダ未指定
		If Trim(TextFolder.Text) = "" Then
			MsgBox("保存先フォルダを指定してください。", MsgBoxStyle.Exclamation, "プロパティ別名保存")
			Exit Sub
		End If

		SWModel = swApplication.ActiveDoc
		pathV = TextFolder.Text & "\" & TextFile.Text

		' Dir returns an empty string when nothing matches pathV, so a non-empty result means the
		' file already exists.
		If Dir(pathV) <> "" Then
			Dim MsgBoxresult = MsgBox("この保存先フォルダには既に同名のファイルがあります。上書きしますか？", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "プロパティ別名保存")
			If MsgBoxresult = vbNo Then
				SWModel = Nothing
				Me.Close()
				Exit Sub
			End If
		End If

		' SaveAs fills error_codeVB6 and warningsVB6 by reference; on failure the form stays open
		' so another path can be tried.
		flgVB6 = SWModel.Extension.SaveAs(pathV, CInt(swSaveAsVersion_e.swSaveAsCurrentVersion), CInt(swSaveAsOptions_e.swSaveAsOptions_Silent), "", error_codeVB6, warningsVB6)
		If Not flgVB6 Then
			MsgBox("保存に失敗しました。(エラーコード: " & error_codeVB6 & ")", MsgBoxStyle.Exclamation, "プロパティ別名保存")
			SWModel = Nothing
			Exit Sub
		End If
		Me.Close()
		SWModel = Nothing

	End Sub

	Private Sub Cmd_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Cancel.Click
		Me.Close()
	End Sub

	Private Sub cmdOutFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOutFolder.Click
		On Error Resume Next

		If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
			TextFolder.Text = FolderBrowserDialog1.SelectedPath
		End If
	End Sub

End Class
