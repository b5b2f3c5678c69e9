' Saves the property rows of the main form's list as a named template in INI files, either under a
' new name or over the template picked in the main form's combo box. The OK handler turns each row
' into a "name,type＊初期値＊value" entry in the edit form's list, then writes that list to
' property.ini as keys 1..n under a section named after the template. New template names are
' appended to the edit form's template list and rewritten to the "テンプレート" section of
' templates.ini. Both files sit in SWConnection.m_strDir, and the main form's combo is then
' refilled from templates.ini.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports SolidWorks.Interop.sldworks
Public Class frmTempSave
	Inherits System.Windows.Forms.Form
	
	
	'プロパティファイルをセクション単位で読込む関数
	Private Declare Function GetPrivateProfileSection Lib "KERNEL32" Alias "GetPrivateProfileSectionA" (ByVal lpAppName As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
	Private Declare Function WritePrivateProfileString Lib "KERNEL32"  Alias "WritePrivateProfileStringA"(<MarshalAs(UnmanagedType.LPStr)> ByVal lpApplicationName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpKeyName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpString As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer
	'
	Private Sub frmTempSave_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		
		SWConnection.Start(SWConnection.swApplication,Nothing,Nothing)
		
		' The name box starts empty, so OK in new-save mode does nothing until a name is typed.
		txtNewSave.text = ""
		
	End Sub
	'
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		
		Dim Overt As Boolean
		Dim bret As Boolean
		Dim Retbuf As Object
		Dim i, j As Short
		Dim msgret As Integer
		Dim btn1, btf1 As String
		Dim btf2 As String
		Dim bException As Boolean
		
		If optNewSave.Checked = True Then
			
			If VB.Trim(txtNewSave.text) = "" Then
				
				Exit Sub
				
			End If
			
			bret = INILoad("テンプレート",SWConnection.m_strDir & "\templates.ini",Retbuf)
			' A name already in the template list asks for confirmation; Yes sets bException so
			' the overwrite branch below saves under the typed name, and No returns to the text
			' box without saving anything.
			For i = 0 To frmEditProp.DefInstance.lstTemp.Items.Count - 1
				
				If VB.Trim(txtNewSave.text) = frmEditProp.DefInstance.lstTemp.Items(i).Text Then
					
					msgret = MsgBox("そのテンプレート名は、すでに存在しています" & Chr(13) & "上書しますか？", MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question,"上書確認")
					bException = False
					If msgret = MsgBoxResult.Yes Then
						
						bException = True
						
					Else
						
						txtNewSave.Focus()
						Exit Sub
					End If
					
				End If
				
			Next 
			
			' Only a name not yet listed is appended, so the template list never gains a duplicate
			' entry.
			If bException = False Then
				
				With frmEditProp.DefInstance.lstTemp
					
					.Items.Insert(frmEditProp.DefInstance.lstTemp.Items.Count,VB.Trim(txtNewSave.text),0)
					
				End With 
				
				' The section is cleared before rewriting so keys renumber 1..n in list order and
				' no stale higher-numbered keys survive.
				Call INIDel("テンプレート",SWConnection.m_strDir & "\templates.ini")
				
				Call INISave(frmEditProp.DefInstance.lstTemp,"テンプレート",SWConnection.m_strDir & "\templates.ini")
				
				frmEditProp.DefInstance.lstProp.Items.Clear()
				
				' Rows with a blank name are skipped. Example: name "材質", column 2 "文字", column 1
				' "SUS" gives "材質,文字＊初期値＊SUS" when chkValue is checked, else "材質,文字＊初期値＊".
				For i = 0 To FrmMain.DefInstance.lstProp.Items.Count - 1
					
					btn1 = FrmMain.DefInstance.lstProp.Items(i).Text
					If VB.Trim(btn1) <> "" Then
						
						btf1 = "," & FrmMain.DefInstance.lstProp.Items(i).SubItems(2).text
						
						If chkValue.CheckState = System.Windows.Forms.CheckState.Checked Then
							
							If FrmMain.DefInstance.lstProp.Items(i).SubItems(1).text <> "" Then
								
								btf1 = btf1 & "＊初期値＊" & FrmMain.DefInstance.lstProp.Items(i).SubItems(1).text
								
							Else
								
								btf1 = btf1 & "＊初期値＊"
								
							End If
							
						Else
							
							btf1 = btf1 & "＊初期値＊"
							
						End If
						
						btn1 = btn1 & btf1
						
						frmEditProp.DefInstance.lstProp.Items.Insert(frmEditProp.DefInstance.lstProp.Items.Count, btn1, 0)
						
					End If
					
				Next 
				
				' Deleting the whole section first means a shorter list leaves no leftover keys
				' from an earlier save.
				Call INIDel(VB.Trim(txtNewSave.text),SWConnection.m_strDir & "\property.ini")
				
				' INISave is only called with at least one entry.
				If frmEditProp.DefInstance.lstProp.Items.Count <> 0 Then
					
					Call INISave(frmEditProp.DefInstance.lstProp,VB.Trim(txtNewSave.text),SWConnection.m_strDir & "\property.ini")
					
				End If
				
			End If
			
		Else
			
			' Overwrite mode skips the new-name path and saves under the combo box's current
			' template name.
			bException = False
		End If
		
		' Runs for the overwrite option and for a confirmed overwrite of an existing name; it
		' builds the same entries as the new-name path.
		If optOverWrite.Checked = True Or bException Then
			
			frmEditProp.DefInstance.lstProp.Items.Clear()
			For i = 0 To FrmMain.DefInstance.lstProp.Items.Count - 1
				
				btn1 = FrmMain.DefInstance.lstProp.Items(i).Text
				If VB.Trim(btn1) <> "" Then
					
					btf1 = "," & FrmMain.DefInstance.lstProp.Items(i).SubItems(2).text
					
					If chkValue.CheckState = System.Windows.Forms.CheckState.Checked Then
						
						If FrmMain.DefInstance.lstProp.Items(i).SubItems(1).text <> "" Then
							
							btf1 = btf1 & "＊初期値＊" & FrmMain.DefInstance.lstProp.Items(i).SubItems(1).text
							
						Else
							
							btf1 = btf1 & "＊初期値＊"
							
						End If
						
					Else
						
						btf1 = btf1 & "＊初期値＊"
						
					End If
					
					frmEditProp.DefInstance.lstProp.Items.Insert(frmEditProp.DefInstance.lstProp.Items.Count, FrmMain.DefInstance.lstProp.Items(i).Text & btf1, 0)
					
				End If
				
			Next 
			
			' The section to replace is the typed name for a confirmed overwrite, otherwise the
			' template chosen on the main form.
			If bException = True Then
				Call INIDel(VB.Trim(txtNewSave.text),SWConnection.m_strDir & "\property.ini")
			Else
				Call INIDel(FrmMain.DefInstance.cmbTemp.Text,SWConnection.m_strDir & "\property.ini")
			End If
			
			If frmEditProp.DefInstance.lstProp.Items.Count <> 0 Then
				
				
				If bException = True Then
					
					Call INISave(frmEditProp.DefInstance.lstProp,VB.Trim(txtNewSave.text),SWConnection.m_strDir & "\property.ini")
				Else
					
					Call INISave(frmEditProp.DefInstance.lstProp,FrmMain.DefInstance.cmbTemp.Text,SWConnection.m_strDir & "\property.ini")
				End If
				
			End If
			
		End If
		
		' After any save the combo is rebuilt with an empty first item followed by every stored
		' template name.
		bret = INILoad("テンプレート",SWConnection.m_strDir & "\templates.ini",Retbuf)
		If bret = True Then
			
			FrmMain.DefInstance.cmbTemp.Items.Clear()
			FrmMain.DefInstance.cmbTemp.Items.Add("")
			' INILoad leaves one unfilled slot at the end of RetBuf, so the loop stops one short
			' of UBound.
			For i = 0 To VB.UBound(Retbuf) - 1
				
				FrmMain.DefInstance.cmbTemp.Items.Add(Retbuf(i))
				
			Next 
		End If
		
		' Closing this form raises FormClosed, which re-enables the main form.
		FrmMain.DefInstance.Visible = True
		Me.Close()
		
	End Sub
	'
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		
		FrmMain.DefInstance.Enabled = True
		Me.Close()
		
	End Sub
	'
	Private Sub FrmTempSave_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		
		FrmMain.DefInstance.Enabled = True
		
	End Sub
	'
	Private Sub optNewSave_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optNewSave.CheckedChanged
		
		' The handler acts only when this option becomes checked, enabling the name box and
		' painting it white.
		If eventSender.Checked Then
			
			
			If optNewSave.Checked = True Then
				
				txtNewSave.Enabled = True
				txtNewSave.BackColor = System.Drawing.Color.White
				
			Else
				
				txtNewSave.text = ""
				txtNewSave.Enabled = False
				txtNewSave.BackColor = System.Drawing.Color.LightGray
				
			End If
			
		End If
		
	End Sub
	Private Sub optOverWrite_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optOverWrite.CheckedChanged
		
		' Choosing overwrite clears and greys out the name box, since the template name then comes
		' from the main form's combo.
		If eventSender.Checked Then
			
			
			If optOverWrite.Checked = True Then
				
				txtNewSave.text = ""
				txtNewSave.Enabled = False
				txtNewSave.BackColor = System.Drawing.Color.LightGray
				
			Else
				
				txtNewSave.Enabled = True
				txtNewSave.BackColor = System.Drawing.Color.White
				
			End If
			
		End If
		
	End Sub
	
	Private Sub txtNewSave_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtNewSave.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		' Enter moves focus to OK instead of pressing it, so the user confirms with a second
		' action.
		If KeyCode = System.Windows.Forms.Keys.Return Then
			
			cmdOK.Focus()
			
		End If
		
	End Sub
	'iniファイルに保存
	Private Sub INISave(ByRef LstControl As System.Windows.Forms.ListView,ByRef StrValue As String,ByRef StrPath As String)
		
		Dim i As Short
		Dim btRet As Integer
		Dim failed As Boolean = False
		
		' Keys are the 1-based row index, matching how INILoad reads them back; any failed write
		' is reported once after the loop.
		For i = 0 To LstControl.Items.Count - 1
			
			btRet = WritePrivateProfileString(StrValue,CStr(i+1),LstControl.Items(i).Text,StrPath)
			If btRet = 0 Then failed = True
			
		Next 
		If failed Then
			
			MsgBox("テーブル作成できません")
			
		End If
		
	End Sub
	Public Function INILoad(ByRef SectionName As String,ByRef INIFile As String,ByRef RetBuf As Object) As Boolean
		Dim KeyData(1000) As String
		Dim KeyName As String
		Dim i As Short
		Dim ret As Boolean
		Dim pos As Integer
		Dim j As Integer
		Dim FileName, SectName, InitStr, Key As String
		Dim RetLen As Integer
		Dim Temp As String
		
		' Keys "1", "2", ... are read in order until one returns nothing, so a gap in numbering
		' ends the load there.
		i = 1
		Do While 1
			FileName = INIFile
			SectName = SectionName
			' The buffer is pre-filled with Chr(0) so the value can be cut at the first null
			' below.
			InitStr = New String(Chr(0), 256)
			
			Key = VB.Trim(Str(i))
			Temp = ""
			RetLen = SWConnection.GetPrivateProfileString(SectName, Key, Temp, InitStr, Len(InitStr), FileName)
			If RetLen < 1 Then Exit Do
			KeyData(i) = InitStr
			i = i + 1
		Loop 
		If i = 0 Then
			
			ret = False
			
		Else
			
			'RetBuf の各要素を文字列にする
			ret = True
			' Example: keys 1 and 2 exist, so i ends at 3, RetBuf gets three slots and only
			' indices 0 and 1 are filled.
			ReDim RetBuf(i - 1)
			For j = 0 To i - 2
				
				pos = InStr(KeyData(j + 1), Chr(0))
				RetBuf(j) = VB.Left(KeyData(j + 1), pos - 1)
				
			Next 
		End If
		
		INILoad = ret
	End Function
	'iniファイルから、セクションを指定して削除
	Private Sub INIDel(ByRef StrValue As String,ByRef StrPath As String)
		
		Dim btRet As Integer
		
		' Passing Nothing as the key removes the entire section from the file; the return value is
		' not checked.
		btRet = WritePrivateProfileString(StrValue,Nothing,Nothing,StrPath)
		
	End Sub
#Region "Upgrade Support "
	Private Shared m_vb6FormDefInstance As frmTempSave
	Private Shared m_InitializingDefInstance As Boolean
	''' <summary>
	''' The form is created on first use and again whenever the previous instance has been disposed,
	''' so every caller shares one live instance.
	''' </summary>
	Public Shared Property DefInstance() As frmTempSave
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmTempSave()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmTempSave)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region 
End Class
