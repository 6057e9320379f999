' Converts an HTML string to RTF through Word automation, with every file placed in a folder under
' the common application data path. ConvertHTMLtoRTF writes the HTML to the source file, opens it
' in a Word instance shared by all objects, saves it as RTF to the destination file and returns a
' read stream on that file. Callers set srcFileName and destFileName before converting. They
' should call closeStream before deleteFile, and call DestroyWordObject to end the shared Word
' process.
Imports System.IO
Imports Microsoft.Office.Interop

Public Class HTMLtoRTF  
    Private _streamObject As Stream
    Private _srcFileName As String
    Private _destFileName As String
    ''' <summary>
    ''' Both the source and destination names are combined with this folder, so they are treated as
    ''' names relative to it.
    ''' </summary>
    Private appDataPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\" & Utils.INIManager.ApplicationName
    ''' <summary>
    ''' The Word instance and its Documents collection are shared by every HTMLtoRTF object;
    ''' initWord records whether they have been created yet.
    ''' </summary>
    Private Shared input As Word.ApplicationClass = Nothing
    Private Shared inputDocuments As Word.Documents = Nothing
    Private Shared initWord As Boolean = False

    Public Property srcFileName() As String
        Get
            Return _srcFileName
        End Get
        Set(ByVal Value As String)
            _srcFileName = Value
        End Set
    End Property
    Public Property destFileName() As String
        Get
            Return _destFileName
        End Get
        Set(ByVal Value As String)
            _destFileName = Value
        End Set
    End Property
    ''' <summary>
    ''' Releases the stream returned by ConvertHTMLtoRTF. File.OpenRead shares the file only for
    ''' reading, so deleting the RTF fails while this stream is open.
    ''' </summary>
    Public Sub closeStream()
        If (Not _streamObject Is Nothing) Then
            _streamObject.Close()
            _streamObject = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Does nothing if the destination file does not exist.
    ''' </summary>
    Public Sub deleteFile()
        Dim pathString As String = System.IO.Path.Combine(appDataPath, destFileName)

        If System.IO.File.Exists(pathString) = True Then
            System.IO.File.Delete(pathString)
        End If
    End Sub
    ''' <summary>
    ''' Probes with a separate, throwaway Word instance rather than the shared one. Finally quits
    ''' and releases it whether or not creation succeeded, and any exception gives False.
    ''' </summary>
    Public Shared Function IsWordInstalled() As Boolean
        Dim wordApplication As Word.ApplicationClass = Nothing
        Try
            ' try to start Word
            wordApplication = New Word.ApplicationClass()
            Return (wordApplication IsNot Nothing)
        Catch ex As Exception
            ' cannot get Word application
            Return False
        Finally
            If (wordApplication IsNot Nothing) Then
                wordApplication.Quit()
                Runtime.InteropServices.Marshal.FinalReleaseComObject(wordApplication)
                wordApplication = Nothing
            End If
            GC.Collect()
        End Try
    End Function
    ''' <summary>
    ''' If the HTML cannot be written, the error is logged and Nothing is returned before Word is
    ''' touched. On success, the returned stream is also kept in _streamObject until closeStream.
    ''' </summary>
    Public Function ConvertHTMLtoRTF(ByVal htmlString As String) As Stream  ' htmlString as source string contains html string
        Dim doc As Word.Document = Nothing
        Dim missing As Object = System.Reflection.Missing.Value
        Dim format As Object = Word.WdSaveFormat.wdFormatRTF
        Dim saveChange As Object = Word.WdSaveOptions.wdSaveChanges
        Dim pathString As String
        Dim templates As Object
        Dim docClosed As Boolean = False

        Try
            pathString = System.IO.Path.Combine(appDataPath, _srcFileName)
            ' Encoding.Unicode writes UTF-16 with a byte order mark, and False overwrites any
            ' earlier source file.
            Using objWriter As New System.IO.StreamWriter(pathString, False, System.Text.Encoding.Unicode)
                objWriter.Write(htmlString)
            End Using
        Catch ex As Exception
            Utils.LogException(ex, "HTMLtoTRF.ConvertHTMLtoRTF")
            Return Nothing
        End Try

        Try
            pathString = System.IO.Path.Combine(appDataPath, _srcFileName)
            initWordInstance()
            templates = pathString
            ' Missing.Value is passed for every optional parameter so that Word applies its
            ' defaults.
            doc = inputDocuments.Open(templates, missing, missing, missing, missing, missing, missing, missing, missing, missing, missing, missing, missing, missing, missing, missing)

            pathString = System.IO.Path.Combine(appDataPath, _destFileName)
            templates = pathString
            doc.SaveAs(templates, format, missing, missing, missing, missing, missing, missing, missing, missing, missing, missing, missing, missing, missing, missing)
            doc.Close(saveChange, missing, missing)
            ' Prevents the error path from closing an already closed document.
            docClosed = True

            pathString = System.IO.Path.Combine(appDataPath, _srcFileName)
            ' The HTML file is deleted only after a successful save; on failure it stays on disk.
            System.IO.File.Delete(pathString)

            pathString = System.IO.Path.Combine(appDataPath, _destFileName)
            _streamObject = IO.File.OpenRead(pathString)
            Return _streamObject

        Catch ex As Exception
            Utils.LogException(ex, "HTMLtoTRF.ConvertHTMLtoRTF")
            ' A document that was opened but not closed is closed without saving, so Word is not
            ' left holding it.
            If (doc IsNot Nothing AndAlso Not docClosed) Then
                Try
                    Dim noSave As Object = Word.WdSaveOptions.wdDoNotSaveChanges
                    doc.Close(noSave, missing, missing)
                Catch closeEx As Exception
                    Utils.LogException(closeEx, "HTMLtoTRF.ConvertHTMLtoRTF")
                End Try
            End If
            Return Nothing
        Finally
            ' Runs on both success and failure to release the document reference; the shared Word
            ' instance keeps running.
            FreeComResource(doc)
            GC.Collect()
        End Try

    End Function
    Public Shared Function FreeComResource(ByVal resource As Object)
        If (Not (resource Is Nothing)) Then
            System.Runtime.InteropServices.Marshal.FinalReleaseComObject(resource)
            resource = Nothing
        End If

        Return Nothing
    End Function
    ''' <summary>
    ''' Creates the shared Word instance on the first call only, and later calls reuse it.
    ''' </summary>
    Private Function initWordInstance()
        If (Not initWord) Then
            input = New Word.ApplicationClass
            inputDocuments = input.Documents
            initWord = True
        End If

        Return Nothing
    End Function
    ''' <summary>
    ''' Discards unsaved changes and releases the Documents collection before the application.
    ''' Resetting initWord makes the next conversion start a new instance, and errors are only
    ''' logged.
    ''' </summary>
    Public Shared Sub DestroyWordObject()
        Dim saveChange As Object, missing As Object

        saveChange = Word.WdSaveOptions.wdDoNotSaveChanges
        missing = System.Reflection.Missing.Value

        Try
            FreeComResource(inputDocuments)
            input.Quit(saveChange, missing, missing)
            FreeComResource(input)
            initWord = False
            GC.Collect()
        Catch ex As Exception
            Utils.LogException(ex, "HTMLtoTRF.DestroyWordObject")
        Finally

        End Try
    End Sub
End Class
