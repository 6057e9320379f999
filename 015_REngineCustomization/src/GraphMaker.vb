' Loads chart data from an Excel workbook through Office interop, in one of two layouts.
' GetGrapthObject takes its counts from cells B1 and B2 and returns one GraphItem per data row, in
' a dictionary keyed from 0. GetGraphObject measures the table from its first row and column,
' refuses tables above the given bounds, and returns the cells as a string grid, leaving the size
' in RowCount and ColumnCount. Both public functions turn an exception into Nothing, and each read
' starts its own Excel instance and quits it afterwards.
Imports Microsoft.Office
Imports excel = Microsoft.Office.Interop.Excel

Public Class GraphMaker
    Private _RowCount As Integer
    Private _ColumnCount As Integer

    ''' <summary>
    ''' Data rows found by the bounded read, with the header row excluded. It is -1 after an
    ''' exception and is left unchanged when a size limit stops the read.
    ''' </summary>
    Public Property RowCount() As Integer
        Get
            Return _RowCount
        End Get
        Set(ByVal Value As Integer)
            _RowCount = Value
        End Set
    End Property

    ''' <summary>
    ''' Data columns, with the header column excluded. Columns are counted first, so a table refused
    ''' for too many rows still updates this value.
    ''' </summary>
    Public Property ColumnCount() As Integer
        Get
            Return _ColumnCount
        End Get
        Set(ByVal Value As Integer)
            _ColumnCount = Value
        End Set
    End Property
    Public Function GetGrapthObject(ByVal InteractionName As String, ByVal ExcelFilePath As String) As Object
        Try
            Return GetGraphInstance(ExcelFilePath)
        Catch ex As Exception
            Return Nothing
        Finally
        End Try
    End Function
    Public Function GetGraphObject(ByVal InteractionName As String, ByVal ExcelFilePath As String, ByVal MinRows As Int16, ByVal MaxRows As Int16, ByVal MinColumns As Int16, ByVal MaxColumns As Int16) As String(,)

        Try
            Return GetGraphInstance(ExcelFilePath, MinRows, MaxRows, MinColumns, MaxColumns)
        Catch ex As Exception
            Return Nothing
        Finally
        End Try

    End Function
    ''' <summary>
    ''' Reads the active sheet. B1 holds the data-row count and B2 the value-column count. Data
    ''' starts on row 3, with the X label in column A, the Y label in column B and the values after
    ''' them.
    ''' </summary>
    Private Function GetGraphInstance(ByVal ExcelFilePath As String) As Object

        Dim ExcelFileName As String = ExcelFilePath
        Dim Rows, Columns As Integer
        Dim xlApp As New excel.ApplicationClass
        Dim xlBook As excel.Workbook
        Dim xlSheet As excel.Worksheet
        Dim cCount As Integer
        Dim NoOfRows, NoOfColumns As Integer

        NoOfColumns = 0
        cCount = 1
        Rows = 1

        Dim GraphDetails As GraphItem = Nothing
        Dim GraphObject As Dictionary(Of Int16, GraphItem) = Nothing
        Try
            '---Open Workbook --> 0: No Update---'
            xlBook = xlApp.Workbooks.Open(ExcelFileName, 0, True, 5, String.Empty, _
            String.Empty, True, excel.XlPlatform.xlWindows, "\t", False, False, 0, True, 1, 0)

            '---Activate WorkSheet---'
            xlSheet = xlBook.ActiveSheet
            GraphObject = New Dictionary(Of Int16, GraphItem)()
            Dim strAxis As String = CType(xlSheet.Cells(Rows, 1), excel.Range).Text.ToString()
            ' Non-numeric text in B1 or B2 makes this conversion throw, which leads to the message
            ' box and a Nothing result.
            NoOfRows = Convert.ToInt32(CType(xlSheet.Cells(Rows, 2), excel.Range).Text.ToString())
            Rows += 1
            Dim strColumns As String = CType(xlSheet.Cells(Rows, 1), excel.Range).Text.ToString()
            NoOfColumns = Convert.ToInt32(CType(xlSheet.Cells(Rows, 2), excel.Range).Text.ToString())
            Rows += 1

            ' Bounds are inclusive, so NoOfRows rows are read: with B1 = 2, rows 3 and 4 are
            ' read and keyed 0 and 1. Any empty cell aborts the whole read.
            For Rows = 3 To NoOfRows + 2
                GraphDetails = New GraphItem
                ' Two is added for the label columns: with B2 = 3, columns A to E are read and
                ' three values go into List.
                For cCount = 1 To NoOfColumns + 2
                    If String.IsNullOrEmpty(CType(xlSheet.Cells(Rows, cCount), excel.Range).Text.ToString()) Then
                        Throw New Exception
                    Else
                        If cCount = 1 Then
                            GraphDetails.XAxisLabel = CType(xlSheet.Cells(Rows, cCount), excel.Range).Text.ToString()
                        ElseIf cCount = 2 Then
                            GraphDetails.YAxisLabel = CType(xlSheet.Cells(Rows, cCount), excel.Range).Text.ToString()
                        Else
                            GraphDetails.List.Add(CType(xlSheet.Cells(Rows, cCount), excel.Range).Text.ToString())
                        End If
                    End If
                Next
                GraphObject.Add(Rows - 3, GraphDetails)
            Next
        Catch ex As Exception
            GraphObject = Nothing
            MessageBox.Show(My.Resources.Resource.str252)
        Finally
            'Release the COM objects that were declared locally.
            If Not xlApp Is Nothing Then
                xlApp.Quit()
            End If

        End Try

        Return GraphObject
    End Function

    ''' <summary>
    ''' Reads the first worksheet as a grid. Row 1 holds the column headers, column A holds the row
    ''' headers, and A1 may be blank.
    ''' </summary>
    Private Function GetGraphInstance(ByVal ExcelFilePath As String, ByVal MinRows As Int16, ByVal MaxRows As Int16, ByVal MinColumns As Int16, ByVal MaxColumns As Int16) As String(,)

        Dim ExcelFileName As String = ExcelFilePath
        Dim Rows, Columns As Integer
        Dim xlApp As New excel.ApplicationClass
        Dim xlBook As excel.Workbook
        Dim xlSheet As excel.Worksheet
        Dim rCount As Integer = 0
        Dim cCount As Integer = 1
        Rows = 1
        Dim NoOfRows, NoOfColumns As Int16
        Dim streMessage As String = String.Empty
        xlBook = Nothing
        xlSheet = Nothing
        Dim GraphDetails As GraphItem = Nothing
        Dim GraphObject As Dictionary(Of Int16, GraphItem) = Nothing
        Dim GraphObjectOfString As Object(,)
        Try

            '---Open Workbook --> 0: No Update---'
            xlBook = xlApp.Workbooks.Open(ExcelFileName, 0, True, 5, String.Empty, _
            String.Empty, True, excel.XlPlatform.xlWindows, "\t", False, False, 0, True, 1, 0)

            '---Activate WorkSheet---'
            xlSheet = xlBook.Worksheets(1)

            xlSheet = xlSheet
            GraphObject = New Dictionary(Of Int16, GraphItem)()

            Dim CRows As Int16 = 0
            Dim CColumns As Int16 = 0

            ' Get Columns count
            While Not String.IsNullOrEmpty(CType(xlSheet.Cells(Rows, cCount), excel.Range).Text.ToString()) Or (Rows = 1 And cCount = 1)
                cCount += 1
                ' After the increment, cCount - 2 counts the headers seen so far, so with
                ' MaxColumns 2 the third header, D1, stops the read.
                If cCount - 2 > MaxColumns And cCount - 2 >= MinColumns Then
                    streMessage = GetString(235)
                    streMessage = String.Format(streMessage, MinColumns, MaxColumns)
                    MsgBox(streMessage, MsgBoxStyle.Critical, GetString(101))
                    Return Nothing
                End If
            End While


            CColumns = cCount - 2
            Me.ColumnCount = CColumns

            ' Get Rows count
            Rows = 1
            cCount = 1

            ' Counts data rows down column A in the same way: with A2 to A5 filled, Rows stops at
            ' 6 and CRows is 4. The limit test reduces to Rows - 2 > MaxRows.
            While Not String.IsNullOrEmpty(CType(xlSheet.Cells(Rows, cCount), excel.Range).Text.ToString()) Or (Rows = 1 And cCount = 1)
                Rows += 1
                If Rows - 1 > MaxRows + 1 And Rows - 2 >= MinRows Then
                    streMessage = GetString(236)
                    streMessage = String.Format(streMessage, MinRows, MaxRows)
                    MsgBox(streMessage, MsgBoxStyle.Critical, GetString(101))
                    Return Nothing
                End If
            End While
            CRows = Rows - 2
            Me.RowCount = CRows

            ' Copy the graph items into a string array.
            GraphObjectOfString = New String(CRows, CColumns) {}
            Dim strTempValue As String
            For rRowIndex As Integer = 0 To CRows
                For rColumnIndex As Integer = 0 To CColumns
                    strTempValue = CType(xlSheet.Cells(rRowIndex + 1, rColumnIndex + 1), excel.Range).Text.ToString()
                    ' Blank cells are allowed only in row 0 or column 0; an empty data cell
                    ' refuses the whole sheet.
                    If String.IsNullOrEmpty(strTempValue) And (rRowIndex <> 0 And rColumnIndex <> 0) Then
                        streMessage = GetString(237)
                        MsgBox(streMessage, MsgBoxStyle.Critical, GetString(101))
                        Return Nothing
                    Else
                        GraphObjectOfString(rRowIndex, rColumnIndex) = strTempValue
                    End If
                Next
            Next

        Catch ex As Exception
            ' Setting -1 marks the failure with a value that no measured size can take.
            GraphObject = Nothing
            GraphObjectOfString = Nothing
            Me.RowCount = -1
            Me.ColumnCount = -1
            MsgBox(GetString(256), MsgBoxStyle.Critical, GetString(101))
        Finally
            'Release the COM objects that were declared locally.
            If Not xlApp Is Nothing Then
                ' Runs on the early returns as well, since a Return inside Try still passes
                ' through Finally.
                xlApp.Quit()
            End If
        End Try
        Return GraphObjectOfString
    End Function
End Class
