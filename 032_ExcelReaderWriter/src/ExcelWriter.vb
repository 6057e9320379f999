Imports System.IO
Imports System.Xml
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

''' <summary>
''' Writes the values of an interaction, exported as XML by the editor (Interaction.ExportXMLMain),
''' to an Excel workbook (.xls). The editor loads this assembly by reflection from the install
''' folder (Interaction.ExportXMLFileAsXLS) and calls: XMLPath, XLSPath, loadXML, NodeList and
''' createXLS. The workbook is written by NPOI, so no Excel program is needed.
''' </summary>
Public Class ExcelWriter

    Private Const CLASSNAME As String = "ExcelWriter"

    ''' <summary>The exported XML file to read.</summary>
    Public Property XMLPath As String
    ''' <summary>The workbook to write.</summary>
    Public Property XLSPath As String
    ''' <summary>The value elements of the exported XML, set by loadXML.</summary>
    Public Property NodeList As XmlNodeList

    Private mstrSheetName As String = "Interaction"

    ''' <summary>
    ''' Reads XMLPath; NodeList gets the value elements under its root, each with an id, an
    ''' optional help and the value as its text. False when the file can't be read.
    ''' </summary>
    Public Function loadXML() As Boolean
        Try
            Dim lxmlDocument As New XmlDocument
            lxmlDocument.Load(XMLPath)
            If lxmlDocument.DocumentElement.HasAttribute("name") Then
                mstrSheetName = lxmlDocument.DocumentElement.GetAttribute("name")
            End If
            NodeList = lxmlDocument.DocumentElement.SelectNodes("*[@id]")
            Return True
        Catch ex As Exception
            Trace.WriteLine(CLASSNAME & ".loadXML: " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes one row per value element to XLSPath: its id, its value and its help, under a
    ''' heading row. False when the workbook can't be written.
    ''' </summary>
    Public Function createXLS(ByVal pobjNodeList As XmlNodeList) As Boolean
        Try
            Dim lobjWorkbook As New HSSFWorkbook
            Dim lobjSheet As ISheet = lobjWorkbook.CreateSheet(NPOI.SS.Util.WorkbookUtil.CreateSafeSheetName(mstrSheetName))
            Dim lobjRow As IRow = lobjSheet.CreateRow(0)
            lobjRow.CreateCell(0).SetCellValue("Name")
            lobjRow.CreateCell(1).SetCellValue("Value")
            lobjRow.CreateCell(2).SetCellValue("Help")
            Dim lintRow As Integer = 1
            For Each lxmlNode As XmlNode In pobjNodeList
                lobjRow = lobjSheet.CreateRow(lintRow)
                lobjRow.CreateCell(0).SetCellValue(lxmlNode.Attributes("id").Value)
                lobjRow.CreateCell(1).SetCellValue(lxmlNode.InnerText)
                If lxmlNode.Attributes("help") IsNot Nothing Then
                    lobjRow.CreateCell(2).SetCellValue(lxmlNode.Attributes("help").Value)
                End If
                lintRow += 1
            Next
            Using lobjStream As New FileStream(XLSPath, FileMode.Create, FileAccess.Write)
                lobjWorkbook.Write(lobjStream)
            End Using
            Return True
        Catch ex As Exception
            Trace.WriteLine(CLASSNAME & ".createXLS: " & ex.Message)
            Return False
        End Try
    End Function

End Class

''' <summary>What the editor asks before it offers the export to a workbook.</summary>
Public Class Utils

    ''' <summary>
    ''' True when a workbook can be written here: the writer needs no Excel program, only its
    ''' workbook library, which is checked by loading it.
    ''' </summary>
    Public Shared Function IsExcelInstalled() As Boolean
        Try
            Return GetType(HSSFWorkbook).Assembly IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
