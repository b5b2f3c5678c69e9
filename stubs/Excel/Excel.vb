' Stand-in for Excel (Microsoft.Office.Interop.Excel): not the real program. CreateObject("Excel.Application") makes
' ExcelApp (by its ProgId); workbooks are real .xlsx files opened, read and saved with ClosedXML. There is no window
' and no running instance to attach to (GetObject(, "Excel.Application") fails). Only the members the parts call.
Imports System.Runtime.InteropServices
Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel

    Public Enum XlFileFormat
        xlExcel8 = 56
    End Enum

    Public Interface Application
        ReadOnly Property ActiveWorkbook() As Workbook
        ReadOnly Property Workbooks() As Workbooks
        Property Visible() As Boolean
        Property DisplayAlerts() As Boolean
        Property ScreenUpdating() As Boolean
    End Interface

    Public Interface Workbooks
        ReadOnly Property Item(ByVal Index As Object) As Workbook
        Function Add(Optional ByVal Template As Object = Nothing) As Workbook
    End Interface

    Public Interface Workbook
        ReadOnly Property Name() As String
        ReadOnly Property ActiveSheet() As Object
        Sub Close()
    End Interface

    Public Interface Worksheet
        ReadOnly Property Cells() As Range
        Sub SaveAs(ByVal Filename As String, Optional ByVal FileFormat As Object = Nothing)
    End Interface

    Public Interface Range
        Default ReadOnly Property Item(ByVal RowIndex As Object, Optional ByVal ColumnIndex As Object = Nothing) As Object
        Property Value() As Object
    End Interface

    <ComVisible(True), ProgId("Excel.Application")>
    Public Class ExcelApp
        Implements Application, Workbooks

        Public ReadOnly Books As New List(Of ExcelBook)
        Private m_visible, m_alerts, m_screen As Boolean
        Private newCount As Integer

        Public Sub New()
            m_alerts = True
            m_screen = True
        End Sub

        Public ReadOnly Property ActiveWorkbook() As Workbook Implements Application.ActiveWorkbook
            Get
                Return Books.LastOrDefault()
            End Get
        End Property

        Public ReadOnly Property Workbooks() As Workbooks Implements Application.Workbooks
            Get
                Return Me
            End Get
        End Property

        Public Property Visible() As Boolean Implements Application.Visible
            Get
                Return m_visible
            End Get
            Set(ByVal value As Boolean)
                m_visible = value
            End Set
        End Property

        Public Property DisplayAlerts() As Boolean Implements Application.DisplayAlerts
            Get
                Return m_alerts
            End Get
            Set(ByVal value As Boolean)
                m_alerts = value
            End Set
        End Property

        Public Property ScreenUpdating() As Boolean Implements Application.ScreenUpdating
            Get
                Return m_screen
            End Get
            Set(ByVal value As Boolean)
                m_screen = value
            End Set
        End Property

        ''' <summary>An open workbook by its name; an error as in Excel when there is none.</summary>
        Public ReadOnly Property Item(ByVal Index As Object) As Workbook Implements Workbooks.Item
            Get
                Dim b = Books.FirstOrDefault(Function(x) String.Equals(x.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                ' Only names are matched here, ignoring case; Excel's Workbooks.Item also takes a
                ' 1-based position, which this stub turns into text and matches only against
                ' workbook names.
                If b Is Nothing Then Throw New COMException("Index out of range", &H8002000B)
                Return b
            End Get
        End Property

        ''' <summary>A new workbook: an unsaved copy of the template file (as Excel does), which becomes active.</summary>
        Public Function Add(Optional ByVal Template As Object = Nothing) As Workbook Implements Workbooks.Add
            newCount += 1
            ' The template is always opened as a file here, while Excel gives a blank workbook
            ' when Add is called with no template.
            Dim wb As New XLWorkbook(LocalFile(CStr(Template)))
            Dim b As New ExcelBook(Me, wb, IO.Path.GetFileNameWithoutExtension(LocalFile(CStr(Template))) & newCount)
            Books.Add(b)
            Return b
        End Function

        Friend Shared Function LocalFile(ByVal p As String) As String
            Return If(IO.Path.DirectorySeparatorChar = "\"c, p, p.Replace("\", "/"))
        End Function
    End Class

    Public Class ExcelBook
        Implements Workbook

        Public ReadOnly App As ExcelApp
        Public ReadOnly Book As XLWorkbook
        Private ReadOnly m_name As String

        Public Sub New(ByVal app As ExcelApp, ByVal book As XLWorkbook, ByVal name As String)
            Me.App = app
            Me.Book = book
            m_name = name
        End Sub

        Public ReadOnly Property Name() As String Implements Workbook.Name
            Get
                Return m_name
            End Get
        End Property

        ''' <summary>The sheet that was active when the file was saved (the first one otherwise).</summary>
        Public ReadOnly Property ActiveSheet() As Object Implements Workbook.ActiveSheet
            Get
                Dim ws = If(Book.Worksheets.FirstOrDefault(Function(s) s.TabActive), Book.Worksheet(1))
                Return New ExcelSheet(Me, ws)
            End Get
        End Property

        ''' <summary>Closes without saving.</summary>
        Public Sub Close() Implements Workbook.Close
            ' DisplayAlerts is not consulted here; Excel, with alerts on, asks whether to save a
            ' changed workbook.
            App.Books.Remove(Me)
            Book.Dispose()
        End Sub
    End Class

    Public Class ExcelSheet
        Implements Worksheet

        Public ReadOnly Parent As ExcelBook
        Public ReadOnly Sheet As IXLWorksheet

        Public Sub New(ByVal parent As ExcelBook, ByVal sheet As IXLWorksheet)
            Me.Parent = parent
            Me.Sheet = sheet
        End Sub

        Public ReadOnly Property Cells() As Range Implements Worksheet.Cells
            Get
                Return New ExcelRange(Sheet, Nothing)
            End Get
        End Property

        ''' <summary>Saves the whole workbook, as Excel does. Only the Open XML formats can be written (not xlExcel8, .xls).</summary>
        Public Sub SaveAs(ByVal Filename As String, Optional ByVal FileFormat As Object = Nothing) Implements Worksheet.SaveAs
            If FileFormat IsNot Nothing AndAlso CInt(FileFormat) = XlFileFormat.xlExcel8 Then Throw New COMException("xlExcel8 (.xls) can't be written by the stand-in", &H800A03EC)
            ' Any other FileFormat is ignored and ClosedXML writes the file whatever format was
            ' asked, whereas Excel writes the format it is given.
            Parent.Book.SaveAs(ExcelApp.LocalFile(Filename))
        End Sub
    End Class

    ''' <summary>A cell (Cells(row, column)), or all cells of the sheet (Cells).</summary>
    Public Class ExcelRange
        Implements Range

        Private ReadOnly sheet As IXLWorksheet
        Private ReadOnly cell As IXLCell

        Public Sub New(ByVal sheet As IXLWorksheet, ByVal cell As IXLCell)
            Me.sheet = sheet
            Me.cell = cell
        End Sub

        Default Public ReadOnly Property Item(ByVal RowIndex As Object, Optional ByVal ColumnIndex As Object = Nothing) As Object Implements Range.Item
            Get
                ' Indices count from the sheet's first cell even on a single-cell range, where
                ' Excel counts from that cell; a column must be given, unlike Excel's one-index
                ' Cells(n).
                Return New ExcelRange(sheet, sheet.Cell(CInt(RowIndex), CInt(ColumnIndex)))
            End Get
        End Property

        ''' <summary>Nothing for a blank cell (Excel's Empty), else a Double, String, Boolean or Date.</summary>
        Public Property Value() As Object Implements Range.Value
            Get
                Dim v = cell.Value
                Select Case v.Type
                    Case XLDataType.Blank : Return Nothing
                    Case XLDataType.Number : Return v.GetNumber()
                    Case XLDataType.Boolean : Return v.GetBoolean()
                    Case XLDataType.DateTime : Return v.GetDateTime()
                    Case Else : Return v.ToString()
                End Select
            End Get
            Set(ByVal value As Object)
                cell.Value = XLCellValue.FromObject(value)
            End Set
        End Property
    End Class

End Namespace
