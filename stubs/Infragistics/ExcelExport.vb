' Stand-in for Infragistics.Documents.Excel and Infragistics.Win.UltraWinGrid.ExcelExport: a workbook written
' through NPOI (.xlsx when the file name says so, else .xls) holding the grid's shown columns and rows.
Imports System.IO
Imports NPOI.SS.UserModel

Namespace Global.Infragistics.Documents.Excel

    Public Class Worksheet
        Friend ReadOnly Sheet As ISheet

        Friend Sub New(sheet As ISheet)
            Me.Sheet = sheet
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Sheet.SheetName
            End Get
        End Property
    End Class

    Public Class WorksheetCollection
        Private ReadOnly m_book As Workbook

        Friend Sub New(book As Workbook)
            m_book = book
        End Sub

        Public Function Add(name As String) As Worksheet
            Return New Worksheet(m_book.Book.CreateSheet(name))
        End Function
    End Class

    Public Class WorkbookWindowOptions
        Private ReadOnly m_book As Workbook
        Private m_selected As Worksheet

        Friend Sub New(book As Workbook)
            m_book = book
        End Sub

        ''' <summary>The sheet shown when the file is opened.</summary>
        Public Property SelectedWorksheet As Worksheet
            Get
                Return m_selected
            End Get
            Set(value As Worksheet)
                m_selected = value
                Dim i As Integer = m_book.Book.GetSheetIndex(value.Sheet)
                m_book.Book.SetActiveSheet(i) : m_book.Book.SetSelectedTab(i)
            End Set
        End Property
    End Class

    Public Class Workbook
        Friend ReadOnly Book As IWorkbook
        Public ReadOnly Property Worksheets As WorksheetCollection
        Public ReadOnly Property WindowOptions As WorkbookWindowOptions

        Friend Sub New(xlsx As Boolean)
            Book = If(xlsx, CType(New NPOI.XSSF.UserModel.XSSFWorkbook(), IWorkbook), New NPOI.HSSF.UserModel.HSSFWorkbook())
            Worksheets = New WorksheetCollection(Me)
            WindowOptions = New WorkbookWindowOptions(Me)
        End Sub
    End Class

End Namespace

Namespace Global.Infragistics.Win.UltraWinGrid.ExcelExport

    Public Class ExportStartedEventArgs
        Inherits EventArgs
        Public ReadOnly Property Layout As UltraGridLayout
        Public ReadOnly Property Workbook As Documents.Excel.Workbook
        Public Property CurrentWorksheet As Documents.Excel.Worksheet

        Friend Sub New(layout As UltraGridLayout, book As Documents.Excel.Workbook)
            Me.Layout = layout : Workbook = book
        End Sub
    End Class

    Public Class CellExportingEventArgs
        Inherits EventArgs
        Public ReadOnly Property GridColumn As UltraGridColumn
        Public ReadOnly Property GridRow As UltraGridRow
        Public Property Cancel As Boolean

        Friend Sub New(col As UltraGridColumn, row As UltraGridRow)
            GridColumn = col : GridRow = row
        End Sub
    End Class

    Public Delegate Sub ExportStartedEventHandler(sender As Object, e As ExportStartedEventArgs)
    Public Delegate Sub CellExportingEventHandler(sender As Object, e As CellExportingEventArgs)

    Public Class UltraGridExcelExporter
        Public Event ExportStarted As ExportStartedEventHandler
        Public Event CellExporting As CellExportingEventHandler

        ''' <summary>Writes the grid's shown columns (in their order, with captions) and shown rows to fileName.</summary>
        Public Sub Export(grid As UltraGrid, fileName As String)
            Dim book As New Documents.Excel.Workbook(fileName.EndsWith(".xlsx", StringComparison.OrdinalIgnoreCase))
            Dim started As New ExportStartedEventArgs(grid.DisplayLayout.CopyForExport(), book)
            RaiseEvent ExportStarted(Me, started)
            Dim sheet As ISheet = If(started.CurrentWorksheet, book.Worksheets.Add("Sheet1")).Sheet
            Dim cols = started.Layout.Bands(0).Columns.InOrder.Where(Function(c) Not c.Hidden).ToList()

            Dim bold As ICellStyle = book.Book.CreateCellStyle()
            Dim font As IFont = book.Book.CreateFont()
            font.IsBold = True : bold.SetFont(font)
            Dim dateStyle As ICellStyle = book.Book.CreateCellStyle()
            dateStyle.DataFormat = book.Book.CreateDataFormat().GetFormat("dd/mm/yyyy")
            Dim dateTimeStyle As ICellStyle = book.Book.CreateCellStyle()
            dateTimeStyle.DataFormat = book.Book.CreateDataFormat().GetFormat("dd/mm/yyyy hh:mm")

            Dim head As IRow = sheet.CreateRow(0)
            For j As Integer = 0 To cols.Count - 1
                Dim c = head.CreateCell(j)
                c.SetCellValue(cols(j).Header.Caption) : c.CellStyle = bold
                sheet.SetColumnWidth(j, Math.Min(255 * 256, Math.Max(1, cols(j).Width) * 256 \ 7))
            Next
            Dim n As Integer = 1
            ' Only the top-level rows are written, under the first band's columns, whereas the
            ' library's exporter also writes the rows of child bands beneath their parents.
            For Each r As UltraGridRow In grid.Rows
                If r.HiddenResolved Then Continue For
                Dim xr As IRow = sheet.CreateRow(n)
                n += 1
                For j As Integer = 0 To cols.Count - 1
                    Dim a As New CellExportingEventArgs(cols(j), r)
                    RaiseEvent CellExporting(Me, a)
                    If a.Cancel Then Continue For
                    Dim v As Object = r.Cells(cols(j).Key).Value
                    If cols(j).ValueList IsNot Nothing Then v = r.Cells(cols(j).Key).Text
                    Dim cell As ICell = xr.CreateCell(j)
                    Select Case Type.GetTypeCode(If(v Is Nothing, GetType(DBNull), v.GetType))
                        Case TypeCode.DBNull, TypeCode.Empty
                        Case TypeCode.Boolean
                            cell.SetCellValue(CBool(v))
                        Case TypeCode.DateTime
                            Dim d As Date = CDate(v)
                            cell.SetCellValue(d) : cell.CellStyle = If(d.TimeOfDay = TimeSpan.Zero, dateStyle, dateTimeStyle)
                        Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32,
                             TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                            cell.SetCellValue(CDbl(v))
                        Case Else
                            cell.SetCellValue(v.ToString)
                    End Select
                Next
            Next
            Using fs As New FileStream(fileName, FileMode.Create, FileAccess.Write)
                book.Book.Write(fs)
            End Using
        End Sub
    End Class

End Namespace
