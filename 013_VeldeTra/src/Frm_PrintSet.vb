' Edits and stores the batch-print settings for SolidWorks drawings and runs the batch. Six rows
' of printer, paper-size and paper-bin combo boxes, indexed 0 to 5 and keyed A0, A1, A2, A3, A4
' and A4P, are loaded from and saved to SetDefault.ini beside the program. The same file holds the
' shared HFit, HScale, HColor, HHq and PUserSIze arrays and the sheet, copy and display options.
' OkCmd_Click saves the settings, opens the run log, then hands each row of the main form's list
' to Out_Print. Out_Print opens the drawing, matches each sheet's paper size to one of the six
' rows, applies that row's settings to the page setup and prints the sheet. Its result code
' decides whether the row shows OK or NG, or whether the whole run stops.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swpublished
Partial Friend Class Frm_PrintSet
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Late-bound handles to the combo boxes, filled in Load; index k in all three arrays and in
	''' the shared H arrays is the same row, and each control's Tag carries that index for the
	''' shared event handlers.
	''' </summary>
	Private TorCombo(6) As Object
	Private SizCombo(6) As Object
	Private DevCombo(6) As Object
	''' <summary>
	''' Stays False while Load fills the combo boxes, so the device change handler does not clear
	''' the size and bin text just read from the file.
	''' </summary>
	Public ReadSW As Boolean
	Private FS As Object
	
	''' <summary>
	''' Closes without writing the combo-box values back to the file.
	''' </summary>
	Private Sub CancelCmd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelCmd.Click
		Me.Close()
	End Sub
	
	''' <summary>
	''' Opens FrmUserSize modally, with this form disabled until the dialog returns.
	''' </summary>
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		Me.Enabled = False
		Dim LineItm As New FrmUserSize
		LineItm.ShowDialog()
		Me.Enabled = True
	End Sub
	
	''' <summary>
	''' Saves the current settings to SetDefault.ini and closes without printing.
	''' </summary>
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		Call SetIni2()
		Me.Close()
	End Sub
	
	Private Sub Frm_Printset_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		ReadSW = False
		
		' From here on any failing statement is skipped, so a malformed key leaves its control or
		' array element as it was; for example, an empty PBSuu makes CDec fail and UpDown1 keeps
		' its value.
		On Error Resume Next
		TorCombo(0) = TorCombo1
		TorCombo(1) = TorCombo2
		TorCombo(2) = TorCombo3
		TorCombo(3) = TorCombo4
		TorCombo(4) = TorCombo5
		TorCombo(5) = TorCombo6
		
		SizCombo(0) = SizCombo1
		SizCombo(1) = SizCombo2
		SizCombo(2) = SizCombo3
		SizCombo(3) = SizCombo4
		SizCombo(4) = SizCombo5
		SizCombo(5) = SizCombo6
		
		DevCombo(0) = DevCombo1
		DevCombo(1) = DevCombo2
		DevCombo(2) = DevCombo3
		DevCombo(3) = DevCombo4
		DevCombo(4) = DevCombo5
		DevCombo(5) = DevCombo6
		
		
		Dim i As Integer
		' Every installed printer is added to all six device lists, so any row can choose any
		' printer.
		For i = 0 To System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
			Dim k As Integer
			For k = 0 To 5
				DevCombo(k).Items.Add((System.Drawing.Printing.PrinterSettings.InstalledPrinters(i)))
			Next 
		Next 
		
		
		' Only the texts are restored: the size and bin lists themselves stay empty until a device
		' is changed after loading.
		DevCombo(0).Text = GetIniString("Print", "A0DeviceNAME", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		DevCombo(1).Text = GetIniString("Print", "A1DeviceNAME", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		DevCombo(2).Text = GetIniString("Print", "A2DeviceNAME", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		DevCombo(3).Text = GetIniString("Print", "A3DeviceNAME", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		DevCombo(4).Text = GetIniString("Print", "A4DeviceNAME", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		DevCombo(5).Text = GetIniString("Print", "A4PDeviceNAME", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		
		' Trimmed here because Out_Print compares this text verbatim with each PaperName of the
		' chosen printer.
		SizCombo(0).Text = Trim(GetIniString("Print", "A0PaperSize", My.Application.Info.DirectoryPath & "\SetDefault.ini"))
		SizCombo(1).Text = Trim(GetIniString("Print", "A1PaperSize", My.Application.Info.DirectoryPath & "\SetDefault.ini"))
		SizCombo(2).Text = Trim(GetIniString("Print", "A2PaperSize", My.Application.Info.DirectoryPath & "\SetDefault.ini"))
		SizCombo(3).Text = Trim(GetIniString("Print", "A3PaperSize", My.Application.Info.DirectoryPath & "\SetDefault.ini"))
		SizCombo(4).Text = Trim(GetIniString("Print", "A4PaperSize", My.Application.Info.DirectoryPath & "\SetDefault.ini"))
		SizCombo(5).Text = Trim(GetIniString("Print", "A4PPaperSize", My.Application.Info.DirectoryPath & "\SetDefault.ini"))
		
		TorCombo(0).Text = GetIniString("Print", "A0PaperBin", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		TorCombo(1).Text = GetIniString("Print", "A1PaperBin", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		TorCombo(2).Text = GetIniString("Print", "A2PaperBin", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		TorCombo(3).Text = GetIniString("Print", "A3PaperBin", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		TorCombo(4).Text = GetIniString("Print", "A4PaperBin", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		TorCombo(5).Text = GetIniString("Print", "A4PPaperBin", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		
		' The per-row detail settings live in shared arrays rather than controls; the detail
		' dialog is preset from them and Out_Print applies them to the page setup.
		HFit(0) = GetIniString("Print", "A0Fit", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		HScale(0) = GetIniString("Print", "A0scale", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		HColor(0) = GetIniString("Print", "A0Color", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		HFit(1) = GetIniString("Print", "A1Fit", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		HScale(1) = GetIniString("Print", "A1scale", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		HColor(1) = GetIniString("Print", "A1Color", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		
		HFit(2) = GetIniString("Print", "A2Fit", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		HScale(2) = GetIniString("Print", "A2scale", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		HColor(2) = GetIniString("Print", "A2Color", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		
		HFit(3) = GetIniString("Print", "A3Fit", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		HScale(3) = GetIniString("Print", "A3scale", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		HColor(3) = GetIniString("Print", "A3Color", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		
		HFit(4) = GetIniString("Print", "A4Fit", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		HScale(4) = GetIniString("Print", "A4scale", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		HColor(4) = GetIniString("Print", "A4Color", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		
		
		HFit(5) = GetIniString("Print", "A4PFit", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		HScale(5) = GetIniString("Print", "A4Pscale", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		HColor(5) = GetIniString("Print", "A4PColor", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		
		HHq(0) = GetIniString("Print", "A0HighQr", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		HHq(1) = GetIniString("Print", "A1HighQr", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		HHq(2) = GetIniString("Print", "A2HighQr", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		HHq(3) = GetIniString("Print", "A3HighQr", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		HHq(4) = GetIniString("Print", "A4HighQr", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		HHq(5) = GetIniString("Print", "A4PHighQr", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		
		
		' Out_Print reads each entry as "width*height,row", e.g. "500*300,A3", and only for sheets
		' whose paper-size code is 12.
		PUserSIze(0) = GetIniString("Print", "PUser1", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		PUserSIze(1) = GetIniString("Print", "PUser2", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		PUserSIze(2) = GetIniString("Print", "PUser3", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		PUserSIze(3) = GetIniString("Print", "PUser4", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		PUserSIze(4) = GetIniString("Print", "PUser5", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		PUserSIze(5) = GetIniString("Print", "PUser6", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		
		Dim C_Data As String
		' Any value other than "0" selects OptSheet2, the active-sheet mode; the check boxes below
		' likewise are cleared only by "0".
		C_Data = GetIniString("Option", "PSheet", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		If C_Data = "0" Then
			OptSheet1.Checked = True
		Else
			OptSheet2.Checked = True
		End If
		
		C_Data = GetIniString("Option", "PBSuu", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		UpDown1.Value = CDec(C_Data)
		
		C_Data = GetIniString("Option", "PBack", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		
		If C_Data = "0" Then
			BGCheck.Checked = False
		Else
			BGCheck.Checked = True
		End If
		
		C_Data = GetIniString("Option", "PDraw", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		If C_Data = "0" Then
			CheckOpen.Checked = False
		Else
			CheckOpen.Checked = True
		End If
		
		C_Data = GetIniString("Option", "PGrid", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		If C_Data = "0" Then
			GRCheck.Checked = False
		Else
			GRCheck.Checked = True
		End If
		
		C_Data = GetIniString("Option", "PZone", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		If C_Data = "0" Then
			ZOCheck.Checked = False
		Else
			ZOCheck.Checked = True
		End If

		' Only from now on does a device change repopulate its row's size and bin lists.
		ReadSW = True
	End Sub
	
	Private Sub OkCmd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OkCmd.Click
		Dim OFileName As String
		OFileName = ""
		
		FS = CreateObject("Scripting.FileSystemObject")
		
		' Errors are skipped from here on, so a failing list update or log write does not stop the
		' run; DSPErr is reached only through a result of 3.
		On Error Resume Next
		
		Dim Now1 As Date
		Now1 = VB.Now
		
		' Zero or negative copy counts are rejected before anything changes, and this form stays
		' open.
		If Int(UpDown1.Text) <= 0 Then
			MsgBox("印刷部数の設定が正しくありません", MsgBoxStyle.OkOnly, "エラー")
			Exit Sub
		End If
		
		Frm_Main.Activate()
		Frm_Main.T_Msg.Visible = True
		
		Me.Visible = False
		Dim strStageName As String
		strStageName = "印刷が終了するまでSolidworksを操作しないで下さい。"
		Frm_Main.T_Msg.Text = strStageName
		
		System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
		
		Dim WW As Integer
		WW = Frm_Main.ListView1.Items.Count()
		
		' Every row's status column is cleared or created first, so no OK or NG from an earlier
		' run remains and later code can address sub-item 3 by index.
		Dim i As Integer
		For i = 0 To WW - 1
			If Frm_Main.ListView1.Items.Item(i).SubItems.Count > 3 Then
				Frm_Main.ListView1.Items.Item(i).SubItems(3).Text = ""
			Else
				Frm_Main.ListView1.Items.Item(i).SubItems.Insert(3, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, ""))
			End If
		Next 
		
		
		' Settings are saved before the run; Out_Print itself reads the controls, not the file.
		Call SetIni2()
		swApplication.SetUserPreferenceToggle(90, True)
		
		' FileNo is shared with Out_Print, which writes one line per printed sheet or failure, so
		' the log must be open before the first call; OpenMode.Output replaces the previous run's
		' log.
		FileNo = FreeFile
		FileOpen(FileNo, My.Application.Info.DirectoryPath & "\連続印刷.log", OpenMode.Output)
		PrintLine(FileNo, Now1 & "　印刷開始")
		
		' DFlag records whether any row came back NG and picks the closing message.
		Dim DFlag As Boolean
		Dim Bkflg As Boolean
		Bkflg = True
		DFlag = False
		Dim huka As Integer
		
		For i = 0 To WW - 1
			' Column 0 holds the file name and sub-item 1 its folder.
			OFileName = Frm_Main.ListView1.Items.Item(i).Text
			
			
			Dim FilePath As String
			Dim FullName As String
			FilePath = Frm_Main.ListView1.Items.Item(i).SubItems(1).Text
			
			' A row without a folder is never passed to Out_Print and writes no log line.
			If Trim(FilePath) = "" Then 
				If VB.Len(OFileName) > 7 Then 
					If UCase(VB.Right(OFileName, 7)) <> ".SLDDRW" Then 
						OFileName = OFileName & ".slddrw"
					End If 
				Else
					OFileName = OFileName & ".slddrw"
				End If 
				' The row is not printed: it is NG, not the previous row's result.
				huka = 0
			Else
				' Folder and name are joined with exactly one backslash: a folder ending in one is
				' used as is, otherwise one is added.
				If VB.Right(FilePath, 1) = "\" Then 
					FullName = FilePath & OFileName
				Else
					FullName = FilePath & "\" & OFileName
				End If 
				
				huka = Out_Print(FullName, OFileName)
				
			End If 
			
			' Sub-item 3 is the status column. A result of 3 jumps to DSPErr, which hides the notice,
			' closes every open file number and skips the closing message and the re-enabling of the
			' main form's menus and toolbar buttons.
			If huka = 1 Then 
				If Frm_Main.ListView1.Items.Item(i).SubItems.Count > 3 Then
					Frm_Main.ListView1.Items.Item(i).SubItems(3).Text = "OK"
				Else
					Frm_Main.ListView1.Items.Item(i).SubItems.Insert(3, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "OK"))
				End If
			ElseIf huka = 0 Then 
				If Frm_Main.ListView1.Items.Item(i).SubItems.Count > 3 Then
					Frm_Main.ListView1.Items.Item(i).SubItems(3).Text = "NG"
				Else
					Frm_Main.ListView1.Items.Item(i).SubItems.Insert(3, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "NG"))
				End If
				DFlag = True
			ElseIf huka = 3 Then 
				GoTo DSPErr
				
			End If 
			
		Next 
		
		' Reached only when no row returned 3.
		PrintLine(FileNo, VB.Now & "　印刷終了")
		FileClose(FileNo)
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		Me.Close()
		Frm_Main.Activate()
		Frm_Main.T_Msg.Visible = False
		
		Dim A As Object
		If DFlag Then
			A = MsgBox("印刷に失敗したファイルがあります。" & Chr(13) & "印刷ログを表示しますか？", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "終了通知")
		Else
			A = MsgBox("印刷正常終了" & Chr(13) & "印刷ログを表示しますか？", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "終了通知")
		End If
		If A = MsgBoxResult.Yes Then 
			Dim ress As Integer
			' The shell's open verb shows the log in whatever program is associated with its
			' extension.
			ress = ShellExecute(0, "open", My.Application.Info.DirectoryPath & "\連続印刷.log", "", "", 5)
		End If 
		
		' Re-enables the main form's menu items and toolbar buttons; when g_SwVer is above 25,
		' toolbar item 5 is hidden again right after being enabled.
		Dim W_F As Frm_初期画面 = Frm_Main
		With W_F
			.m22.Enabled = True
			.m23.Enabled = True
			.Toolbar1.Items(4).Enabled = True
			.Toolbar1.Items(5).Enabled = True
			.Toolbar1.Items(6).Enabled = True
			.Toolbar1.Items(8).Enabled = True
			If g_SwVer > 25 Then
				.Toolbar1.Items(5).Visible = False
			End If
		End With 
		W_F = Nothing
		
		Exit Sub 
' Entered only when Out_Print returned 3: the remaining rows keep a blank status, and FileClose
' without arguments closes every open file number, the log included.
DSPErr: 
		Me.Close()
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		Frm_Main.T_Msg.Visible = False
		If Err.Number = -2147417848 Then
		ElseIf Err.Number = 462 Then 
		ElseIf Err.Number = -2147023170 Then 
		ElseIf Err.Number = 0 Then 
		End If 
		FileClose()
	End Sub
	
	''' <summary>
	''' Writes every row's device, size and bin text, the option flags and the shared detail arrays
	''' to the same keys Load reads; radio and check boxes are stored as "0" or "1".
	''' </summary>
	Private Sub SetIni2()
		
		Dim K As String
		K = "Print"
		WriteValueString(K, "A0DeviceNAME", DevCombo(0).Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
		K = "Print"
		WriteValueString(K, "A1DeviceNAME", DevCombo(1).Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
		K = "Print"
		WriteValueString(K, "A2DeviceNAME", DevCombo(2).Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
		K = "Print"
		WriteValueString(K, "A3DeviceNAME", DevCombo(3).Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
		K = "Print"
		WriteValueString(K, "A4DeviceNAME", DevCombo(4).Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
		K = "Print"
		WriteValueString(K, "A4PDeviceNAME", DevCombo(5).Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
		
		K = "Print"
		WriteValueString(K, "A0PaperSize", SizCombo(0).Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
		K = "Print"
		WriteValueString(K, "A1PaperSize", SizCombo(1).Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
		K = "Print"
		WriteValueString(K, "A2PaperSize", SizCombo(2).Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
		K = "Print"
		WriteValueString(K, "A3PaperSize", SizCombo(3).Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
		K = "Print"
		WriteValueString(K, "A4PaperSize", SizCombo(4).Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
		K = "Print"
		WriteValueString(K, "A4PPaperSize", SizCombo(5).Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
		
		K = "Print"
		WriteValueString(K, "A0PaperBin", TorCombo(0).Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
		K = "Print"
		WriteValueString(K, "A1PaperBin", TorCombo(1).Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
		K = "Print"
		WriteValueString(K, "A2PaperBin", TorCombo(2).Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
		K = "Print"
		WriteValueString(K, "A3PaperBin", TorCombo(3).Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
		K = "Print"
		WriteValueString(K, "A4PaperBin", TorCombo(4).Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
		K = "Print"
		WriteValueString(K, "A4PPaperBin", TorCombo(5).Text, My.Application.Info.DirectoryPath & "\SetDefault.ini")
		
		
		If OptSheet1.Checked Then
			K = "Option"
			WriteValueString(K, "PSheet", "0", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		Else
			K = "Option"
			WriteValueString(K, "PSheet", "1", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		End If
		
		K = "Option"
		' Stored as decimal text, which Load reads back through CDec.
		WriteValueString(K, "PBSuu", CStr(UpDown1.Value), My.Application.Info.DirectoryPath & "\SetDefault.ini")
		
		If BGCheck.Checked = False Then
			K = "Option"
			WriteValueString(K, "PBack", "0", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		Else
			K = "Option"
			WriteValueString(K, "PBack", "1", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		End If
		
		If CheckOpen.Checked = False Then
			K = "Option"
			WriteValueString(K, "PDraw", "0", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		Else
			K = "Option"
			WriteValueString(K, "PDraw", "1", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		End If
		
		If GRCheck.Checked = False Then
			K = "Option"
			WriteValueString(K, "PGrid", "0", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		Else
			K = "Option"
			WriteValueString(K, "PGrid", "1", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		End If
		
		If ZOCheck.Checked = False Then
			K = "Option"
			WriteValueString(K, "PZone", "0", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		Else
			K = "Option"
			WriteValueString(K, "PZone", "1", My.Application.Info.DirectoryPath & "\SetDefault.ini")
		End If
		
		' The shared arrays are written as they now stand, including any changes made through the
		' detail dialog.
		K = "Print"
		WriteValueString(K, "A0Fit", HFit(0), My.Application.Info.DirectoryPath & "\SetDefault.ini")
		K = "Print"
		WriteValueString(K, "A0scale", HScale(0), My.Application.Info.DirectoryPath & "\SetDefault.ini")
		K = "Print"
		WriteValueString(K, "A0Color", HColor(0), My.Application.Info.DirectoryPath & "\SetDefault.ini")
		K = "Print"
		WriteValueString(K, "A1Fit", HFit(1), My.Application.Info.DirectoryPath & "\SetDefault.ini")
		K = "Print"
		WriteValueString(K, "A1scale", HScale(1), My.Application.Info.DirectoryPath & "\SetDefault.ini")
		K = "Print"
		WriteValueString(K, "A1Color", HColor(1), My.Application.Info.DirectoryPath & "\SetDefault.ini")
		
		K = "Print"
		WriteValueString(K, "A2Fit", HFit(2), My.Application.Info.DirectoryPath & "\SetDefault.ini")
		K = "Print"
		WriteValueString(K, "A2scale", HScale(2), My.Application.Info.DirectoryPath & "\SetDefault.ini")
		K = "Print"
		WriteValueString(K, "A2Color", HColor(2), My.Application.Info.DirectoryPath & "\SetDefault.ini")
		
		K = "Print"
		WriteValueString(K, "A3Fit", HFit(3), My.Application.Info.DirectoryPath & "\SetDefault.ini")
		K = "Print"
		WriteValueString(K, "A3scale", HScale(3), My.Application.Info.DirectoryPath & "\SetDefault.ini")
		K = "Print"
		WriteValueString(K, "A3Color", HColor(3), My.Application.Info.DirectoryPath & "\SetDefault.ini")
		
		K = "Print"
		WriteValueString(K, "A4Fit", HFit(4), My.Application.Info.DirectoryPath & "\SetDefault.ini")
		K = "Print"
		WriteValueString(K, "A4scale", HScale(4), My.Application.Info.DirectoryPath & "\SetDefault.ini")
		K = "Print"
		WriteValueString(K, "A4Color", HColor(4), My.Application.Info.DirectoryPath & "\SetDefault.ini")
		
		K = "Print"
		WriteValueString(K, "A4PFit", HFit(5), My.Application.Info.DirectoryPath & "\SetDefault.ini")
		K = "Print"
		WriteValueString(K, "A4Pscale", HScale(5), My.Application.Info.DirectoryPath & "\SetDefault.ini")
		K = "Print"
		WriteValueString(K, "A4PColor", HColor(5), My.Application.Info.DirectoryPath & "\SetDefault.ini")
		
		
		K = "Print"
		WriteValueString(K, "A0HighQr", HHq(0), My.Application.Info.DirectoryPath & "\SetDefault.ini")
		K = "Print"
		WriteValueString(K, "A1HighQr", HHq(1), My.Application.Info.DirectoryPath & "\SetDefault.ini")
		K = "Print"
		WriteValueString(K, "A2HighQr", HHq(2), My.Application.Info.DirectoryPath & "\SetDefault.ini")
		K = "Print"
		WriteValueString(K, "A3HighQr", HHq(3), My.Application.Info.DirectoryPath & "\SetDefault.ini")
		K = "Print"
		WriteValueString(K, "A4HighQr", HHq(4), My.Application.Info.DirectoryPath & "\SetDefault.ini")
		K = "Print"
		WriteValueString(K, "A4PHighQr", HHq(5), My.Application.Info.DirectoryPath & "\SetDefault.ini")
		
	End Sub
	
	''' <summary>
	''' Shared by the six detail buttons; the button's Tag gives its row 0 to 5, which picks the
	''' title suffix and the array entries that preset FrmPrSyosai.
	''' </summary>
	Private Sub Cmd_Syosai1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmd_Syosai1.Click, Cmd_Syosai6.Click, Cmd_Syosai5.Click, Cmd_Syosai4.Click, Cmd_Syosai3.Click, Cmd_Syosai2.Click
		Dim AA As Short
		AA = sender.tag
		Me.Enabled = False
		Dim LineItm As New FrmPrSyosai
		Select Case AA
			Case 0
				LineItm.Text = "印刷詳細設定-A0"
			Case 1
				LineItm.Text = "印刷詳細設定-A1"
			Case 2
				LineItm.Text = "印刷詳細設定-A2"
			Case 3
				LineItm.Text = "印刷詳細設定-A3"
			Case 4
				LineItm.Text = "印刷詳細設定-A4"
			Case 5
				LineItm.Text = "印刷詳細設定-A4P"
		End Select
		
		' The row number reaches the dialog as text, e.g. row 5 gives "5"; Str adds a leading
		' space for non-negative numbers, which Trim removes.
		LineItm.SSW.Text = Trim(Str(AA))
		' The presets mirror Out_Print: HFit "0" means scale to fit, HColor "0", "1" and anything
		' else pick the three colour options, and only HHq "1" ticks high quality.
		If HFit(AA) = "0" Then
			LineItm.Opt_Scl1.Checked = True
		Else
			LineItm.Opt_Scl2.Checked = True
		End If
		
		LineItm.UpDown1.Value = CDec(HScale(AA))
		
		If HColor(AA) = "0" Then
			LineItm.Opt_Color1.Checked = True
		ElseIf HColor(AA) = "1" Then 
			LineItm.Opt_Color2.Checked = True
		Else
			LineItm.Opt_Color3.Checked = True
		End If
		
		If HHq(AA) = "1" Then
			LineItm.CB_HQ.Checked = True
		Else
			LineItm.CB_HQ.Checked = False
		End If
		
		Dim OSVerInfo As System.Management.ManagementClass
		Dim OSVerInfoColl As System.Management.ManagementObjectCollection
		Dim OSVerInfoObj As System.Management.ManagementObject
		Dim M_OSCaption As String = ""
		
		' Reads the operating-system caption through WMI; with several instances the last one
		' wins.
		Try
		OSVerInfo = New System.Management.ManagementClass("Win32_OperatingSystem")
		OSVerInfoColl = OSVerInfo.GetInstances()
		M_OSCaption = ""
		
		For Each OSVerInfoObj In OSVerInfoColl
			M_OSCaption = OSVerInfoObj.Item("Caption")
		Next 
		Catch ex As NotImplementedException
			' WMI is not implemented under Mono: no caption, so the dialog keeps its size.
		End Try
		' IndexOf must be above 0, so "10 " has to appear after the start of the caption, e.g.
		' inside "Windows 10 Pro"; only then does the dialog get the fixed 483 by 265 size.
		If M_OSCaption.IndexOf("10 ") > 0 Then
			LineItm.Width = 483
			LineItm.Height = 265
		End If
		
		LineItm.ShowDialog()
		Me.Enabled = True
	End Sub
	
	''' <summary>
	''' Rebuilds one row's size and bin lists for the newly chosen printer; the sender's Tag gives
	''' the row.
	''' </summary>
	Private Sub DevCombo1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DevCombo1.SelectedIndexChanged, DevCombo6.SelectedIndexChanged, DevCombo5.SelectedIndexChanged, DevCombo4.SelectedIndexChanged, DevCombo3.SelectedIndexChanged, DevCombo2.SelectedIndexChanged
		
		If ReadSW = False Then Exit Sub
		
		' If the printer cannot be selected, the failing statements are skipped and the lists stay
		' empty.
		On Error Resume Next
		Dim I As Integer
		Dim K As Short
		K = sender.Tag
		' Text is cleared along with the items, so a size and bin valid for the new printer must
		' be picked again; Out_Print rejects an empty size.
		SizCombo(K).Items.Clear()
		SizCombo(K).Text = ""
		TorCombo(K).Items.Clear()
		TorCombo(K).Text = ""
		Dim Pname As String
		
		Dim Pprop As Object
		' PrintDocument1 is shared with Out_Print and is left pointing at this printer; Pprop is a
		' late-bound alias for each target combo box in turn.
		PrintDocument1.PrinterSettings.PrinterName = DevCombo(K).Text
		Pname = PrintDocument1.PrinterSettings.PrinterName
		Pprop = SizCombo(K)
		For I = 0 To PrintDocument1.PrinterSettings.PaperSizes.Count - 1
			Pname = PrintDocument1.PrinterSettings.PaperSizes(I).PaperName
			Pprop.Items.Add(Pname)
		Next 
		Pprop = Nothing
		
		Pprop = TorCombo(K)
		For I = 0 To PrintDocument1.PrinterSettings.PaperSources.Count - 1
			Pname = PrintDocument1.PrinterSettings.PaperSources(I).SourceName
			Pprop.Items.Add(Pname)
		Next 
		Pprop = Nothing
		
	End Sub
	
	''' <summary>
	''' Opens one drawing and prints each selected sheet with the settings of the row its paper size
	''' maps to. It returns 1 when every sheet printed, 0 on a checked failure logged at Chk1, or 3
	''' on an unexpected error shown at DMain. FName is the full path, while FLName appears only in
	''' messages and log lines.
	''' </summary>
	Public Function Out_Print(ByVal FName As String, ByRef FLName As String) As Integer
		Dim Roop As Short
		Dim intSheetCount As Integer
		Dim intSheetNames As Object
		Dim errcode As Integer
		Dim intstatus As Integer
		
		Dim objSheet As Object
		Dim objPage As Object
		Dim PSize As Integer
		Dim MCaption As String
		Dim bRet As Boolean
		Dim W_PS As PageSetup
		Dim RetMagicMirrorNodeData(0) As Integer
		
		Dim w As Short
		Dim pr As Short
		Dim PaperKind As Integer
		Dim PaperBinKind As Integer
		Dim PRev As Short
		Dim PrintBusu As Short
		
		Dim strErrStr As String
		Dim Res As Integer
		
		Dim isOpen As Boolean
		Dim Retuner As String
		
		' Any runtime error below, including inside SolidWorks calls, jumps to DMain, and the
		' caller then ends the whole run.
		On Error GoTo DMain
		
		' The checks run in order: the file exists, its version history is readable, the document
		' opens. The first failure logs its reason and returns 0; isOpen is still False for the
		' first two, so nothing is closed.
		If Dir(FName) = "" Then
			Retuner = "! " & FName & "　;" & ErrCall(7, False)
			GoTo Chk1
		End If
		Dim vDocs As Object
		Dim VD2 As Object
		vDocs = swApplication.VersionHistory(FName)
		If IsNothing(vDocs) Then
			Retuner = "!" & FLName & "　;" & ErrCall(9, False)
			GoTo Chk1
		End If
		
		' The three check boxes are pushed into SolidWorks preferences for each document, before
		' it is opened.
		swApplication.SetUserPreferenceToggle(159, BGCheck.Checked)
		swApplication.SetUserPreferenceToggle(610, GRCheck.Checked)
		swApplication.SetUserPreferenceToggle(611, ZOCheck.Checked)
		' Set before opening, so Chk1 closes the document even when a later check fails.
		isOpen = True
		
		' CheckOpen decides which options value OpenDoc6 gets; the status flags come back in
		' intstatus.
		If CheckOpen.Checked = True Then
			swDoc = swApplication.OpenDoc6(FName, 3, 4, "", errcode, intstatus)
		Else
			swDoc = swApplication.OpenDoc6(FName, 3, 1, "", errcode, intstatus)
		End If 
		
		If swDoc Is Nothing Then
			Retuner = "! " & FLName & "　;" & ErrCall(4, False)
			GoTo Chk1
		End If
		
		' With status 128, isOpen is cleared, so neither exit path closes the document.
		If intstatus = 128 Then
			isOpen = False
		End If 
		
		Dim swModDocExt As ModelDocExtension
		swModDocExt = swDoc.Extension
		swModDocExt.UsePageSetup = 2
		
		' The sheet members are the drawing document's: the same object, as a DrawingDoc.
		swDraw = swDoc
		' The sheet names come back as a zero-based array: all-sheets mode loops from 0 to its
		' upper bound, while active-sheet mode makes a single pass; for example, three sheets give
		' passes 0, 1, 2 or just 0.
		intSheetNames = swDraw.GetSheetNames 	 'シート名を読み込み
		If OptSheet1.Checked = True Then '全てシート印刷
			intSheetCount = UBound(intSheetNames)
		Else 'アクティブシート
			intSheetCount = 0
		End If 
		
		Roop = 0
		PrintBusu = CShort(UpDown1.Value)
		For Roop = 0 To intSheetCount 
			
			' In all-sheets mode the sheet is activated by name and its position is the loop
			' index; otherwise the current sheet's name is searched in the list to find its
			' position PRev.
			If OptSheet1.Checked = True Then
				bRet = swDraw.ActivateSheet(intSheetNames(Roop)) 	'③アクティブシートを変更
				objSheet = swDraw.GetCurrentSheet
				objPage = objSheet.GetProperties
				MCaption = intSheetNames(Roop)
				PRev = Roop
			Else
				objSheet = swDraw.GetCurrentSheet
				objPage = objSheet.GetProperties
				MCaption = objSheet.GetName
				
				objSheet = swDraw.GetCurrentSheet
				objPage = objSheet.GetProperties
				MCaption = objSheet.GetName
				' If no name matches, PRev ends one past the last index.
				For PRev = 0 To UBound(intSheetNames)
					If MCaption = intSheetNames(PRev) Then Exit For
				Next 
			End If
			
			' Element 0 of the sheet properties is a paper-size code: 11, 10, 9, 8, 6 and 7 map
			' straight to rows 0 to 5, and any other code leaves w at -1 unless the custom-size
			' lookup below finds a row.
			PSize = objPage(0)
			w = -1
			If PSize = 11 Then w = 0
			If PSize = 10 Then w = 1
			If PSize = 9 Then w = 2
			If PSize = 8 Then w = 3
			If PSize = 6 Then w = 4
			If PSize = 7 Then w = 5
			
			' For code 12, width and height (elements 5 and 6) are multiplied by 1000 and
			' formatted as "W*H", e.g. 0.5 and 0.3 give "500*300". A PUser entry whose text before
			' the comma equals this names the row after the comma. An entry without a comma never
			' matches, and an unknown row name leaves w at -1.
			If PSize = 12 Then
				Dim lngWidth As Integer
				Dim lngHeight As Integer
				lngWidth = objPage(5) * 1000
				lngHeight = objPage(6) * 1000
				Dim CheckPaper As String
				CheckPaper = Trim(Str(lngWidth)) & "*" & Trim(Str(lngHeight))
				Dim Rroop As Short
				Dim PMeis As String
				For Rroop = 0 To 5
					pr = InStr(PUserSIze(Rroop), ",")
					If pr > 0 Then
						PMeis = VB.Left(PUserSIze(Rroop), pr - 1)
					Else
						PMeis = ""
					End If 
					If CheckPaper = PMeis Then
						PMeis = VB.Right(PUserSIze(Rroop), Len(PUserSIze(Rroop)) - pr)
						If PMeis = "A0" Then w = 0
						If PMeis = "A1" Then w = 1
						If PMeis = "A2" Then w = 2
						If PMeis = "A3" Then w = 3
						If PMeis = "A4" Then w = 4
						If PMeis = "A4P" Then w = 5
						Exit For
					End If 
					
				Next 
				
			End If 
			
			' A sheet that maps to no row ends this document: later sheets are not printed and the
			' function returns 0.
			If w = -1 Then
				Retuner = "!" & FLName & " " & MCaption & "　;" & ErrCall(11, False)
				GoTo Chk1
			End If
			
			' Messages name the row as A0 to A4 from w, except row 5, which is named A4P.
			If Trim(DevCombo(w).Text) = "" Then
				If w = 5 Then
					Retuner = "!" & FLName & " " & MCaption & "　A4P　;" & ErrCall(12, False)
					GoTo Chk1
				Else
					Retuner = "!" & FLName & " " & MCaption & "　A" & Trim(Str(w)) & "　;" & ErrCall(12, False)
					GoTo Chk1
				End If 
			End If 
			
			If Trim(SizCombo(w).Text) = "" Then
				If w = 5 Then
					Retuner = "!" & FLName & " " & MCaption & "　A4P　;" & ErrCall(13, False)
					GoTo Chk1
				Else
					Retuner = "!" & FLName & " " & MCaption & "　A" & Trim(Str(w)) & "　;" & ErrCall(13, False)
					GoTo Chk1
				End If 
			End If 
			
			
			' Under Mono, naming a printer that is not installed throws: the IsValid check below reports it.
			On Error Resume Next
			PrintDocument1.PrinterSettings.PrinterName = DevCombo(w).Text
			On Error GoTo DMain
			
			' IsValid is False when the named printer is not installed; the failure is reported
			' against the row.
			If PrintDocument1.PrinterSettings.IsValid = False Then
				If w = 5 Then
					Retuner = "!" & FLName & " " & MCaption & "　A4P　;" & ErrCall(10, False)
					GoTo Chk1
				Else
					Retuner = "!" & FLName & " " & MCaption & "　A" & Trim(Str(w)) & "　;" & ErrCall(10, False)
					GoTo Chk1
				End If 
			End If 
			
			Dim Pap As Printing.PrinterSettings
			
			Pap = PrintDocument1.PrinterSettings
			
			' The chosen paper and bin are found among the printer's entries by exact name, and
			' the match's RawKind is what goes into the page setup. Without a match, PaperKind or
			' PaperBinKind keeps the value from an earlier sheet, or 0 on the first.
			For pr = 0 To Pap.PaperSizes.Count - 1
				If Pap.PaperSizes.Item(pr).PaperName = SizCombo(w).Text Then
					PrintDocument1.DefaultPageSettings.PaperSize = Pap.PaperSizes.Item(pr)
					PaperKind = Pap.PaperSizes(pr).RawKind
					Exit For
				End If 
			Next 
			
			For pr = 0 To Pap.PaperSources.Count - 1
				If Pap.PaperSources.Item(pr).SourceName = TorCombo(w).Text Then
					PrintDocument1.DefaultPageSettings.PaperSource = Pap.PaperSources.Item(pr)
					PaperBinKind = Pap.PaperSources(pr).RawKind
					Exit For
				End If 
			Next 
			Pap = Nothing
			' The page setup is fetched for each sheet and its fields are overwritten with this
			' row's settings.
			W_PS = swDoc.IPageSetup
			
			If HColor(w) = "0" Then
				W_PS.DrawingColor = 1
			ElseIf HColor(w) = "1" Then 
				W_PS.DrawingColor = 2
			Else
				W_PS.DrawingColor = 3
			End If 
			
			W_PS.PrinterPaperSize = PaperKind
			W_PS.PrinterPaperSource = PaperBinKind
			
			
			If HHq(w) = "1" Then
				W_PS.HighQuality = True
			Else
				W_PS.HighQuality = False
			End If 
			
			' A fixed scale needs HScale to be numeric; CDbl of anything else raises an error that
			' ends at DMain.
			If HFit(w) = "0" Then
				W_PS.ScaleToFit = True
			Else
				W_PS.ScaleToFit = False
				W_PS.Scale2 = CDbl(HScale(w))
			End If 
			
			'印刷
			If w < 5 Then
				' Rows 0 to 4 get orientation 2; only row 5, A4P, reaches the Else and gets 1.
				W_PS.Orientation = 2
			Else
				W_PS.Orientation = 1
			End If 
			
			strErrStr = DevCombo(w).Text
			
			' PrintOut2 takes the pages as an array, here holding the single 1-based sheet number;
			' for example, PRev 2 prints page 3.
			RetMagicMirrorNodeData(0) = PRev + 1
			VD2 = RetMagicMirrorNodeData
			
			' Prints PrintBusu copies on the row's printer, named by strErrStr, with an empty
			' output-file name.
			swModDocExt.PrintOut2(VD2, PrintBusu, False, strErrStr, "")
			
			' One OK line per printed sheet; if a later sheet fails, the earlier OK lines stay in
			' the log.
			PrintLine(FileNo, FLName & " " & MCaption & "　;OK")
			
		Next Roop
		
		swModDocExt = Nothing
		W_PS = Nothing
		objSheet = Nothing
		
		
		' On success the document is closed by its title, unless the status check cleared isOpen.
		Out_Print = 1
		If isOpen = True Then
			swApplication.CloseDoc(swDoc.GetTitle)
		End If 
		swDoc = Nothing
		
		Exit Function
		
' Err.Number 0 shows nothing; any other error's description is shown and cleared. Here only the
' document reference is dropped and nothing is logged, and the caller sees 3 and stops the run.
DMain: 
		Res = Err.Number
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		If Res = 0 Then
		Else
			Retuner = Err.Description
			Dim lngBtn As Integer
			Dim strTitle As String
			strTitle = "SolidWorks連続印刷"
			lngBtn = 48
			Dim msgAns As Integer
			msgAns = MsgBox(Retuner, lngBtn, strTitle)
			Err.Clear()
		End If 
		swDoc = Nothing
		Out_Print = 3
		Exit Function
		
' Checked failures write Retuner as one log line and close the document by its path if it was
' opened.
Chk1: 
		Out_Print = 0
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		PrintLine(FileNo, Retuner)
		swDoc = Nothing
		If isOpen = True Then
			swApplication.CloseDoc((FName))
		End If 
	End Function
End Class
