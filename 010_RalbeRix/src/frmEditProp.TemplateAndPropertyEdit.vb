' Drives a Windows Forms editor for template names and their property lists, which are kept in INI
' files under m_strDir, and connects to SolidWorks at start-up. Form_Initialize_Renamed connects
' first, then refreshes hidden .tmp copies of templates.ini, property.ini and defaultvalue.ini.
' The template handlers keep lstTemp and the テンプレート section of templates.ini in step and refill
' cmbTemp. Choosing a template in cmbTemp parses its section of property.ini into lstProp,
' splitting each entry into a name, an optional ＊初期値＊ default and a type code in sub-item 1.
' Adding or moving a property rewrites the section named by cmbTemp.Text, so cmbTemp must hold a
' template before properties are edited, while m_intLstFlagP decides which move button acts.
Option Strict Off
Option Explicit On
Imports SolidWorks.Interop.sldworks
Partial Friend Class frmEditProp
    Inherits System.Windows.Forms.Form

    Public WithEvents cmdDown_d As System.Windows.Forms.Button
    Public WithEvents cmdUp_d As System.Windows.Forms.Button
    Public WithEvents CmbSyoki As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Holds the default value that the add and move-left handlers attach to a property after the
    ''' ＊初期値＊ marker.
    ''' </summary>
    Public WithEvents TSyoki As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Errors are resumed throughout, so a missing ini file leaves its tmp copy absent and the
    ''' remaining steps still run.
    ''' </summary>
    Public Sub Form_Initialize_Renamed()
        '------------------------------------------------------------------------------
        'メインフォームの初期化
        '------------------------------------------------------------------------------
        On Error Resume Next
        Dim objFileSystem As Object
        Dim objFile As Object
        Dim swModel As ModelDoc2
        Dim swSelMgr As SelectionMgr
        Call DefaultDisp()
        '日本語文字列に変換できるようにする
        Dim goSjisEncoder As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

        objFileSystem = CreateObject("Scripting.FileSystemObject")
        swModel = Nothing
        swSelMgr = Nothing
        ' swModel and swSelMgr are reset to Nothing and passed to Start; neither is read again in
        ' this method.
        Call SWConnection.Start(SWConnection.swApplication, swModel, swSelMgr)
        On Error Resume Next

        m_intLstFlagP = 0
        m_intLstFlagP = 0
        objFile = objFileSystem.GetFile(m_strDir & "\templates.ini")
        '一時ファイル削除
        Call DeleteFile(m_strDir & "\templates.tmp")
        Call DeleteFile(m_strDir & "\property.tmp")
        Call DeleteFile(m_strDir & "\defaultvalue.tmp")

        'テンプレートiniファイルをコピーしておく
        Call CopyFile(m_strDir & "\templates.ini", m_strDir & "\templates.tmp", 1)
        Call CopyFile(m_strDir & "\property.ini", m_strDir & "\property.tmp", 1)
        Call CopyFile(m_strDir & "\defaultvalue.ini", m_strDir & "\defaultvalue.tmp", 1)
        If fFileExist(m_strDir & "\templates.tmp") = True Then
            ' The hidden bit is added only when it is clear, because adding vbHidden to attributes
            ' that already include it would carry into a different attribute bit instead of
            ' leaving it set.
            If (GetAttr(m_strDir & "\templates.tmp") And vbHidden) = vbHidden Then
            Else
                Call SetAttr(m_strDir & "\templates.tmp", GetAttr(m_strDir & "\templates.tmp") + vbHidden)
            End If
        End If

        If fFileExist(m_strDir & "\property.tmp") = True Then
            If (GetAttr(m_strDir & "\property.tmp") And vbHidden) = vbHidden Then
            Else
                Call SetAttr(m_strDir & "\property.tmp", GetAttr(m_strDir & "\property.tmp") + vbHidden)
            End If
        End If

        If fFileExist(m_strDir & "\defaultvalue.tmp") = True Then
            If (GetAttr(m_strDir & "\defaultvalue.tmp") And vbHidden) = vbHidden Then
                Exit Sub
            Else
                Call SetAttr(m_strDir & "\defaultvalue.tmp", GetAttr(m_strDir & "\defaultvalue.tmp") + vbHidden)
            End If
        End If

    End Sub

    Private Sub frmEditProp_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub cmdAdd_t_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd_t.Click

        '------------------------------------------------------------------------------
        'テンプレートリストに追加
        '------------------------------------------------------------------------------
        Dim bytRtn As Boolean
        Dim strRtnArray As Object
        Dim i As Short
        ' Blank names are ignored, and the trimmed name is compared with each existing lstTemp
        ' entry, so " A " and "A" count as the same template.
        If Trim(txtTemp.Text) = "" Then
            Exit Sub
        End If

        For i = 0 To lstTemp.Items.Count - 1
            If Trim(txtTemp.Text) = lstTemp.Items.Item(i).Text Then
                Call MsgBox("そのテンプレート名は、すでに存在しています", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "注意")
                txtTemp.Focus()
                Exit Sub
            End If
        Next i

        'テンプレートリストに追加
        Call lstTemp.Items.Insert(lstTemp.Items.Count, Trim(txtTemp.Text))
        txtTemp.Text = ""

        ' The テンプレート section is cleared and rewritten from lstTemp only when the list has items,
        ' then read back so cmbTemp shows what was stored.
        Call INIDel("テンプレート", m_strDir & "\templates.ini")
        If lstTemp.Items.Count <> 0 Then
            Call INISave(lstTemp, "テンプレート", m_strDir & "\templates.ini")
        End If
        strRtnArray = Nothing
        bytRtn = INILoad("テンプレート", m_strDir & "\templates.ini", strRtnArray)
        If bytRtn = True Then
            cmbTemp.Items.Clear()
            ' Indexes 0 to UBound-1 of the loaded array fill cmbTemp; the first becomes the shown
            ' text, and txtProp is enabled so properties can be entered for it.
            For i = 0 To UBound(strRtnArray) - 1
                cmbTemp.Items.Add(strRtnArray(i))
            Next i
            cmbTemp.Text = strRtnArray(0)

            txtProp.BackColor = System.Drawing.Color.White
            txtProp.Enabled = True
        End If
    End Sub

    Private Sub cmdDelete_t_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete_t.Click
        '------------------------------------------------------------------------------
        'テンプレートリストの削除
        '------------------------------------------------------------------------------

        If lstTemp.Items.Count = 0 Then
            Exit Sub
        Else
            Call Delete("templates")
        End If
    End Sub

    Private Sub txtTemp_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTemp.TextChanged
        '------------------------------------------------------------------------------
        'テンプレート名入力
        '------------------------------------------------------------------------------
        If Trim(txtTemp.Text) = "" Then
            cmdAdd_t.Enabled = False
        Else
            cmdAdd_t.Enabled = True
        End If

    End Sub

    Private Sub txtTemp_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtTemp.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        ' Enter runs the same add logic as the button, including its blank and duplicate checks.
        If KeyCode = System.Windows.Forms.Keys.Return Then
            Call cmdAdd_t_Click(cmdAdd_t, New System.EventArgs())
        End If
    End Sub


    Private Sub cmbTemp_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbTemp.SelectedIndexChanged

        '------------------------------------------------------------------------------
        'テンプレート選択
        '------------------------------------------------------------------------------
        Dim rtn As Boolean
        Dim strRtnArray As Object
        Dim intStr As Integer
        Dim intSyoki As Short
        Dim i As Short
        Dim strPropTmp As String
        Dim strPropSyoki As String
        ' An empty template name just clears lstProp without reading property.ini.
        If cmbTemp.Text = "" Then
            Call lstProp.Items.Clear()
            Exit Sub
        End If
        strRtnArray = Nothing
        'プロパティ読み込み
        rtn = INILoad(cmbTemp.Text, m_strDir & "\property.ini", strRtnArray)
        Call lstProp.Items.Clear()
        If rtn = True Then
            For i = 0 To UBound(strRtnArray) - 1
                Call lstProp.Items.Insert(i, strRtnArray(i))
                ' Example: "Weight,3＊初期値＊10" gives intSyoki 9 and strPropTmp "Weight,3", so intStr
                ' is 7; the text becomes "Weight＊初期値＊10" and sub-item 1 becomes "3".
                If lstProp.Items.Item(i).Text Like "*＊初期値＊*" Then
                    intSyoki = InStr(lstProp.Items.Item(i).Text, "＊初期値＊")
                    strPropTmp = Strings.Left(lstProp.Items.Item(i).Text, intSyoki - 1)
                    ' One trailing comma is dropped, so "Name,3,＊初期値＊" still splits at the comma
                    ' before 3.
                    If Strings.Right(strPropTmp, 1) = "," Then
                        strPropTmp = Strings.Left(strPropTmp, Len(strPropTmp) - 1)
                    End If
                    intStr = InStrRev(strPropTmp, ",")
                    ' With no comma before the marker, the entry is left exactly as read and gets
                    ' no sub-item.
                    If intStr > 0 Then
                        strPropSyoki = Strings.Right(lstProp.Items.Item(i).Text, Len(lstProp.Items.Item(i).Text) - intSyoki + 1)
                        ' A marker with nothing after it is dropped entirely, leaving just the
                        ' name in the item text.
                        If strPropSyoki = "＊初期値＊" Then
                            lstProp.Items.Item(i).Text = Strings.Left(strPropTmp, intStr - 1)
                        Else
                            lstProp.Items.Item(i).Text = Strings.Left(strPropTmp, intStr - 1) & Strings.Right(lstProp.Items.Item(i).Text, Len(lstProp.Items.Item(i).Text) - intSyoki + 1)
                        End If
                        ' When nothing follows the last comma, for example "Name,,", the type code
                        ' defaults to 30.
                        If Len(strPropTmp) - intStr > 0 Then
                            If lstProp.Items.Item(i).SubItems.Count > 1 Then
                                lstProp.Items.Item(i).SubItems(1).Text = Strings.Right(strPropTmp, Len(strPropTmp) - intStr)
                            Else
                                lstProp.Items.Item(i).SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, Strings.Right(strPropTmp, Len(strPropTmp) - intStr)))
                            End If
                        Else
                            If lstProp.Items.Item(i).SubItems.Count > 1 Then
                                lstProp.Items.Item(i).SubItems(1).Text = "30"
                            Else
                                lstProp.Items.Item(i).SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "30"))
                            End If
                        End If
                    Else

                    End If
                Else
                    ' Entries without a marker split at their last comma: "Code,11" shows "Code"
                    ' with 11 in sub-item 1, while an entry with no comma stays as read.
                    strPropTmp = lstProp.Items.Item(i).Text
                    intStr = InStrRev(strPropTmp, ",")
                    If intStr > 0 Then
                        lstProp.Items.Item(i).Text = Strings.Left(strPropTmp, intStr - 1)
                        If Len(strPropTmp) - intStr > 0 Then
                            If lstProp.Items.Item(i).SubItems.Count > 1 Then
                                lstProp.Items.Item(i).SubItems(1).Text = Strings.Right(strPropTmp, Len(strPropTmp) - intStr)
                            Else
                                lstProp.Items.Item(i).SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, Strings.Right(strPropTmp, Len(strPropTmp) - intStr)))
                            End If
                        Else
                            If lstProp.Items.Item(i).SubItems.Count > 1 Then
                                lstProp.Items.Item(i).SubItems(1).Text = "30"
                            Else
                                lstProp.Items.Item(i).SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "30"))
                            End If
                        End If
                    End If

                End If
            Next i
        End If

    End Sub

    Private Sub cmdAdd_p_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd_p.Click

        '------------------------------------------------------------------------------
        '一覧選択されたプロパティの追加
        '------------------------------------------------------------------------------
        Dim Find As Boolean
        Dim strProp As String
        Dim intKakko As Short
        Dim strRtnArray As Object
        Dim [Type] As Object
        Dim strPropType As String
        Dim i As Short
        If Trim(txtProp.Text) = "" Then
            Exit Sub
        End If
        Find = False
        ' Existing names are compared with any ＊初期値＊ part removed, so a different default value
        ' does not allow a second entry with the same name.
        For i = 0 To lstProp.Items.Count - 1
            strProp = lstProp.Items.Item(i).Text
            intKakko = InStr(strProp, "＊初期値＊")
            If intKakko > 0 Then
                strProp = Strings.Left(strProp, intKakko - 1)
            End If
            If Trim(txtProp.Text) = strProp Then
                Call MsgBox("そのプロパティ名は、すでに存在しています", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "注意")
                txtProp.Focus()
                Exit Sub
            End If
        Next i

' The prompt repeats until 1 to 4 is entered; a blank answer, which Cancel also gives, abandons
' the add before any list changes.
TypeInput:

        [Type] = InputBox("プロパティのタイプは？" & "1.文字" & "　2.数値" & "　3.Yes/No" & "　4.日付" & "　", "タイプ入力", "1")
        [Type] = Trim([Type])
        If [Type] = "" Then
            Exit Sub
        End If
        If Not ([Type] = "1" Or [Type] = "2" Or [Type] = "3" Or [Type] = "4") Then
            GoTo TypeInput
        End If

        ' A non-blank TSyoki is stored after the marker in the item text, the form that
        ' cmbTemp_SelectedIndexChanged parses back.
        If Not Trim(TSyoki.Text) = "" Then
            Call lstProp.Items.Insert(lstProp.Items.Count, Trim(txtProp.Text & "＊初期値＊" & Trim(TSyoki.Text)))
        Else

            Call lstProp.Items.Insert(lstProp.Items.Count, Trim(txtProp.Text))
        End If

        ' Choices map to sub-item codes: 2 gives 3, 3 gives 11, 4 gives 64 and 1 gives 30; the
        ' same code is kept in strPropType for the catalogue entry.
        If [Type] = "2" Then
            If lstProp.Items.Item(lstProp.Items.Count - 1).SubItems.Count > 1 Then
                lstProp.Items.Item(lstProp.Items.Count - 1).SubItems(1).Text = "3"
            Else
                lstProp.Items.Item(lstProp.Items.Count - 1).SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "3"))
            End If
            strPropType = "3"
        ElseIf [Type] = "3" Then
            If lstProp.Items.Item(lstProp.Items.Count - 1).SubItems.Count > 1 Then
                lstProp.Items.Item(lstProp.Items.Count - 1).SubItems(1).Text = "11"
            Else
                lstProp.Items.Item(lstProp.Items.Count - 1).SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "11"))
            End If
            strPropType = "11"
        ElseIf [Type] = "4" Then
            If lstProp.Items.Item(lstProp.Items.Count - 1).SubItems.Count > 1 Then
                lstProp.Items.Item(lstProp.Items.Count - 1).SubItems(1).Text = "64"
            Else
                lstProp.Items.Item(lstProp.Items.Count - 1).SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "64"))
            End If
            strPropType = "64"
        Else
            If lstProp.Items.Item(lstProp.Items.Count - 1).SubItems.Count > 1 Then
                lstProp.Items.Item(lstProp.Items.Count - 1).SubItems(1).Text = "30"
            Else
                lstProp.Items.Item(lstProp.Items.Count - 1).SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "30"))
            End If
            strPropType = "30"
        End If

        ' The name is added to lstSelect_P only when absent, so an existing catalogue entry keeps
        ' its original type code.
        For i = 0 To lstSelect_P.Items.Count - 1
            If Trim(txtProp.Text) = lstSelect_P.Items.Item(i).Text Then
                Find = True
                Exit For
            End If
        Next i
        If Find = False Then
            Call lstSelect_P.Items.Insert(lstSelect_P.Items.Count, Trim(txtProp.Text))

            If lstSelect_P.Items.Item(lstSelect_P.Items.Count - 1).SubItems.Count > 1 Then
                lstSelect_P.Items.Item(lstSelect_P.Items.Count - 1).SubItems(1).Text = strPropType
            Else
                lstSelect_P.Items.Item(lstSelect_P.Items.Count - 1).SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, strPropType))
            End If
        End If
        strRtnArray = Nothing
        Find = INILoad("propertyのlistでdelete時にbugを起こさないためのstrage", m_strDir & "\property.ini", strRtnArray)
        If Find = True Then
        Else
        End If

        txtProp.Text = ""

        ' The section named by cmbTemp.Text is rewritten from lstProp; when lstProp is empty, only
        ' the deletion happens.
        Call INIDel(cmbTemp.Text, m_strDir & "\property.ini")
        If lstProp.Items.Count <> 0 Then
            Call INISave(lstProp, cmbTemp.Text, m_strDir & "\property.ini")
        End If
        'cmbProp
        cmbProp.Items.Clear()
        ' cmbProp is rebuilt from lstSelect_P, and txtDefaultValue is enabled only while the
        ' catalogue has at least one entry.
        If lstSelect_P.Items.Count <> 0 Then
            For i = 0 To lstSelect_P.Items.Count - 1
                cmbProp.Items.Add(lstSelect_P.Items.Item(i).Text)
            Next
            txtDefaultValue.BackColor = System.Drawing.Color.White
            txtDefaultValue.Enabled = True
        Else
            txtDefaultValue.BackColor = System.Drawing.Color.LightGray
            txtDefaultValue.Enabled = False
        End If
    End Sub

    Private Sub cmdDelete_p_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete_p.Click
        '------------------------------------------------------------------------------
        'プロパティ一覧で削除
        '------------------------------------------------------------------------------
        If lstSelect_P.Items.Count = 0 Then
            Exit Sub
        Else
            Call Delete("property")
        End If
    End Sub

    Private Sub txtProp_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtProp.TextChanged
        ' Mirrors txtTemp_TextChanged for the property add button.
        If Trim(txtProp.Text) = "" Then
            cmdAdd_p.Enabled = False
        Else
            cmdAdd_p.Enabled = True
        End If
    End Sub

    Private Sub cmdMoveR_p_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMoveR_p.Click
        ' Because errors are resumed, a missing focused item makes the removal fail silently while
        ' the section is still rewritten.
        On Error Resume Next
        ' Acts only while m_intLstFlagP is 1, and removes lstProp's focused item.
        If m_intLstFlagP = 1 Then
            If lstProp.Items.Count = 0 Then
                Exit Sub
            Else
                Call lstProp.Items.RemoveAt(lstProp.FocusedItem.Index)
            End If
            Call INIDel(cmbTemp.Text, m_strDir & "\property.ini")
            If lstProp.Items.Count <> 0 Then
                Call INISave(lstProp, cmbTemp.Text, m_strDir & "\property.ini")
            End If
        End If
    End Sub

    Private Sub cmdMoveL_p_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMoveL_p.Click
        On Error Resume Next
        '------------------------------------------------------------------------------
        'プロパティ一覧編集
        '------------------------------------------------------------------------------
        Dim i As Short
        Dim j As Short
        Dim strProp As String

        ' Acts only while m_intLstFlagP is 2, copying the focused lstSelect_P entry into the
        ' current template's list.
        If m_intLstFlagP = 2 Then
            If lstSelect_P.Items.Count = 0 Then
                Exit Sub
            Else

                ' If the name is already in lstProp, compared without its default part, the
                ' handler ends with no change.
                For i = 0 To lstProp.Items.Count - 1
                    strProp = lstProp.Items.Item(i).Text
                    j = InStr(strProp, "＊初期値＊")
                    If j > 0 Then strProp = Strings.Left(strProp, j - 1)
                    If lstSelect_P.FocusedItem.Text = strProp Then
                        Exit Sub
                    End If
                Next
                strProp = lstSelect_P.FocusedItem.Text
                ' TSyoki is appended as the default only when non-empty, and the catalogue's type
                ' code is copied into sub-item 1, so the saved entry matches what the add path
                ' stores.
                If Not TSyoki.Text = "" Then
                    strProp = strProp & "＊初期値＊" & Trim(TSyoki.Text)
                End If
                Call lstProp.Items.Insert(lstProp.Items.Count, strProp)
                If lstProp.Items.Item(lstProp.Items.Count - 1).SubItems.Count > 1 Then
                    lstProp.Items.Item(lstProp.Items.Count - 1).SubItems(1).Text = lstSelect_P.FocusedItem.SubItems(1).Text
                Else
                    lstProp.Items.Item(lstProp.Items.Count - 1).SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, lstSelect_P.FocusedItem.SubItems(1).Text))
                End If


                ' Saved at once, as in the other property handlers, under the section named by
                ' cmbTemp.Text.
                Call INIDel(cmbTemp.Text, m_strDir & "\property.ini")
                If lstProp.Items.Count <> 0 Then
                    Call INISave(lstProp, cmbTemp.Text, m_strDir & "\property.ini")
                End If
            End If
        End If
    End Sub

End Class
