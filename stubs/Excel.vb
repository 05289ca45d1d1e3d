' Stand-in for Excel automation (Microsoft.Office.Interop.Excel): there is no Excel and no COM here.
' CreateObject("Excel.Application") makes Application through its ProgId. A workbook is held in
' ClosedXML and SaveAs writes a real .xlsx; Workbooks.Open reads an .xls's sheet names with ExcelDataReader.
' Only the members the program calls.
Namespace Global.Microsoft.Office.Interop.Excel

    Public Enum XlFileFormat
        xlOpenXMLWorkbook = 51
    End Enum

    Public Enum XlLineStyle
        xlContinuous = 1
    End Enum

    <System.Runtime.InteropServices.ProgId("Excel.Application")>
    Public Class Application
        ''' <summary>
        ''' Visible and DisplayAlerts are only stored here, and no window or prompt ever exists,
        ''' unlike Excel, where they show the application and its alerts.
        ''' </summary>
        Public Property Visible As Boolean
        Public Property DisplayAlerts As Boolean = True
        Public ReadOnly Property Workbooks As Workbooks

        Public Sub New()
            Workbooks = New Workbooks(Me)
        End Sub

        Public Sub Quit()
            For Each book In Workbooks.Books.ToArray()
                book.Close()
            Next
        End Sub
    End Class

    Public Class Workbooks
        Friend ReadOnly Books As New List(Of Workbook)
        Private ReadOnly App As Application

        Friend Sub New(app As Application)
            Me.App = app
        End Sub

        Public Function Add() As Workbook
            Dim book As New Workbook(App, "Book" & (Books.Count + 1))
            book.Xl.Worksheets.Add("Sheet1")
            Books.Add(book)
            Return book
        End Function

        ''' <summary>
        ''' Only the sheet names are copied into the new workbook and cell contents are not read,
        ''' unlike Excel's Open, which loads the whole file.
        ''' </summary>
        Public Function Open(filename As String, Optional updateLinks As Object = Nothing) As Workbook
            Dim book As New Workbook(App, IO.Path.GetFileName(filename.Replace("\", "/")))
            Using fs = IO.File.OpenRead(filename), rd = ExcelDataReader.ExcelReaderFactory.CreateReader(fs)
                Do
                    book.Xl.Worksheets.Add(rd.Name)
                Loop While rd.NextResult()
            End Using
            Books.Add(book)
            Return book
        End Function

        Public Function Item(index As Object) As Workbook
            Return Books.Find(Function(b) b.Name = CStr(index))
        End Function
    End Class

    Public Class Workbook
        Friend ReadOnly Xl As New ClosedXML.Excel.XLWorkbook
        Public ReadOnly Property Application As Application
        Public ReadOnly Property Name As String

        Friend Sub New(app As Application, name As String)
            Application = app
            Me.Name = name
        End Sub

        Public ReadOnly Property Sheets(index As Object) As Worksheet
            Get
                Return Worksheets.Item(index)
            End Get
        End Property

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return New Sheets(Xl)
            End Get
        End Property

        ''' <summary>Writes an .xlsx, adding ".xlsx" to a name without an extension as Excel does.</summary>
        Public Sub SaveAs(filename As String, Optional fileFormat As Object = Nothing)
            ' fileFormat is ignored and the file is always .xlsx, while Excel writes the format
            ' that argument names.
            If IO.Path.GetExtension(filename.Replace("\", "/")) = "" Then filename &= ".xlsx"
            Using fs As New IO.FileStream(filename, IO.FileMode.Create)
                Xl.SaveAs(fs)
            End Using
        End Sub

        Public Sub Close()
            Application.Workbooks.Books.Remove(Me)
            Xl.Dispose()
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly Xl As ClosedXML.Excel.XLWorkbook

        Friend Sub New(xl As ClosedXML.Excel.XLWorkbook)
            Me.Xl = xl
        End Sub

        ''' <summary>A sheet by its name or by its number from 1.</summary>
        Default Public ReadOnly Property Item(index As Object) As Worksheet
            Get
                If TypeOf index Is String Then Return New Worksheet(Xl.Worksheet(CStr(index)))
                Return New Worksheet(Xl.Worksheet(CInt(index)))
            End Get
        End Property
    End Class

    Public Class Worksheet
        Private ReadOnly Sheet As ClosedXML.Excel.IXLWorksheet

        Friend Sub New(sheet As ClosedXML.Excel.IXLWorksheet)
            Me.Sheet = sheet
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Sheet.Name
            End Get
        End Property

        ''' <summary>Setting a cell writes its value: a number stays a number, Null leaves it empty.</summary>
        Public WriteOnly Property Cells(row As Integer, column As Integer) As Object
            Set(value As Object)
                Dim cell = Sheet.Cell(row, column)
                If value Is Nothing OrElse IsDBNull(value) Then
                    cell.Clear()
                ElseIf TypeOf value Is String Then
                    cell.Value = CStr(value)
                Else
                    cell.Value = CDbl(value)
                End If
            End Set
        End Property

        Public ReadOnly Property Columns(column As Object) As Range
            Get
                ' The range is the column's first cell only, whereas Excel's Columns spans the
                ' whole column. ColumnWidth still reaches the whole column, but a format, fill or
                ' border set here touches row 1 alone.
                Return New Range(Sheet.Range(CStr(column) & "1:" & CStr(column) & "1"))
            End Get
        End Property

        Public ReadOnly Property Range(address As Object) As Range
            Get
                Return New Range(Sheet.Range(CStr(address)))
            End Get
        End Property
    End Class

    Public Class Range
        Private ReadOnly Cells As ClosedXML.Excel.IXLRange

        Friend Sub New(cells As ClosedXML.Excel.IXLRange)
            Me.Cells = cells
        End Sub

        Public WriteOnly Property ColumnWidth As Object
            Set(value As Object)
                For Each column In Cells.Columns()
                    column.WorksheetColumn().Width = CDbl(value)
                Next
            End Set
        End Property

        Public WriteOnly Property NumberFormatLocal As Object
            Set(value As Object)
                Cells.Style.NumberFormat.Format = CStr(value)
            End Set
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Cells)
            End Get
        End Property

        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(Cells)
            End Get
        End Property
    End Class

    Public Class Interior
        Private ReadOnly Cells As ClosedXML.Excel.IXLRange

        Friend Sub New(cells As ClosedXML.Excel.IXLRange)
            Me.Cells = cells
        End Sub

        ''' <summary>The fill colour, given as a System.Drawing.Color.</summary>
        Public WriteOnly Property Color As Object
            Set(value As Object)
                Cells.Style.Fill.BackgroundColor = ClosedXML.Excel.XLColor.FromColor(CType(value, System.Drawing.Color))
            End Set
        End Property
    End Class

    Public Class Borders
        Private ReadOnly Cells As ClosedXML.Excel.IXLRange

        Friend Sub New(cells As ClosedXML.Excel.IXLRange)
            Me.Cells = cells
        End Sub

        ''' <summary>xlContinuous draws a thin line around and between all cells of the range.</summary>
        Public WriteOnly Property LineStyle As Object
            Set(value As Object)
                ' Any style other than xlContinuous removes the borders, where Excel would draw
                ' dashed, dotted or other lines.
                Dim style = If(CInt(value) = XlLineStyle.xlContinuous, ClosedXML.Excel.XLBorderStyleValues.Thin, ClosedXML.Excel.XLBorderStyleValues.None)
                Cells.Style.Border.OutsideBorder = style
                Cells.Style.Border.InsideBorder = style
            End Set
        End Property
    End Class

End Namespace

Namespace Global.System.Runtime.InteropServices
    ''' <summary>Mono's Marshal.ReleaseComObject throws on any object that is not COM; the stand-ins hold
    ''' no COM object, so there is nothing to release.</summary>
    Public NotInheritable Class Marshal
        Public Shared Function ReleaseComObject(o As Object) As Integer
            Return 0
        End Function
    End Class
End Namespace
