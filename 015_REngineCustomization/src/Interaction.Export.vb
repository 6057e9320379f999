' Exports the interaction's data to a file the user picks, either as XML or as an Excel workbook.
' For XML, the chosen path goes straight to ExportXMLMain, which hands this object to an
' InteractionInterface to write the file, and the result is then reported. For Excel, an
' ExcelReaderWriter assembly in the install folder is loaded by reflection, first to check that
' Excel is present and later to convert XML to XLS. The Excel export opens frmExport modally, and
' StartExcelWorker runs the conversion on a BackgroundWorker. The worker leaves its outcome in
' _xlsExportResult and _xlsExportFileName, which the completion handler reads to report back and
' raise WorkerCompleted.
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Reflection
Imports REngineCustomization.Utils
Imports REngineInteractionManager
Imports EngineConstants = REngineInteractionManager.Constants
Imports System.ComponentModel
Imports Microsoft.Office.Interop

Partial Public Class Interaction
    Implements ICloneable



    ''' <summary>
    ''' for exporting the interactivity data in an Xls or Xml file.
    ''' </summary>
    Public Sub ExportInteractivity(ByVal fileType As ExportFileType)
        Try
            Dim filename As String = String.Empty
            Dim result As Boolean
            Dim xlsExportFileName As String = String.Empty
            Dim saveDialog As New SaveFileDialog
            saveDialog.AddExtension = True
            saveDialog.RestoreDirectory = True
            ' Both the folder and the suggested file name start two folder levels up from
            ' mstrXmlSource. For example, C:\data\proj\content\a.xml gives the folder C:\data\proj
            ' and the suggested name C:\data\proj\a.xml.
            saveDialog.InitialDirectory = System.IO.Path.GetDirectoryName(System.IO.Path.GetDirectoryName(mstrXmlSource))
            Select Case fileType
                Case ExportFileType.XML
                    saveDialog.Filter = "XML File (*.xml)|*.xml"
                    saveDialog.DefaultExt = ".xml"
                    saveDialog.FileName = System.IO.Path.GetDirectoryName(System.IO.Path.GetDirectoryName(mstrXmlSource)) + "\" + System.IO.Path.GetFileNameWithoutExtension(mstrXmlSource) + ".xml"
                    If saveDialog.ShowDialog() = DialogResult.OK Then
                        filename = saveDialog.FileName
                        ' The extension check ignores case and surrounding spaces, so a name
                        ' ending ".XML" is accepted. A name with any other extension is rejected
                        ' with an error and nothing is written.
                        If (System.IO.Path.GetExtension(filename).ToLower().Trim().Equals(".xml")) Then
                            result = Me.ExportXMLMain(filename)
                            ShowCompletionMessage(filename, result)
                        Else

                            MessageBox.Show(GetString("EXPORT_FILE_EXTENSION"), GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End If
                Case ExportFileType.XLS
                    ' When Excel is not detected, the user only sees a message and no dialog is
                    ' opened.
                    If (IsExcelInstalled()) Then
                        Application.DoEvents()
                        saveDialog.Filter = "Excel File (*.xls)|*.xls"
                        saveDialog.DefaultExt = ".xls"
                        saveDialog.FileName = System.IO.Path.GetDirectoryName(System.IO.Path.GetDirectoryName(mstrXmlSource)) + "\" + System.IO.Path.GetFileNameWithoutExtension(mstrXmlSource) + ".xls"
                        If saveDialog.ShowDialog() = DialogResult.OK Then
                            filename = saveDialog.FileName
                            ' The bare file name is kept in OnlyFilename before the export starts.
                            OnlyFilename = System.IO.Path.GetFileName(saveDialog.FileName)
                            If System.IO.Path.GetExtension(filename).ToLower().Trim().Equals(".xls") Then
                                ' This call blocks until the modal export form closes.
                                StartExcelExport(filename)
                                Application.DoEvents()
                            Else
                                MessageBox.Show(GetString("EXPORT_FILE_EXTENSION_XLS"), GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If

                        End If
                    Else
                        MessageBox.Show(GetString("EXCEL_AVAILABILITY"), GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
            End Select
        Catch ex As Exception
            Utils.LogException(ex, "Interaction.ExportInteractivity")
        End Try
    End Sub
    ''' <summary>
    ''' Returns False without creating anything when the name is null or empty, and also when saving
    ''' throws, since the exception is logged here. A new InteractionInterface is built on every
    ''' call and bound to this object.
    ''' </summary>
    Public Function ExportXMLMain(ByVal xmlFilename As String) As Boolean
        Dim xmlResult As Boolean = False
        Try
            If (Not String.IsNullOrEmpty(xmlFilename)) Then
                lusrInteractionInterface = New InteractionInterface()
                lusrInteractionInterface.InteractionObject = Me
                xmlResult = lusrInteractionInterface.SaveXMLForPreview(xmlFilename)
            End If
        Catch ex As Exception
            Utils.LogException(ex, "Interaction.ExportXMLMain")
        End Try
        Return xmlResult
    End Function


    ''' <summary>
    ''' Returns False with no message when the DLL is missing from the install folder. The
    ''' ExcelWriter is used through late binding, so a member it lacks raises an exception at run
    ''' time, which is logged here and also gives False.
    ''' </summary>
    Public Function ExportXMLFileAsXLS(ByVal xmlFilename As String, ByVal xlsFilename As String) As Boolean
        Dim xlsResult As Boolean = False
        Dim dllPath As String = String.Empty
        Try
            dllPath = System.IO.Path.Combine(INIManager.ApplicationInstallPath, "ExcelReaderWriter.dll")
            If (File.Exists(dllPath)) Then
                Dim xlsDLL As System.Reflection.Assembly = System.Reflection.Assembly.LoadFile(dllPath)
                Dim obj As Object = xlsDLL.CreateInstance("ExcelReaderWriter.ExcelWriter")
                obj.XMLPath = xmlFilename
                obj.XLSPath = xlsFilename
                ' The XML must load first, because createXLS takes the NodeList that loadXML
                ' fills.
                If obj.loadXML() Then
                    Dim NodeListObject As Object = obj.NodeList
                    If obj.createXLS(NodeListObject) Then
                        xlsResult = True
                    Else
                        MessageBox.Show(GetString("WRITE_XLS_ERROR"), GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                Else
                    MessageBox.Show(GetString("LOAD_XML_ERROR"), GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Catch ex As Exception
            Utils.LogException(ex, "Interaction.ExportXMLFileAsXLS")
        End Try
        Return xlsResult
    End Function

    Public Sub ShowCompletionMessage(ByVal prmsFileName As String, ByVal result As Boolean)
        If result Then
            MessageBox.Show(GetString("EXPORTED") + " " + prmsFileName, GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show(GetString("EXPORT_FAILURE"), GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when the DLL exists and its static Utils.IsExcelInstalled reports True. A
    ''' load or invoke failure gives False. When the DLL is missing, the function ends without a
    ''' Return and so yields the default value, False.
    ''' </summary>
    Public Function IsExcelInstalled() As Boolean
        Dim xlsDLL As System.Reflection.Assembly = Nothing
        Dim dllPath As String = String.Empty
        Dim obj As Object = Nothing
        Dim XlsReaderUtils As Type
        Dim excelInstalled As Boolean = False
        dllPath = System.IO.Path.Combine(INIManager.ApplicationInstallPath, "ExcelReaderWriter.dll")
        If (File.Exists(dllPath)) Then
            Try
                xlsDLL = System.Reflection.Assembly.LoadFile(dllPath)
                XlsReaderUtils = xlsDLL.GetType("ExcelReaderWriter.Utils")
                excelInstalled = XlsReaderUtils.InvokeMember("IsExcelInstalled", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.InvokeMethod, Nothing, Nothing, Nothing)
            Catch ex As Exception
                Return False
            End Try
            Return excelInstalled
        End If
    End Function
#Region "Excel Export"
    Public Event WorkerCompleted As System.EventHandler
    Public Sub StartExcelExport(ByVal prmsFilename As String)
        _frmExport = New frmExport()
        _frmExport.Filename = prmsFilename
        _frmExport.ObjInteraction = Me
        _frmExport.ShowDialog()
    End Sub
    ''' <summary>
    ''' Queues the export with the file name as the worker argument and returns at once, without
    ''' waiting for the result.
    ''' </summary>
    Public Function StartExcelWorker(ByVal prmsFilename As String) As Boolean
        worker = New BackgroundWorker()
        AddHandler worker.DoWork, AddressOf worker_DoWork
        AddHandler worker.RunWorkerCompleted, AddressOf worker_RunWorkerCompleted
        worker.RunWorkerAsync(prmsFilename)
    End Function
    ''' <summary>
    ''' Runs on the worker thread. The intermediate XML goes to a fixed name in the same
    ''' two-levels-up folder, so two concurrent exports from that folder would share the file. The
    ''' file is deleted on both the success and the failure path.
    ''' </summary>
    Private Sub worker_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs)
        Dim intermediateXMLFilename As String = Nothing
        Dim xlsFileName As String = CType(e.Argument, String)
        Dim result As Boolean = False
        intermediateXMLFilename = System.IO.Path.GetDirectoryName(System.IO.Path.GetDirectoryName(mstrXmlSource)) + "\tempIntermediateXML.xml"
        If Me.ExportXMLMain(intermediateXMLFilename) Then
            Application.DoEvents()
            result = Me.ExportXMLFileAsXLS(intermediateXMLFilename, xlsFileName)
            ' These fields are the only way the result reaches worker_RunWorkerCompleted, so they
            ' must be set before this method returns.
            _xlsExportResult = result
            _xlsExportFileName = xlsFileName
            If Not (_frmExport Is Nothing) Then
                ' Invoke runs CloseExportForm on the form's own thread, which ends its ShowDialog
                ' loop and lets StartExcelExport return.
                _frmExport.Invoke(New MethodInvoker(AddressOf CloseExportForm))
            End If
        Else
            _xlsExportResult = False
            _xlsExportFileName = xlsFileName
            MessageBox.Show(GetString("WRITE_XML_XLS_ERROR"), GetString(101), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        If File.Exists(intermediateXMLFilename) Then
            File.Delete(intermediateXMLFilename)
        End If
    End Sub
    ''' <summary>
    ''' CloseExportForm is called again here. On the success path it does nothing, because the field
    ''' was already cleared, but on the failure path it is what closes the form.
    ''' </summary>
    Private Sub worker_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)
        CloseExportForm()
        ShowCompletionMessage(_xlsExportFileName, _xlsExportResult)
        Application.DoEvents()
        RaiseEvent WorkerCompleted(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Clearing the field after closing lets repeated calls do nothing, so it is harmless that both
    ''' the worker and the completion handler call this.
    ''' </summary>
    Private Sub CloseExportForm()
        If Not (_frmExport Is Nothing) Then
            _frmExport.Size = New Size(0, 0)
            ' Closed, not disposed: the form is still in its modal loop here, and under Mono a form
            ' disposed there hangs the completion message that follows (the collector frees it).
            _frmExport.Close()
            _frmExport = Nothing
        End If
    End Sub

#End Region
    ''' <summary>
    ''' Fills PackVersion instead of returning a value, so the function's own result is the default
    ''' Nothing.
    ''' </summary>
    Public Function FindPackVersion() As String
        Dim packList As Object = Nothing
        Dim arrversion As String()
        Dim Version As String

        If InteractionPack.ToString().ToLower() = "it pack" Then
            arrversion = INIManager.Version.ToString.Split(".")
            Version = arrversion(0) + "." + arrversion(1)
            PackVersion = Version
        Else
            ' The pack list is walked with late binding, and the name match is case-sensitive.
            ' When several packs match, the last one wins.
            For Each packList In LicenseObject.PackList
                If packList.PackName.ToString().Equals(InteractionPack) Then
                    PackVersion = packList.PackVersion
                End If
            Next
        End If

    End Function
End Class
