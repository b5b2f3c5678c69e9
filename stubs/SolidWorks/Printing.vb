' Stand-in for the CAD host (SOLIDWORKS): page setup and printing. Not the real program: no printer is driven. Document
' section added here:
'   [PageSetup]   the document's page setup (ModelDoc2.IPageSetup; a sheet's own is kept in its [Sheet], Annotations.vb):
'                 PrinterPaperSize=<Windows paper code (default 9)>, PrinterPaperSource=<tray code (default 0)>,
'                 DrawingColor=<1 automatic, 2 colour/grey, 3 black and white (default 1)>, HighQuality=<0 (default)/1>,
'                 ScaleToFit=<1 (default)/0>, PrintScale=<Scale2, percent (default 100)>, Orientation=<1 portrait (default), 2
'                 landscape>, UsePageSetup=<Extension.UsePageSetup as set, swPageSetupInUse_e (default 0)>.
' Printing is a device: Extension.PrintOut2 appends one line per printed sheet to the print record file named by the
' environment variable SW_PRINT_LOG (default sw-print.log in the temporary folder), tab-separated Key=Value:
'   Printer= Document= Sheet= Copies= Collate= PrintFile= and the page setup in use: PaperSize= PaperSource= Orientation=
'   ScaleToFit= Scale2= DrawingColor= HighQuality= UsePageSetup=.
' PageArray holds 1-based sheet numbers; an empty one prints every sheet.
Imports System.Globalization
Imports System.IO

Namespace SolidWorks.Interop.sldworks

    Partial Public Class SwDocument
        ''' <summary>Environment variable naming the print record file.</summary>
        Public Const PrintLogSetting As String = "SW_PRINT_LOG"

        Public Shared Function PrintLogPath() As String
            Dim p = Environment.GetEnvironmentVariable(PrintLogSetting)
            Return If(String.IsNullOrEmpty(p), Path.Combine(Path.GetTempPath(), "sw-print.log"), p)
        End Function

        Public ReadOnly Property IPageSetup() As PageSetup Implements ModelDoc2.IPageSetup
            Get
                Return New SwPageSetup(Data.GetOrAdd("PageSetup"))
            End Get
        End Property

        Public Property UsePageSetup() As Integer Implements ModelDocExtension.UsePageSetup
            Get
                Return CInt(Val(Data.GetOrAdd("PageSetup").GetValue("UsePageSetup", "0")))
            End Get
            Set(ByVal value As Integer)
                Data.GetOrAdd("PageSetup").SetValue("UsePageSetup", CStr(value))
            End Set
        End Property

        Public Sub PrintOut2(ByVal PageArray As Object, ByVal Copies As Integer, ByVal Collate As Boolean, ByVal Printer As String, ByVal PrintFileName As String) Implements ModelDocExtension.PrintOut2
            Dim names = SheetNames()
            Dim pages = If(PageArray Is Nothing, New List(Of Integer), CType(PageArray, IEnumerable).Cast(Of Object).Select(Function(x) CInt(x)).ToList())
            If pages.Count = 0 Then pages = Enumerable.Range(1, names.Count).ToList()
            Dim ps = CType(IPageSetup, SwPageSetup)
            Dim lines As New List(Of String)
            For Each n In pages
                Dim sheet = If([GetType]() = 3 AndAlso n >= 1 AndAlso n <= names.Count, names(n - 1), "")
                lines.Add(String.Join(vbTab, {"Printer=" & Printer, "Document=" & GetPathName(), "Sheet=" & sheet,
                    "Copies=" & Copies, "Collate=" & If(Collate, "1", "0"), "PrintFile=" & PrintFileName,
                    "PaperSize=" & ps.PrinterPaperSize, "PaperSource=" & ps.PrinterPaperSource, "Orientation=" & ps.Orientation,
                    "ScaleToFit=" & If(ps.ScaleToFit, "1", "0"), "Scale2=" & ps.Scale2.ToString("R", CultureInfo.InvariantCulture),
                    "DrawingColor=" & ps.DrawingColor, "HighQuality=" & If(ps.HighQuality, "1", "0"), "UsePageSetup=" & UsePageSetup}))
            Next
            File.AppendAllLines(PrintLogPath(), lines)
        End Sub
    End Class

    Partial Public Class SwPageSetup
        Implements PageSetup

        Private Function Number(ByVal key As String, ByVal def As String) As Double
            Return Val(sec.GetValue(key, def))
        End Function

        Public Property PrinterPaperSource() As Integer Implements PageSetup.PrinterPaperSource
            Get
                Return CInt(Number("PrinterPaperSource", "0"))
            End Get
            Set(ByVal value As Integer)
                sec.SetValue("PrinterPaperSource", CStr(value))
            End Set
        End Property

        Public Property DrawingColor() As Integer Implements PageSetup.DrawingColor
            Get
                Return CInt(Number("DrawingColor", "1"))
            End Get
            Set(ByVal value As Integer)
                sec.SetValue("DrawingColor", CStr(value))
            End Set
        End Property

        Public Property HighQuality() As Boolean Implements PageSetup.HighQuality
            Get
                Return Number("HighQuality", "0") <> 0
            End Get
            Set(ByVal value As Boolean)
                sec.SetValue("HighQuality", If(value, "1", "0"))
            End Set
        End Property

        Public Property ScaleToFit() As Boolean Implements PageSetup.ScaleToFit
            Get
                Return Number("ScaleToFit", "1") <> 0
            End Get
            Set(ByVal value As Boolean)
                sec.SetValue("ScaleToFit", If(value, "1", "0"))
            End Set
        End Property

        Public Property Scale2() As Double Implements PageSetup.Scale2
            Get
                Return Number("PrintScale", "100")
            End Get
            Set(ByVal value As Double)
                sec.SetValue("PrintScale", value.ToString("R", CultureInfo.InvariantCulture))
            End Set
        End Property

        Public Property Orientation() As Integer Implements PageSetup.Orientation
            Get
                Return CInt(Number("Orientation", "1"))
            End Get
            Set(ByVal value As Integer)
                sec.SetValue("Orientation", CStr(value))
            End Set
        End Property
    End Class

End Namespace
