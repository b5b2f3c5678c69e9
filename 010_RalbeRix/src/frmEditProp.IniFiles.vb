' Reads and writes the numbered-key INI sections behind the property editor: templates.ini lists
' template names, property.ini holds each template's property lines with a default width, and
' defaultvalue.ini holds value lists per property. DefaultDisp chains these reads, so the first
' template placed in cmbTemp decides which property section fills lstProp, and the first entry of
' cmbProp decides which default-value section fills lstDefault. INILoad, INISave and INISave2
' share one key scheme, keys 1, 2, 3 ... read until the first missing key, and INISave's property
' encoding is the inverse of the parsing in DefaultDisp. INISave leaves keys above the saved count
' in place, so a shorter list only reads back shorter once INIDel has cleared the section.
Option Explicit On

Partial Friend Class frmEditProp
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで必要です。"

    ''' <summary>
    ''' A new form is built when none exists or the previous one was disposed, so asking again after
    ''' closing the form yields a fresh instance; m_InitializingDefInstance is true only while the
    ''' constructor runs.
    ''' </summary>
    Public Shared Property DefInstance() As frmEditProp
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmEditProp()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal value As frmEditProp)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Rebuilds every list and combo box of the editor from the three INI files under m_strDir;
    ''' txtProp and txtDefaultValue serve as scratch buffers inside the loops and are cleared at the
    ''' end.
    ''' </summary>
    Private Sub DefaultDisp()
        Dim FileFlg As Boolean '旧propertyをチェック
        Dim mVarFileName As Object
        Dim sTempName, TempStr, tmpStr As String
        Dim DefStr As String = ""
        Dim i, j, k, P, N, w As Short
        Dim vBuf() As Object
        Dim tmp() As String


        'テンプレート
        FileFlg = INILoad("テンプレート", m_strDir & "\templates.ini", mVarFileName)
        lstTemp.Items.Clear()

        If FileFlg = True Then
            ' INILoad sizes RetBuf one slot past the last value, so UBound - 1 is the index of the
            ' last loaded entry.
            For j = 0 To UBound(mVarFileName) - 1
                lstTemp.Items.Insert(j, mVarFileName(j))  '1は"Template"のinidataそれを抜くためのstodoセクション名
            Next j
        End If
        txtTemp.Text = ""
        cmbTemp.Items.Clear()

        If FileFlg = True Then
            For j = 0 To UBound(mVarFileName) - 1
                cmbTemp.Items.Add(mVarFileName(j))
            Next j
            ' The first template becomes the selection, and it alone decides which property.ini
            ' section fills lstProp below.
            cmbTemp.Text = mVarFileName(0)
            txtProp.Enabled = True : txtProp.BackColor = Color.White
        Else
            txtProp.BackColor = Color.LightGray : txtProp.Enabled = False
        End If

        'property
        FileFlg = INILoad(cmbTemp.Text, m_strDir & "\property.ini", mVarFileName)
        lstProp.Items.Clear()

        If FileFlg = True Then
            For j = 0 To UBound(mVarFileName) - 1
                lstProp.Items.Insert(j, mVarFileName(j))
                ' Marked entries look like name,default＊初期値＊ with optional text after the marker;
                ' e.g. "Title,40＊初期値＊" gives N = 9, TempStr "Title,40", P = 6, so the item shows
                ' "Title" with 40 in column 1.
                If lstProp.Items(j).Text Like "*＊初期値＊*" Then
                    N = InStr(lstProp.Items(j).Text, "＊初期値＊")
                    TempStr = Strings.Left(lstProp.Items(j).Text, N - 1)

                    ' A trailing comma is dropped first, so "Title,＊初期値＊" has no comma left, takes
                    ' the P = 0 branch and gets the default 30.
                    If Strings.Right(TempStr, 1) = "," Then
                        TempStr = Strings.Left(TempStr, Len(TempStr) - 1)
                    End If

                    P = InStrRev(TempStr, ",")
                    If P > 0 Then
                        tmpStr = Strings.Right(lstProp.Items(j).Text, _
                         Len(lstProp.Items(j).Text) - N + 1)
                        ' When nothing follows the marker it is dropped from the display;
                        ' otherwise the marker and its tail stay after the name so INISave can
                        ' write them back.
                        If tmpStr = "＊初期値＊" Then
                            lstProp.Items(j).Text = Strings.Left(TempStr, P - 1)
                        Else
                            lstProp.Items(j).Text = Strings.Left(TempStr, P - 1) _
                             & Strings.Right(lstProp.Items(j).Text, _
                             Len(lstProp.Items(j).Text) - N + 1)
                        End If

                        ' An empty default, as in "Title,,＊初期値＊" after one comma is trimmed, falls
                        ' back to 30.
                        If Len(TempStr) - P > 0 Then
                            ' Column 1 is overwritten if present and inserted otherwise; INISave
                            ' reads SubItems(1) for every lstProp row, so each branch here makes
                            ' sure it exists.
                            If lstProp.Items(j).SubItems.Count > 1 Then
                                lstProp.Items(j).SubItems(1).Text = _
                                 Strings.Right(TempStr, Len(TempStr) - P)
                            Else
                                lstProp.Items(j).SubItems.Insert(1, _
                                 New ListViewItem.ListViewSubItem(Nothing, _
                                 Strings.Right(TempStr, Len(TempStr) - P)))
                            End If
                        Else
                            If lstProp.Items(j).SubItems.Count > 1 Then
                                lstProp.Items(j).SubItems(1).Text = "30"
                            Else
                                lstProp.Items(j).SubItems.Insert(1, _
                                 New ListViewItem.ListViewSubItem(Nothing, "30"))
                            End If
                        End If

                    Else  'P = 0
                        ' With no comma the whole text before the marker is the name, and the
                        ' marker stays on the display text.
                        lstProp.Items(j).Text = TempStr & Strings.Right(lstProp.Items(j).Text, _
                         Len(lstProp.Items(j).Text) - N + 1)
                        If lstProp.Items(j).SubItems.Count > 1 Then
                            lstProp.Items(j).SubItems(1).Text = "30"
                        Else
                            lstProp.Items(j).SubItems.Insert(1, _
                             New ListViewItem.ListViewSubItem(Nothing, "30"))
                        End If
                    End If

                Else 'Line 文字数
                    ' Lines without the marker are plain name,default pairs split at the last
                    ' comma, e.g. "Size,12" shows "Size" with 12.
                    TempStr = lstProp.Items(j).Text
                    P = InStrRev(TempStr, ",")

                    If P > 0 Then '初期値の存在
                        lstProp.Items(j).Text = Strings.Left(TempStr, P - 1)
                        If Len(TempStr) - P > 0 Then
                            If lstProp.Items(j).SubItems.Count > 1 Then
                                lstProp.Items(j).SubItems(1).Text = _
                                 Strings.Right(TempStr, Len(TempStr) - P)
                            Else
                                lstProp.Items(j).SubItems.Insert(1, _
                                 New ListViewItem.ListViewSubItem(Nothing, _
                                 Strings.Right(TempStr, Len(TempStr) - P)))
                            End If

                        Else
                            If lstProp.Items(j).SubItems.Count > 1 Then
                                lstProp.Items(j).SubItems(1).Text = "30"
                            Else
                                lstProp.Items(j).SubItems.Insert(1, _
                                 New ListViewItem.ListViewSubItem(Nothing, "30"))
                            End If
                        End If
                    Else
                        ' No comma at all means the text is only a name, and it gets the default
                        ' 30.
                        If lstProp.Items(j).SubItems.Count > 1 Then
                            lstProp.Items(j).SubItems(1).Text = "30"
                        Else
                            lstProp.Items(j).SubItems.Insert(1, _
                             New ListViewItem.ListViewSubItem(Nothing, "30"))
                        End If
                    End If
                End If
            Next j
        End If

        'lstSelect_P
        lstSelect_P.Items.Clear()
        ' lstSelect_P collects the distinct property names across every template, each stripped of
        ' the marker and anything after it, with its default in column 1.
        For j = 0 To cmbTemp.Items.Count - 1
            sTempName = cmbTemp.Items(j)
            FileFlg = INILoad(sTempName, m_strDir & "\property.ini", mVarFileName)
            If FileFlg = True Then

                For k = 0 To UBound(mVarFileName) - 1
                    ' FileFlg is reused here as a found-in-list flag for the duplicate check
                    ' below.
                    txtProp.Text = mVarFileName(k) : FileFlg = False
                    w = InStr(txtProp.Text, "＊初期値＊")
                    If w > 0 Then
                        txtProp.Text = Strings.Left(txtProp.Text, w - 1)
                    End If
                    If Strings.Right(txtProp.Text, 1) = "," Then
                        txtProp.Text = Strings.Left(txtProp.Text, Len(txtProp.Text) - 1)
                    End If
                    w = InStrRev(txtProp.Text, ",")
                    If w > 0 Then
                        DefStr = Strings.Right(txtProp.Text, Len(txtProp.Text) - w)
                        txtProp.Text = Strings.Left(txtProp.Text, w - 1)
                    Else
                        DefStr = ""
                    End If

                    ' A name already listed keeps the default from the template where it was seen
                    ' first.
                    For i = 0 To lstSelect_P.Items.Count - 1
                        If txtProp.Text = lstSelect_P.Items(i).Text Then
                            FileFlg = True : Exit For
                        End If
                    Next i

                    If FileFlg = False Then
                        If Not (txtProp.Text Like "*＊初期値＊*") Then
                            lstSelect_P.Items.Insert(lstSelect_P.Items.Count, txtProp.Text)
                            i = lstSelect_P.Items.Count - 1
                            If lstSelect_P.Items(i).SubItems.Count > 1 Then
                                If Trim(DefStr) = "" Then
                                    lstSelect_P.Items(i).SubItems(1).Text = "30"
                                Else
                                    lstSelect_P.Items(i).SubItems(1).Text = DefStr
                                End If
                            Else
                                lstSelect_P.Items(i).SubItems.Insert(1, _
                                 New ListViewItem.ListViewSubItem(Nothing, IIf(Trim(DefStr) = "", "30", DefStr)))
                            End If
                        End If
                    End If
                Next k
            End If
        Next j

        ' Names kept in the fixed storage section of property.ini are appended too, without a
        ' default column, unless already listed.
        FileFlg = INILoad("propertyのlistでdelete時にbugを起こさないためのstrage", _
         m_strDir & "\property.ini", mVarFileName)

        If FileFlg = True Then
            For k = 0 To UBound(mVarFileName) - 1
                txtProp.Text = mVarFileName(k) : FileFlg = False

                For i = 0 To lstSelect_P.Items.Count - 1
                    If txtProp.Text = lstSelect_P.Items(i).Text Then
                        FileFlg = True : Exit For
                    End If
                Next i

                If FileFlg = False Then
                    lstSelect_P.Items.Insert(lstSelect_P.Items.Count, txtProp.Text)
                End If
            Next k
        End If

        txtProp.Text = ""
        'DEF VALUEへprop.iniの選択
        cmbProp.Items.Clear()
        ' tmp keeps the property names so the lstSelect_d loop can look up each section by index;
        ' it has one spare slot.
        ReDim tmp(lstSelect_P.Items.Count) : ReDim vBuf(0)

        If lstSelect_P.Items.Count <> 0 Then
            For i = 0 To lstSelect_P.Items.Count - 1
                cmbProp.Items.Add(lstSelect_P.Items(i).Text)
                tmp(i) = lstSelect_P.Items.Item(i).Text
            Next i
            ' The first property becomes cmbProp's selection and decides which defaultvalue.ini
            ' section fills lstDefault.
            vBuf(0) = cmbProp.Items(0)
            cmbProp.Text = vBuf(0) : txtDefaultValue.BackColor = Color.White : txtDefaultValue.Enabled = True
        Else
            txtDefaultValue.BackColor = Color.LightGray : txtDefaultValue.Enabled = False
        End If

        'defaultvalue
        FileFlg = INILoad(cmbProp.Text, m_strDir & "\defaultvalue.ini", mVarFileName)
        lstDefault.Items.Clear()
        If FileFlg = True Then
            For j = 0 To UBound(mVarFileName) - 1
                lstDefault.Items.Insert(j, mVarFileName(j))  '1は"Template"のinidataそれを抜くためのstodoセクション名
            Next j
        End If

        'lstSelect_d
        lstSelect_d.Items.Clear()

        ' lstSelect_d gets the union of every property's values, first occurrence kept, followed
        ' by the storage section's values.
        For j = 0 To cmbProp.Items.Count - 1
            FileFlg = INILoad(tmp(j), m_strDir & "\defaultvalue.ini", mVarFileName)

            If FileFlg = True Then
                For k = 0 To UBound(mVarFileName) - 1
                    txtDefaultValue.Text = mVarFileName(k) : FileFlg = False

                    For i = 0 To lstSelect_d.Items.Count - 1
                        If txtDefaultValue.Text = lstSelect_d.Items(i).Text Then
                            FileFlg = True : Exit For
                        End If
                    Next i

                    If FileFlg = False Then
                        lstSelect_d.Items.Insert(lstSelect_d.Items.Count, txtDefaultValue.Text)
                    End If
                Next k
            End If
        Next j

        FileFlg = INILoad("defaultvalueのlistでdelete時にbugを起こさないためのstrage", _
         m_strDir & "\defaultvalue.ini", mVarFileName)

        If FileFlg = True Then
            For k = 0 To UBound(mVarFileName) - 1
                txtDefaultValue.Text = mVarFileName(k) : FileFlg = False

                For i = 0 To lstSelect_d.Items.Count - 1
                    If txtDefaultValue.Text = lstSelect_d.Items(i).Text Then
                        FileFlg = True : Exit For
                    End If
                Next i

                If FileFlg = False Then
                    lstSelect_d.Items.Insert(lstSelect_d.Items.Count, txtDefaultValue.Text)
                End If
            Next k
        End If

        txtDefaultValue.Text = ""
    End Sub


    ''' <summary>
    ''' Dir with the Hidden attribute also matches hidden files, so a non-empty result means the
    ''' name refers to an existing file.
    ''' </summary>
    Function fFileExist(ByRef mFileName As String) As Boolean
        fFileExist = False
        On Error GoTo Cancel
        If Dir(mFileName, FileAttribute.Hidden) <> "" Then '隠し属性があっても決して空白にはならない
            fFileExist = True
        Else
            fFileExist = False
        End If
        Exit Function
' On a runtime error the result stays False; error 76 (path not found) is left in Err, any other
' is cleared.
Cancel:
        If Err.Number <> 76 Then
            Err.Clear()
        End If
    End Function

    ''' <summary>
    ''' Writes each row to keys 1, 2, ... of section StrValue; lstProp rows are rebuilt into the
    ''' form DefaultDisp parses, e.g. text "Title" with column 40 is saved as "Title,40＊初期値＊".
    ''' </summary>
    Private Sub INISave(ByRef LstControl As System.Windows.Forms.ListView, ByRef StrValue As String, ByRef StrPath As String)
        Dim i As Short
        Dim res As Integer
        Dim strDataAll, strDataAllR, strDataAll2, strData As String
        Dim N As Short
        Dim failed As Boolean = False

        For i = 0 To LstControl.Items.Count - 1
            strData = LstControl.Items(i).Text : strDataAll2 = StrValue : strDataAllR = StrPath

            ' Only lstProp rows get column 1 merged in; every other list is saved as its plain
            ' text.
            If LstControl.Name = lstProp.Name Then
                N = InStr(LstControl.Items(i).Text, "＊初期値＊")
                If N > 0 Then
                    strDataAll = Strings.Left(strData, N - 1)
                    ' The default goes in front of the marker, and the marker with any tail after
                    ' it is copied back, so the row reads back the same.
                    If Strings.Right(strDataAll, 1) = "," Then
                        strDataAll = strDataAll & LstControl.Items(i).SubItems(1).Text
                    Else
                        strDataAll = strDataAll & "," & LstControl.Items(i).SubItems(1).Text
                    End If
                    strDataAll = strDataAll _
                     & Strings.Right(LstControl.Items(i).Text, _
                     Len(LstControl.Items(i).Text) - N + 1)
                Else
                    ' Storage-section rows are written bare, matching how DefaultDisp reads them
                    ' without a default column.
                    If StrValue = "propertyのlistでdelete時にbugを起こさないためのstrage" Then
                        strDataAll = LstControl.Items(i).Text
                    Else
                        strDataAll = LstControl.Items(i).Text & "," & LstControl.Items(i).SubItems(1).Text & "＊初期値＊"
                    End If
                End If

                res = WritePrivateProfileString(strDataAll2, i + 1, strDataAll, strDataAllR)
            Else
                res = WritePrivateProfileString(strDataAll2, i + 1, strData, strDataAllR)
            End If
            ' A zero return from WritePrivateProfileString means failure; it is only recorded, so
            ' every row is still attempted and one message covers all failures.
            If res = 0 Then failed = True

        Next i
        If failed Then
            MsgBox("テーブル作成できません")
        End If

    End Sub

    ''' <summary>
    ''' Writes elements 0 to UBound - 1 of Cbuf to keys 1, 2, ...; the last slot is skipped, which
    ''' matches the layout INILoad returns.
    ''' </summary>
    Private Sub INISave2(ByRef Cbuf As Object, ByRef StrValue As String, ByRef StrPath As String)
        'Cbufははじめの1行目からデータを入れて、最後に0==の行がないと機能しない、その以降の行は、０が読み取り開始位置で、その行
        Dim strDataAllR, strData As String
        Dim i As Short
        Dim res As Integer
        Dim failed As Boolean = False

        For i = 0 To UBound(Cbuf) - 1
            strData = StrValue : strDataAllR = StrPath
            res = WritePrivateProfileString(strData, CStr(i + 1), Cbuf(i), strDataAllR)
            If res = 0 Then failed = True
        Next i

        If failed Then
            MsgBox("テーブル作成できません")
        End If
    End Sub

    ''' <summary>
    ''' Reads keys 1, 2, 3 ... until a key is missing or empty, so a gap in the numbering ends the
    ''' list; returns False and leaves RetBuf unchanged when key 1 is absent.
    ''' </summary>
    Function INILoad(ByRef SectionName As String, ByRef INIFile As String, ByRef RetBuf As Object) As Boolean
        Dim Data1(1000) As String
        Dim Data2, strData, After As String
        Dim Start As Short
        Dim strLength, strStart As Integer
        Dim i As Integer
        INILoad = True
        i = 1 : Data2 = SectionName
        Do
            SectionName = Data2
            ' Each read gets a fresh 256-character buffer of nulls; longer values come back cut to
            ' fit the buffer.
            strData = New String(ChrW(0), 256)
            ' Trim removes the leading space Str puts before positive numbers, giving keys "1",
            ' "2" ...
            After = INIFile : strLength = GetPrivateProfileString(SectionName, Trim(Str(i)), "", strData, 256, After)
            If strLength < 1 Then Exit Do

            Data1(i) = strData
            i = i + 1
        Loop
        If i = 1 Then
            INILoad = False
        Else
            ' Three values found leave i = 4, so RetBuf gets indices 0 to 3 with 0 to 2 filled and
            ' one empty slot at the end.
            ReDim RetBuf(i - 1)
            For strStart = 0 To i - 2
                ' The value ends at the first null the API leaves in the buffer.
                Start = InStr(Data1(strStart + 1), vbNullChar)
                RetBuf(strStart) = Strings.Left(Data1(strStart + 1), Start - 1)
            Next strStart
        End If

    End Function

    ''' <summary>
    ''' Passing a null key name to WritePrivateProfileString removes the whole section with all its
    ''' keys; the result is not checked.
    ''' </summary>
    Private Sub INIDel(ByRef StrValue As String, ByRef StrPath As String)
        Dim res As Integer

        res = WritePrivateProfileString(StrValue, vbNullString, vbNullString, StrPath)
    End Sub
End Class
