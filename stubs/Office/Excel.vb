' Replacement for the part of Microsoft.Office.Interop.Excel that GraphMaker uses to read a
' workbook: Open, the active or first sheet, and the shown text of a cell. The workbook is read
' with NPOI (.xls and .xlsx) instead of a running Excel. Only the members that 015 calls.
Imports NPOI.SS.UserModel

Namespace Global.Microsoft.Office.Interop.Excel

    Public Enum XlPlatform
        xlMacintosh = 1
        xlWindows = 2
        xlMSDOS = 3
    End Enum

    Public Class ApplicationClass
        Private ReadOnly mobjWorkbooks As New Workbooks

        Public ReadOnly Property Workbooks() As Workbooks
            Get
                Return mobjWorkbooks
            End Get
        End Property

        Public Sub Quit()
        End Sub
    End Class

    Public Class Workbooks
        ''' <summary>Opens the file read-only; the other arguments of Excel's Open are not needed.</summary>
        Public Function Open(ByVal Filename As String, ParamArray args() As Object) As Workbook
            Using lobjStream As New System.IO.FileStream(Filename, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                Return New Workbook(WorkbookFactory.Create(lobjStream))
            End Using
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly mobjBook As IWorkbook

        Friend Sub New(ByVal pobjBook As IWorkbook)
            mobjBook = pobjBook
        End Sub

        Public ReadOnly Property ActiveSheet() As Object
            Get
                Return New Worksheet(mobjBook.GetSheetAt(mobjBook.ActiveSheetIndex))
            End Get
        End Property

        ''' <summary>Sheets are numbered from 1, as in Excel.</summary>
        Public ReadOnly Property Worksheets(ByVal Index As Integer) As Object
            Get
                Return New Worksheet(mobjBook.GetSheetAt(Index - 1))
            End Get
        End Property
    End Class

    Public Class Worksheet
        Private ReadOnly mobjSheet As ISheet

        Friend Sub New(ByVal pobjSheet As ISheet)
            mobjSheet = pobjSheet
        End Sub

        ''' <summary>Rows and columns are numbered from 1, as in Excel.</summary>
        Public ReadOnly Property Cells(ByVal RowIndex As Integer, ByVal ColumnIndex As Integer) As Object
            Get
                Dim lobjRow As IRow = mobjSheet.GetRow(RowIndex - 1)
                Dim lobjCell As ICell = Nothing
                If lobjRow IsNot Nothing Then lobjCell = lobjRow.GetCell(ColumnIndex - 1)
                Return New Range(lobjCell)
            End Get
        End Property
    End Class

    Public Class Range
        Private ReadOnly mobjCell As ICell

        Friend Sub New(ByVal pobjCell As ICell)
            mobjCell = pobjCell
        End Sub

        ''' <summary>The cell's value as shown (formatted); "" for an empty cell.</summary>
        Public ReadOnly Property Text() As Object
            Get
                If mobjCell Is Nothing Then Return ""
                Return New DataFormatter().FormatCellValue(mobjCell)
            End Get
        End Property
    End Class

End Namespace
