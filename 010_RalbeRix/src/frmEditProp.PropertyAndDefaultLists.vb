' Edits two lists per template: the ordered property list of the template picked in cmbTemp,
' stored in property.ini, and the default values of the property picked in cmbProp, stored in
' defaultvalue.ini. Each pair of list views links a current list (lstProp, lstDefault) with a pool
' of candidates (lstSelect_P, lstSelect_d). Clicking a list sets the shared flags m_intLstFlagP
' and m_intLstFlagD, which the move and reorder buttons check before acting. The edits shown here
' write to the ini file at once by deleting the section and saving the list again. OK deletes the
' .tmp backups, keeping the edits. Cancel copies the backups back over the ini files, and both
' then refresh the main form's template combo.
Option Strict Off
Option Explicit On
Partial Friend Class frmEditProp
	Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナによって生成されたコード "
#End Region

	''' <summary>
	''' Moves the focused property up one row by swapping the text and second column of the two
	''' rows, not the ListViewItem objects. It acts only when lstProp was the last list clicked
	''' (flag 1). The ini section is rewritten at the end even when no swap happened.
	''' </summary>
	Private Sub cmdUp_p_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUp_p.Click
        On Error Resume Next
        Dim intIndex As Short
        Dim strTemp As String
        Dim strTemp2 As String
        Dim m As Short
        Dim i As Short
        If m_intLstFlagP = 1 Then
            If lstProp.Items.Count = 0 Then
                Exit Sub
            End If
            If lstProp.FocusedItem.Index = 0 Then
                Exit Sub
            End If
            ' Keep the upper row's values first, because the next lines overwrite them with the
            ' focused row's values.
            strTemp = lstProp.Items.Item(lstProp.FocusedItem.Index - 1).Text
            strTemp2 = lstProp.Items.Item(lstProp.FocusedItem.Index - 1).SubItems(1).Text

            lstProp.Items.Item(lstProp.FocusedItem.Index - 1).Text = lstProp.FocusedItem.Text
            ' A row may have no second column yet, so the value is inserted as subitem 1 instead
            ' of being assigned.
            If lstProp.Items.Item(lstProp.FocusedItem.Index - 1).SubItems.Count > 1 Then
                lstProp.Items.Item(lstProp.FocusedItem.Index - 1).SubItems(1).Text = lstProp.FocusedItem.SubItems(1).Text
            Else
                lstProp.Items.Item(lstProp.FocusedItem.Index - 1).SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, lstProp.FocusedItem.SubItems(1).Text))
            End If

            lstProp.FocusedItem.Text = strTemp
            If lstProp.FocusedItem.SubItems.Count > 1 Then
                lstProp.FocusedItem.SubItems(1).Text = strTemp2
            Else
                lstProp.FocusedItem.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, strTemp2))
            End If

            ' Focus moves with the value: if the focused row was 3, the values of rows 3 and 2
            ' swap and row 2 gets focus, so clicking again keeps moving the same entry up.
            lstProp.Items.Item(lstProp.FocusedItem.Index - 1).Focused = True

            ' Reset every row in both lists to the normal colour, then mark only the newly focused
            ' row with &HFF, as the click handlers do.
            For m = 0 To lstProp.Items.Count - 1
                lstProp.Items.Item(m).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000007)
            Next m
            For i = 0 To lstSelect_P.Items.Count - 1
                lstSelect_P.Items.Item(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000007)
            Next i

            lstProp.FocusedItem.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)

        End If
        
        ' The whole section for the current template is replaced. If the list is empty, the
        ' section stays deleted instead of being saved empty.
        Call INIDel(cmbTemp.Text, m_strDir & "\property.ini")
        If lstProp.Items.Count <> 0 Then
            Call INISave(lstProp, cmbTemp.Text, m_strDir & "\property.ini")
        End If
    End Sub
	
	
	''' <summary>
	''' Mirror of cmdUp_p_Click. It swaps with the row below and stops on the last row instead of
	''' the first.
	''' </summary>
	Private Sub cmdDown_p_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDown_p.Click
        On Error Resume Next
        Dim intIndex As Short
        Dim strTemp As String
        Dim strTemp2 As String
        Dim m As Short
        Dim i As Short
        If m_intLstFlagP = 1 Then
            If lstProp.Items.Count = 0 Then
                Exit Sub
            End If
            If lstProp.FocusedItem.Index = lstProp.Items.Count - 1 Then
                Exit Sub
            End If
            strTemp = lstProp.Items.Item(lstProp.FocusedItem.Index + 1).Text
            strTemp2 = lstProp.Items.Item(lstProp.FocusedItem.Index + 1).SubItems(1).Text

            lstProp.Items.Item(lstProp.FocusedItem.Index + 1).Text = lstProp.FocusedItem.Text
            If lstProp.Items.Item(lstProp.FocusedItem.Index + 1).SubItems.Count > 1 Then
                lstProp.Items.Item(lstProp.FocusedItem.Index + 1).SubItems(1).Text = lstProp.FocusedItem.SubItems(1).Text
            Else
                lstProp.Items.Item(lstProp.FocusedItem.Index + 1).SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, lstProp.FocusedItem.SubItems(1).Text))
            End If

            lstProp.FocusedItem.Text = strTemp
            If lstProp.FocusedItem.SubItems.Count > 1 Then
                lstProp.FocusedItem.SubItems(1).Text = strTemp2
            Else
                lstProp.FocusedItem.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, strTemp2))
            End If

            ' Focus follows the moved value down one row.
            lstProp.Items.Item(lstProp.FocusedItem.Index + 1).Focused = True

            For m = 0 To lstProp.Items.Count - 1
                lstProp.Items.Item(m).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000007)
            Next m
            For i = 0 To lstSelect_P.Items.Count - 1
                lstSelect_P.Items.Item(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000007)
            Next i

            lstProp.FocusedItem.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)

        End If

        Call INIDel(cmbTemp.Text, m_strDir & "\property.ini")
        If lstProp.Items.Count <> 0 Then
            Call INISave(lstProp, cmbTemp.Text, m_strDir & "\property.ini")
        End If
    End Sub

	
	''' <summary>
	''' Enter in the property text box acts as a click on the add button.
	''' </summary>
	Private Sub txtProp_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtProp.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		If KeyCode = System.Windows.Forms.Keys.Enter Then
            Call cmdAdd_p_Click(cmdAdd_p, New System.EventArgs())
		End If
	End Sub

    ''' <summary>
    ''' Key up fires after the arrow key has moved focus, so running the click logic again
    ''' highlights the new row and sets the list flag.
    ''' </summary>
    Private Sub lstProp_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles lstProp.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ 65536
        If KeyCode = System.Windows.Forms.Keys.Up Or KeyCode = System.Windows.Forms.Keys.Down Then lstProp_Click(lstProp, New System.EventArgs())
    End Sub
	
	''' <summary>
	''' Enter or Right arrow passes the focused row to the same handler as the cmdMoveR_p button.
	''' </summary>
	Private Sub lstProp_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles lstProp.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
        If KeyCode = System.Windows.Forms.Keys.Enter Or KeyCode = System.Windows.Forms.Keys.Right Then cmdMoveR_p_Click(cmdMoveR_p, New System.EventArgs())
		
	End Sub
	
	''' <summary>
	''' Marks lstProp as the active list (flag 1) so the up and down buttons act on it, and
	''' highlights its focused row.
	''' </summary>
	Private Sub lstProp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstProp.Click
        Dim m As Short
        Dim i As Short
		If lstProp.Items.Count = 0 Then Exit Sub
		m_intLstFlagP = 1
		For m = 0 To lstProp.Items.Count - 1
			lstProp.Items.Item(m).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000007)
		Next m
		For i = 0 To lstSelect_P.Items.Count - 1
			lstSelect_P.Items.Item(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000007)
		Next i
		lstProp.FocusedItem.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
	End Sub
	
	Private Sub lstSelect_P_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles lstSelect_P.KeyUp
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = System.Windows.Forms.Keys.Up Or KeyCode = System.Windows.Forms.Keys.Down Then lstSelect_p_Click(lstSelect_P, New System.EventArgs())
    End Sub
	
    Private Sub lstSelect_P_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles lstSelect_P.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ 65536

        ' Enter or Left arrow in the candidate list runs the same handler as the cmdMoveL_p
        ' button.
        If KeyCode = System.Windows.Forms.Keys.Enter Or KeyCode = System.Windows.Forms.Keys.Left Then cmdMoveL_p_Click(cmdMoveL_p, New System.EventArgs())

    End Sub
	
	''' <summary>
	''' Marks the candidate list active (flag 2), highlights its focused row and loads that
	''' property's default values into CmbSyoki.
	''' </summary>
	Private Sub lstSelect_p_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstSelect_P.Click
        Dim bolCheck As Boolean
        Dim varTemp As Object
        Dim strTemp As String
        Dim m As Short
        Dim i As Short
        Dim k As Short
        If lstSelect_P.Items.Count = 0 Then Exit Sub
		m_intLstFlagP = 2
		For m = 0 To lstProp.Items.Count - 1
			lstProp.Items.Item(m).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000007)
		Next m
		For i = 0 To lstSelect_P.Items.Count - 1
			lstSelect_P.Items.Item(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000007)
		Next i
		lstSelect_P.FocusedItem.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
		
		' CmbSyoki and TSyoki are cleared before loading, so if INILoad finds nothing, no values
		' from the last picked property remain.
		varTemp = Nothing
		CmbSyoki.Items.Clear()
		TSyoki.Text = ""
		CmbSyoki.Text = ""
		strTemp = lstSelect_P.FocusedItem.Text
		bolCheck = INILoad(strTemp, m_strDir & "\defaultvalue.ini", varTemp)
		
		If bolCheck = True Then
			' Goes up to UBound - 1: if UBound(varTemp) is 3, entries 0, 1 and 2 are added.
			For k = 0 To UBound(varTemp) - 1
				CmbSyoki.Items.Add(varTemp(k))
			Next k
		End If
	End Sub
	
	''' <summary>
	''' Fills lstDefault with the defaults saved under the chosen property name. An empty selection
	''' only clears the list.
	''' </summary>
	Private Sub cmbProp_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbProp.SelectedIndexChanged
        Dim varTemp As Object
        Dim bolTemp As Boolean
        Dim i As Short
        If cmbProp.Text = "" Then
            lstDefault.Items.Clear()
        Else
            varTemp = Nothing
            bolTemp = INILoad(cmbProp.Text, m_strDir & "\defaultvalue.ini", varTemp)
            lstDefault.Items.Clear()
            If bolTemp = True Then
                For i = 0 To UBound(varTemp) - 1

                    ' Inserting at i in a list that was just cleared appends the values in file
                    ' order.
                    lstDefault.Items.Insert(i, varTemp(i))

                Next i
            End If
        End If
    End Sub
	
	''' <summary>
	''' Adds the typed default value to the chosen property. A value already in lstDefault is
	''' refused with a warning. The value joins the candidate pool only if it is new there, and the
	''' property's section is saved again.
	''' </summary>
	Private Sub cmdAdd_d_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd_d.Click
		Dim bolCheck As Boolean
		Dim i As Short
		Dim varTemp As Object
		Dim bolTemp As Boolean
        Dim k As Short
        If Trim(txtDefaultValue.Text) = "" Then Exit Sub
		bolCheck = False
		For i = 0 To lstDefault.Items.Count - 1
			' The trimmed input is compared with the stored text exactly, so the match is
			' case-sensitive.
			If Trim(txtDefaultValue.Text) = lstDefault.Items.Item(i).Text Then
				MsgBox("その初期値は、すでに存在しています", MsgBoxStyle.Exclamation, "注意")
				txtDefaultValue.Focus()
				Exit Sub
			End If
		Next i
		
		' lstSelect_d is a pool shared by all properties, so a value already present is not added
		' twice.
		For k = 0 To lstSelect_d.Items.Count - 1
			If Trim(txtDefaultValue.Text) = lstSelect_d.Items.Item(k).Text Then
				bolCheck = True
				Exit For
			End If
		Next k
		If bolCheck = False Then
            lstSelect_d.Items.Insert(lstSelect_d.Items.Count, Trim(txtDefaultValue.Text))

		End If

        lstDefault.Items.Insert(lstDefault.Items.Count, Trim(txtDefaultValue.Text))

        ' Every added value is also appended to a fixed extra section of defaultvalue.ini, kept
        ' apart from the per-property sections.
        varTemp = Nothing
        bolTemp = INILoad("defaultvalueのlistでdelete時にbugを起こさないためのstrage", m_strDir & "\defaultvalue.ini", varTemp)
        If bolTemp = True Then
            ' The new key is one past the loaded upper bound. If UBound(varTemp) is 3, the value
            ' is stored under key "4". If the section cannot be loaded, it starts at key "1".
            bolCheck = WritePrivateProfileString("defaultvalueのlistでdelete時にbugを起こさないためのstrage", CStr(UBound(varTemp) + 1), Trim(txtDefaultValue.Text), m_strDir & "\defaultvalue.ini")
        Else
            bolCheck = WritePrivateProfileString("defaultvalueのlistでdelete時にbugを起こさないためのstrage", CStr(1), Trim(txtDefaultValue.Text), m_strDir & "\defaultvalue.ini")
        End If

        txtDefaultValue.Text = ""
        ' cmbProp.Text names the section. It is deleted and then saved from lstDefault, the same
        ' replace pattern used for property.ini.
        Call INIDel(cmbProp.Text, m_strDir & "\defaultvalue.ini")
        If lstDefault.Items.Count <> 0 Then
            Call INISave(lstDefault, cmbProp.Text, m_strDir & "\defaultvalue.ini")
        End If
    End Sub
	
	Private Sub cmdDelete_d_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete_d.Click
		If lstSelect_d.Items.Count = 0 Then Exit Sub
		Call Delete("defaultvalue")
	End Sub
	
	''' <summary>
	''' The add button is enabled only while the text box holds something other than spaces.
	''' </summary>
	Private Sub txtDefaultValue_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDefaultValue.TextChanged
		If Trim(txtDefaultValue.Text) = "" Then
			cmdAdd_d.Enabled = False
		Else
			cmdAdd_d.Enabled = True
		End If
	End Sub
	
	''' <summary>
	''' Removes the focused value from the property's defaults. It acts only if lstDefault was the
	''' last list clicked (flag 1). lstSelect_d is left unchanged, so the value can be added back.
	''' </summary>
	Private Sub cmdMoveR_d_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMoveR_d.Click
		If m_intLstFlagD <> 1 Then Exit Sub
        If lstDefault.Items.Count = 0 Then Exit Sub
		' From here any error jumps to err_ at the end, which skips the save.
		On Error GoTo err_
        lstDefault.Items.RemoveAt(lstDefault.FocusedItem.Index)

        Call INIDel(cmbProp.Text, m_strDir & "\defaultvalue.ini")
        If lstDefault.Items.Count <> 0 Then
            Call INISave(lstDefault, cmbProp.Text, m_strDir & "\defaultvalue.ini")
        End If
        On Error GoTo 0
err_: 
	End Sub
	
	''' <summary>
	''' Copies the focused candidate into lstDefault. It acts only if lstSelect_d was the last list
	''' clicked (flag 2).
	''' </summary>
	Private Sub cmdMoveL_d_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMoveL_d.Click
        Dim i As Short
		If m_intLstFlagD <> 2 Then Exit Sub
        If lstSelect_d.Items.Count = 0 Then Exit Sub
		On Error GoTo err_
        ' If the value is already among the defaults, the handler exits silently and nothing is
        ' saved.
        For i = 0 To lstDefault.Items.Count - 1
			If lstSelect_d.FocusedItem.Text = lstDefault.Items.Item(i).Text Then Exit Sub
		Next i
		
        lstDefault.Items.Insert(lstDefault.Items.Count, lstSelect_d.FocusedItem.Text)
		
        Call INIDel(cmbProp.Text, m_strDir & "\defaultvalue.ini")
        If lstDefault.Items.Count <> 0 Then
            Call INISave(lstDefault, cmbProp.Text, m_strDir & "\defaultvalue.ini")
        End If
        On Error GoTo 0
err_: 
	End Sub
	
	Private Sub txtDefaultValue_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtDefaultValue.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		If KeyCode = System.Windows.Forms.Keys.Enter Then
            Call cmdAdd_d_Click(cmdAdd_d, New System.EventArgs())
		End If
	End Sub
	
    ''' <summary>
    ''' After an arrow key moves focus, the click logic runs again so the highlight and flag follow.
    ''' </summary>
    Private Sub lstDefault_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles lstDefault.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ 65536
        If KeyCode = System.Windows.Forms.Keys.Up Or KeyCode = System.Windows.Forms.Keys.Down Then lstDefault_Click(lstDefault, New System.EventArgs())
    End Sub

    Private Sub lstDefault_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles lstDefault.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ 65536

        ' Enter or Right arrow removes the focused default, the same as the cmdMoveR_d button.
        If KeyCode = System.Windows.Forms.Keys.Enter Or KeyCode = System.Windows.Forms.Keys.Right Then cmdMoveR_d_Click(cmdMoveR_d, New System.EventArgs())


    End Sub

    ''' <summary>
    ''' Sets flag 1 so cmdMoveR_d_Click acts on lstDefault, and highlights its focused row.
    ''' </summary>
    Private Sub lstDefault_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstDefault.Click
        Dim m As Short
        Dim i As Short
        If lstDefault.Items.Count = 0 Then Exit Sub
        m_intLstFlagD = 1
        For m = 0 To lstDefault.Items.Count - 1
            lstDefault.Items.Item(m).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000007)
        Next m
        For i = 0 To lstSelect_d.Items.Count - 1
            lstSelect_d.Items.Item(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000007)
        Next i
        lstDefault.FocusedItem.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
    End Sub
	
	Private Sub lstSelect_d_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles lstSelect_d.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode = System.Windows.Forms.Keys.Up Or KeyCode = System.Windows.Forms.Keys.Down Then lstSelect_d_Click(lstSelect_d, New System.EventArgs())
    End Sub

    Private Sub lstSelect_d_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles lstSelect_d.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ 65536

        ' Enter or Left arrow copies the focused candidate into the defaults, the same as the
        ' cmdMoveL_d button.
        If KeyCode = System.Windows.Forms.Keys.Enter Or KeyCode = System.Windows.Forms.Keys.Left Then cmdMoveL_d_Click(cmdMoveL_d, New System.EventArgs())

    End Sub

    ''' <summary>
    ''' Sets flag 2 so cmdMoveL_d_Click acts on lstSelect_d, and highlights its focused row.
    ''' </summary>
    Private Sub lstSelect_d_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstSelect_d.Click
        Dim m As Short
        Dim i As Short
        If lstSelect_d.Items.Count = 0 Then Exit Sub
        m_intLstFlagD = 2
        For m = 0 To lstDefault.Items.Count - 1
            lstDefault.Items.Item(m).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000007)
        Next m
        For i = 0 To lstSelect_d.Items.Count - 1
            lstSelect_d.Items.Item(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000007)
        Next i
        lstSelect_d.FocusedItem.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
    End Sub

    ''' <summary>
    ''' Keeps the edits and returns to the main form.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim varTemp As Object
        Dim bolTemp As Boolean
        Dim i As Short
        ' Deleting the .tmp backups removes the snapshot that Cancel would restore, so the edits
        ' already written to the ini files stand.
        Call DeleteFile(m_strDir & "\templates.tmp")
        Call DeleteFile(m_strDir & "\property.tmp")
        Call DeleteFile(m_strDir & "\defaultvalue.tmp")

        varTemp = Nothing
        ' The main form's template combo is rebuilt with a blank first entry followed by the saved
        ' template names. It is rebuilt only if the section loads; otherwise its items are left as
        ' they were.
        bolTemp = INILoad("テンプレート", m_strDir & "\templates.ini", varTemp)
        If bolTemp = True Then
            FrmMain.DefInstance.cmbTemp.Items.Clear()
            FrmMain.DefInstance.cmbTemp.Items.Add("")
            For i = 0 To UBound(varTemp) - 1
                FrmMain.DefInstance.cmbTemp.Items.Add(varTemp(i))
            Next i
        End If
        ' Enabled is set back to True on the main form before this form closes.
        FrmMain.DefInstance.Enabled = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Discards the edits by putting the .tmp snapshots back in place of the ini files. Errors are
    ''' ignored, so a missing backup does not stop the form from closing.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        On Error Resume Next
        Dim varTemp As Object
        Dim bolTemp As Boolean
        Dim i As Short
        ' The ini files are deleted before the copies, so each copy goes to a path that no longer
        ' exists.
        Call DeleteFile(m_strDir & "\templates.ini")
        Call DeleteFile(m_strDir & "\property.ini")
        Call DeleteFile(m_strDir & "\defaultvalue.ini")

        Call CopyFile(m_strDir & "\templates.tmp", m_strDir & "\templates.ini", 1)
        Call CopyFile(m_strDir & "\property.tmp", m_strDir & "\property.ini", 1)
        Call CopyFile(m_strDir & "\defaultvalue.tmp", m_strDir & "\defaultvalue.ini", 1)

        ' The backups are removed once restored, leaving only the ini files, the same as after OK.
        Call DeleteFile(m_strDir & "\templates.tmp")
        Call DeleteFile(m_strDir & "\property.tmp")
        Call DeleteFile(m_strDir & "\defaultvalue.tmp")

        varTemp = Nothing
        ' The template list is rebuilt from the restored templates.ini so the main form drops any
        ' template names added during this session.
        bolTemp = INILoad("テンプレート", m_strDir & "\templates.ini", varTemp)
        If bolTemp = True Then
            FrmMain.DefInstance.cmbTemp.Items.Clear()
            FrmMain.DefInstance.cmbTemp.Items.Add("")
            For i = 0 To UBound(varTemp) - 1
                FrmMain.DefInstance.cmbTemp.Items.Add(varTemp(i))
            Next i
        End If
        FrmMain.DefInstance.Enabled = True
        Me.Close()
    End Sub
End Class
