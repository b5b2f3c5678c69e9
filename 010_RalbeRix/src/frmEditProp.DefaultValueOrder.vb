' Moves the focused entry of the default-value list up or down by swapping its text with its
' neighbour's. The property's section in defaultvalue.ini is then rewritten from the new list
' order, and the moved entry is re-highlighted. The move handlers act only while m_intLstFlagD is
' 1, and the combo handler copies the chosen text into TSyoki.
Option Strict Off
Option Explicit On
Partial Friend Class frmEditProp
	Inherits System.Windows.Forms.Form
	
	Private Sub cmdUp_d_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUp_d.Click
		Dim strLstTmp As String
		Dim strLstTxt As String
		
		Dim intCnt As Short
		
		If m_intLstFlagD = 1 Then
			' With no focused item, FocusedItem is Nothing, so reading Index raises and jumps to
			' PROC_EXIT with nothing changed.
			On Error GoTo PROC_EXIT
			If lstDefault.Items.Count = 0 Then Exit Sub
			' The top entry cannot move further up.
			If lstDefault.FocusedItem.Index = 0 Then Exit Sub
			On Error GoTo 0
			
			' The moved text is kept so the entry can be found again after the swap, since only
			' texts move and not items.
			strLstTxt = lstDefault.FocusedItem.Text
			
			' Only texts are exchanged: with A,B,C and C focused at index 2, the list becomes
			' A,C,B.
			strLstTmp = lstDefault.Items.Item(lstDefault.FocusedItem.Index - 1).Text
			lstDefault.Items.Item(lstDefault.FocusedItem.Index - 1).Text = lstDefault.FocusedItem.Text
			lstDefault.FocusedItem.Text = strLstTmp
			
			lstDefault.Items.Item(lstDefault.FocusedItem.Index - 1).Focused = True
			' The section for the selected property is deleted and then saved again from the list,
			' so the file follows the on-screen order.
			INIDel((cmbProp.Text), SWConnection.m_strDir & "\defaultvalue.ini")
			If lstDefault.Items.Count <> 0 Then
				INISave(lstDefault, (cmbProp.Text), SWConnection.m_strDir & "\defaultvalue.ini")
			End If
			
			For intCnt = 0 To lstDefault.Items.Count - 1
				If strLstTxt = lstDefault.Items.Item(intCnt).Text Then
					' Every entry whose text matches turns red and takes focus; all other entries
					' get the system text colour.
					lstDefault.Items.Item(intCnt).ForeColor = System.Drawing.ColorTranslator.FromOle(255)
					lstDefault.Items.Item(intCnt).Focused = True
				Else
					lstDefault.Items.Item(intCnt).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000007)
				End If
			Next 
			
			' Highlights in the other list are cleared.
			For intCnt = 0 To lstSelect_d.Items.Count - 1
				lstSelect_d.Items.Item(intCnt).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000007)
			Next 
		End If
		
PROC_EXIT: 
		
	End Sub
	
	Private Sub cmdDown_d_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDown_d.Click
		Dim strLstTmp As String
		Dim strLstTxt As String
		
		Dim intCnt As Short
		
		If m_intLstFlagD = 1 Then
			
			On Error GoTo PROC_EXIT
			If lstDefault.Items.Count = 0 Then Exit Sub
			' The bottom entry cannot move further down.
			If lstDefault.FocusedItem.Index = lstDefault.Items.Count - 1 Then Exit Sub
			On Error GoTo 0
			
			strLstTxt = lstDefault.FocusedItem.Text
			
			strLstTmp = lstDefault.Items.Item(lstDefault.FocusedItem.Index + 1).Text
			lstDefault.Items.Item(lstDefault.FocusedItem.Index + 1).Text = lstDefault.FocusedItem.Text
			lstDefault.FocusedItem.Text = strLstTmp
			
			lstDefault.Items.Item(lstDefault.FocusedItem.Index + 1).Focused = True
			INIDel((cmbProp.Text), SWConnection.m_strDir & "\defaultvalue.ini")
			If lstDefault.Items.Count <> 0 Then
				INISave(lstDefault, (cmbProp.Text), SWConnection.m_strDir & "\defaultvalue.ini")
			End If
			
			For intCnt = 0 To lstDefault.Items.Count - 1
				If strLstTxt = lstDefault.Items.Item(intCnt).Text Then
					lstDefault.Items.Item(intCnt).ForeColor = System.Drawing.ColorTranslator.FromOle(255)
					lstDefault.Items.Item(intCnt).Focused = True
				Else
					lstDefault.Items.Item(intCnt).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000007)
				End If
			Next 
			
			For intCnt = 0 To lstSelect_d.Items.Count - 1
				lstSelect_d.Items.Item(intCnt).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000007)
			Next 
		End If
PROC_EXIT: 
		
	End Sub
	
	Private Sub CmbSyoki_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmbSyoki.SelectedIndexChanged
		TSyoki.Text = CmbSyoki.Text
	End Sub
End Class
