' Handles closing of the property-editing form and deleting templates, properties and default
' values, which are kept as sections in templates.ini, property.ini and defaultvalue.ini under
' SWConnection.m_strDir. On close, a pending .tmp copy of each file replaces its .ini, each
' remaining .ini is marked hidden, and the main form is enabled again. Delete picks a branch from
' a type string and asks for confirmation. It then rewrites the affected sections through INILoad,
' INIDel, INISave and INISave2, using the form's lists as scratch space. Deleting a template goes
' on to propDelete, which drops a property's defaultvalue.ini section only when no template in
' cmbTemp still lists that property.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class frmEditProp
	Inherits System.Windows.Forms.Form
	
	Private Sub frmEditProp_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Each of the three files is handled the same way: the .ini is deleted before the copy so
        ' the .tmp content replaces it, and the .tmp is then removed so the swap does not repeat
        ' on the next close.
        If fFileExist(SWConnection.m_strDir & "\templates.tmp") Then
            Call DeleteFile(SWConnection.m_strDir & "\templates.ini")
            Call CopyFile(SWConnection.m_strDir & "\templates.tmp", SWConnection.m_strDir & "\templates.ini", 1)
            Call DeleteFile(SWConnection.m_strDir & "\templates.tmp")
        End If
        If fFileExist(SWConnection.m_strDir & "\property.tmp") Then
            Call DeleteFile(SWConnection.m_strDir & "\property.ini")
            Call CopyFile(SWConnection.m_strDir & "\property.tmp", SWConnection.m_strDir & "\property.ini", 1)
            Call DeleteFile(SWConnection.m_strDir & "\property.tmp")
        End If
        If fFileExist(SWConnection.m_strDir & "\defaultvalue.tmp") Then
            Call DeleteFile(SWConnection.m_strDir & "\defaultvalue.ini")
            Call CopyFile(SWConnection.m_strDir & "\defaultvalue.tmp", SWConnection.m_strDir & "\defaultvalue.ini", 1)
            Call DeleteFile(SWConnection.m_strDir & "\defaultvalue.tmp")
        End If

        If fFileExist(SWConnection.m_strDir & "\templates.ini") Then
            ' The Hidden bit is added by arithmetic, so the test must come first: adding it to
            ' attributes that already contain it would carry into other bits instead of leaving
            ' the value unchanged.
            If (GetAttr(SWConnection.m_strDir & "\templates.ini") And FileAttribute.Hidden) = FileAttribute.Hidden Then
            Else
                SetAttr(SWConnection.m_strDir & "\templates.ini", GetAttr(SWConnection.m_strDir & "\templates.ini") + FileAttribute.Hidden)
            End If
        End If

        If fFileExist(SWConnection.m_strDir & "\property.ini") Then
            If (GetAttr(SWConnection.m_strDir & "\property.ini") And FileAttribute.Hidden) = FileAttribute.Hidden Then
            Else
                SetAttr(SWConnection.m_strDir & "\property.ini", GetAttr(SWConnection.m_strDir & "\property.ini") + FileAttribute.Hidden)
            End If
        End If

        If fFileExist(SWConnection.m_strDir & "\defaultvalue.ini") Then
            If (GetAttr(SWConnection.m_strDir & "\defaultvalue.ini") And FileAttribute.Hidden) = FileAttribute.Hidden Then
            Else
                SetAttr(SWConnection.m_strDir & "\defaultvalue.ini", GetAttr(SWConnection.m_strDir & "\defaultvalue.ini") + FileAttribute.Hidden)
            End If
        End If
        FrmMain.DefInstance.Enabled = True
    End Sub
    Private Function Delete(ByRef strDeleteType As String) As Boolean
        ' With On Error Resume Next, a failing line is skipped and execution goes on, so later
        ' checks see variables still at their defaults when a lookup fails.
        On Error Resume Next
        Dim wkItem As Object = Nothing
        Dim wkArrStr(10) As String
        Dim ret As Boolean
        Dim wkStr As String, wkTemplate As String, wkTempName As String
        Dim Result As Boolean
        Dim wkLong As Integer
        Dim Index As Integer
        Dim i As Short
        Dim j As Short
        Dim l As Short
        Dim wkLong2 As Short

        ' strDeleteType selects one of three branches, "templates", "property" or "defaultvalue";
        ' any other value runs none of them and goes straight to DefaultDisp.
        If strDeleteType = "templates" Then

            'listバーで選択されてるテキストを取得,テンプレートの削除はプロパティでテンプレートを操作した時の項目も削除するもの
            wkTempName = lstTemp.FocusedItem.Text
            ' If no row is focused, the assignment above fails and is skipped, wkTempName stays
            ' Nothing, and Nothing compares equal to "", so the function leaves here.
            If wkTempName = "" Then
                Exit Function
            End If
            'テンプレートを削除するかを選択
            wkLong = MsgBox("『" & wkTempName & "』 を削除してよろしいですか？" & Chr(13) & "（この削除はテンプレートのみならず、プロパティ・初期値にも影響します。）", MsgBoxStyle.OkCancel, "テンプレートの削除の確認")
            If wkLong = MsgBoxResult.Cancel Then
                Exit Function
            End If

            'この時点で削除の勢いでテンプレートの削除
            Index = lstTemp.FocusedItem.Index
            ' Index is taken before RemoveAt, so after removal it points at the row that followed
            ' the deleted one.
            lstTemp.Items.RemoveAt(lstTemp.FocusedItem.Index)

            'リストに項目があればフォーカスを利用
            If lstTemp.Items.Count > 0 Then
                ' If the last row was deleted, Index now equals Count, so the new last row is
                ' highlighted instead; deleting row 2 of three leaves Count 2, and row 1 turns red
                ' (OLE color &HFF is red in BGR order).
                If Index >= lstTemp.Items.Count Then
                    lstTemp.Items.Item(lstTemp.Items.Count - 1).ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
                Else
                    lstTemp.Items.Item(Index).ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
                End If
            End If

            'テンプレートを削除しておく
            Call INIDel("テンプレート", SWConnection.m_strDir & "\templates.ini")
            'このテンプレートを保存しておく
            If lstTemp.Items.Count <> 0 Then
                ' The section was cleared just above, so deleting the final template leaves no
                ' section at all rather than an empty one.
                Call INISave(lstTemp, "テンプレート", SWConnection.m_strDir & "\templates.ini")
            End If


            'セクションの検索
            ret = INILoad(wkTempName, SWConnection.m_strDir & "\property.ini", wkItem)
            'テンプレートを削除しておく (before propDelete, so that this template no longer counts)
            Call INIDel(wkTempName, SWConnection.m_strDir & "\property.ini")
            If ret = True Then
                ' Each property the deleted template held goes to propDelete; the loop stops one
                ' below UBound, so the last array slot is never read.
                For i = 0 To UBound(wkItem) - 1
                    ret = propDelete(wkItem(i))
                Next
            End If


        ElseIf strDeleteType = "property" Then

            wkTemplate = ""
            ' m_intLstFlagP tells which list the selection came from: 1 for lstProp, 2 for
            ' lstSelect_P, 0 for none; it is set back to 0 after a finished or cancelled delete.
            If m_intLstFlagP = 0 Then
                'フラグが0の時は、何も削除せず、メッセージを出す
                Call MsgBox("何も選択されていません", MsgBoxStyle.Exclamation, "注意")
            ElseIf m_intLstFlagP = 1 Then
                'フラグが1の時、lstPropから削除する
                If lstProp.Items.Count <> 0 Then
                    wkTemplate = lstProp.FocusedItem.Text
                Else
                    '項目が無い時、何も削除せず、メッセージを出す
                    Call MsgBox("何も選択されていません", MsgBoxStyle.Exclamation, "注意")
                End If
            ElseIf m_intLstFlagP = 2 Then
                If lstSelect_P.Items.Count <> 0 Then
                    wkTemplate = lstSelect_P.FocusedItem.Text
                Else
                    '項目が無い時、何も削除せず、メッセージを出す
                    Call MsgBox("何も選択されていません", MsgBoxStyle.Exclamation, "注意")
                End If
            End If

            'プロパティを削除するかを選択
            If wkTemplate = "" Then
                Exit Function
            End If
            wkLong = MsgBox("『" & wkTemplate & "』 を削除してよろしいですか？" & Chr(13) & "（この削除はプロパティのみならず、テンプレート・初期値にも影響します。）", MsgBoxStyle.OkCancel, "プロパティの削除の確認")
            If wkLong = MsgBoxResult.Cancel Then
                m_intLstFlagP = 0
                Exit Function
            End If

            ' The chosen row of either list names the property; a template row shows its default
            ' after the marker, which is not part of the name.
            l = InStr(wkTemplate, "＊初期値＊")
            ' A selected text of "size＊初期値＊10" has the marker at position 5, so Left keeps the
            ' first 4 characters, "size".
            If l > 0 Then wkTemplate = VB.Left(wkTemplate, l - 1)
            ' The property's own section in defaultvalue.ini is dropped without checking other
            ' templates, unlike propDelete.
            Call INIDel(wkTemplate, SWConnection.m_strDir & "\defaultvalue.ini")
            '各セクションのproperty.iniから一緒に削除する
            For i = 0 To cmbTemp.Items.Count - 1
                Result = False
                wkStr = cmbTemp.Items.Item(i)
                ret = INILoad(wkStr, SWConnection.m_strDir & "\property.ini", wkItem)
                If ret = True Then
                    lstProp.Items.Clear()
                    For j = 0 To UBound(wkItem) - 1
                        Call lstProp.Items.Insert(j, wkItem(j))
                    Next j

                    ' wkLong2 counts removed rows, so j - wkLong2 stays the row's current position
                    ' as the list shrinks; with rows a, b, a and target a, j=0 removes index 0,
                    ' j=1 keeps b at index 0, j=2 removes index 1.
                    wkLong2 = 0
                    For j = 0 To UBound(wkItem) - 1
                        wkStr = lstProp.Items(j - wkLong2).Text
                        l = InStr(wkStr, "＊初期値＊")
                        If l > 0 Then
                            wkStr = VB.Left(wkStr, l - 1)
                        End If
                        ' Rows are "name,type" with an optional default suffix, so both the suffix
                        ' and everything from the comma are cut before the names are compared.
                        l = InStr(wkStr, ",")
                        If l > 0 Then
                            wkStr = VB.Left(wkStr, l - 1)
                        End If

                        If wkTemplate = wkStr Then
                            lstProp.Items.RemoveAt(j - wkLong2)
                            Result = True
                            wkLong2 = wkLong2 + 1
                        End If
                    Next j

                End If

                If Result = True Then
                    ' wkStr was overwritten with row text during matching, so the section name is
                    ' read again from cmbTemp.
                    wkStr = cmbTemp.Items.Item(i)

                    ' A section with rows left is cleared and rewritten from an array that ReDim
                    ' sizes to Count+1, which leaves its last slot empty; a section with no rows
                    ' left is only deleted.
                    If lstProp.Items.Count > 0 Then
                        'データがある場合
                        ReDim wkArrStr(lstProp.Items.Count)
                        '一度テンプレートを空にしてから再登録
                        For j = 0 To lstProp.Items.Count - 1
                            wkArrStr(j) = lstProp.Items.Item(j).Text
                        Next j
                        Call INIDel(wkStr, SWConnection.m_strDir & "\property.ini")
                        Call INISave2(wkArrStr, cmbTemp.Items.Item(i), SWConnection.m_strDir & "\property.ini")
                    Else
                        '無い場合
                        Call INIDel(wkStr, SWConnection.m_strDir & "\property.ini")
                    End If
                End If
            Next i

            'lstのクリア
            Result = False
            ' The fixed storage section in property.ini is cleaned the same way, but its rows are
            ' compared as whole text with the name, with no suffix or comma stripping.
            ret = INILoad("propertyのlistでdelete時にbugを起こさないためのstrage", SWConnection.m_strDir & "\property.ini", wkItem)
            If ret = True Then
                lstProp.Items.Clear()
                For j = 0 To UBound(wkItem) - 1
                    Call lstProp.Items.Insert(j, wkItem(j))
                Next j

                wkLong2 = 0
                For j = 0 To UBound(wkItem) - 1
                    If wkTemplate = lstProp.Items(j - wkLong2).Text Then
                        lstProp.Items.RemoveAt(j - wkLong2)
                        Result = True
                        wkLong2 = wkLong2 + 1
                    End If
                Next j
            End If

            If Result = True Then
                Call INIDel("propertyのlistでdelete時にbugを起こさないためのstrage", SWConnection.m_strDir & "\property.ini")
                ' The section is rewritten only when something was removed, and left deleted when
                ' nothing remains.
                If lstProp.Items.Count <> 0 Then
                    Call INISave(lstProp, "propertyのlistでdelete時にbugを起こさないためのstrage", SWConnection.m_strDir & "\property.ini")
                End If
            End If
            m_intLstFlagP = 0
        ElseIf strDeleteType = "defaultvalue" Then

            wkTemplate = ""
            ' m_intLstFlagD plays the same role for the default-value lists: 1 for lstDefault, 2
            ' for lstSelect_d, 0 for none.
            If m_intLstFlagD = 0 Then
                'フラグが0の時は、何も削除せず、メッセージを出す
                Call MsgBox("何も選択されていません", MsgBoxStyle.Exclamation, "注意")
            ElseIf m_intLstFlagD = 1 Then
                'フラグが1の時、lstDefaultから削除する
                If lstDefault.Items.Count <> 0 Then
                    wkTemplate = lstDefault.FocusedItem.Text
                Else
                    '項目が無い時、何も削除せず、メッセージを出す
                    Call MsgBox("何も選択されていません", MsgBoxStyle.Exclamation, "注意")
                End If
            ElseIf m_intLstFlagD = 2 Then
                If lstSelect_d.Items.Count <> 0 Then
                    wkTemplate = lstSelect_d.FocusedItem.Text
                Else
                    '項目が無い時、何も削除せず、メッセージを出す
                    Call MsgBox("何も選択されていません", MsgBoxStyle.Exclamation, "注意")
                End If
            End If

            '初期値を削除するかを選択
            If wkTemplate = "" Then
                Exit Function
            End If
            wkLong = MsgBox("『" & wkTemplate & "』 を削除してよろしいですか？" & Chr(13) & "（この削除は初期値のみならず、プロパティにも影響します。）", MsgBoxStyle.OkCancel, "初期値の削除の確認")
            If wkLong = MsgBoxResult.Cancel Then
                m_intLstFlagD = 0
                Exit Function
            End If

            ' Each property in cmbProp has its defaultvalue.ini section loaded into lstDefault,
            ' and rows whose full text equals the selection are removed.
            For i = 0 To cmbProp.Items.Count - 1

                wkStr = cmbProp.Items.Item(i)
                Result = False
                'lstのクリア
                ret = INILoad(wkStr, SWConnection.m_strDir & "\defaultvalue.ini", wkItem)
                If ret = True Then
                    lstDefault.Items.Clear()
                    For j = 0 To UBound(wkItem) - 1
                        Call lstDefault.Items.Insert(j, wkItem(j))
                    Next j

                    wkLong2 = 0
                    For j = 0 To UBound(wkItem) - 1
                        If wkTemplate = lstDefault.Items(j - wkLong2).Text Then
                            lstDefault.Items.RemoveAt(j - wkLong2)
                            Result = True
                            wkLong2 = wkLong2 + 1
                        End If
                    Next j
                End If
                'アイテムに含まれるテンプレートのプロパティーを保存
                wkStr = cmbProp.Items.Item(i)

                ' Unlike the property branch, a non-empty list is rewritten only if a row was
                ' removed, while an empty list always has its section deleted, whether or not
                ' anything matched.
                If lstDefault.Items.Count > 0 Then
                    'データがある場合
                    ReDim wkArrStr(lstDefault.Items.Count)
                    '一度テンプレートを空にしてから再登録
                    For j = 0 To lstDefault.Items.Count - 1
                        wkArrStr(j) = lstDefault.Items.Item(j).Text
                    Next j
                    If Result = True Then
                        Call INIDel(wkStr, SWConnection.m_strDir & "\defaultvalue.ini")
                        Call INISave2(wkArrStr, cmbProp.Items.Item(i), SWConnection.m_strDir & "\defaultvalue.ini")
                    End If
                Else
                    '無い場合
                    Call INIDel(wkStr, SWConnection.m_strDir & "\defaultvalue.ini")
                End If
            Next i

            'lstのクリア
            Result = False
            ' The fixed storage section in defaultvalue.ini gets the same whole-text removal as
            ' the per-property sections.
            ret = INILoad("defaultvalueのlistでdelete時にbugを起こさないためのstrage", SWConnection.m_strDir & "\defaultvalue.ini", wkItem)
            If ret = True Then
                lstDefault.Items.Clear()
                For j = 0 To UBound(wkItem) - 1
                    Call lstDefault.Items.Insert(j, wkItem(j))
                Next j

                wkLong2 = 0
                For j = 0 To UBound(wkItem) - 1
                    If wkTemplate = lstDefault.Items(j - wkLong2).Text Then
                        lstDefault.Items.RemoveAt(j - wkLong2)
                        Result = True
                        wkLong2 = wkLong2 + 1
                    End If
                Next j
            End If
            If Result = True Then
                Call INIDel("defaultvalueのlistでdelete時にbugを起こさないためのstrage", SWConnection.m_strDir & "\defaultvalue.ini")
                If lstDefault.Items.Count <> 0 Then
                    Call INISave(lstDefault, "defaultvalueのlistでdelete時にbugを起こさないためのstrage", SWConnection.m_strDir & "\defaultvalue.ini")
                End If
            End If
            m_intLstFlagD = 0
        End If
        ' This is reached only when no Exit Function was taken, so an empty selection or a Cancel
        ' skips DefaultDisp.
        Call DefaultDisp()

    End Function


    ''' <summary>
    ''' Removes the property's section from defaultvalue.ini unless some template in cmbTemp still
    ''' lists it. Entries ("name,type＊初期値＊default") are matched, and the section named, by the
    ''' name alone. Always returns True.
    ''' </summary>
    Private Function propDelete(ByRef strProperty As String) As Boolean
        Dim wkItem As Object = Nothing

        Dim wkFlag As Boolean
        Dim Ret As Boolean
        Dim i As Short
        Dim j As Short
        wkFlag = False
        ' The entry is cut down to its bare name, for example "size,Integer＊初期値＊10" becomes
        ' "size".
        strProperty = Split(Split(strProperty, "＊初期値＊")(0), ",")(0)

        ' Scanning stops at the first template whose property.ini section lists the name; the
        ' inner Exit For leaves only the entry loop, so wkFlag is checked again to leave the
        ' template loop.
        For i = 0 To cmbTemp.Items.Count - 1
            'セクションの検索
            Ret = INILoad(cmbTemp.Items.Item(i).ToString, SWConnection.m_strDir & "\property.ini", wkItem)
            If Ret = True Then
                For j = 0 To UBound(wkItem) - 1
                    'プロパティと項目とを比べる
                    If strProperty = Split(Split(wkItem(j), "＊初期値＊")(0), ",")(0) Then
                        wkFlag = True
                        Exit For
                    End If
                Next
            End If
            If wkFlag = True Then Exit For
        Next

        ' wkFlag is still False only when no template section lists the name, which includes the
        ' case where cmbTemp is empty.
        If wkFlag = False Then
            'テンプレート内に含まれていない場合(プロパティーを保存)
            Call INIDel(strProperty, SWConnection.m_strDir & "\defaultvalue.ini")
        End If

        propDelete = True

    End Function
End Class
