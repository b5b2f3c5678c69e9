' Stand-in for the CAD host (SOLIDWORKS): dimensions with tolerances and texts, kept per configuration; display
' dimensions of features, dimension selection, configurations added by a part, document preferences. Not the real
' program. Document sections added here:
'   [Dimension <name>@<feature>]  one dimension of the feature named after the "@" (a [Sketch] or [Feature] section),
'                  in file order:  Value=<metres, radians for an angle>, Type=<2 linear (default), 3 angular>,
'                  TolType=<swTolType_e: 0 none (default), 1 basic, 2 bilateral, 3 limit, 4 symmetric, 5 min, 6 max,
'                  7 fit, 8 fit with tolerance ...>, TolMin=, TolMax=<deviations, metres or radians>,
'                  Prefix=, Suffix=, Above=, Below=<texts>, Precision=, TolPrecision=<places, default 2>,
'                  AltPrecision=, AltTolPrecision=<default 3>, Units=<-1 document (default)>,
'                  Reference=1, ReadOnly=1, Driven=1 (each default 0).
'                  Value, TolType, TolMin, TolMax and the texts are kept per configuration: "<key>@<configuration>="
'                  holds that configuration's own value, the plain key the value of the others.
'   [DocPreferences]  further keys: Toggle<id>=1|0, Integer<id>=<n> (default 0).
'   [Feature <name>]  further key: Sketch=<the sketch it absorbs, whose dimensions it shows too>.
' FullName of a dimension: "<name>@<feature>@<document name without extension>"; SelectByID2 takes it or the
' section's name. A dimension selected again with Append is deselected (SelectByID2 then returns False).
Imports System.Globalization

Namespace SolidWorks.Interop.sldworks

    Partial Public Class SwDocument
        Public Function DimensionSection(ByVal name As String) As DocSection
            Return Data.FindAll("Dimension").FirstOrDefault(Function(s) String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(s.Name & "@" & BaseName(), name, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>Toggles a dimension in the selection (Append) or selects it alone; False when it is missing or was
        ''' deselected.</summary>
        Public Function SelectDimension(ByVal name As String, ByVal Append As Boolean) As Boolean
            Dim s = DimensionSection(name)
            If s Is Nothing Then Return False
            Dim entry As New KeyValuePair(Of String, String)("DIMENSION", s.Name)
            If Append AndAlso Selection.Remove(entry) Then Return False
            Selection.Add(entry)
            Return True
        End Function

        Public Function GetSelectedObjectCount() As Integer Implements SelectionMgr.GetSelectedObjectCount
            Return Selection.Count
        End Function

        Public Function GetSelectedObjectType2(ByVal Index As Integer) As Integer Implements SelectionMgr.GetSelectedObjectType2
            If Index < 1 OrElse Index > Selection.Count Then Return 0
            Select Case Selection(Index - 1).Key
                Case "DIMENSION" : Return 14
                Case "COMPONENT" : Return 20
                Case "PLANE" : Return 4
                Case "SKETCH" : Return 9
            End Select
            Return 0
        End Function

        Public Function GetSelectedObject4(ByVal Index As Integer) As Object Implements SelectionMgr.GetSelectedObject4
            If Index >= 1 AndAlso Index <= Selection.Count AndAlso Selection(Index - 1).Key = "DIMENSION" Then Return New SwDimension(Me, Data.Find("Dimension", Selection(Index - 1).Value))
            ' Apart from dimensions, only components come back here. A selected plane or sketch
            ' gives Nothing in this stub, unlike SOLIDWORKS, which returns the selected object.
            Return GetSelectedObject6(Index, -1)
        End Function

        Public Function IFirstFeature() As Feature Implements ModelDoc2.IFirstFeature
            Dim f As SwFeature = FirstFeature()
            Dim x = f
            While x IsNot Nothing
                x.Doc = Me
                x = x.GetNextFeature()
            End While
            Return f
        End Function

        Public Function FeatureByName(ByVal Name As String) As Object Implements ModelDoc2.FeatureByName
            Dim x As SwFeature = IFirstFeature()
            While x IsNot Nothing AndAlso Not String.Equals(x.Name, Name, StringComparison.OrdinalIgnoreCase)
                x = x.GetNextFeature()
            End While
            Return x
        End Function

        ''' <summary>Adds a configuration that starts with the active one's values, and makes it active; Nothing when
        ''' the name is taken.</summary>
        Public Function AddConfiguration3(ByVal Name As String, ByVal Comment As String, ByVal AlternateName As String, ByVal Options As Integer) As Configuration Implements ModelDoc2.AddConfiguration3
            Dim active = ActiveConfigurationName()
            ' AlternateName and Options only pass on to AddConfiguration, which stores neither, so
            ' in this stub they have no effect, unlike SOLIDWORKS, where Options sets the new
            ' configuration's options.
            Dim c = AddConfiguration(Name, Comment, AlternateName, Options, "", "")
            If c Is Nothing Then Return Nothing
            For Each s In Data.FindAll("Dimension")
                For Each kv In s.Lines.Where(Function(l) l.Key.EndsWith("@" & active)).ToList()
                    s.SetValue(kv.Key.Substring(0, kv.Key.Length - active.Length) & Name, kv.Value)
                Next
            Next
            Return c
        End Function

        ''' <summary>
        ''' The body is empty, so nothing is rebuilt and Options is ignored in this stub, unlike
        ''' SOLIDWORKS, which regenerates the model here.
        ''' </summary>
        Public Sub Rebuild(ByVal Options As Integer) Implements ModelDoc2.Rebuild
        End Sub

        Public Function GetUserPreferenceToggle(ByVal UserPreferenceValue As Integer) As Boolean Implements ModelDoc2.GetUserPreferenceToggle
            Dim s = Data.Find("DocPreferences")
            ' A toggle that was never stored reads as False in this stub, whereas SOLIDWORKS
            ' returns the document's actual setting for it.
            Return s IsNot Nothing AndAlso s.GetValue("Toggle" & UserPreferenceValue) = "1"
        End Function

        Public Sub SetUserPreferenceToggle(ByVal UserPreferenceValue As Integer, ByVal OnFlag As Boolean) Implements ModelDoc2.SetUserPreferenceToggle
            Data.GetOrAdd("DocPreferences").SetValue("Toggle" & UserPreferenceValue, If(OnFlag, "1", "0"))
        End Sub

        Public Function GetUserPreferenceInteger(ByVal UserPreferenceValue As Integer, ByVal UserPreferenceOption As Integer) As Integer Implements ModelDocExtension.GetUserPreferenceInteger
            Dim s = Data.Find("DocPreferences")
            ' UserPreferenceOption is ignored in this stub, unlike SOLIDWORKS, where it selects
            ' which variant of the preference is read.
            Return CInt(Val(If(s Is Nothing, "0", s.GetValue("Integer" & UserPreferenceValue, "0"))))
        End Function
    End Class

    Partial Public Class SwFeature
        Public Doc As SwDocument

        Public Function GetTypeName() As String Implements Feature.GetTypeName
            Return GetTypeName2()
        End Function

        Public Function GetFirstDisplayDimension() As Object Implements Feature.GetFirstDisplayDimension
            Return GetNextDisplayDimension(Nothing)
        End Function

        Public Function GetNextDisplayDimension(ByVal DispDim As Object) As Object Implements Feature.GetNextDisplayDimension
            Dim absorbed = If(Section Is Nothing, "", Section.GetValue("Sketch"))
            Dim dims = Doc.Data.FindAll("Dimension").Where(Function(s) {Name, absorbed}.Contains(s.Name.Substring(s.Name.IndexOf("@"c) + 1), StringComparer.OrdinalIgnoreCase)).ToList()
            Dim i = If(DispDim Is Nothing, 0, dims.IndexOf(CType(DispDim, SwDimension).Section) + 1)
            Return If(i < dims.Count, New SwDimension(Doc, dims(i)), Nothing)
        End Function
    End Class

    ''' <summary>A dimension and its display; it reads and writes the configuration active at the call.</summary>
    Public Class SwDimension
        Implements DisplayDimension, Dimension

        Public ReadOnly Doc As SwDocument
        Public ReadOnly Section As DocSection
        Private Shared ReadOnly TextKeys() As String = {"All", "Prefix", "Suffix", "Above", "Below"}

        Public Sub New(ByVal doc As SwDocument, ByVal section As DocSection)
            Me.Doc = doc
            Me.Section = section
        End Sub

        Public Function ValueIn(ByVal key As String, ByVal config As String, ByVal def As String) As String
            If String.IsNullOrEmpty(config) Then config = Doc.ActiveConfigurationName()
            Return If(Section.HasKey(key & "@" & config), Section.GetValue(key & "@" & config), Section.GetValue(key, def))
        End Function

        Private Function Num(ByVal key As String, Optional ByVal config As String = "") As Double
            Return Double.Parse(ValueIn(key, config, "0"), CultureInfo.InvariantCulture)
        End Function

        Private Sub SetIn(ByVal key As String, ByVal v As String, Optional ByVal config As String = "")
            Section.SetValue(key & "@" & If(String.IsNullOrEmpty(config), Doc.ActiveConfigurationName(), config), v)
            Doc.MarkDirty()
        End Sub

        Private Shared Function Text(ByVal d As Double) As String
            Return d.ToString("R", CultureInfo.InvariantCulture)
        End Function

        Private Function Int(ByVal key As String, ByVal def As Integer) As Integer
            Return CInt(Section.GetValue(key, CStr(def)))
        End Function

        '---- DisplayDimension
        Public Function GetDimension() As Dimension Implements DisplayDimension.GetDimension
            Return Me
        End Function

        Public Shadows Function [GetType]() As Integer Implements DisplayDimension.GetType
            Return Int("Type", 2)
        End Function

        Public Function GetUnits() As Integer Implements DisplayDimension.GetUnits
            Return Int("Units", -1)
        End Function

        Public Function GetText(ByVal WhichText As Integer) As String Implements DisplayDimension.GetText
            Return ValueIn(TextKeys(WhichText), "", "")
        End Function

        Public Sub SetText(ByVal WhichText As Integer, ByVal Text As String) Implements DisplayDimension.SetText
            SetIn(TextKeys(WhichText), Text)
        End Sub

        Public Function GetPrimaryPrecision2() As Integer Implements DisplayDimension.GetPrimaryPrecision2
            Return Int("Precision", 2)
        End Function

        Public Function GetPrimaryTolPrecision() As Integer Implements DisplayDimension.GetPrimaryTolPrecision
            Return Int("TolPrecision", 2)
        End Function

        Public Function GetPrimaryTolPrecision2() As Integer Implements DisplayDimension.GetPrimaryTolPrecision2
            Return Int("TolPrecision", 2)
        End Function

        Public Function GetAlternatePrecision() As Integer Implements DisplayDimension.GetAlternatePrecision
            Return Int("AltPrecision", 3)
        End Function

        Public Function GetAlternateTolPrecision() As Integer Implements DisplayDimension.GetAlternateTolPrecision
            Return Int("AltTolPrecision", 3)
        End Function

        Public Function SetPrecision(ByVal UseDoc As Boolean, ByVal Primary As Integer, ByVal Alternate As Integer, ByVal PrimaryTol As Integer, ByVal AlternateTol As Integer) As Boolean Implements DisplayDimension.SetPrecision
            ' UseDoc is ignored and the given places are always stored. In SOLIDWORKS, True makes
            ' the dimension follow the document's precision instead.
            Section.SetValue("Precision", CStr(Primary))
            Section.SetValue("AltPrecision", CStr(Alternate))
            Section.SetValue("TolPrecision", CStr(PrimaryTol))
            Section.SetValue("AltTolPrecision", CStr(AlternateTol))
            Doc.MarkDirty()
            Return True
        End Function

        '---- Dimension
        Public ReadOnly Property FullName() As String Implements Dimension.FullName
            Get
                Return Section.Name & "@" & Doc.BaseName()
            End Get
        End Property

        ''' <summary>In the document's units: mm, or degrees for an angle.</summary>
        Public Property Value() As Double Implements Dimension.Value
            Get
                ' The factors are fixed at millimetres or degrees in this stub, whatever units the
                ' document is set to, whereas SOLIDWORKS gives Value in the document's units.
                Return Num("Value") * If([GetType]() = 3, 180 / Math.PI, 1000)
            End Get
            Set(ByVal v As Double)
                SetIn("Value", Text(v / If([GetType]() = 3, 180 / Math.PI, 1000)))
            End Set
        End Property

        Public Function GetSystemValue2(ByVal Config_Name As String) As Double Implements Dimension.GetSystemValue2
            Return Num("Value", Config_Name)
        End Function

        ''' <summary>WhichConfigurations: 2 all (the per-configuration values go), 3 those named, else the active one.</summary>
        Public Function SetSystemValue3(ByVal NewValue As Double, ByVal WhichConfigurations As Integer, ByVal Config_Names As Object) As Integer Implements Dimension.SetSystemValue3
            If WhichConfigurations = 2 Then
                Section.Lines.RemoveAll(Function(l) l.Key.StartsWith("Value@", StringComparison.OrdinalIgnoreCase))
                Section.SetValue("Value", Text(NewValue))
                Doc.MarkDirty()
            ElseIf WhichConfigurations = 3 Then
                For Each c In CType(Config_Names, IEnumerable)
                    SetIn("Value", Text(NewValue), CStr(c))
                Next
            Else
                SetIn("Value", Text(NewValue))
            End If
            Return 0
        End Function

        Public ReadOnly Property Tolerance() As DimensionTolerance Implements Dimension.Tolerance
            Get
                Return New SwDimensionTolerance(Me)
            End Get
        End Property

        Public Function GetToleranceType() As Integer Implements Dimension.GetToleranceType
            Return CInt(ValueIn("TolType", "", "0"))
        End Function

        Public Function SetToleranceValues(ByVal TolMin As Double, ByVal TolMax As Double) As Boolean Implements Dimension.SetToleranceValues
            SetIn("TolMin", Text(TolMin))
            SetIn("TolMax", Text(TolMax))
            Return True
        End Function

        Public Function TolValue(ByVal key As String) As Double
            Return Num(key)
        End Function

        Public Function IsReference() As Boolean Implements Dimension.IsReference
            Return Int("Reference", 0) = 1
        End Function

        Public ReadOnly Property [ReadOnly]() As Boolean Implements Dimension.ReadOnly
            Get
                Return Int("ReadOnly", 0) = 1
            End Get
        End Property

        ''' <summary>1 driven, 2 driving.</summary>
        Public ReadOnly Property DrivenState() As Integer Implements Dimension.DrivenState
            Get
                Return If(Int("Driven", 0) = 1, 1, 2)
            End Get
        End Property
    End Class

    Public Class SwDimensionTolerance
        Implements DimensionTolerance

        Private ReadOnly d As SwDimension

        Public Sub New(ByVal d As SwDimension)
            Me.d = d
        End Sub

        Public ReadOnly Property Type() As Integer Implements IDimensionTolerance.Type
            Get
                Return d.GetToleranceType()
            End Get
        End Property

        Public Function GetMaxValue() As Double Implements IDimensionTolerance.GetMaxValue
            Return d.TolValue("TolMax")
        End Function

        Public Function GetMinValue() As Double Implements IDimensionTolerance.GetMinValue
            Return d.TolValue("TolMin")
        End Function
    End Class

End Namespace
