' Stamps seal marks onto the active drawing and exports it as TIFF or PDF. The OK handler
' validates the inputs, makes the drawing editable, offers to save it, saves the current export
' preferences, applies the INI-loaded globals and calls the TIFF or PDF exporter. It then writes
' the saved preferences back on both success and failure. For every sheet they process, the
' exporters call fncGetSheetSize to load that paper size's seal coordinates into G_INI_SEALC_1..4,
' then subSealComposition2 to draw the marks from those coordinates and the form's controls, and
' both end by closing and reopening the drawing. The field ErrSw and the global g_multi carry the
' failure kind and the sheet mode between these steps, and subSetINI writes the dialog's choices
' to TiffOption.ini.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports SolidWorks.Interop.swconst
Imports SolidWorks.Interop.sldworks
Friend Class frm_捺印設定
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Failure kind set by the exporters just before they return False: 1 when fncGetSheetSize
    ''' rejects a sheet, 2 when a save fails. cmdOK_Click reads it to pick the message. It is only
    ''' ever assigned 1 or 2 and never cleared, so it is meaningful only right after a False result.
    ''' </summary>
    Dim ErrSw As Short

	''' <summary>
	''' Keeps one stamp row's controls in step with its checkbox; all control arrays share the same
	''' Index, so checkbox n governs row n. With TIFFOP_TYPE "1" the row uses cmdNData1, the date
	''' text box with its picker button, and cmdNdata3. Any other type uses cmdNdata3 and the
	''' cmbNData4 combo. This matches what subSealComposition2 reads for each type.
	''' </summary>
	Private Sub chkNatuin_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkNatuin.CheckStateChanged
		Dim Index As Short = chkNatuin.GetIndex(eventSender)
        If G_INI_TIFFOP_TYPE = "1" Then
            If chkNatuin(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
                Label1(Index).Enabled = True
                cmdNData1(Index).Enabled = True
                txtNdata2(Index).Enabled = True
                cmdNdata2(Index).Enabled = True
                cmdNdata3(Index).Enabled = True
            Else
                Label1(Index).Enabled = False
                cmdNData1(Index).Enabled = False
                txtNdata2(Index).Enabled = False
                cmdNdata2(Index).Enabled = False
                cmdNdata3(Index).Enabled = False
            End If
        Else
            If chkNatuin(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
                Label1(Index).Enabled = True
                cmdNdata3(Index).Enabled = True
                cmbNData4(Index).Enabled = True
            Else
                Label1(Index).Enabled = False
                cmdNdata3(Index).Enabled = False
                cmbNData4(Index).Enabled = False
            End If
        End If
	End Sub

	''' <summary>
	''' Cancel still writes the folder, stamp and output choices to TiffOption.ini through subSetINI
	''' before closing, even though nothing is exported.
	''' </summary>
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        subSetINI()
		Me.Close()
	End Sub

	''' <summary>
	''' Opens the calendar for one stamp row and writes the picked date back as text. A box that
	''' already parses as a date seeds the selection; otherwise today is used. Today is also used
	''' when the seeded date is earlier than the calendar's MinDate, because MonthCalendar rejects a
	''' selection below MinDate.
	''' </summary>
	Private Sub cmdNdata2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNdata2.Click
		Dim Index As Short = cmdNdata2.GetIndex(eventSender)
		Dim Tmp As String
		Dim P As Integer
		If IsDate(txtNdata2(Index).Text) Then
            G_DAY = txtNdata2(Index).Text
		Else
            G_DAY = Date.Now
		End If
		Dim FCalendar As New frmCalendar
        If FCalendar.MonthCalendar1.MinDate > G_DAY Then
            G_DAY = Date.Now
        End If
		FCalendar.MonthCalendar1.SelectionStart = G_DAY
		FCalendar.MonthCalendar1.SelectionEnd = G_DAY
		' After the modal dialog closes, the global G_DAY is read back, so whatever value it holds
		' at that point becomes the row's text.
		FCalendar.ShowDialog()
        ' Date.ToString puts a time portion after a space; only the text before the first space is
        ' kept.
        Tmp = G_DAY.ToString
		P = Tmp.IndexOf(" ")
		Tmp = Tmp.Substring(0, P)
		txtNdata2(Index).Text = Tmp
	End Sub

    ''' <summary>
    ''' Runs the whole export: checks, path normalisation, an editable and optionally saved drawing,
    ''' preference capture and override, export, restore, INI save and close. Under On Error Resume
    ''' Next a runtime error just moves on to the next line, so failures surface only through the
    ''' return values tested here.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim YN As Object
        Dim StrMsg As String = ""
        ' Holds the five PDF export toggles read before export so they can be written back
        ' afterwards; slots 0 to 4 are the ones filled.
        Dim TUInfo(5) As Boolean
        Dim ERR As Integer
        Dim i As Integer
        Dim StrPath As String
        ' Pront, Pronh, Pronl, Pronp and S1 to S4 keep the user's TIFF preferences from before
        ' this run; the success path and Err020 both write them back.
        Dim Pront, Pronl, Pronh, Pronp As Integer
        Dim S1, S2, S3, S5 As Boolean
        Dim S4 As Integer
        Dim strmsg2 As String = ""
        Dim swModel As ModelDoc2
        Dim STrPath2 As String

        On Error Resume Next
        ' When G_SWVER is 31, TIFF output with the all-sheets-in-one-file option (MSheet_1) is
        ' refused before anything changes, and the form stays open so another sheet option can be
        ' chosen.
        If G_SWVER = 31 And Rd_TIFF.Checked And MSheet_1.Checked Then
            MsgBox("SOLIDWORKS2023では「全てのシートを1つのファイルへ出力」以外を選択してください", vbInformation, "TIFF変換捺印ツール/TIFF出力")
            Exit Sub
        End If

        ' fncChk fills StrMsg with the name of the first missing input; Err010 turns it into the
        ' prompt and leaves the form open.
        If fncChk(StrMsg) = False Then
            GoTo Err010
        End If

        ' Guarantees a trailing backslash so the exporters can append the file name directly, e.g.
        ' C:\out becomes C:\out\ while C:\out\ is kept unchanged.
        If Microsoft.VisualBasic.Right(txtPath.Text, 1) = "\" Then
            StrPath = txtPath.Text
        Else
            StrPath = txtPath.Text & "\"
        End If

        ' strmsg2 = "ERR" tells Err010 that this folder message has already been shown, so the
        ' generic missing-input prompt is skipped.
        If fncGetFolder(StrPath) = False Then
            MsgBox("出力フォルダ " & StrPath & " が存在しません。確認してください。", MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxSetForeground, "TIFF/PDF変換捺印")
            strmsg2 = "ERR"
            GoTo Err010
        End If

        ' A drawing opened view-only is closed and reopened by its path without the view-only
        ' option, so stamps and preferences apply to an editable document. The reopened document
        ' becomes swModel.
        swModel = iSldWorks.ActiveDoc
        If swModel.IsOpenedViewOnly = True Then
            STrPath2 = swModel.GetPathName
            iSldWorks.CloseDoc(STrPath2)
            swModel = iSldWorks.OpenDoc6(STrPath2, swDocumentTypes_e.swDocDRAWING, swOpenDocOptions_e.swOpenDocOptions_Silent, "", ERR, 0)
        End If

        ' GetSaveFlag is True when there are unsaved edits. Yes saves first, No continues without
        ' saving, and Cancel reports the abort and closes the form without calling subSetINI. Both
        ' exporters close and reopen the drawing from its path, which is why the save is offered
        ' before any stamping.
        If swModel.GetSaveFlag = True Then
            YN = MsgBox("この図面は変更されています。保存を実行してから処理を続行しますか？", vbInformation + MsgBoxStyle.YesNoCancel + MsgBoxStyle.MsgBoxSetForeground, "TIFF/PDF変換捺印")
            If YN = vbYes Then
                i = swModel.Save2(True)
            ElseIf YN = vbCancel Then
                If Rd_TIFF.Checked Then
                    i = MsgBox("Tiff変換処理を中止しました。", vbInformation + MsgBoxStyle.MsgBoxSetForeground, "TIFF/PDF変換捺印")
                Else
                    i = MsgBox("PDF変換処理を中止しました。", vbInformation + MsgBoxStyle.MsgBoxSetForeground, "TIFF/PDF変換捺印")
                End If
                Me.Close()
                Exit Sub
            End If
        End If

        ' TIFF branch: the current TIFF integer preferences and toggles 28, 405 and 406 are
        ' captured before any of them changes.
        If Rd_TIFF.Checked Then
            Pront = iSldWorks.GetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffCompressionScheme)
            Pronh = iSldWorks.GetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffScreenOrPrintCapture)
            Pronl = iSldWorks.GetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffPrintDPI)
            Pronp = iSldWorks.GetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffPrintPaperSize)
            S1 = iSldWorks.GetUserPreferenceToggle(28)
            S2 = iSldWorks.GetUserPreferenceToggle(405)
            S3 = iSldWorks.GetUserPreferenceToggle(406)

            S4 = iSldWorks.GetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffImageType)

            ' An INI value of "-1" keeps the user's compression scheme; any other value is applied
            ' as an integer.
            If (G_INI_TIFFOP_PRESS <> "-1") Then
                S5 = iSldWorks.SetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffCompressionScheme, CInt(G_INI_TIFFOP_PRESS))
            End If
            ' Capture mode is forced to 1 for every TIFF run, whatever the INI says.
            S5 = iSldWorks.SetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffScreenOrPrintCapture, 1)

            ' DPI follows the same rule as compression: "-1" keeps the current value.
            If (G_INI_TIFFOP_DPI <> "-1") Then
                S5 = iSldWorks.SetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffPrintDPI, CInt(G_INI_TIFFOP_DPI))
            End If

            ' Compression "2" forces image type 0 regardless of colour. Otherwise TIFFCOLOR "-1"
            ' keeps the user's type, "0" and "1" map to types 0 and 1, and any other value becomes
            ' type 2.
            If (G_INI_TIFFOP_PRESS = "2") Then
                S5 = iSldWorks.SetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffImageType, 0)
            Else
                If (G_INI_TIFFOP_TIFFCOLOR <> "-1") Then
                    If (G_INI_TIFFOP_TIFFCOLOR = "0") Then
                        S5 = iSldWorks.SetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffImageType, 0)
                    ElseIf G_INI_TIFFOP_TIFFCOLOR = "1" Then
                        S5 = iSldWorks.SetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffImageType, 1)
                    Else
                        S5 = iSldWorks.SetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffImageType, 2)
                    End If
                End If
            End If

            iSldWorks.SetUserPreferenceToggle(90, True)
            ' TIFFOP_FIT "0" clears toggle 28; every other value sets it.
            If (G_INI_TIFFOP_FIT = "0") Then
                iSldWorks.SetUserPreferenceToggle(28, False)
            Else
                iSldWorks.SetUserPreferenceToggle(28, True)
            End If

            ' The sheet radio buttons set toggle 405 and g_multi, which fncTiffOut reads: MSheet_1
            ' gives 1 with the toggle on, MSheet_0 gives 0, and anything else gives 2. With no
            ' button checked this yields 2, whereas the PDF branch yields 0.
            If MSheet_1.Checked Then
                iSldWorks.SetUserPreferenceToggle(405, True)
                g_multi = 1
            Else
                iSldWorks.SetUserPreferenceToggle(405, False)
                If MSheet_0.Checked Then
                    g_multi = 0
                Else
                    g_multi = 2
                End If
            End If

            ' Toggle 406 is switched on for every TIFF run and put back from S3 afterwards.
            iSldWorks.SetUserPreferenceToggle(406, True)

            ' On failure ErrSw picks the message, and any other ErrSw value shows none. Err020
            ' then restores the preferences and closes the form without saving the INI.
            If fncTiffOut(StrPath) = False Then
                Select Case ErrSw
                    Case 1
                        MsgBox("対応範囲外のシートサイズが設定されています。", vbCritical + MsgBoxStyle.MsgBoxSetForeground, "TIFF変換捺印")
                    Case 2
                        MsgBox("保存先フォルダへのTiff保存に失敗しました。", vbCritical + MsgBoxStyle.MsgBoxSetForeground, "TIFF変換捺印")
                End Select
                GoTo Err020
            End If
            ' Success path: every captured TIFF value is written back, including the paper size
            ' that fncGetSheetSize sets for each sheet.
            S5 = iSldWorks.SetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffCompressionScheme, Pront)
            S5 = iSldWorks.SetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffPrintDPI, Pronl)
            S5 = iSldWorks.SetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffPrintPaperSize, Pronp)
            S5 = iSldWorks.SetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffScreenOrPrintCapture, Pronh)
            S5 = iSldWorks.SetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffImageType, S4)

            iSldWorks.SetUserPreferenceToggle(28, S1)
            iSldWorks.SetUserPreferenceToggle(405, S2)
            iSldWorks.SetUserPreferenceToggle(406, S3)

            i = MsgBox("TIFF変換処理が終了しました。", vbInformation + MsgBoxStyle.MsgBoxSetForeground, "TIFF/PDF変換捺印")

        Else
            ' PDF branch: MSheet_2 gives g_multi 2, MSheet_1 gives 1, and anything else gives 0;
            ' fncPDFOut switches on this value.
            If MSheet_2.Checked Then
                g_multi = 2
            Else
                If MSheet_1.Checked Then
                    g_multi = 1
                Else
                    g_multi = 0
                End If
            End If

            ' The five PDF toggles are captured into TUInfo before subGetINIPDFOp reloads the PDF
            ' options from the INI.
            TUInfo(0) = iSldWorks.GetUserPreferenceToggle(swUserPreferenceToggle_e.swPDFExportInColor)
            TUInfo(1) = iSldWorks.GetUserPreferenceToggle(swUserPreferenceToggle_e.swPDFExportEmbedFonts)
            TUInfo(2) = iSldWorks.GetUserPreferenceToggle(swUserPreferenceToggle_e.swPDFExportPrintHeaderFooter)
            TUInfo(3) = iSldWorks.GetUserPreferenceToggle(swUserPreferenceToggle_e.swPDFExportUseCurrentPrintLineWeights)
            TUInfo(4) = iSldWorks.GetUserPreferenceToggle(swUserPreferenceToggle_e.swPDFExportHighQuality)

            subGetINIPDFOp()
            ' Each PDF option is switched off only when its INI value is exactly "0"; every other
            ' value switches it on.
            If G_INI_PDFOP_COLOR = "0" Then
                iSldWorks.SetUserPreferenceToggle(swUserPreferenceToggle_e.swPDFExportInColor, False)
            Else
                iSldWorks.SetUserPreferenceToggle(swUserPreferenceToggle_e.swPDFExportInColor, True)
            End If

            If G_INI_PDFOP_FONT = "0" Then
                iSldWorks.SetUserPreferenceToggle(swUserPreferenceToggle_e.swPDFExportEmbedFonts, False)
            Else
                iSldWorks.SetUserPreferenceToggle(swUserPreferenceToggle_e.swPDFExportEmbedFonts, True)
            End If

            If G_INI_PDFOP_HEAD = "0" Then
                iSldWorks.SetUserPreferenceToggle(swUserPreferenceToggle_e.swPDFExportPrintHeaderFooter, False)
            Else
                iSldWorks.SetUserPreferenceToggle(swUserPreferenceToggle_e.swPDFExportPrintHeaderFooter, True)
            End If

            If G_INI_PDFOP_WIDTH = "0" Then
                iSldWorks.SetUserPreferenceToggle(swUserPreferenceToggle_e.swPDFExportUseCurrentPrintLineWeights, False)
            Else
                iSldWorks.SetUserPreferenceToggle(swUserPreferenceToggle_e.swPDFExportUseCurrentPrintLineWeights, True)
            End If

            If G_INI_PDFOP_HIGH = "0" Then
                iSldWorks.SetUserPreferenceToggle(swUserPreferenceToggle_e.swPDFExportHighQuality, False)
            Else
                iSldWorks.SetUserPreferenceToggle(swUserPreferenceToggle_e.swPDFExportHighQuality, True)
            End If

            ' Same failure handling as the TIFF branch; here Err020 restores the PDF toggles.
            If fncPDFOut(StrPath) = False Then
                Select Case ErrSw
                    Case 1
                        MsgBox("対応範囲外のシートサイズが設定されています。", vbCritical + MsgBoxStyle.MsgBoxSetForeground, "TIFF変換捺印")
                    Case 2
                        MsgBox("保存先フォルダへのPDF保存に失敗しました。", vbCritical + MsgBoxStyle.MsgBoxSetForeground, "TIFF変換捺印")
                End Select
                GoTo Err020
            End If

            ' The completion message appears before the toggles are restored, so they keep the INI
            ' values while the message box is open.
            i = MsgBox("PDF変換処理が終了しました。", vbInformation, "TIFF/PDF変換捺印")

            iSldWorks.SetUserPreferenceToggle(swUserPreferenceToggle_e.swPDFExportInColor, TUInfo(0))
            iSldWorks.SetUserPreferenceToggle(swUserPreferenceToggle_e.swPDFExportEmbedFonts, TUInfo(1))
            iSldWorks.SetUserPreferenceToggle(swUserPreferenceToggle_e.swPDFExportPrintHeaderFooter, TUInfo(2))
            iSldWorks.SetUserPreferenceToggle(swUserPreferenceToggle_e.swPDFExportUseCurrentPrintLineWeights, TUInfo(3))
            iSldWorks.SetUserPreferenceToggle(swUserPreferenceToggle_e.swPDFExportHighQuality, TUInfo(4))

        End If

        ' Only a completed export reaches this point: the INI is saved and the form closes.
        subSetINI()
        Me.Close()
        Exit Sub

' Validation failure: appends "please specify" to StrMsg unless the folder message was already
' shown, and returns with the form still open for correction.
Err010:
        If strmsg2 <> "ERR" Then
            i = MsgBox(StrMsg & "を指定してください。", MsgBoxStyle.Exclamation, "TIFF図面作成")
        End If
        Exit Sub

' Export failure: writes back whichever preference set the chosen branch captured, then closes the
' form; subSetINI is not called on this path.
Err020:
        If Rd_TIFF.Checked Then
            S5 = iSldWorks.SetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffCompressionScheme, Pront)
            S5 = iSldWorks.SetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffPrintDPI, Pronl)
            S5 = iSldWorks.SetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffPrintPaperSize, Pronp)
            S5 = iSldWorks.SetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffScreenOrPrintCapture, Pronh)
            S5 = iSldWorks.SetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffImageType, S4)
            iSldWorks.SetUserPreferenceToggle(28, S1)
            iSldWorks.SetUserPreferenceToggle(405, S2)
            iSldWorks.SetUserPreferenceToggle(406, S3)
        Else
            iSldWorks.SetUserPreferenceToggle(swUserPreferenceToggle_e.swPDFExportInColor, TUInfo(0))
            iSldWorks.SetUserPreferenceToggle(swUserPreferenceToggle_e.swPDFExportEmbedFonts, TUInfo(1))
            iSldWorks.SetUserPreferenceToggle(swUserPreferenceToggle_e.swPDFExportPrintHeaderFooter, TUInfo(2))
            iSldWorks.SetUserPreferenceToggle(swUserPreferenceToggle_e.swPDFExportUseCurrentPrintLineWeights, TUInfo(3))
            iSldWorks.SetUserPreferenceToggle(swUserPreferenceToggle_e.swPDFExportHighQuality, TUInfo(4))
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves the dialog state to TiffOption.ini in the application's folder, section
    ''' TiffOptionInput. Seal_n stores the checkbox CheckState, which VB converts to its number, so
    ''' checked is "1". Seal2_n joins the cmdNData1 and cmdNdata3 captions with a comma, e.g.
    ''' captions X and Y give "X,Y". OUTPUT_Type is "0" for TIFF and "1" for PDF. MSheet is "0", "1"
    ''' or "2" from the radio buttons, with 2 as the fallback.
    ''' </summary>
    Private Sub subSetINI()
        Dim StrFILE As String
        StrFILE = My.Application.Info.DirectoryPath & "\TiffOption.ini"

        fncWriteValueString("TiffOptionInput", "VFTiffOp_Folder", txtPath.Text, StrFILE)

        fncWriteValueString("TiffOptionInput", "VFTiffOp_Seal_1", chkNatuin(0).CheckState, StrFILE)
        fncWriteValueString("TiffOptionInput", "VFTiffOp_Seal_2", chkNatuin(1).CheckState, StrFILE)
        fncWriteValueString("TiffOptionInput", "VFTiffOp_Seal_3", chkNatuin(2).CheckState, StrFILE)
        fncWriteValueString("TiffOptionInput", "VFTiffOp_Seal_4", chkNatuin(3).CheckState, StrFILE)

        fncWriteValueString("TiffOptionInput", "VFTiffOp_Seal2_1", cmdNData1(0).Text & "," & cmdNdata3(0).Text, StrFILE)
        fncWriteValueString("TiffOptionInput", "VFTiffOp_Seal2_2", cmdNData1(1).Text & "," & cmdNdata3(1).Text, StrFILE)
        fncWriteValueString("TiffOptionInput", "VFTiffOp_Seal2_3", cmdNData1(2).Text & "," & cmdNdata3(2).Text, StrFILE)
        fncWriteValueString("TiffOptionInput", "VFTiffOp_Seal2_4", cmdNData1(3).Text & "," & cmdNdata3(3).Text, StrFILE)

        If Rd_TIFF.Checked Then
            fncWriteValueString("TiffOptionInput", "OUTPUT_Type", "0", StrFILE)
        Else
            fncWriteValueString("TiffOptionInput", "OUTPUT_Type", "1", StrFILE)
        End If

        If MSheet_0.Checked Then
            fncWriteValueString("TiffOptionInput", "MSheet", "0", StrFILE)
        ElseIf MSheet_1.Checked Then
            fncWriteValueString("TiffOptionInput", "MSheet", "1", StrFILE)
        Else
            fncWriteValueString("TiffOptionInput", "MSheet", "2", StrFILE)
        End If
    End Sub

    ''' <summary>
    ''' Stamps the active drawing and exports it as PDF under strPDFPath according to g_multi,
    ''' returning False with ErrSw set when a sheet size is unsupported or a save fails. Mode 0
    ''' exports only the current sheet. Mode 1 stamps every sheet and saves the whole drawing as one
    ''' PDF. Any other mode writes one file per sheet with a _n suffix, or a plain name when there
    ''' is only one sheet. The normal end and every GoTo lead to Err010.
    ''' </summary>
    Private Function fncPDFOut(ByRef strPDFPath As String) As Boolean

        '変数追加
        Dim boolstatus As Boolean
        Dim swErr As Integer
        Dim swWarning As Integer
        Dim strFile2 As String
        Dim spICtr As Short
        Dim eppdf As ExportPdfData
        Dim strSheet(0) As String

        fncPDFOut = True

        Dim swModel As ModelDoc2 = Nothing
        swModel = iSldWorks.ActiveDoc
        Dim strpath2 As String = swModel.GetPathName
        ' The file name is everything after the last backslash of the drawing's path. Left(...,
        ' Len - 7) later drops its last seven characters, the length of a .SLDDRW extension, so
        ' Part.SLDDRW yields Part.pdf.
        Dim Wch2 As Integer = InStrRev(strpath2, "\")
        Dim strFile As String = Microsoft.VisualBasic.Right(strpath2, Len(strpath2) - Wch2)

        '★エクスポート内容(PDFの場合)
        Dim swDrawing As DrawingDoc = swModel
        Dim varSheetNames As Object = swDrawing.GetSheetNames()
        ' This first export data object is the one the single-sheet path of the per-sheet mode
        ' passes to SaveAs; mode 0 and the multi-sheet path fetch their own later.
        eppdf = iSldWorks.GetExportFileData(swExportDataFileType_e.swExportPdfData)

        strFile2 = ""
        Dim dblValue As Double = 0
        Dim nSheetCnt As Integer

        ' With G_SWVER above 22 and TIFFOP_TYPE 2, drawing preference 192 is saved into dblValue
        ' and set to 0.00001 for the export; Err010 puts it back under the same condition.
        If G_SWVER > 22 Then
            If CInt(G_INI_TIFFOP_TYPE) = 2 Then
                dblValue = swDrawing.Extension.GetUserPreferenceDouble(CType(192, swUserPreferenceDoubleValue_e), swUserPreferenceOption_e.swDetailingNoOptionSpecified)
                swDrawing.Extension.SetUserPreferenceDouble(CType(192, swUserPreferenceDoubleValue_e), swUserPreferenceOption_e.swDetailingNoOptionSpecified, 0.00001)
            End If
        End If

        '現在のシートのみの場合
        If g_multi = 0 Then
            ' Mode 0: only the active sheet is checked, stamped and named in the export data, so
            ' SaveAs writes that sheet alone.
            If fncGetSheetSize(swDrawing) = False Then
                Me.ErrSw = 1
                fncPDFOut = False
                GoTo Err010
            End If

            subSealComposition2(1, swModel, swDrawing)
            ' The export data is fetched again after stamping, and the current sheet's name
            ' becomes the only sheet to export.
            eppdf = iSldWorks.GetExportFileData(swExportDataFileType_e.swExportPdfData)
            Dim swCurSHEET = swDrawing.GetCurrentSheet()
            strSheet(0) = swCurSHEET.GetName()
            boolstatus = eppdf.SetSheets(swExportDataSheetsToExport_e.swExportData_ExportSpecifiedSheets, strSheet)

            ' The result takes the drawing's base name, e.g. Part.pdf.
            strFile2 = Microsoft.VisualBasic.Left(strFile, Len(strFile) - 7)
            boolstatus = swDrawing.Extension.SaveAs(strPDFPath & strFile2 & ".pdf", 0, 0, eppdf, swErr, swWarning)
            If boolstatus = False Then
                Me.ErrSw = 2
                fncPDFOut = False
            End If
        ElseIf g_multi = 1 Then

            ' Mode 1: each sheet is activated in turn so that fncGetSheetSize and
            ' subSealComposition2 act on it, and the first unsupported sheet stops the run. The
            ' whole drawing is then saved once through SaveAs4 into a single PDF.
            nSheetCnt = swDrawing.GetSheetCount()
            For spICtr = 0 To nSheetCnt - 1
                swDrawing.ActivateSheet(varSheetNames(spICtr))
                If fncGetSheetSize(swDrawing) = False Then
                    Me.ErrSw = 1
                    fncPDFOut = False
                    GoTo Err010
                End If
                subSealComposition2(1, swModel, swDrawing)
            Next
            strFile2 = Microsoft.VisualBasic.Left(strFile, Len(strFile) - 7)
            boolstatus = swDrawing.SaveAs4(strPDFPath & strFile2 & ".pdf", swSaveAsVersion_e.swSaveAsStandardDrawing, swSaveAsOptions_e.swSaveAsOptions_Silent, swErr, swWarning)

            If boolstatus = False Then
                Me.ErrSw = 2
                fncPDFOut = False
            End If

        Else

            ' Other modes: sheet names come from GetSheetNames, and with more than one sheet each
            ' sheet is stamped and exported to its own file.
            nSheetCnt = swDrawing.GetSheetCount()
            Dim strSheets() As String
            ReDim strSheets(nSheetCnt - 1)
            strSheets = swDrawing.GetSheetNames()

            If nSheetCnt > 1 Then
                eppdf = iSldWorks.GetExportFileData(swExportDataFileType_e.swExportPdfData)
                For spICtr = 0 To nSheetCnt - 1
                    ' From here on, errors inside the loop are skipped, so one failing sheet does
                    ' not stop the remaining ones.
                    On Error Resume Next

                    swDrawing.ActivateSheet(varSheetNames(spICtr))
                    If fncGetSheetSize(swDrawing) = False Then
                        Me.ErrSw = 1
                        fncPDFOut = False
                        GoTo Err010
                    End If
                    subSealComposition2(1, swModel, swDrawing)

                    ' SetSheets receives a one-element array holding just this sheet, so each
                    ' SaveAs writes a single page.
                    strSheet(0) = strSheets(spICtr)
                    boolstatus = eppdf.SetSheets(swExportDataSheetsToExport_e.swExportData_ExportSpecifiedSheets, strSheet)

                    ' The suffix is the 1-based sheet position: the third sheet of Part.SLDDRW
                    ' becomes Part_3.pdf. A failed save sets ErrSw 2, but the loop goes on to the
                    ' next sheet.
                    strFile2 = Microsoft.VisualBasic.Left(strFile, Len(strFile) - 7) & "_" & spICtr + 1
                    boolstatus = swDrawing.Extension.SaveAs(strPDFPath & strFile2 & ".pdf", 0, 0, eppdf, swErr, swWarning)

                    If boolstatus = False Then
                        Me.ErrSw = 2
                        fncPDFOut = False
                    End If

                Next
            Else
                ' A drawing with only one sheet is stamped and saved without a suffix.
                If fncGetSheetSize(swDrawing) = False Then
                    Me.ErrSw = 1
                    fncPDFOut = False
                    GoTo Err010
                End If
                subSealComposition2(1, swModel, swDrawing)
                strFile2 = Microsoft.VisualBasic.Left(strFile, Len(strFile) - 7)
                boolstatus = swDrawing.Extension.SaveAs(strPDFPath & strFile2 & ".pdf", 0, 0, eppdf, swErr, swWarning)
                If boolstatus = False Then
                    Me.ErrSw = 2
                    fncPDFOut = False
                End If
            End If

        End If

' Reached on success and on every size failure. After the preference is restored, the references
' are released and the drawing is closed and silently reopened from its path. The session
' therefore shows the drawing as stored rather than in its stamped state.
Err010:

        If G_SWVER > 22 Then
            If CInt(G_INI_TIFFOP_TYPE) = 2 Then
                swDrawing.Extension.SetUserPreferenceDouble(CType(192, swUserPreferenceDoubleValue_e), swUserPreferenceOption_e.swDetailingNoOptionSpecified, dblValue)
            End If
        End If

        swModel = Nothing
        swDrawing = Nothing
        iSldWorks.CloseDoc(strpath2)
        swModel = iSldWorks.OpenDoc6(strpath2, swDocumentTypes_e.swDocDRAWING, swOpenDocOptions_e.swOpenDocOptions_Silent, "", swErr, 0)

        Exit Function

    End Function

    ''' <summary>
    ''' TIFF counterpart of fncPDFOut, saving .tif files under strPath. In modes 0 and 1 the loop
    ''' runs once; in mode 2 it runs once per sheet. Each pass stamps the sheets it covers, builds
    ''' the file name and saves, and ErrSw and the return value report failures as in fncPDFOut.
    ''' </summary>
    Private Function fncTiffOut(ByRef strPath As String) As Boolean
        Dim LngWarnings As Integer
        Dim Fdouble As Double

        Dim strFile2 As String
        Dim sw_Status As Boolean
        Dim lngERR As Integer
        Dim Wch2 As Integer
        Dim strpath1 As String
        Dim spICtr As Short
        Dim strbuf As String

        Dim eppdf As ExportPdfData
        Dim strSheet(0) As String

        fncTiffOut = True
        Dim swModel As ModelDoc2

        swModel = Nothing
        'アクティブな図面を取得する
        swModel = iSldWorks.ActiveDoc
        strpath1 = swModel.GetPathName
        Wch2 = InStrRev(strpath1, "\")
        ' Base name: the file name after the last backslash; the name builder below drops its last
        ' seven characters.
        strFile2 = Microsoft.VisualBasic.Right(strpath1, Len(strpath1) - Wch2)
        Dim swDrawing As DrawingDoc = swModel
        Dim varSheetNames As Object = swDrawing.GetSheetNames()
        ' This export data object is fetched once and passed to every SaveAs call in the loop.
        eppdf = iSldWorks.GetExportFileData(swExportDataFileType_e.swExportPdfData)

        Dim nArrayMin As Integer
        ' Upper bound of the sheet loop: 0 in modes 0 and 1, sheet count minus one in mode 2, e.g.
        ' three sheets give passes 0, 1 and 2.
        If g_multi = 1 Or g_multi = 0 Then
            nArrayMin = 0
        Else
            nArrayMin = swDrawing.GetSheetCount() - 1
        End If

        Fdouble = 0
        ' Same temporary override of drawing preference 192 as in fncPDFOut, put back at Err010.
        If G_SWVER > 22 Then
            If CInt(G_INI_TIFFOP_TYPE) = 2 Then
                Fdouble = swDrawing.Extension.GetUserPreferenceDouble(CType(192, swUserPreferenceDoubleValue_e), swUserPreferenceOption_e.swDetailingNoOptionSpecified)
                swDrawing.Extension.SetUserPreferenceDouble(CType(192, swUserPreferenceDoubleValue_e), swUserPreferenceOption_e.swDetailingNoOptionSpecified, 0.00001)
            End If
        End If

        For spICtr = 0 To nArrayMin

            ' Only mode 2 with more than one sheet adds a _n suffix: Part.SLDDRW gives Part.tif,
            ' or Part_2.tif for the second sheet.
            If swDrawing.GetSheetCount() = 1 Or g_multi <> 2 Then
                strbuf = Microsoft.VisualBasic.Left(strFile2, Len(strFile2) - 7)
            Else
                strbuf = Microsoft.VisualBasic.Left(strFile2, Len(strFile2) - 7) & "_" & (spICtr + 1)
            End If

            ' Modes 1 and 2 activate this pass's sheet, while mode 0 keeps whichever sheet the
            ' user has open.
            If g_multi <> 0 Then
                swDrawing.ActivateSheet(varSheetNames(spICtr))
            End If

            ' Mode 1 stamps every sheet before the single save and leaves the last sheet active;
            ' cmdOK_Click switched toggle 405 on for this mode.
            If g_multi = 1 Then
                For nchkCnt As Short = 0 To swDrawing.GetSheetCount() - 1
                    swDrawing.ActivateSheet(varSheetNames(nchkCnt))
                    If fncGetSheetSize(swDrawing) = False Then
                        Me.ErrSw = 1
                        fncTiffOut = False
                        GoTo Err010
                    End If
                    subSealComposition2(0, swModel, swDrawing)
                Next
            Else
                ' Modes 0 and 2 stamp only the active sheet.
                If fncGetSheetSize(swDrawing) = False Then
                    Me.ErrSw = 1
                    fncTiffOut = False
                    GoTo Err010
                End If
                subSealComposition2(0, swModel, swDrawing)
            End If

            ' A failed save records ErrSw 2 but does not end the loop.
            sw_Status = swDrawing.Extension.SaveAs(strPath & strbuf & ".tif", 0, 0, eppdf, lngERR, LngWarnings)
            If sw_Status = False Then
                Me.ErrSw = 2
                fncTiffOut = False
            End If
        Next

' Shared exit for success and size failures: restores preference 192 under the same condition,
' then closes the drawing and reopens it from its path.
Err010:
        If G_SWVER > 22 Then
            If CInt(G_INI_TIFFOP_TYPE) = 2 Then
                swDrawing.Extension.SetUserPreferenceDouble(CType(192, swUserPreferenceDoubleValue_e), swUserPreferenceOption_e.swDetailingNoOptionSpecified, Fdouble)
            End If
        End If

        swModel = Nothing
        swDrawing = Nothing
        iSldWorks.CloseDoc(strpath1)
        swModel = iSldWorks.OpenDoc6(strpath1, swDocumentTypes_e.swDocDRAWING, swOpenDocOptions_e.swOpenDocOptions_Silent, "", lngERR, 0)
        Exit Function

    End Function

    ''' <summary>
    ''' Chooses the seal coordinate set for the active sheet. It loads keys &lt;size&gt;_1 to
    ''' &lt;size&gt;_4 from section SealCoordinates of TiffOption.ini into G_INI_SEALC_1..4 and sets
    ''' the TIFF print paper size to match. It returns False, leaving those globals untouched, when
    ''' no size can be resolved.
    ''' </summary>
    Private Function fncGetSheetSize(ByRef SldDoc As DrawingDoc) As Boolean

        Dim SwDocument2 As SolidWorks.Interop.sldworks.Sheet
        Dim strBuf As String
        Dim strBufSize As String
        Dim i As Integer
        Dim P As Integer
        Dim nSheetW As Double
        Dim nSheetH As Double
        Dim swDwgPaperSizes As Integer
        Dim myPageSetup As Object
        Dim myPaperSize As Integer
        Dim BOOL As Boolean

        Dim StrFile As String

        fncGetSheetSize = True

        StrFile = My.Application.Info.DirectoryPath & "\TiffOption.ini"

        'シートを取得する
        SwDocument2 = SldDoc.GetCurrentSheet
        ' GetSize returns the size code and fills the width and height, which the code below
        ' multiplies by 1000 to get millimetres.
        myPaperSize = SwDocument2.GetSize(nSheetW, nSheetH)
        ' Code 12 is resolved through G_INI_PUSERSIZE, whose entries read "W*H,NAME". The sheet's
        ' size is written the same way, e.g. 420 by 297 mm gives "420*297", with Trim removing the
        ' space Str adds. A match with NAME A0, A1, A2, A3, A4 or A4P changes the code to 11, 10,
        ' 9, 8, 6 or 7, and any other NAME leaves 12 for Case Else.
        If myPaperSize = 12 Then
            nSheetW = nSheetW * 1000
            nSheetH = nSheetH * 1000
            strBuf = Trim(Str(nSheetW)) & "*" & Trim(Str(nSheetH))
            For i = 0 To UBound(G_INI_PUSERSIZE) - 1
                P = InStr(G_INI_PUSERSIZE(i), ",")
                If P > 0 Then
                    strBufSize = Microsoft.VisualBasic.Left(G_INI_PUSERSIZE(i), P - 1)
                Else
                    strBufSize = ""
                End If
                If (strBuf = strBufSize) = True Then
                    strBufSize = Microsoft.VisualBasic.Right(G_INI_PUSERSIZE(i), Len(G_INI_PUSERSIZE(i)) - P)
                    If (strBufSize = "A0") = True Then myPaperSize = 11
                    If (strBufSize = "A1") = True Then myPaperSize = 10
                    If (strBufSize = "A2") = True Then myPaperSize = 9
                    If (strBufSize = "A3") = True Then myPaperSize = 8
                    If (strBufSize = "A4") = True Then myPaperSize = 6
                    If (strBufSize = "A4P") = True Then myPaperSize = 7
                    Exit For
                End If
            Next
        End If

        ' Codes 6 to 11 each pick one named coordinate set and its matching TIFF paper size: 6 A4,
        ' 7 A4P (vertical A4), 8 A3, 9 A2, 10 A1, 11 A0.
        Select Case myPaperSize
            Case 6
                G_INI_SEALC_1 = fncSysIniRead("SealCoordinates", "A4_1", StrFile)
                G_INI_SEALC_2 = fncSysIniRead("SealCoordinates", "A4_2", StrFile)
                G_INI_SEALC_3 = fncSysIniRead("SealCoordinates", "A4_3", StrFile)
                G_INI_SEALC_4 = fncSysIniRead("SealCoordinates", "A4_4", StrFile)
                BOOL = iSldWorks.SetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffPrintPaperSize, swDwgPaperSizes_e.swDwgPaperA4size)
            Case 7
                G_INI_SEALC_1 = fncSysIniRead("SealCoordinates", "A4P_1", StrFile)
                G_INI_SEALC_2 = fncSysIniRead("SealCoordinates", "A4P_2", StrFile)
                G_INI_SEALC_3 = fncSysIniRead("SealCoordinates", "A4P_3", StrFile)
                G_INI_SEALC_4 = fncSysIniRead("SealCoordinates", "A4P_4", StrFile)
                BOOL = iSldWorks.SetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffPrintPaperSize, swDwgPaperSizes_e.swDwgPaperA4sizeVertical)
            Case 8
                G_INI_SEALC_1 = fncSysIniRead("SealCoordinates", "A3_1", StrFile)
                G_INI_SEALC_2 = fncSysIniRead("SealCoordinates", "A3_2", StrFile)
                G_INI_SEALC_3 = fncSysIniRead("SealCoordinates", "A3_3", StrFile)
                G_INI_SEALC_4 = fncSysIniRead("SealCoordinates", "A3_4", StrFile)
                BOOL = iSldWorks.SetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffPrintPaperSize, swDwgPaperSizes_e.swDwgPaperA3size)
            Case 9
                G_INI_SEALC_1 = fncSysIniRead("SealCoordinates", "A2_1", StrFile)
                G_INI_SEALC_2 = fncSysIniRead("SealCoordinates", "A2_2", StrFile)
                G_INI_SEALC_3 = fncSysIniRead("SealCoordinates", "A2_3", StrFile)
                G_INI_SEALC_4 = fncSysIniRead("SealCoordinates", "A2_4", StrFile)
                BOOL = iSldWorks.SetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffPrintPaperSize, swDwgPaperSizes_e.swDwgPaperA2size)
            Case 10
                G_INI_SEALC_1 = fncSysIniRead("SealCoordinates", "A1_1", StrFile)
                G_INI_SEALC_2 = fncSysIniRead("SealCoordinates", "A1_2", StrFile)
                G_INI_SEALC_3 = fncSysIniRead("SealCoordinates", "A1_3", StrFile)
                G_INI_SEALC_4 = fncSysIniRead("SealCoordinates", "A1_4", StrFile)
                BOOL = iSldWorks.SetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffPrintPaperSize, swDwgPaperSizes_e.swDwgPaperA1size)
            Case 11
                G_INI_SEALC_1 = fncSysIniRead("SealCoordinates", "A0_1", StrFile)
                G_INI_SEALC_2 = fncSysIniRead("SealCoordinates", "A0_2", StrFile)
                G_INI_SEALC_3 = fncSysIniRead("SealCoordinates", "A0_3", StrFile)
                G_INI_SEALC_4 = fncSysIniRead("SealCoordinates", "A0_4", StrFile)
                BOOL = iSldWorks.SetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffPrintPaperSize, swDwgPaperSizes_e.swDwgPaperA0size)
            ' Any other code falls back to the sheet's printer paper size: 8 loads the A3 set, 9
            ' the A4 set, and anything else marks the sheet unsupported, which the exporters
            ' report as ErrSw 1.
            Case Else
                myPageSetup = SwDocument2.PageSetup
                swDwgPaperSizes = myPageSetup.PrinterPaperSize
                Select Case swDwgPaperSizes
                    Case 8
                        G_INI_SEALC_1 = fncSysIniRead("SealCoordinates", "A3_1", StrFile)
                        G_INI_SEALC_2 = fncSysIniRead("SealCoordinates", "A3_2", StrFile)
                        G_INI_SEALC_3 = fncSysIniRead("SealCoordinates", "A3_3", StrFile)
                        G_INI_SEALC_4 = fncSysIniRead("SealCoordinates", "A3_4", StrFile)
                        BOOL = iSldWorks.SetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffPrintPaperSize, swDwgPaperSizes_e.swDwgPaperA3size)
                    Case 9
                        G_INI_SEALC_1 = fncSysIniRead("SealCoordinates", "A4_1", StrFile)
                        G_INI_SEALC_2 = fncSysIniRead("SealCoordinates", "A4_2", StrFile)
                        G_INI_SEALC_3 = fncSysIniRead("SealCoordinates", "A4_3", StrFile)
                        G_INI_SEALC_4 = fncSysIniRead("SealCoordinates", "A4_4", StrFile)
                        BOOL = iSldWorks.SetUserPreferenceIntegerValue(swUserPreferenceIntegerValue_e.swTiffPrintPaperSize, swDwgPaperSizes_e.swDwgPaperA4size)
                    Case Else
                        fncGetSheetSize = False
                End Select
                myPageSetup = Nothing
        End Select
        SwDocument2 = Nothing

    End Function

    ''' <summary>
    ''' A confirmed folder choice replaces the output path text; cancelling leaves it unchanged.
    ''' </summary>
    Private Sub cmdReference_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReference.Click
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtPath.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Returns False with strMsg naming the first missing item: "保存先" for an empty output path, or
    ''' "捺印" plus the 1-based row number for a checked stamp row lacking input, e.g. row index 1
    ''' gives "捺印2". Stamp rows 0 to SEALNUM - 1 are checked only when TIFFOP_TYPE is "1".
    ''' </summary>
    Private Function fncChk(ByRef strMsg As String) As Boolean
        Dim i As Short
        fncChk = True

        If txtPath.Text = "" Then
            strMsg = "保存先"
            GoTo Err010
        End If


        If G_INI_TIFFOP_TYPE = "1" Then
            For i = 0 To CInt(G_INI_TIFFOP_SEALNUM) - 1
                If chkNatuin(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                    ' A checked row needs cmdNData1's text and the date text; cmdNdata3 and
                    ' cmbNData4 are required only while they are visible.
                    If cmdNData1(i).Text = "" Or txtNdata2(i).Text = "" Then
                        strMsg = "捺印" & i + 1
                        GoTo Err010
                    End If
                    If cmdNdata3(i).Visible = True And cmdNdata3(i).Text = "" Then
                        strMsg = "捺印" & i + 1
                        GoTo Err010
                    End If
                    If cmbNData4(i).Visible = True And cmbNData4(i).Text = "" Then
                        strMsg = "捺印" & i + 1
                        GoTo Err010
                    End If
                End If
            Next
        End If

        Exit Function
Err010:
        fncChk = False
    End Function

    ''' <summary>
    ''' Draws the seal marks for each checked row on the drawing's active sheet: notes through
    ''' CreateText2, plus red lines or circles through the sketch manager. intTorP 0 takes the line
    ''' width from the TIFF option and any other value from the PDF option. Positions come from
    ''' G_INI_SEALC_1..4, which fncGetSheetSize must have loaded for this sheet first. The layout
    ''' follows TIFFOP_TYPE.
    ''' </summary>
    Private Sub subSealComposition2(ByVal intTorP As Integer, ByRef SldModel As ModelDoc, ByRef SldDoc As DrawingDoc)
        Dim W_sen() As String = Nothing
        Dim StrWk As String
        Dim StrWk2 As String
        Dim k_haba%
        Dim k_length%
        Dim intKepW As Integer
        Dim intCnt As Short
        Dim intLen As Short
        Dim W_Funt As Short
        Dim W_LineW As Short
        Dim sldDrosen1 As SolidWorks.Interop.sldworks.SketchSegment
        Dim sldDrosen2 As SolidWorks.Interop.sldworks.SketchSegment
        Dim sldDraKAKU As SolidWorks.Interop.sldworks.SketchSegment
        Dim Wch As Short
        Dim i As Short

        Dim myTextBox As SolidWorks.Interop.sldworks.Note
        Dim myText As SolidWorks.Interop.sldworks.TextFormat
        Dim boolstatus As Boolean
        Dim W_kani As Double
        Dim Wk_sun As Double
        Dim Wk_x2 As Double
        Dim Wk_y2 As Double
        Dim Wk_txtPos As Double
        Dim Wk_wid As Double
        Dim Wk_Wid2 As Double
        Dim rat As Double
        Dim WKsel As SolidWorks.Interop.sldworks.SelectData
        Dim swCurSHEET As SolidWorks.Interop.sldworks.Sheet
        Dim varProp As Object
        Dim swSketchManager As SketchManager
        Dim Kepkkf As Boolean
        Dim myAnnotation As SolidWorks.Interop.sldworks.Annotation

        Dim WkView() As Object
        Dim W_viewCnt As Integer
        Dim swView As SolidWorks.Interop.sldworks.View

        Dim WKsel2 As SelectionMgr

        ' On Error Resume Next covers the whole method, so any failing call or conversion skips
        ' just that line.
        On Error Resume Next
        '===========================
        ' //Selection manager create
        '===========================
        WKsel2 = SldModel.SelectionManager

        ' The current sheet's properties are read once and supply the scale ratio used below.
        swCurSHEET = SldDoc.GetCurrentSheet()
        varProp = swCurSHEET.GetProperties()
        With SldModel
            swSketchManager = .SketchManager
        End With
        ' Sketch auto-inference is switched off while lines and circles are created, and restored
        ' to its saved value on both exits.
        Kepkkf = swSketchManager.AutoInference
        swSketchManager.AutoInference = False

        ' Exits early, restoring auto-inference, when none of the first SEALNUM rows is checked;
        ' the loop breaks at the first checked row, so Wch is only 0 or 1.
        Wch = 0
        For i = 0 To CShort(G_INI_TIFFOP_SEALNUM) - 1
            If chkNatuin(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                Wch = Wch + 1
                Exit For
            End If
        Next i

        If Wch = 0 Then
            swSketchManager.AutoInference = Kepkkf
            Exit Sub
        End If

        ' Each visible view gets SuppressState 2 and is recorded in WkView; the end of the method
        ' sets SuppressState back to 0 on exactly these views.
        W_viewCnt = 0
        WkView = Nothing
        swView = SldModel.GetFirstView
        While Not swView Is Nothing
            If swView.GetVisible Then
                ReDim Preserve WkView(W_viewCnt)
                WkView(W_viewCnt) = swView
                swView.SuppressState = 2
                W_viewCnt = W_viewCnt + 1
            End If
            swView = swView.GetNextView
        End While

        '=====================
        ' //Make a line
        '=====================
        If CShort(G_INI_TIFFOP_SEALNUM) - 1 = 0 Or CShort(G_INI_TIFFOP_SEALNUM) - 1 = 1 _
        Or CShort(G_INI_TIFFOP_SEALNUM) - 1 = 2 Or CShort(G_INI_TIFFOP_SEALNUM) - 1 = 3 Then

            ' Drawing happens only when SEALNUM is 1 to 4, one row per coordinate set
            ' G_INI_SEALC_1..4.
            StrWk = ""
            'Transrate Tiff Technical A dimension to KakikomiSuunti.
            If intTorP = 0 Then
                ' A width setting of 0 to 7 becomes the sketch line width unchanged; anything
                ' else, including text that Val reads as 0, falls back to 0.
                W_Funt = Val(G_INI_TIFFOP_WIDTH)
            Else
                W_Funt = Val(G_INI_PDFOP_LWIDTH)
            End If
            Select Case W_Funt
                Case 0 : W_LineW = 0              'Thin
                Case 1 : W_LineW = 1              'Normal
                Case 2 : W_LineW = 2              'Thick
                Case 3 : W_LineW = 3              'VeryThick
                Case 4 : W_LineW = 4              'ExtraThick
                Case 5 : W_LineW = 5              'UltraThick
                Case 6 : W_LineW = 6              'SuperThick
                Case 7 : W_LineW = 7              'ThickerThanSuper
                Case Else : W_LineW = 0           'Thin
            End Select

            ' Each checked row splits its own coordinate set on commas: element 0 is the X and
            ' element 1 the Y of the seal position, in millimetres.
            For i = 0 To CShort(G_INI_TIFFOP_SEALNUM) - 1
                If chkNatuin(i).CheckState = System.Windows.Forms.CheckState.Checked Then
                    Select Case i
                        Case 0
                            W_sen = Split(G_INI_SEALC_1, ",")
                        Case 1
                            W_sen = Split(G_INI_SEALC_2, ",")
                        Case 2
                            W_sen = Split(G_INI_SEALC_3, ",")
                        Case 3
                            W_sen = Split(G_INI_SEALC_4, ",")
                    End Select

                    ' TIFFOP_TYPE picks the layout (1, 4, 2 or other), TIFFOP_COLOR 1 requests
                    ' red, and TIFFOP_FONT picks the typeface; HEIGHT is the default text height
                    ' in millimetres.
                    k_length% = CInt(G_INI_TIFFOP_TYPE)
                    k_haba% = CInt(G_INI_TIFFOP_COLOR)
                    intKepW = CInt(G_INI_TIFFOP_FONT)
                    Wk_wid = Val(W_sen(0))
                    Wk_Wid2 = Val(W_sen(1))
                    Wk_txtPos = Val(G_INI_TIFFOP_HEIGHT)
                    ' varProp(2) and varProp(3) are the sheet scale's numerator and denominator,
                    ' so rat is the inverse scale, e.g. 1:2 gives 2. Notes are positioned with
                    ' millimetres / 1000 only, while sketch lines and circles are also multiplied
                    ' by rat.
                    rat = varProp(3) / varProp(2)
                    'Custom Select
                    If k_length% = 1 Then
                        ' Type 1 writes three centred lines of text at the same X: cmdNData1 at
                        ' the top, the date in the middle and cmdNdata3 at the bottom.
                        Wch = 0
                        'Input the specification of section
                        Do
                            Select Case Wch
                                Case 0
                                    StrWk = cmdNData1(i).Text
                                    ' Text longer than four characters shrinks so its total width
                                    ' stays near 8 mm: five characters give 1.6 mm, four or fewer
                                    ' give 2 mm. The top line sits at Y + 5 + height, e.g. 107 for
                                    ' Y 100 with 2 mm text.
                                    intLen = Len(StrWk)
                                    'Setitei 
                                    If intLen > 4 Then
                                        Wk_txtPos = 8 / intLen
                                    Else
                                        Wk_txtPos = 2
                                    End If
                                    W_kani = Wk_wid / 1000        'X
                                    Wk_sun = (Wk_Wid2 + 5 + Wk_txtPos) / 1000       'Y
                                Case 1
                                    StrWk = txtNdata2(i).Text
                                    intLen = Len(StrWk)
                                    W_kani = Wk_wid / 1000        'X
                                    ' The date line sits at Y + 2 with a fixed 2.3 mm height, e.g.
                                    ' 102 for Y 100.
                                    Wk_sun = (Wk_Wid2 + 2) / 1000       'Y
                                    Wk_txtPos = 2.3

                                Case 2
                                    StrWk = cmdNdata3(i).Text
                                    ' The bottom line uses the same shrink rule and sits at Y - (5
                                    ' - height), e.g. 97 for Y 100 and 2 mm text.
                                    intLen = Len(StrWk)
                                    'Setitei 
                                    If intLen > 4 Then
                                        Wk_txtPos = 8 / intLen
                                    Else
                                        Wk_txtPos = 2
                                    End If
                                    W_kani = Wk_wid / 1000        'X
                                    Wk_sun = (Wk_Wid2 - (5 - Wk_txtPos)) / 1000       'Y
                            End Select

                            ' CreateText2 takes its position and height in metres, hence the
                            ' division by 1000. The note is centre-justified and selected,
                            ' SetLineColor requests red only when COLOR is 1, and the typeface is
                            ' then set: 0 MS Gothic, 1 MS Mincho, otherwise the HG font named
                            ' below.
                            myTextBox = SldDoc.CreateText2(StrWk, W_kani, Wk_sun, 0, Wk_txtPos / 1000, 0)
                            myTextBox.SetTextJustificationAtIndex(1, swTextJustification_e.swTextJustificationCenter)
                            myAnnotation = myTextBox.GetAnnotation()
                            myText = myAnnotation.GetTextFormat(0)
                            WKsel = WKsel2.CreateSelectData()
                            boolstatus = myAnnotation.Select3(False, WKsel)
                            If k_haba% = 1 Then
                                SldDoc.SetLineColor(VB.RGB(255, 0, 0))
                            End If

                            'Setitei 
                            If intKepW = 0 Then
                                myText.TypeFaceName = "ＭＳ ゴシック"
                            Else
                                If intKepW = 1 Then
                                    myText.TypeFaceName = "ＭＳ 明朝"
                                Else
                                    myText.TypeFaceName = "HG正楷書体-PRO"
                                End If
                            End If
                            boolstatus = myAnnotation.SetTextFormat(0, False, myText)

                            Wch = Wch + 1
                        Loop Until Wch > 2

                        'Make The Line Lu
                        Wk_sun = (Wk_Wid2 + 2.5) * rat / 1000
                        Wk_y2 = (Wk_Wid2 - 2.5) * rat / 1000
                        W_kani = (Wk_wid + 7.6) * rat / 1000      'x1
                        Wk_x2 = (Wk_wid - 7.6) * rat / 1000

                        ' Each sketch entity is coloured red and given the mapped line width.
                        sldDrosen1 = swSketchManager.CreateLine(W_kani, Wk_sun, 0, Wk_x2, Wk_sun, 0)
                        sldDrosen1.Color = RGB(255, 0, 0)
                        sldDrosen1.Width = W_LineW

                        sldDrosen2 = swSketchManager.CreateLine(W_kani, Wk_y2, 0, Wk_x2, Wk_y2, 0)
                        sldDrosen2.Color = RGB(255, 0, 0)
                        sldDrosen2.Width = W_LineW

                        sldDraKAKU = swSketchManager.CreateCircleByRadius((W_kani + Wk_x2) / 2, (Wk_sun + Wk_y2) / 2, 0, 8 * rat / 1000)
                        sldDraKAKU.Color = RGB(255, 0, 0)
                        sldDraKAKU.Width = W_LineW

                        '追加捺印対応
                    ElseIf k_length% = 4 Then
                        ' Type 4: one centred note from the cmbNData4 combo, HEIGHT tall and
                        ' placed at Y + HEIGHT / 2, e.g. 101.5 for Y 100 and 3 mm text; no frame
                        ' is drawn.
                        StrWk = cmbNData4(i).Text
                        intLen = Len(StrWk)
                        myTextBox = SldDoc.CreateText2(StrWk, Wk_wid / 1000, (Wk_Wid2 + Wk_txtPos / 2) / 1000, 0, Wk_txtPos / 1000, 0)
                        myTextBox.SetTextJustificationAtIndex(1, swTextJustification_e.swTextJustificationCenter)
                        myAnnotation = myTextBox.GetAnnotation()

                        myText = myAnnotation.GetTextFormat(0)
                        WKsel = WKsel2.CreateSelectData()
                        boolstatus = myAnnotation.Select3(False, WKsel)
                        If k_haba% = 1 Then
                            SldDoc.SetLineColor(VB.RGB(255, 0, 0))
                        End If

                        'Setitei 
                        If intKepW = 0 Then
                            myText.TypeFaceName = "ＭＳ ゴシック"
                        Else
                            If intKepW = 1 Then
                                myText.TypeFaceName = "ＭＳ 明朝"
                            Else
                                myText.TypeFaceName = "HG正楷書体-PRO"
                            End If
                        End If
                        boolstatus = myAnnotation.SetTextFormat(0, False, myText)

                    Else
                        ' Type 2 stacks cmdNdata3 vertically, one character per line separated by
                        ' vbCr, so ABC becomes A, B and C on three lines, and a single character
                        ' stays as it is. Any other type writes the text on one line.
                        If k_length% = 2 Then
                            StrWk2 = cmdNdata3(i).Text
                            intLen = Len(StrWk2)
                            StrWk = Microsoft.VisualBasic.Left(StrWk2, 1)

                            If intLen >= 2 Then
                                For intCnt = 2 To intLen - 1
                                    StrWk = StrWk & vbCr & Mid(StrWk2, intCnt, 1)
                                Next
                                StrWk = StrWk & vbCr & Microsoft.VisualBasic.Right(StrWk2, 1)
                            End If
                        Else
                            StrWk = cmdNdata3(i).Text
                            intLen = Len(StrWk)
                        End If

                        ' Height changes by 0.2 mm per character away from three: three characters
                        ' give 2 mm, two give 2.2 mm and five give 1.6 mm.
                        Wk_txtPos = 2 + 0.2 * (3 - intLen)

                        ' Stacked text is placed at Y + height * (count + 0.5) / 2, e.g. Y + 3.5
                        ' for three characters at 2 mm; single-line text sits at Y + height.
                        If k_length% = 2 Then
                            W_kani = Wk_wid / 1000        'x1
                            Wk_sun = (Wk_Wid2 + Wk_txtPos * (intLen + 0.5) / 2) / 1000       'y
                            myTextBox = SldDoc.CreateText2(StrWk, W_kani, Wk_sun, 0, Wk_txtPos / 1000, 0)
                        Else
                            W_kani = Wk_wid / 1000        'x1
                            Wk_sun = (Wk_Wid2 + Wk_txtPos) / 1000       'y
                            myTextBox = SldDoc.CreateText2(StrWk, W_kani, Wk_sun, 0, Wk_txtPos / 1000, 0)
                        End If

                        myTextBox.SetTextJustificationAtIndex(1, swTextJustification_e.swTextJustificationCenter)
                        myAnnotation = myTextBox.GetAnnotation()

                        myText = myAnnotation.GetTextFormat(0)
                        WKsel = WKsel2.CreateSelectData()
                        boolstatus = myAnnotation.Select3(False, WKsel)
                        If k_haba% = 1 Then
                            SldDoc.SetLineColor(VB.RGB(255, 0, 0))
                        End If
                        'Setitei 
                        If intKepW = 0 Then
                            myText.TypeFaceName = "ＭＳ ゴシック"
                        Else
                            If intKepW = 1 Then
                                myText.TypeFaceName = "ＭＳ 明朝"
                            Else
                                myText.TypeFaceName = "HG正楷書体-PRO"
                            End If
                        End If
                        ' Only stacked text gets line spacing 0.
                        If k_length% = 2 Then
                            myText.LineSpacing = 0.0
                        End If

                        boolstatus = myAnnotation.SetTextFormat(0, False, myText)

                        rat = varProp(3) / varProp(2)

                        ' A circle of radius 4.75 mm centred on (X, Y) and scaled by rat like the
                        ' type 1 frame; rat 2 doubles the centre and radius values.
                        sldDraKAKU = swSketchManager.CreateCircleByRadius(Wk_wid * rat / 1000, Wk_Wid2 * rat / 1000, 0, 4.75 * rat / 1000)
                        sldDraKAKU.Color = RGB(255, 0, 0)
                        sldDraKAKU.Width = W_LineW
                    End If
                    ' W_sen is cleared after each row so that the next checked row works only with
                    ' its own coordinate set.
                    W_sen = Nothing
                End If
            Next
        End If

        ' Sets SuppressState back to 0 on the views changed at the start; WkView stays Nothing
        ' when no view was visible.
        If Not WkView Is Nothing Then
            For W_viewCnt = 0 To UBound(WkView)
                WkView(W_viewCnt).SuppressState = 0
            Next
        End If
        swSketchManager.AutoInference = Kepkkf
    End Sub

End Class
