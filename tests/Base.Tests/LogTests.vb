Imports System.IO
Imports System.Windows.Forms
Imports FusionExceptionHandler
Imports Xunit

Public Class LogTests
    <Fact>
    Public Sub LogExceptionWritesWhereTheSettingsSay()
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(strFolder)
        ' ExceptionHandler takes its settings from ExcepSettings.xml in the application's startup
        ' folder, so the test writes the file there and points LogFilePath at a fresh temporary
        ' folder.
        Dim strSettings As String = Path.Combine(Application.StartupPath, "ExcepSettings.xml")
        File.WriteAllText(strSettings, "<ExceptionSettings><Settings type=""DetailedLog"" value=""True""/>" &
                          "<Settings type=""LogFilePath"" value=""" & strFolder & """/></ExceptionSettings>")
        Try
            Call New ExceptionHandler().LogException(New IOException("disk gone"), "Test_ErrorLog.txt", "LogTests.Source", "")
        Finally
            ' The file is removed even if logging throws, so the loggers made by other tests do
            ' not read these settings.
            File.Delete(strSettings)
        End Try
        ' The log's file name is the second argument of LogException, and the file is placed in
        ' the LogFilePath folder.
        Dim strLog As String = File.ReadAllText(Path.Combine(strFolder, "Test_ErrorLog.txt"))
        Assert.Contains("Source :LogTests.Source", strLog)
        Assert.Contains("Message: disk gone", strLog)
        Directory.Delete(strFolder, True)
    End Sub
End Class
