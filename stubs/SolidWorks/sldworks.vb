' Stand-in for the CAD host's sldworks interop (SOLIDWORKS): the interfaces as the parts declare their variables,
' with only the members that the parts call. They are implemented by the plain classes of this folder.
Namespace SolidWorks.Interop.sldworks

    Public Interface SldWorks
        Function RevisionNumber() As String
        Function SetAddinCallbackInfo(ByVal ModuleHandle As Integer, ByVal AddinCallbacks As Object, ByVal Cookie As Integer) As Boolean
        Function AddMenuItem3(ByVal DocType As Integer, ByVal Cookie As Integer, ByVal MenuItem As String, ByVal Position As Integer, ByVal CallbackFunction As String, ByVal EnableMethod As String, ByVal HintString As String, ByVal BitmapFilePath As String) As Integer
        Function RemoveMenu(ByVal DocType As Integer, ByVal MenuItemString As String, ByVal CallbackFcnAndModule As String) As Boolean
        ReadOnly Property ActiveDoc() As Object
        Function OpenDoc6(ByVal FileName As String, ByVal Type As Integer, ByVal Options As Integer, ByVal Configuration As String, ByRef Errors As Integer, ByRef Warnings As Integer) As ModelDoc2
        Sub CloseDoc(ByVal Name As String)
        Function NewDocument(ByVal TemplateName As String, ByVal PaperSize As Integer, ByVal Width As Double, ByVal Height As Double) As Object
        Function GetFirstDocument() As Object
        Function ActivateDoc2(ByVal Name As String, ByVal Silent As Boolean, ByRef Errors As Integer) As Object
        Function GetUserPreferenceToggle(ByVal UserPreferenceValue As Integer) As Boolean
        Sub SetUserPreferenceToggle(ByVal UserPreferenceValue As Integer, ByVal OnFlag As Boolean)
        Function GetUserPreferenceIntegerValue(ByVal UserPreferenceValue As Integer) As Integer
        Function SetUserPreferenceIntegerValue(ByVal UserPreferenceValue As Integer, ByVal Value As Integer) As Boolean
        Function SetUserPreferenceDoubleValue(ByVal UserPreferenceValue As Integer, ByVal Value As Double) As Boolean
        Function GetUserPreferenceStringValue(ByVal UserPreferenceValue As Integer) As String
        Function SendMsgToUser2(ByVal Message As String, ByVal Icon As Integer, ByVal Buttons As Integer) As Integer
        Function GetActiveConfigurationName(ByVal FilePathName As String) As String
        Function LoadAddIn(ByVal FileName As String) As Integer
        Function UnloadAddIn(ByVal FileName As String) As Integer
        Property Visible() As Boolean
        Function GetProcessID() As Integer
        Property UserControl() As Boolean
        Function ReplaceReferencedDocument(ByVal ReferencingDocument As String, ByVal ReferencedDocument As String, ByVal NewReference As String) As Boolean
        Function VersionHistory(ByVal FileName As String) As Object
        Function GetExportFileData(ByVal FileType As Integer) As Object
        Function GetUserPreferenceStringListValue(ByVal UserPreference As Integer) As String
        Sub SetUserPreferenceStringListValue(ByVal UserPreference As Integer, ByVal Value As String)
        ReadOnly Property Frame() As Object
    End Interface

    ''' <summary>
    ''' No members are declared on this interface in this stub, unlike the SOLIDWORKS interop
    ''' ICommandManager, which carries the command-group methods such as CreateCommandGroup2, so a
    ''' call to any of them will not compile here.
    ''' </summary>
    Public Interface ICommandManager
    End Interface

    ''' <summary>
    ''' In this stub Frame has no members, whereas the SOLIDWORKS interop Frame exposes the host's
    ''' main window and its model windows through methods of its own.
    ''' </summary>
    Public Interface Frame
    End Interface

    ''' <summary>The older document interface, which some parts still declare.</summary>
    Public Interface ModelDoc
        ReadOnly Property SelectionManager() As SelectionMgr
        ReadOnly Property SketchManager() As SketchManager
        Function GetFirstView() As Object
    End Interface

    ''' <summary>
    ''' ModelView is empty in this stub, unlike the SOLIDWORKS interop interface, which has graphics
    ''' members such as GraphicsRedraw; only the type name can be used here.
    ''' </summary>
    Public Interface ModelView
    End Interface

    Public Interface ModelDoc2
        Function GetTitle() As String
        Function GetPathName() As String
        Function [GetType]() As Integer
        Property Visible() As Boolean
        Function GetNext() As Object
        ReadOnly Property Extension() As ModelDocExtension
        ReadOnly Property FeatureManager() As FeatureManager
        ReadOnly Property ConfigurationManager() As ConfigurationManager
        Property CustomInfo2(ByVal Configuration As String, ByVal FieldName As String) As String
        Function AddCustomInfo3(ByVal Configuration As String, ByVal FieldName As String, ByVal FieldType As Integer, ByVal FieldValue As String) As Boolean
        Function DeleteCustomInfo2(ByVal Configuration As String, ByVal FieldName As String) As Boolean
        Function GetCustomInfoNames() As Object
        Function GetCustomInfoNames2(ByVal Configuration As String) As Object
        Function GetCustomInfoCount() As Integer
        Function GetCustomInfoCount2(ByVal Configuration As String) As Integer
        Function GetCustomInfoValue(ByVal Configuration As String, ByVal FieldName As String) As String
        Function GetCustomInfoType3(ByVal Configuration As String, ByVal FieldName As String) As Integer
        Property SummaryInfo(ByVal FieldId As Integer) As String
        Function GetConfigurationNames() As Object
        Function GetConfigurationCount() As Integer
        Function GetActiveConfiguration() As Object
        Function GetConfigurationByName(ByVal Name As String) As Object
        Function ShowConfiguration2(ByVal ConfigurationName As String) As Boolean
        Function ShowConfiguration(ByVal ConfigurationName As String) As Boolean
        Sub Save()
        Function Save2(ByVal Silent As Boolean) As Integer
        Function Save3(ByVal Options As Integer, ByRef Errors As Integer, ByRef Warnings As Integer) As Boolean
        Function SaveAs(ByVal NewName As String) As Boolean
        Function SaveAs4(ByVal Name As String, ByVal Version As Integer, ByVal Options As Integer, ByRef Errors As Integer, ByRef Warnings As Integer) As Boolean
        Function GetSaveFlag() As Boolean
        Sub SetSaveFlag()
        Function EditRebuild3() As Boolean
        Sub ClearSelection2(ByVal All As Boolean)
        Function InsertSketch2(ByVal UpdateEditRebuild As Boolean) As Boolean
        Function SketchRectangle(ByVal Val1 As Double, ByVal Val2 As Double, ByVal Z1 As Double, ByVal Val3 As Double, ByVal Val4 As Double, ByVal Z2 As Double, ByVal Val5 As Boolean) As Boolean
        ReadOnly Property SketchManager() As SketchManager
        Function GetActiveSketch2() As Object
        Sub EditSketch()
        Sub ClearSelection()
        Sub ViewZoomtofit2()
        Sub SketchAddConstraints(ByVal IdStr As String)
        Sub SketchConstraintsDelAll()
        ReadOnly Property SelectionManager() As SelectionMgr
        Function FirstFeature() As Object
        Function GetExternalReferenceName() As String
        Sub EditDelete()
        Function GetLayerManager() As Object
        Function IsOpenedViewOnly() As Boolean
        Sub Lock()
        Sub UnLock()
        Function DeleteConfiguration(ByVal ConfigurationName As String) As Boolean
        Function IFirstFeature() As Feature
        Function FeatureByName(ByVal Name As String) As Object
        Function AddConfiguration3(ByVal Name As String, ByVal Comment As String, ByVal AlternateName As String, ByVal Options As Integer) As Configuration
        Sub Rebuild(ByVal Options As Integer)
        Function GetUserPreferenceToggle(ByVal UserPreferenceValue As Integer) As Boolean
        Sub SetUserPreferenceToggle(ByVal UserPreferenceValue As Integer, ByVal OnFlag As Boolean)
        ReadOnly Property IPageSetup() As PageSetup
    End Interface

    ''' <summary>
    ''' DesignTable has no members in this stub, unlike the SOLIDWORKS interop DesignTable, which
    ''' offers methods to edit and update the table; a value of this type can only be passed on.
    ''' </summary>
    Public Interface DesignTable
    End Interface

    ''' <summary>
    ''' PartDoc is declared empty in this stub, whereas the SOLIDWORKS interop PartDoc carries
    ''' part-only methods such as GetBodies2, so code here can only hold or cast a part document.
    ''' </summary>
    Public Interface PartDoc
    End Interface

    Public Interface AssemblyDoc
        Function GetComponents(ByVal ToplevelOnly As Boolean) As Object
        Function ReplaceComponents(ByVal FileName As String, ByVal ConfigName As String, ByVal ReplaceAllInstance As Boolean, ByVal ReAttachMates As Boolean) As Boolean
    End Interface

    Public Interface DrawingDoc
        Function GetSheetCount() As Integer
        Function GetSheetNames() As Object
        Function ActivateSheet(ByVal Name As String) As Boolean
        Function GetCurrentSheet() As Object
        ReadOnly Property Extension() As ModelDocExtension
        Function SaveAs4(ByVal Name As String, ByVal Version As Integer, ByVal Options As Integer, ByRef Errors As Integer, ByRef Warnings As Integer) As Boolean
        Function CreateText2(ByVal TextString As String, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal TextHeight As Double, ByVal TextAngle As Double) As Object
        Sub SetLineColor(ByVal Color As Integer)
        Function GetFirstView() As Object
        Function GetLayerManager() As Object
        Function EditRebuild() As Boolean
    End Interface

    Public Interface Sheet
        Function GetName() As String
        Function GetProperties() As Object
        Function GetSize(ByRef Width As Double, ByRef Height As Double) As Integer
        ReadOnly Property PageSetup() As Object
        ReadOnly Property CustomPropertyView() As String
        Function GetViews() As Object
    End Interface

    Public Interface View
        Function GetVisible() As Boolean
        Property SuppressState() As Integer
        Function GetNextView() As Object
        ReadOnly Property Type() As Integer
        Function LoadModel() As Boolean
        ReadOnly Property RootDrawingComponent() As DrawingComponent
        Function SetDisplayMode3(ByVal UseParent As Boolean, ByVal Mode As Integer, ByVal Facetted As Boolean, ByVal Edges As Boolean) As Boolean
        ReadOnly Property Name() As String
        ReadOnly Property ReferencedDocument() As ModelDoc2
    End Interface

    Public Interface DrawingComponent
        Function GetChildrenCount() As Integer
        Function GetChildren() As Object
        ReadOnly Property Component() As Component2
        ReadOnly Property Name() As String
        Property Layer() As String
    End Interface

    Public Interface Note
        Function SetTextJustificationAtIndex(ByVal Index As Integer, ByVal Justification As Integer) As Boolean
        Function GetAnnotation() As Object
    End Interface

    Public Interface Annotation
        Function GetTextFormat(ByVal Index As Integer) As Object
        Function Select3(ByVal AppendFlag As Boolean, ByVal Data As Object) As Boolean
        Function SetTextFormat(ByVal Index As Integer, ByVal UseDoc As Boolean, ByVal TextFormat As Object) As Boolean
    End Interface

    Public Interface TextFormat
        Property TypeFaceName() As String
        Property LineSpacing() As Double
    End Interface

    ''' <summary>
    ''' SelectData has no members in this stub, unlike the SOLIDWORKS interop SelectData, which has
    ''' settable properties such as Mark; a value made by CreateSelectData can only be passed to
    ''' calls that take it.
    ''' </summary>
    Public Interface SelectData
    End Interface

    Public Interface LayerMgr
        Function GetLayerList() As Object
        Function GetLayer(ByVal Name As String) As Object
        Function DeleteLayer(ByVal Name As String) As Boolean
        Function AddLayer(ByVal Name As String, ByVal Description As String, ByVal Color As Integer, ByVal Style As Integer, ByVal Width As Integer) As Boolean
    End Interface

    Public Interface Layer
        Property Visible() As Boolean
    End Interface

    Public Interface ExportPdfData
        Function SetSheets(ByVal Which As Integer, ByVal SheetNames As Object) As Boolean
    End Interface

    Public Interface ModelDocExtension
        Function CustomPropertyManager(ByVal ConfigName As String) As CustomPropertyManager
        Function HasDesignTable() As Boolean
        Function SelectByID2(ByVal Name As String, ByVal Type As String, ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByVal Append As Boolean, ByVal Mark As Integer, ByVal Callout As Object, ByVal SelectOption As Integer) As Boolean
        Function SaveAs(ByVal Name As String, ByVal Version As Integer, ByVal Options As Integer, ByVal ExportData As Object, ByRef Errors As Integer, ByRef Warnings As Integer) As Boolean
        Function GetUserPreferenceDouble(ByVal UserPreferenceValue As Integer, ByVal UserPreferenceOption As Integer) As Double
        Function SetUserPreferenceDouble(ByVal UserPreferenceValue As Integer, ByVal UserPreferenceOption As Integer, ByVal Value As Double) As Boolean
        Function GetUserPreferenceInteger(ByVal UserPreferenceValue As Integer, ByVal UserPreferenceOption As Integer) As Integer
        Property UsePageSetup() As Integer
        Sub PrintOut2(ByVal PageArray As Object, ByVal Copies As Integer, ByVal Collate As Boolean, ByVal Printer As String, ByVal PrintFileName As String)
    End Interface

    Public Interface PageSetup
        Property PrinterPaperSize() As Integer
        Property PrinterPaperSource() As Integer
        Property DrawingColor() As Integer
        Property HighQuality() As Boolean
        Property ScaleToFit() As Boolean
        Property Scale2() As Double
        Property Orientation() As Integer
    End Interface

    Public Interface SketchManager
        Sub InsertSketch(ByVal UpdateEditRebuild As Boolean)
        Sub Insert3DSketch(ByVal UpdateEditRebuild As Boolean)
        ReadOnly Property ActiveSketch() As Sketch
        Function CreatePoint(ByVal X As Double, ByVal Y As Double, ByVal Z As Double) As SketchPoint
        Function CreateLine(ByVal X1 As Double, ByVal Y1 As Double, ByVal Z1 As Double, ByVal X2 As Double, ByVal Y2 As Double, ByVal Z2 As Double) As SketchSegment
        Function CreateSpline(ByVal PointData As Object) As SketchSegment
        Property AutoInference() As Boolean
        Function CreateCircleByRadius(ByVal XC As Double, ByVal YC As Double, ByVal Zc As Double, ByVal Radius As Double) As SketchSegment
    End Interface

    Public Interface Sketch
        Function GetSketchPoints2() As Object
    End Interface

    Public Interface SketchPoint
        Property X() As Double
        Property Y() As Double
        Property Z() As Double
    End Interface

    Public Interface SketchSegment
        Property Color() As Integer
        Property Width() As Integer
    End Interface

    ''' <summary>
    ''' SketchLine is empty in this stub, whereas the SOLIDWORKS interop SketchLine gives its end
    ''' points through GetStartPoint2 and GetEndPoint2.
    ''' </summary>
    Public Interface SketchLine
    End Interface

    ''' <summary>
    ''' SketchSpline declares nothing in this stub, unlike the SOLIDWORKS interop SketchSpline,
    ''' which returns its defining points through GetPoints2.
    ''' </summary>
    Public Interface SketchSpline
    End Interface

    ''' <summary>
    ''' SketchRelationManager is empty in this stub, whereas the SOLIDWORKS interop interface adds
    ''' and lists sketch relations through methods such as AddRelation and GetRelations.
    ''' </summary>
    Public Interface SketchRelationManager
    End Interface

    ''' <summary>
    ''' SketchRelation has no members in this stub, unlike the SOLIDWORKS interop SketchRelation,
    ''' which reports its kind through GetRelationType.
    ''' </summary>
    Public Interface SketchRelation
    End Interface

    ''' <summary>
    ''' ModelWindow is declared empty in this stub, whereas the SOLIDWORKS interop ModelWindow has
    ''' members, among them a way to reach the document shown in that window.
    ''' </summary>
    Public Interface ModelWindow
    End Interface

    Public Interface CustomPropertyManager
        ReadOnly Property Count() As Integer
        Function GetNames() As Object
        Function [Get](ByVal FieldName As String) As String
        Function Get2(ByVal FieldName As String, ByRef ValOut As String, ByRef ResolvedValOut As String) As Boolean
        Function Get6(ByVal FieldName As String, ByVal UseCached As Boolean, ByRef ValOut As String, ByRef ResolvedValOut As String, ByRef WasResolved As Boolean, ByRef LinkToProperty As Boolean) As Integer
        Function Add2(ByVal FieldName As String, ByVal FieldType As Integer, ByVal FieldValue As String) As Integer
        Function [Set](ByVal FieldName As String, ByVal FieldValue As String) As Integer
        Function Delete(ByVal FieldName As String) As Integer
    End Interface

    Public Interface Configuration
        Property Name() As String
        ReadOnly Property CustomPropertyManager() As CustomPropertyManager
        Function GetParent() As Configuration
        Function GetRootComponent() As Component2
        Function GetChildren() As Object
        Function GetCustomProperties(ByRef PropNames As Object, ByRef PropValues As Object, ByRef PropTypes As Object) As Integer
        Property Comment() As String
        Property Description() As String
    End Interface

    Public Interface SelectionMgr
        Function GetSelectedObject6(ByVal Index As Integer, ByVal Mark As Integer) As Object
        Function CreateSelectData() As SelectData
        Function GetSelectedObjectCount() As Integer
        Function GetSelectedObjectType2(ByVal Index As Integer) As Integer
        Function GetSelectedObject4(ByVal Index As Integer) As Object
    End Interface

    Public Interface Component2
        ReadOnly Property Name() As String
        Function GetChildren() As Object
        Function GetPathName() As String
        Function GetParent() As Component2
        Function GetSuppression() As Integer
        Function SetSuppression2(ByVal State As Integer) As Integer
        Property Visible() As Integer
        Function IsHidden(ByVal ConsiderSuppressed As Boolean) As Boolean
        Property ReferencedConfiguration() As String
        Function GetModelDoc2() As Object
        Function GetModelDoc() As Object
        Function Select2(ByVal Append As Boolean, ByVal Mark As Integer) As Boolean
        Function IsEnvelope() As Boolean
        Property ExcludeFromBOM() As Boolean
    End Interface

    Public Interface Feature
        ReadOnly Property Name() As String
        Function GetTypeName2() As String
        Function GetNextFeature() As Object
        Function GetTypeName() As String
        Function GetFirstDisplayDimension() As Object
        Function GetNextDisplayDimension(ByVal DispDim As Object) As Object
        Function GetSpecificFeature2() As Object
    End Interface

    Public Interface DisplayDimension
        Function GetDimension() As Dimension
        Function [GetType]() As Integer
        Function GetUnits() As Integer
        Function GetText(ByVal WhichText As Integer) As String
        Sub SetText(ByVal WhichText As Integer, ByVal Text As String)
        Function GetPrimaryPrecision2() As Integer
        Function GetPrimaryTolPrecision() As Integer
        Function GetPrimaryTolPrecision2() As Integer
        Function GetAlternatePrecision() As Integer
        Function GetAlternateTolPrecision() As Integer
        Function SetPrecision(ByVal UseDoc As Boolean, ByVal Primary As Integer, ByVal Alternate As Integer, ByVal PrimaryTol As Integer, ByVal AlternateTol As Integer) As Boolean
    End Interface

    Public Interface Dimension
        ReadOnly Property FullName() As String
        Property Value() As Double
        Function GetSystemValue2(ByVal Config_Name As String) As Double
        Function SetSystemValue3(ByVal NewValue As Double, ByVal WhichConfigurations As Integer, ByVal Config_Names As Object) As Integer
        ReadOnly Property Tolerance() As DimensionTolerance
        Function GetToleranceType() As Integer
        Function SetToleranceValues(ByVal TolMin As Double, ByVal TolMax As Double) As Boolean
        Function IsReference() As Boolean
        ReadOnly Property [ReadOnly]() As Boolean
        ReadOnly Property DrivenState() As Integer
    End Interface

    Public Interface IDimensionTolerance
        ReadOnly Property Type() As Integer
        Function GetMaxValue() As Double
        Function GetMinValue() As Double
    End Interface

    Public Interface DimensionTolerance
        Inherits IDimensionTolerance
    End Interface

    Public Interface ConfigurationManager
        ReadOnly Property ActiveConfiguration() As Configuration
        Function AddConfiguration(ByVal Name As String, ByVal Comment As String, ByVal AlternateName As String, ByVal Options As Integer, ByVal ParentConfigName As String, ByVal Description As String) As Configuration
    End Interface

    Public Interface FeatureManager
        Function FeatureExtrusion(ByVal Sd As Boolean, ByVal Flip As Boolean, ByVal Dir As Boolean, ByVal T1 As Integer, ByVal T2 As Integer, ByVal D1 As Double, ByVal D2 As Double, ByVal Dchk1 As Boolean, ByVal Dchk2 As Boolean, ByVal Ddir1 As Boolean, ByVal Ddir2 As Boolean, ByVal Dang1 As Double, ByVal Dang2 As Double, ByVal OffsetReverse1 As Boolean, ByVal OffsetReverse2 As Boolean, ByVal TranslateSurface1 As Boolean, ByVal TranslateSurface2 As Boolean, ByVal Merge As Boolean, ByVal UseFeatScope As Boolean, ByVal UseAutoSelect As Boolean) As Object
    End Interface

End Namespace
