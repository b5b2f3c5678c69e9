' Prepares and shows the seal-setting dialog for the active SolidWorks document, and builds a
' name, revision and configuration string for it. Main first runs the two INI loaders, since every
' list, default, check state, count and output option it puts on the form comes from G_INI_
' fields; with no active document it returns before the form is shown. SetNatuin fills the fourth
' column of choices in one of two control sets chosen by the type value. After that, Main
' overwrites row texts, enables, disables and hides rows, then shows the form modally and disposes
' it. fncGetActive is independent of the dialog and reads the same iSldWorks object.
Option Explicit On
Imports SolidWorks.Interop.sldworks
Imports SolidWorks.Interop.swpublished
Module mdlMain
    Sub Main()

        ' Every failing statement is skipped and Main carries on, so a short INI value leaves the
        ' affected control as it was instead of stopping the dialog.
        On Error Resume Next
        Dim intLoopCount As Integer
        Dim ModDoc As ModelDoc2

        Dim strTempSID() As String

        Dim wk_date As Date
        Dim pos As Integer
        Dim str_date As String

        'iniファイル読込設定
        Call subGetINITiffOp()
        '操作方法
        Call subGetINIPUserSize()

        '印刷出力設定

        Dim frmNatu As New frm_捺印設定
        With frmNatu

            ' If iSldWorks is Nothing the cast fails and is skipped, and ModDoc stays Nothing, so
            ' this exit also covers a missing application object.
            ModDoc = CType(iSldWorks.ActiveDoc, ModelDoc2)

            If ModDoc Is Nothing Then
                Exit Sub
            End If

            ' Empty entries are skipped, so "A,,B," adds just A and B and an empty INI value adds
            ' nothing.
            strTempSID = Split(G_INI_SEAL_1_1, ",")
            For intLoopCount = 0 To UBound(strTempSID)
                If strTempSID(intLoopCount) <> "" Then .cmdNData1(0).Items.Add(strTempSID(intLoopCount))
            Next intLoopCount
            '初期データ選択　
            If .cmdNData1(0).Items.Count() <> 0 Then
                ' The first item becomes the default only when the list has one; Items(0) on an
                ' empty list would fail.
                .cmdNData1(0).Text = .cmdNData1(0).Items(0)
            End If

            ' Rows 1 to 3 repeat row 0, each with its own SEAL_1 list.
            strTempSID = Split(G_INI_SEAL_1_2, ",")
            For intLoopCount = 0 To UBound(strTempSID)
                If strTempSID(intLoopCount) <> "" Then .cmdNData1(1).Items.Add(strTempSID(intLoopCount))
            Next intLoopCount
            '初期データ選択　
            If .cmdNData1(1).Items.Count() <> 0 Then
                .cmdNData1(1).Text = .cmdNData1(1).Items(0)
            End If

            strTempSID = Split(G_INI_SEAL_1_3, ",")
            For intLoopCount = 0 To UBound(strTempSID)
                If strTempSID(intLoopCount) <> "" Then .cmdNData1(2).Items.Add(strTempSID(intLoopCount))
            Next intLoopCount
            '初期データ選択　
            If .cmdNData1(2).Items.Count() <> 0 Then
                .cmdNData1(2).Text = .cmdNData1(2).Items(0)
            End If

            strTempSID = Split(G_INI_SEAL_1_4, ",")
            For intLoopCount = 0 To UBound(strTempSID)
                If strTempSID(intLoopCount) <> "" Then .cmdNData1(3).Items.Add(strTempSID(intLoopCount))
            Next intLoopCount
            '初期データ選択　
            If .cmdNData1(3).Items.Count() <> 0 Then
                .cmdNData1(3).Text = .cmdNData1(3).Items(0)
            End If

            '印刷・出力方向設定 0   1:横(左綴じ) 2:横(右綴じ)
            Call SetNatuin(G_INI_TIFFOP_TYPE, frmNatu)

            'メニューアイテム初期データ設定
            '２連捺印項目数設定　2:4:8:10:12  とりあえず　4項目　タテ
            strTempSID = Split(G_INI_TIFFOP_SEAL21, ",")
            ' Each SEAL2x value is read as first,second: first replaces the default just picked in
            ' cmdNData1, and second sets cmdNdata3; e.g. "A,B" gives A and B. Without a comma,
            ' index 1 fails and is skipped, so cmdNdata3 keeps the text SetNatuin chose.
            .cmdNData1(0).Text = strTempSID(0)
            .cmdNdata3(0).Text = strTempSID(1)
            strTempSID = Split(G_INI_TIFFOP_SEAL22, ",")
            .cmdNData1(1).Text = strTempSID(0)
            .cmdNdata3(1).Text = strTempSID(1)
            strTempSID = Split(G_INI_TIFFOP_SEAL23, ",")
            .cmdNData1(2).Text = strTempSID(0)
            .cmdNdata3(2).Text = strTempSID(1)
            strTempSID = Split(G_INI_TIFFOP_SEAL24, ",")
            .cmdNData1(3).Text = strTempSID(0)
            .cmdNdata3(3).Text = strTempSID(1)

            ' Cuts the culture-formatted ToString at the first space, leaving only the date part,
            ' e.g. "2004/04/21 9:05:03" becomes "2004/04/21". With no space, Substring(0, -1)
            ' fails and str_date keeps the whole text.
            wk_date = System.DateTime.Now
            str_date = wk_date.ToString
            pos = str_date.IndexOf(" ")
            str_date = str_date.Substring(0, pos) ' 2004/4/21と抽出される

            ' All four rows get the same date.
            For intLoopCount = 0 To 3
                .txtNdata2(intLoopCount).Text = str_date
            Next

            '捺印追加
            .chkNatuin(0).CheckState = G_INI_TIFFOP_SEAL1
            ' Check states for all four rows come from the INI values as numbers: 0 unchecked, 1
            ' checked.
            .chkNatuin(1).CheckState = G_INI_TIFFOP_SEAL2
            .chkNatuin(2).CheckState = G_INI_TIFFOP_SEAL3
            .chkNatuin(3).CheckState = G_INI_TIFFOP_SEAL4
            '２連捺印
            If G_INI_TIFFOP_TYPE <> "1" Then
                ' Any type other than 1 turns off the label, first choice, date and date button,
                ' leaving only the last two columns usable; type 1 enables everything.
                For intLoopCount = 0 To 3
                    .Label1(intLoopCount).Enabled = False
                    .cmdNData1(intLoopCount).Enabled = False
                    .txtNdata2(intLoopCount).Enabled = False
                    .cmdNdata2(intLoopCount).Enabled = False
                    .cmdNdata3(intLoopCount).Enabled = True
                    .cmbNData4(intLoopCount).Enabled = True
                Next
            Else
                For intLoopCount = 0 To 3
                    .Label1(intLoopCount).Enabled = True
                    .cmdNData1(intLoopCount).Enabled = True
                    .txtNdata2(intLoopCount).Enabled = True
                    .cmdNdata2(intLoopCount).Enabled = True
                    .cmdNdata3(intLoopCount).Enabled = True
                    .cmbNData4(intLoopCount).Enabled = True
                Next
            End If

            ' Must follow the type loop: an unchecked row is disabled whole, whatever the type,
            ' and running this first would let the type loop re-enable it.
            For intLoopCount = 0 To 3
                If .chkNatuin(intLoopCount).CheckState = 0 Then
                    .Label1(intLoopCount).Enabled = False
                    .cmdNData1(intLoopCount).Enabled = False
                    .txtNdata2(intLoopCount).Enabled = False
                    .cmdNdata2(intLoopCount).Enabled = False
                    .cmdNdata3(intLoopCount).Enabled = False
                    .cmbNData4(intLoopCount).Enabled = False

                End If
            Next

            '捺印数設定
            For intLoopCount = 0 To 3
                ' Rows past the seal count are hidden, e.g. count 2 hides rows 2 and 3; count 0 or
                ' less hides all four, and 4 or more hides none.
                If intLoopCount + 1 > G_INI_TIFFOP_SEALNUM Then
                    .cmdNData1(intLoopCount).Visible = False
                    .txtNdata2(intLoopCount).Visible = False
                    .cmdNdata3(intLoopCount).Visible = False
                    .cmbNData4(intLoopCount).Visible = False
                    .cmdNdata2(intLoopCount).Visible = False
                    .chkNatuin(intLoopCount).Visible = False
                    .Label1(intLoopCount).Visible = False
                End If
            Next

            .txtPath.Text = G_INI_TIFFOP_FOLDER
            ' 0 picks TIFF; any other value, empty included, picks PDF.
            If G_INI_TIFFOP_OUTPUTTYPE = "0" Then
                .Rd_TIFF.Checked = True
            Else
                .Rd_PDF.Checked = True
            End If

            ' Any value other than 0 or 1 selects MSheet_2.
            If G_INI_TIFFOP_MSHEET = "0" Then
                .MSheet_0.Checked = True
            ElseIf G_INI_TIFFOP_MSHEET = "1" Then
                .MSheet_1.Checked = True
            Else
                .MSheet_2.Checked = True
            End If
        End With

        ' Drops errors left from skipped steps so they don't carry past this point.
        Err.Clear()

        ' Blocks until the dialog closes; only then is it disposed.
        frmNatu.ShowDialog()

        '開放
        frmNatu.Dispose()
        frmNatu = Nothing

    End Sub
    '２連捺印データ設定
    Public Sub SetNatuin(ByRef ComboStyle As Short, ByRef NEWfrmNatu As frm_捺印設定)

        Dim intLoopCount As Short
        Dim strTempSID() As String

        ' Called from Main with the type value. Style 4 hides cmdNdata3 and fills cmbNData4 from
        ' the SEAL_2 lists; any other style hides cmbNData4 and fills cmdNdata3 from the same
        ' lists. In both cases empty entries are skipped and the first item becomes the default.
        With NEWfrmNatu

            If ComboStyle = 4 Then
                For intLoopCount = 0 To 3
                    .cmdNdata3(intLoopCount).Visible = False
                Next
                'ドロップダウン項目登録
                strTempSID = Split(G_INI_SEAL_2_1, ",")
                ' Rows 0 to 3 each take their own SEAL_2 list in the same way.
                For intLoopCount = 0 To UBound(strTempSID)
                    If strTempSID(intLoopCount) <> "" Then .cmbNData4(0).Items.Add(strTempSID(intLoopCount))
                Next intLoopCount
                '初期データ選択
                If .cmbNData4(0).Items.Count() <> 0 Then
                    .cmbNData4(0).Text = .cmbNData4(0).Items(0)
                End If
                strTempSID = Split(G_INI_SEAL_2_2, ",")
                For intLoopCount = 0 To UBound(strTempSID)
                    If strTempSID(intLoopCount) <> "" Then .cmbNData4(1).Items.Add(strTempSID(intLoopCount))
                Next intLoopCount
                '初期データ選択
                If .cmbNData4(1).Items.Count() <> 0 Then
                    .cmbNData4(1).Text = .cmbNData4(1).Items(0)
                End If

                strTempSID = Split(G_INI_SEAL_2_3, ",")
                For intLoopCount = 0 To UBound(strTempSID)
                    If strTempSID(intLoopCount) <> "" Then .cmbNData4(2).Items.Add(strTempSID(intLoopCount))
                Next intLoopCount
                '初期データ選択　
                If .cmbNData4(2).Items.Count() <> 0 Then
                    .cmbNData4(2).Text = .cmbNData4(2).Items(0)
                End If

                strTempSID = Split(G_INI_SEAL_2_4, ",")
                For intLoopCount = 0 To UBound(strTempSID)
                    If strTempSID(intLoopCount) <> "" Then .cmbNData4(3).Items.Add(strTempSID(intLoopCount))
                Next intLoopCount
                '初期データ選択　
                If .cmbNData4(3).Items.Count() <> 0 Then
                    .cmbNData4(3).Text = .cmbNData4(3).Items(0)
                End If


            Else
                ' Main later writes the second part of each SEAL2x value into cmdNdata3, replacing
                ' the default chosen here.
                For intLoopCount = 0 To 3
                    .cmbNData4(intLoopCount).Visible = False
                Next
                'ドロップダウン項目登録
                strTempSID = Split(G_INI_SEAL_2_1, ",")
                For intLoopCount = 0 To UBound(strTempSID)
                    If strTempSID(intLoopCount) <> "" Then .cmdNdata3(0).Items.Add(strTempSID(intLoopCount))
                Next intLoopCount
                '初期データ選択
                If .cmdNdata3(0).Items.Count() <> 0 Then
                    .cmdNdata3(0).Text = .cmdNdata3(0).Items(0)
                End If
                strTempSID = Split(G_INI_SEAL_2_2, ",")
                For intLoopCount = 0 To UBound(strTempSID)
                    If strTempSID(intLoopCount) <> "" Then .cmdNdata3(1).Items.Add(strTempSID(intLoopCount))
                Next intLoopCount
                '初期データ選択
                If .cmdNdata3(1).Items.Count() <> 0 Then
                    .cmdNdata3(1).Text = .cmdNdata3(1).Items(0)
                End If

                strTempSID = Split(G_INI_SEAL_2_3, ",")
                For intLoopCount = 0 To UBound(strTempSID)
                    If strTempSID(intLoopCount) <> "" Then .cmdNdata3(2).Items.Add(strTempSID(intLoopCount))
                Next intLoopCount
                '初期データ選択　
                If .cmdNdata3(2).Items.Count() <> 0 Then
                    .cmdNdata3(2).Text = .cmdNdata3(2).Items(0)
                End If

                strTempSID = Split(G_INI_SEAL_2_4, ",")
                For intLoopCount = 0 To UBound(strTempSID)
                    If strTempSID(intLoopCount) <> "" Then .cmdNdata3(3).Items.Add(strTempSID(intLoopCount))
                Next intLoopCount
                '初期データ選択　
                If .cmdNdata3(3).Items.Count() <> 0 Then
                    .cmdNdata3(3).Text = .cmdNdata3(3).Items(0)
                End If
            End If

        End With

    End Sub

    ''' <summary>
    ''' Returns the file name, revision and active configuration joined by commas, e.g.
    ''' a.SLDPRT,B,Default. When no document is active it shows a message box and returns an empty
    ''' string.
    ''' </summary>
    Public Function fncGetActive() As String
        On Error Resume Next
        Dim swModel As ModelDoc2
        Dim ConfNm As String
        Dim FileTitle As String   'ファイル名(ファイルパス)
        Dim FileName As String    'ファイル名
        Dim RevNm As String       'リビジョン
        Dim Pos As Short

        swModel = CType(iSldWorks.ActiveDoc, ModelDoc2)     'アクティブなドキュメントを取得

        If swModel Is Nothing Then
            MsgBox("SolidWorksｵﾌﾞｼﾞｪｸﾄを取得できません", MsgBoxStyle.Critical, "設計ﾃﾞｰﾀ管理")
            fncGetActive = ""
            Exit Function
        End If

        ' The configuration is looked up by the document's full path.
        ConfNm = iSldWorks.GetActiveConfigurationName(swModel.GetPathName)

        'ファイルパスの取得と分解
        FileTitle = swModel.GetPathName
        ' InStrRev gives 0 when there is no backslash, so Mid from 1 returns the whole path
        ' unchanged, and an empty path gives an empty name.
        Pos = InStrRev(FileTitle, "\")
        FileName = Mid(FileTitle, Pos + 1)

        'リビジョン取得
        RevNm = swModel.GetCustomInfoValue("", "Revision")

        ' The revision in the middle field is the document-level custom property, read above with
        ' an empty configuration name.
        fncGetActive = FileName + "," + RevNm + "," + ConfNm
        swModel = Nothing

    End Function

End Module
