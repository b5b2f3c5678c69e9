' Stand-in for the CAD host's swconst interop (SOLIDWORKS): the enum members that the parts name.
' The values are the stand-in's own, except where a part compares with a plain number.
Namespace SolidWorks.Interop.swconst

    Public Enum swComponentSuppressionState_e
        swComponentFullyLightweight = 4
        swComponentFullyResolved = 2
        swComponentLightweight = 1
        swComponentResolved = 3
        swComponentSuppressed = 0
    End Enum

    Public Enum swComponentVisibilityState_e
        swComponentHidden = 0
    End Enum

    Public Enum swCustomInfoType_e
        swCustomInfoDate = 64
        swCustomInfoNumber = 3
        swCustomInfoText = 30
        swCustomInfoYesOrNo = 11
    End Enum

    ' 005 compares dimension states, tolerance types (4 symmetric), text parts (3 above), dimension types (3 angular),
    ' set-value options (1) and document toggles (31, 32) with plain numbers too: the host's values.
    Public Enum swDimensionDrivenState_e
        swDimensionDriven = 1
        swDimensionNotDriven = 2
    End Enum

    Public Enum swDimensionTextParts_e
        swDimensionTextSuffix = 2
        swDimensionTextCalloutAbove = 3
    End Enum

    Public Enum swDimensionType_e
        swAngular = 3
    End Enum

    Public Enum swDisplayMode_e
        swHIDDEN_GREYED = 0
    End Enum

    Public Enum swDocType_e
        swDocASSEMBLY = 2
        swDocPART = 1
    End Enum

    Public Enum swDocumentTypes_e
        swDocASSEMBLY = 2
        swDocDRAWING = 3
        swDocNONE = 0
        swDocPART = 1
    End Enum

    Public Enum swDrawingViewTypes_e
        swDrawingDetailView = 0
        swDrawingNamedView = 1
        swDrawingProjectedView = 2
        swDrawingSectionView = 3
        swDrawingStandardView = 4
        swDrawingSheet = 5
        swDrawingAuxiliaryView = 6
    End Enum

    Public Enum swDwgPaperSizes_e
        swDwgPaperA0size = 11
        swDwgPaperA1size = 10
        swDwgPaperA2size = 9
        swDwgPaperA3size = 8
        swDwgPaperA4size = 6
        swDwgPaperA4sizeVertical = 7
    End Enum

    Public Enum swDwgTemplates_e
        swDwgTemplateA2size = 0
    End Enum

    Public Enum swEndConditions_e
        swEndCondBlind = 0
    End Enum

    Public Enum swExportDataFileType_e
        swExportPdfData = 1
    End Enum

    Public Enum swExportDataSheetsToExport_e
        swExportData_ExportSpecifiedSheets = 3
    End Enum

    Public Enum swFileLoadWarning_e
        swFileLoadWarning_AlreadyOpen = 128
    End Enum

    Public Enum swLengthUnit_e
        swMETER = 2
    End Enum

    Public Enum swMessageBoxBtn_e
        swMbOk = 2
    End Enum

    Public Enum swMessageBoxIcon_e
        swMbStop = 3
    End Enum

    Public Enum swOpenDocOptions_e
        swOpenDocOptions_LoadModel = 16
        swOpenDocOptions_Silent = 1
    End Enum

    Public Enum swSaveAsOptions_e
        swSaveAsOptions_Copy = 2
        swSaveAsOptions_Silent = 1
    End Enum

    Public Enum swSaveAsVersion_e
        swSaveAsCurrentVersion = 0
        swSaveAsStandardDrawing = 1
    End Enum

    Public Enum swSelectType_e
        swSelDIMENSIONS = 14
    End Enum

    Public Enum swSetValueInConfiguration_e
        swThisConfiguration = 1
    End Enum

    ' 003 reads the fields by number (0 to 4 as title, subject, author, keywords, comment): the host's values.
    Public Enum swSummInfoField_e
        swSumInfoAuthor = 2
        swSumInfoComment = 4
        swSumInfoKeywords = 3
        swSumInfoSubject = 1
        swSumInfoTitle = 0
    End Enum

    Public Enum swTextJustification_e
        swTextJustificationCenter = 0
    End Enum

    Public Enum swTolType_e
        swTolBASIC = 1
        swTolBILAT = 2
        swTolBLOCK = 10
        swTolFIT = 7
        swTolFITTOLONLY = 9
        swTolFITWITHTOL = 8
        swTolGENERAL = 11
        swTolLIMIT = 3
        swTolMAX = 6
        swTolMETRIC = 7
        swTolMIN = 5
        swTolNONE = 0
        swTolSYMMETRIC = 4
    End Enum

    Public Enum swUserPreferenceIntegerValue_e
        swTiffCompressionScheme = 0
        swTiffImageType = 1
        swTiffPrintDPI = 2
        swTiffPrintPaperSize = 3
        swTiffScreenOrPrintCapture = 4
    End Enum

    ''' <summary>The kit passes raw numbers only (014: 192); the member is the stand-in's own.</summary>
    Public Enum swUserPreferenceDoubleValue_e
        swUserPreferenceDoubleValue_Unnamed = 0
    End Enum

    Public Enum swUserPreferenceOption_e
        swDetailingNoOptionSpecified = 0
    End Enum

    Public Enum swUserPreferenceStateType_e
        swAllConfiguration = 0
    End Enum

    Public Enum swUserPreferenceStringValue_e
        swDefaultTemplatePart = 0
    End Enum

    Public Enum swUserPreferenceToggle_e
        swDisplayAnnotations = 31
        swDisplayFeatureDimensions = 32
        swLoadStructuredFromSLDASM = 2
        swPDFExportEmbedFonts = 3
        swPDFExportHighQuality = 4
        swPDFExportInColor = 5
        swPDFExportPrintHeaderFooter = 6
        swPDFExportUseCurrentPrintLineWeights = 7
        swSuppressionState = 8
    End Enum

End Namespace
