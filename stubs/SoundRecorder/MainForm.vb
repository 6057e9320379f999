' Plain stand-in for the sound recorder that frmObjectAttachment loads by path (cswavrec.dll): the
' recorder form and its handler, found by their names. There is no recording device here, so the
' form says so and closes with Cancel, and the handler's list of recorded files stays empty.

Public Class MainForm
    Inherits Form

    Public Sub New()
        Dim lblMessage As New Label With {.Text = "No sound recording device is available on this computer.", .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}
        Dim btnClose As New Button With {.Text = "Close", .DialogResult = DialogResult.Cancel, .Dock = DockStyle.Bottom}
        Text = "Sound Recorder"
        Size = New Size(360, 140)
        Controls.Add(lblMessage)
        Controls.Add(btnClose)
        CancelButton = btnClose
    End Sub
End Class

Public Class MainFormHandler
    ''' <summary>The files recorded in this session; none are, without a device.</summary>
    Public Shared _fileNames As New ArrayList
End Class
