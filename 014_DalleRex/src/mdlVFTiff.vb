' Holds the INI section and key names, and the global variables that receive their values, for the
' TIFF and PDF option files kept in the application directory. subGetINITiffOp and subGetINIPDFOp
' fill these globals through fncSysIniRead, and subGetINIPUserSize collects a numbered key series
' into an array. subGetINITiffOp treats "ERR" as a failed read: it substitutes defaults for some
' keys, writes some defaults back to the file, and leaves others as read. Two helpers,
' fncGetFolder and subFileMove, check folders and move files through a late-bound
' Scripting.FileSystemObject.
Imports System.Windows.Forms

Module mdlVFTiff

    Public G_SWVER As Double

    Public Const G_ININAME_TIFFOP As String = "TiffOption.ini"
    Public Const G_ININAME_PDFOP As String = "PDFOption.ini"

    ''' <summary>
    ''' Section PaperUserSize holds keys PUser1, PUser2 and so on, built from D_INI_PUSIZE_KEY plus
    ''' a counter; subGetINIPUserSize gathers their values into G_INI_PUSERSIZE.
    ''' </summary>
    Public Const D_INI_PUSERSIZE As String = "PaperUserSize"
    Public G_INI_PUSERSIZE() As String
    Public Const D_INI_PUSIZE_KEY As String = "PUser"

    Public Const D_TIForPDF_TIF As Integer = 0
    Public Const D_TIForPDF_PDF As Integer = 1

    ''' <summary>
    ''' Each D_ constant names an INI section or key, and the G_ variable with the matching suffix
    ''' receives its value. The SealList keys form two series of four, TiffSeal1_n and TiffSeal2_n.
    ''' </summary>
    Public Const D_INI_SEAL As String = "SealList"
    Public Const D_INI_SEAL_1_1 As String = "TiffSeal1_1"
    Public Const D_INI_SEAL_1_2 As String = "TiffSeal1_2"
    Public Const D_INI_SEAL_1_3 As String = "TiffSeal1_3"
    Public Const D_INI_SEAL_1_4 As String = "TiffSeal1_4"
    Public Const D_INI_SEAL_2_1 As String = "TiffSeal2_1"
    Public Const D_INI_SEAL_2_2 As String = "TiffSeal2_2"
    Public Const D_INI_SEAL_2_3 As String = "TiffSeal2_3"
    Public Const D_INI_SEAL_2_4 As String = "TiffSeal2_4"

    Public G_INI_SEAL_1_1 As String
    Public G_INI_SEAL_1_2 As String
    Public G_INI_SEAL_1_3 As String
    Public G_INI_SEAL_1_4 As String
    Public G_INI_SEAL_2_1 As String
    Public G_INI_SEAL_2_2 As String
    Public G_INI_SEAL_2_3 As String
    Public G_INI_SEAL_2_4 As String

    ''' <summary>
    ''' Coordinate keys follow the pattern size, underscore, n, for sizes A0 to A4 and A4P, with n
    ''' from 1 to 4.
    ''' </summary>
    Public Const D_INI_SEALC As String = "SealCoordinates"
    Public Const D_INI_SEALC_A01 As String = "A0_1"
    Public Const D_INI_SEALC_A02 As String = "A0_2"
    Public Const D_INI_SEALC_A03 As String = "A0_3"
    Public Const D_INI_SEALC_A04 As String = "A0_4"
    Public Const D_INI_SEALC_A11 As String = "A1_1"
    Public Const D_INI_SEALC_A12 As String = "A1_2"
    Public Const D_INI_SEALC_A13 As String = "A1_3"
    Public Const D_INI_SEALC_A14 As String = "A1_4"
    Public Const D_INI_SEALC_A21 As String = "A2_1"
    Public Const D_INI_SEALC_A22 As String = "A2_2"
    Public Const D_INI_SEALC_A23 As String = "A2_3"
    Public Const D_INI_SEALC_A24 As String = "A2_4"
    Public Const D_INI_SEALC_A31 As String = "A3_1"
    Public Const D_INI_SEALC_A32 As String = "A3_2"
    Public Const D_INI_SEALC_A33 As String = "A3_3"
    Public Const D_INI_SEALC_A34 As String = "A3_4"
    Public Const D_INI_SEALC_A41 As String = "A4_1"
    Public Const D_INI_SEALC_A42 As String = "A4_2"
    Public Const D_INI_SEALC_A43 As String = "A4_3"
    Public Const D_INI_SEALC_A44 As String = "A4_4"
    Public Const D_INI_SEALC_A4P1 As String = "A4P_1"
    Public Const D_INI_SEALC_A4P2 As String = "A4P_2"
    Public Const D_INI_SEALC_A4P3 As String = "A4P_3"
    Public Const D_INI_SEALC_A4P4 As String = "A4P_4"

    Public G_INI_SEALC_1 As String
    Public G_INI_SEALC_2 As String
    Public G_INI_SEALC_3 As String
    Public G_INI_SEALC_4 As String


    Public Const D_INI_TIFFOP As String = "TiffOption"
    Public Const D_INI_TIFFOP_PRESS As String = "VFTiffOp_TiffPress"
    Public Const D_INI_TIFFOP_DPI As String = "VFTiffOp_TiffDPI"
    Public Const D_INI_TIFFOP_COLOR As String = "VFTiffOp_Color"
    Public Const D_INI_TIFFOP_FIT As String = "VFTiffOp_Fit"
    Public Const D_INI_TIFFOP_FONT As String = "VFTiffOp_Font"
    Public Const D_INI_TIFFOP_TYPE As String = "VFTiffOp_SealType"
    Public Const D_INI_TIFFOP_HEIGHT As String = "VFTiffOp_TextHeight"
    Public Const D_INI_TIFFOP_WIDTH As String = "VFTiffOp_PenWidth"
    Public Const D_INI_TIFFOP_TIFFCOLOR As String = "VFTiffOp_TiffColor"

    Public G_INI_TIFFOP_PRESS As String
    Public G_INI_TIFFOP_DPI As String
    Public G_INI_TIFFOP_COLOR As String
    Public G_INI_TIFFOP_FIT As String
    Public G_INI_TIFFOP_FONT As String
    Public G_INI_TIFFOP_TYPE As String
    Public G_INI_TIFFOP_HEIGHT As String
    Public G_INI_TIFFOP_WIDTH As String
    Public G_INI_TIFFOP_TIFFCOLOR As String
    Public G_INI_TIFFOP_CHECK As String

    Public Const D_INI_PDFOP As String = "PDFOption"
    Public Const D_INI_PDFOP_COLOR As String = "PDFOp_Color"
    Public Const D_INI_PDFOP_FONT As String = "PDFOp_Font"
    Public Const D_INI_PDFOP_HIGH As String = "PDFOp_HighQ"
    Public Const D_INI_PDFOP_HEAD As String = "PDFOp_HeadFot"
    Public Const D_INI_PDFOP_WIDTH As String = "PDFOp_PrintWidth"
    Public Const D_INI_PDFOP_LWIDTH As String = "PDFOp_LineWidth"

    Public G_INI_PDFOP_COLOR As String
    Public G_INI_PDFOP_FONT As String
    Public G_INI_PDFOP_HIGH As String
    Public G_INI_PDFOP_HEAD As String
    Public G_INI_PDFOP_WIDTH As String
    Public G_INI_PDFOP_LWIDTH As String

    Public Const INI_SaveFol_Section As String = "SetSave"
    Public Const INI_SaveFol_Path As String = "SavePath"

    ''' <summary>
    ''' This section is also read from TiffOption.ini; it holds the folder, two series of four seal
    ''' entries, the seal count, the output type and the sheet setting.
    ''' </summary>
    Public Const D_INI_TIFFOP_IN As String = "TiffOptionInput"
    Public Const D_INI_TIFFOP_FOLDER As String = "VFTiffOp_Folder"
    Public Const D_INI_TIFFOP_SEAL1 As String = "VFTiffOp_Seal_1"
    Public Const D_INI_TIFFOP_SEAL2 As String = "VFTiffOp_Seal_2"
    Public Const D_INI_TIFFOP_SEAL3 As String = "VFTiffOp_Seal_3"
    Public Const D_INI_TIFFOP_SEAL4 As String = "VFTiffOp_Seal_4"
    Public Const D_INI_TIFFOP_SEAL21 As String = "VFTiffOp_Seal2_1"
    Public Const D_INI_TIFFOP_SEAL22 As String = "VFTiffOp_Seal2_2"
    Public Const D_INI_TIFFOP_SEAL23 As String = "VFTiffOp_Seal2_3"
    Public Const D_INI_TIFFOP_SEAL24 As String = "VFTiffOp_Seal2_4"
    Public Const D_INI_TIFFOP_SEALNUM As String = "VFTiffOp_SealNum"

    Public G_INI_TIFFOP_FOLDER As String
    Public G_INI_TIFFOP_SEAL1 As String
    Public G_INI_TIFFOP_SEAL2 As String
    Public G_INI_TIFFOP_SEAL3 As String
    Public G_INI_TIFFOP_SEAL4 As String
    Public G_INI_TIFFOP_SEAL21 As String
    Public G_INI_TIFFOP_SEAL22 As String
    Public G_INI_TIFFOP_SEAL23 As String
    Public G_INI_TIFFOP_SEAL24 As String
    Public G_INI_TIFFOP_SEALNUM As String

    Public Const D_INI_TIFFOP_OUTPUTTYPE As String = "OUTPUT_Type"

    Public G_INI_TIFFOP_OUTPUTTYPE As String

    Public Const D_INI_TIFFOP_MSHEET As String = "MSheet"

    Public G_INI_TIFFOP_MSHEET As String

    Public G_DAY As Date

    ''' <summary>
    ''' Reloads the SealList globals from TiffOption.ini, then the PDFOption section from
    ''' PDFOption.ini, so it overwrites seal values loaded by an earlier subGetINITiffOp call. No
    ''' result is checked against "ERR" here, so a failed read is stored in the global as returned.
    ''' </summary>
    Sub subGetINIPDFOp()
        Dim strFilePath As String

        ' Uses the literal file name rather than G_ININAME_TIFFOP, so changing that constant
        ' affects neither this method nor subGetINITiffOp; only subGetINIPUserSize follows it.
        strFilePath = My.Application.Info.DirectoryPath & "\" & "TiffOption.ini"

        G_INI_SEAL_1_1 = fncSysIniRead(D_INI_SEAL, D_INI_SEAL_1_1, strFilePath)
        G_INI_SEAL_1_2 = fncSysIniRead(D_INI_SEAL, D_INI_SEAL_1_2, strFilePath)
        G_INI_SEAL_1_3 = fncSysIniRead(D_INI_SEAL, D_INI_SEAL_1_3, strFilePath)
        G_INI_SEAL_1_4 = fncSysIniRead(D_INI_SEAL, D_INI_SEAL_1_4, strFilePath)
        G_INI_SEAL_2_1 = fncSysIniRead(D_INI_SEAL, D_INI_SEAL_2_1, strFilePath)
        G_INI_SEAL_2_2 = fncSysIniRead(D_INI_SEAL, D_INI_SEAL_2_2, strFilePath)
        G_INI_SEAL_2_3 = fncSysIniRead(D_INI_SEAL, D_INI_SEAL_2_3, strFilePath)
        G_INI_SEAL_2_4 = fncSysIniRead(D_INI_SEAL, D_INI_SEAL_2_4, strFilePath)

        strFilePath = My.Application.Info.DirectoryPath & "\" & "PDFOption.ini"

        G_INI_PDFOP_COLOR = fncSysIniRead(D_INI_PDFOP, D_INI_PDFOP_COLOR, strFilePath)
        G_INI_PDFOP_FONT = fncSysIniRead(D_INI_PDFOP, D_INI_PDFOP_FONT, strFilePath)
        G_INI_PDFOP_HIGH = fncSysIniRead(D_INI_PDFOP, D_INI_PDFOP_HIGH, strFilePath)
        G_INI_PDFOP_HEAD = fncSysIniRead(D_INI_PDFOP, D_INI_PDFOP_HEAD, strFilePath)
        G_INI_PDFOP_WIDTH = fncSysIniRead(D_INI_PDFOP, D_INI_PDFOP_WIDTH, strFilePath)
        G_INI_PDFOP_LWIDTH = fncSysIniRead(D_INI_PDFOP, D_INI_PDFOP_LWIDTH, strFilePath)

    End Sub

    ''' <summary>
    ''' Loads the SealList, TiffOption and TiffOptionInput sections of TiffOption.ini into globals.
    ''' Each TiffOption read that can fail gets one of three treatments, shown in the steps below.
    ''' </summary>
    Sub subGetINITiffOp()
        Dim strFilePath As String

        strFilePath = My.Application.Info.DirectoryPath & "\" & "TiffOption.ini"

        G_INI_SEAL_1_1 = fncSysIniRead(D_INI_SEAL, D_INI_SEAL_1_1, strFilePath)
        G_INI_SEAL_1_2 = fncSysIniRead(D_INI_SEAL, D_INI_SEAL_1_2, strFilePath)
        G_INI_SEAL_1_3 = fncSysIniRead(D_INI_SEAL, D_INI_SEAL_1_3, strFilePath)
        G_INI_SEAL_1_4 = fncSysIniRead(D_INI_SEAL, D_INI_SEAL_1_4, strFilePath)
        G_INI_SEAL_2_1 = fncSysIniRead(D_INI_SEAL, D_INI_SEAL_2_1, strFilePath)
        G_INI_SEAL_2_2 = fncSysIniRead(D_INI_SEAL, D_INI_SEAL_2_2, strFilePath)
        G_INI_SEAL_2_3 = fncSysIniRead(D_INI_SEAL, D_INI_SEAL_2_3, strFilePath)
        G_INI_SEAL_2_4 = fncSysIniRead(D_INI_SEAL, D_INI_SEAL_2_4, strFilePath)

        G_INI_TIFFOP_PRESS = fncSysIniRead(D_INI_TIFFOP, D_INI_TIFFOP_PRESS, strFilePath)
        ' Press, DPI and color fall back to "-1" in memory only; the file is not changed, so the
        ' fallback is applied again on every load while the key stays absent.
        If G_INI_TIFFOP_PRESS = "ERR" Then
            G_INI_TIFFOP_PRESS = "-1"
        End If

        G_INI_TIFFOP_DPI = fncSysIniRead(D_INI_TIFFOP, D_INI_TIFFOP_DPI, strFilePath)
        If G_INI_TIFFOP_DPI = "ERR" Then
            G_INI_TIFFOP_DPI = "-1"
        End If

        G_INI_TIFFOP_COLOR = fncSysIniRead(D_INI_TIFFOP, D_INI_TIFFOP_COLOR, strFilePath)
        If G_INI_TIFFOP_COLOR = "ERR" Then
            G_INI_TIFFOP_COLOR = "-1"
        End If

        ' Fit, seal type and text height also write their default back to the file. After the
        ' first load the key exists, and later reads return the stored value: 1 for fit, 1 for
        ' type, 10 for height.
        G_INI_TIFFOP_FIT = fncSysIniRead(D_INI_TIFFOP, D_INI_TIFFOP_FIT, strFilePath)
        If G_INI_TIFFOP_FIT = "ERR" Then
            fncWriteValueString(D_INI_TIFFOP, D_INI_TIFFOP_FIT, "1", strFilePath)
            G_INI_TIFFOP_FIT = "1"
        End If

        ' Font, pen width, TIFF color and every TiffOptionInput key except output type and sheet
        ' have no fallback, so a failed read leaves "ERR" in the global for callers to deal with.
        G_INI_TIFFOP_FONT = fncSysIniRead(D_INI_TIFFOP, D_INI_TIFFOP_FONT, strFilePath)

        G_INI_TIFFOP_TYPE = fncSysIniRead(D_INI_TIFFOP, D_INI_TIFFOP_TYPE, strFilePath)
        If G_INI_TIFFOP_TYPE = "ERR" Then
            fncWriteValueString(D_INI_TIFFOP, D_INI_TIFFOP_TYPE, "1", strFilePath)
            G_INI_TIFFOP_TYPE = "1"
        End If

        G_INI_TIFFOP_HEIGHT = fncSysIniRead(D_INI_TIFFOP, D_INI_TIFFOP_HEIGHT, strFilePath)
        If G_INI_TIFFOP_HEIGHT = "ERR" Then
            fncWriteValueString(D_INI_TIFFOP, D_INI_TIFFOP_HEIGHT, "10", strFilePath)
            G_INI_TIFFOP_HEIGHT = "10"
        End If

        G_INI_TIFFOP_WIDTH = fncSysIniRead(D_INI_TIFFOP, D_INI_TIFFOP_WIDTH, strFilePath)
        G_INI_TIFFOP_TIFFCOLOR = fncSysIniRead(D_INI_TIFFOP, D_INI_TIFFOP_TIFFCOLOR, strFilePath)

        G_INI_TIFFOP_FOLDER = fncSysIniRead(D_INI_TIFFOP_IN, D_INI_TIFFOP_FOLDER, strFilePath)
        G_INI_TIFFOP_SEAL1 = fncSysIniRead(D_INI_TIFFOP_IN, D_INI_TIFFOP_SEAL1, strFilePath)
        G_INI_TIFFOP_SEAL2 = fncSysIniRead(D_INI_TIFFOP_IN, D_INI_TIFFOP_SEAL2, strFilePath)
        G_INI_TIFFOP_SEAL3 = fncSysIniRead(D_INI_TIFFOP_IN, D_INI_TIFFOP_SEAL3, strFilePath)
        G_INI_TIFFOP_SEAL4 = fncSysIniRead(D_INI_TIFFOP_IN, D_INI_TIFFOP_SEAL4, strFilePath)
        G_INI_TIFFOP_SEAL21 = fncSysIniRead(D_INI_TIFFOP_IN, D_INI_TIFFOP_SEAL21, strFilePath)
        G_INI_TIFFOP_SEAL22 = fncSysIniRead(D_INI_TIFFOP_IN, D_INI_TIFFOP_SEAL22, strFilePath)
        G_INI_TIFFOP_SEAL23 = fncSysIniRead(D_INI_TIFFOP_IN, D_INI_TIFFOP_SEAL23, strFilePath)
        G_INI_TIFFOP_SEAL24 = fncSysIniRead(D_INI_TIFFOP_IN, D_INI_TIFFOP_SEAL24, strFilePath)
        G_INI_TIFFOP_SEALNUM = fncSysIniRead(D_INI_TIFFOP_IN, D_INI_TIFFOP_SEALNUM, strFilePath)

        G_INI_TIFFOP_OUTPUTTYPE = fncSysIniRead(D_INI_TIFFOP_IN, D_INI_TIFFOP_OUTPUTTYPE, strFilePath)
        ' Output type falls back to "0" and the sheet setting to "1", both in memory only, without
        ' writing to the file.
        If G_INI_TIFFOP_OUTPUTTYPE = "ERR" Then
            G_INI_TIFFOP_OUTPUTTYPE = "0"
        End If

        G_INI_TIFFOP_MSHEET = fncSysIniRead(D_INI_TIFFOP_IN, D_INI_TIFFOP_MSHEET, strFilePath)
        If G_INI_TIFFOP_MSHEET = "ERR" Then
            G_INI_TIFFOP_MSHEET = "1"
        End If


    End Sub

    ''' <summary>
    ''' Scans PUser1, PUser2 and onward in the PaperUserSize section until a read yields "ERR". It
    ''' builds G_INI_PUSERSIZE with one element per key read, grown one slot at a time.
    ''' </summary>
    Sub subGetINIPUserSize()
        Dim strFilePath As String
        Dim strKeyName As String
        Dim strWData As String = ""
        Dim intCnt As Integer

        strFilePath = My.Application.Info.DirectoryPath & "\" & G_ININAME_TIFFOP

        intCnt = 1
        strKeyName = D_INI_PUSIZE_KEY & CStr(intCnt)
        strWData = fncSysIniRead(D_INI_PUSERSIZE, strKeyName, strFilePath)

        ' ReDim without Preserve discards values from any earlier call; when PUser1 is absent the
        ' array is left as a single empty string.
        ReDim G_INI_PUSERSIZE(0)
        If strWData = "ERR" Then
            G_INI_PUSERSIZE(0) = ""
        Else
            G_INI_PUSERSIZE(0) = strWData

            ' Each value is stored before the loop tests it, so the terminating "ERR" becomes the
            ' last element. With PUser1 = a, PUser2 = b and no PUser3, the array ends as a, b,
            ' "ERR", three elements. A gap ends the scan, so PUser4 is never read when PUser3 is
            ' absent.
            Do While strWData <> "ERR"
                intCnt = intCnt + 1
                strKeyName = D_INI_PUSIZE_KEY & CStr(intCnt)
                strWData = fncSysIniRead(D_INI_PUSERSIZE, strKeyName, strFilePath)
                ReDim Preserve G_INI_PUSERSIZE(intCnt - 1)
                G_INI_PUSERSIZE(intCnt - 1) = strWData
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Returns True unless the FileSystemObject lookup of strPath fails. The flag starts True and
    ''' is cleared only inside the If below.
    ''' </summary>
    Public Function fncGetFolder(ByVal strPath As String) As Boolean

        ' Errors from CreateObject or GetFolder, such as GetFolder's error for a path that does
        ' not exist, are suppressed here instead of reaching the caller.
        On Error Resume Next

        Dim fnc_object As Object
        Dim fnc_Flag As Boolean

        fnc_Flag = True
        fnc_object = CreateObject("Scripting.FileSystemObject")

        If fnc_object.GetFolder(strPath) Is Nothing Then
            fnc_Flag = False
        End If

        ' Only the reference is dropped; the COM object is not released explicitly as it is in
        ' subFileMove.
        fnc_object = Nothing
        fncGetFolder = fnc_Flag

    End Function

    ''' <summary>
    ''' Moves or renames a file through FileSystemObject.MoveFile. MoveFile raises an error when the
    ''' source is missing or the destination already exists, and with no handler here that error
    ''' reaches the caller before the release below runs.
    ''' </summary>
    Sub subFileMove(ByVal strFullName1 As String, ByVal strFullName2 As String)
        Dim wobjFileS As Object
        wobjFileS = CreateObject("Scripting.FileSystemObject")
        wobjFileS.MoveFile(strFullName1, strFullName2)
        System.Runtime.InteropServices.Marshal.ReleaseComObject(wobjFileS)
        wobjFileS = Nothing
    End Sub

End Module
