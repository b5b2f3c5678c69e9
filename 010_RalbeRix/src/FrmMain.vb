Option Strict Off
Option Explicit On
' The main window that the part's code refers to (FrmMain.DefInstance) but did not hold. Each button runs one of
' the part's own routines; the template list and the loading of a template follow the formats the editor writes
' (templates.ini [テンプレート], property.ini "name,type＊初期値＊default", defaultvalue.ini [name]).
Imports SolidWorks.Interop.sldworks
Friend Class FrmMain
	Inherits System.Windows.Forms.Form

	Private swModel As ModelDoc2

	Private Sub FrmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim swSelMgr As SelectionMgr = Nothing
		Dim vNames As Object
		Dim i As Short
		Call SWConnection.Start(SWConnection.swApplication, swModel, swSelMgr)
		If swModel Is Nothing Then Exit Sub
		vNames = swModel.GetConfigurationNames
		cmbConfig.Items.Clear()
		For i = 0 To UBound(vNames)
			cmbConfig.Items.Add(vNames(i))
		Next i
		Call SWConnection.ActiveConfigName(swModel)
		Call FillTemp()
		Call SWConnection.ReadConfig(swModel)
	End Sub

	''' <summary>The template names of templates.ini, after an empty entry, as the editor refills this combo.</summary>
	Private Sub FillTemp()
		Dim varTemp As Object = Nothing
		Dim i As Short
		cmbTemp.Items.Clear()
		cmbTemp.Items.Add("")
		If frmTempSave.DefInstance.INILoad("テンプレート", m_strDir & "\templates.ini", varTemp) Then
			For i = 0 To UBound(varTemp) - 1
				cmbTemp.Items.Add(varTemp(i))
			Next i
		End If
	End Sub

	Private Sub cmdRead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRead.Click
		Call SWConnection.ReadConfig(swModel)
	End Sub

	Private Sub cmdWrite_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdWrite.Click
		Call SWConnection.WriteConfig(swModel)
	End Sub

	Private Sub cmdWriteAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdWriteAdd.Click
		Call SWConnection.WriteConfigADD(swModel)
	End Sub

	''' <summary>The template editor; it enables this window again when it closes. A fresh one each time, since its
	''' constructor takes the backups that its Cancel restores.</summary>
	Private Sub cmdEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEdit.Click
		frmEditProp.DefInstance.Dispose()
		Me.Enabled = False
		frmEditProp.DefInstance.Show()
	End Sub

	Private Sub cmdTempSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdTempSave.Click
		Me.Enabled = False
		frmTempSave.DefInstance.Show()
	End Sub

	Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
		Me.Close()
	End Sub

	''' <summary>Loads the chosen template: one row a property with its type (30 when none) and its default, or
	''' else the first of its values in defaultvalue.ini.</summary>
	Private Sub cmbTemp_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbTemp.SelectedIndexChanged
		Dim vProp As Object = Nothing
		Dim vDef As Object = Nothing
		Dim strName, strType, strValue As String
		Dim i, n As Short
		If cmbTemp.Text = "" Then Exit Sub
		Call frmTempSave.DefInstance.INILoad(cmbTemp.Text, m_strDir & "\property.ini", vProp)
		lstProp.Items.Clear()
		For i = 0 To UBound(vProp) - 1
			strName = vProp(i) : strValue = "" : strType = "30"
			n = InStr(strName, "＊初期値＊")
			If n > 0 Then
				strValue = Mid(strName, n + Len("＊初期値＊"))
				strName = Strings.Left(strName, n - 1)
			End If
			If Strings.Right(strName, 1) = "," Then strName = Strings.Left(strName, Len(strName) - 1)
			n = InStrRev(strName, ",")
			If n > 0 Then
				If Len(strName) > n Then strType = Mid(strName, n + 1)
				strName = Strings.Left(strName, n - 1)
			End If
			If strValue = "" Then
				Call frmTempSave.DefInstance.INILoad(strName, m_strDir & "\defaultvalue.ini", vDef)
				If UBound(vDef) > 0 Then strValue = vDef(0)
			End If
			With lstProp.Items.Add(strName)
				.SubItems.Add(strValue)
				.SubItems.Add(strType)
				.SubItems.Add("")
			End With
		Next i
	End Sub

#Region "Upgrade Support "
	Private Shared m_vb6FormDefInstance As FrmMain
	Public Shared Property DefInstance() As FrmMain
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_vb6FormDefInstance = New FrmMain()
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As FrmMain)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region
End Class
