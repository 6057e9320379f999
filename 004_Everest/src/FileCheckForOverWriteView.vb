' Shows the FileCheckForOverWrite dialog for a list of file paths and then takes back whatever
' list the dialog holds when it closes. Load must create the dialog before Show. Show disposes the
' dialog, so each Show needs a fresh Load.
Imports FusionExceptionHandler.MainClass
Public Class FileCheckForOverWriteView
    Private Const CLASSNAME As String = "FileCheckForOverWriteView"

    Private _FileCheckForOverWriteObject As FileCheckForOverWrite


    Private _FileList As ArrayList
  
    Public Property FileList() As ArrayList
        Get
            Return _FileList
        End Get
        Set(ByVal value As ArrayList)
            _FileList = value
        End Set
    End Property


    Public Function Load()
        Try
            _FileCheckForOverWriteObject = New FileCheckForOverWrite
        Catch ex As Exception
            LogException(ex, "FileCheckForOverWriteView.Load")
        End Try
    End Function
    Public Function Show()
        Try
            Dim iloop As Integer
            iloop = Len("\A\")
            _FileCheckForOverWriteObject.FileList = _FileList
            ' Only the first entry is shown. A trailing "\A\" is matched case-insensitively and
            ' cut off for display: "C:\Out\A\" ends in the three characters "\A\", so the label
            ' reads "C:\Out". An empty list, or a first entry shorter than three characters,
            ' throws here and is logged.
            If StrComp(_FileList(0).Substring(_FileList(0).Length - iloop, iloop), "\A\", CompareMethod.Text) = 0 Then
                Dim FileName As String
                FileName = _FileList(0)
                FileName = FileName.Remove((FileName.Length - iloop), iloop)
                _FileCheckForOverWriteObject.lblMessage.Text = FileName
            Else
                _FileCheckForOverWriteObject.lblMessage.Text = _FileList(0)
            End If
            _FileCheckForOverWriteObject.ShowDialog()
            ' The list is read back after the dialog closes, so whatever the dialog left in
            ' FileList replaces the caller's list.
            _FileList = _FileCheckForOverWriteObject.FileList
            _FileCheckForOverWriteObject.Dispose()

        Catch ex As Exception
            LogException(ex, "FileCheckForOverWriteView.Show")
        End Try
    End Function

End Class
