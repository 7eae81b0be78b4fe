' Stand-in for the outside spreadsheet library Aspose.Excel, which no registry serves here: only the
' members that MsgBox.ExportToExcel calls. The Excel 97-2003 workbook itself is written by NPOI.
Imports System.IO
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Namespace Excel

    Public Enum FileFormatType
        Excel97To2003 = 3
    End Enum

    Public Class Excel
        Private oBook As New HSSFWorkbook
        Private oSheets As New Worksheets(oBook)

        Public ReadOnly Property Worksheets() As Worksheets
            Get
                Return oSheets
            End Get
        End Property

        ''' <summary>Writes the workbook in the Excel 97-2003 format, the one FileFormatType names.</summary>
        Public Function SaveToStream(ByVal oFormat As FileFormatType) As MemoryStream
            Dim oStream As New MemoryStream
            ' oFormat is never read, so the stream always holds an NPOI HSSF workbook, which is
            ' the Excel 97-2003 binary format; the library itself writes whichever format it is
            ' asked for.
            oBook.Write(oStream, True)
            Return oStream
        End Function
    End Class

    Public Class Worksheets
        Private oBook As HSSFWorkbook
        Private aSheets As New ArrayList

        Friend Sub New(ByVal oWorkbook As HSSFWorkbook)
            oBook = oWorkbook
        End Sub

        Public Function Add() As Integer
            aSheets.Add(New Worksheet(oBook, oBook.CreateSheet()))
            Return aSheets.Count - 1
        End Function

        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As Worksheet
            Get
                Return CType(aSheets(nIndex), Worksheet)
            End Get
        End Property
    End Class

    Public Class Worksheet
        Private oBook As HSSFWorkbook
        Private oSheet As ISheet
        Private oCells As Cells

        Friend Sub New(ByVal oWorkbook As HSSFWorkbook, ByVal oNewSheet As ISheet)
            oBook = oWorkbook
            oSheet = oNewSheet
            oCells = New Cells(oBook, oSheet)
        End Sub

        Public Property Name() As String
            Get
                Return oSheet.SheetName
            End Get
            Set(ByVal Value As String)
                oBook.SetSheetName(oBook.GetSheetIndex(oSheet), Value)
            End Set
        End Property

        Public ReadOnly Property Cells() As Cells
            Get
                Return oCells
            End Get
        End Property

        ''' <summary>Widens the column to its longest text as shown, with no font metrics.</summary>
        Public Sub AutoFitColumn(ByVal nColumn As Byte)
            Dim oFormatter As New DataFormatter
            Dim oRow As IRow
            Dim oCell As ICell
            Dim nLen As Integer
            Dim n As Integer

            For n = oSheet.FirstRowNum To oSheet.LastRowNum
                oRow = oSheet.GetRow(n)
                If Not oRow Is Nothing Then
                    oCell = oRow.GetCell(nColumn)
                    If Not oCell Is Nothing Then
                        nLen = Math.Max(nLen, oFormatter.FormatCellValue(oCell).Length)
                    End If
                End If
            Next

            oSheet.SetColumnWidth(nColumn, Math.Min(nLen + 2, 255) * 256)
        End Sub
    End Class

    Public Class Cells
        Private oBook As HSSFWorkbook
        Private oSheet As ISheet

        Friend Sub New(ByVal oWorkbook As HSSFWorkbook, ByVal oParentSheet As ISheet)
            oBook = oWorkbook
            oSheet = oParentSheet
        End Sub

        ''' <summary>
        ''' Writes the column names as a first row when bIsFieldNameShown, then the table's rows, from
        ''' the given cell on: numbers as numbers, dates as dates, text as text.
        ''' </summary>
        Public Sub ImportDataTable(ByVal oTable As DataTable, ByVal bIsFieldNameShown As Boolean, ByVal nFirstRow As Integer, ByVal nFirstColumn As Integer)
            Dim oDateStyle As ICellStyle = oBook.CreateCellStyle
            Dim oRow As IRow
            Dim oCell As ICell
            Dim oVal As Object
            Dim nRow As Integer = nFirstRow
            Dim n As Integer
            Dim n2 As Integer

            oDateStyle.DataFormat = HSSFDataFormat.GetBuiltinFormat("m/d/yy")

            If bIsFieldNameShown Then
                oRow = oSheet.CreateRow(nRow)
                For n = 0 To oTable.Columns.Count - 1
                    oRow.CreateCell(nFirstColumn + n).SetCellValue(oTable.Columns(n).ColumnName)
                Next
                nRow += 1
            End If

            For n2 = 0 To oTable.Rows.Count - 1
                oRow = oSheet.CreateRow(nRow + n2)
                For n = 0 To oTable.Columns.Count - 1
                    oVal = oTable.Rows(n2)(n)
                    If Not IsDBNull(oVal) Then
                        oCell = oRow.CreateCell(nFirstColumn + n)
                        Select Case Type.GetTypeCode(oTable.Columns(n).DataType)
                            Case TypeCode.DateTime
                                oCell.SetCellValue(CDate(oVal))
                                oCell.CellStyle = oDateStyle
                            Case TypeCode.Boolean
                                oCell.SetCellValue(CBool(oVal))
                            Case TypeCode.String, TypeCode.Char, TypeCode.Object
                                oCell.SetCellValue(CStr(oVal))
                            Case Else
                                oCell.SetCellValue(CDbl(oVal))
                        End Select
                    End If
                Next
            Next
        End Sub
    End Class

End Namespace
