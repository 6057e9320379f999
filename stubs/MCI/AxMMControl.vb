' Stand-in for AxMCI.AxMMControl, the Windows multimedia (MCI) control that frmObjectAttachment
' uses to preview a sound: a device, not rebuilt here. It keeps the file name and the last
' command it was given and plays nothing. Only the members that 015 calls.
Imports System.Windows.Forms

Namespace Global.AxMCI

    Public Class AxMMControl
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Private mstrCommand As String = ""

        ''' <summary>The last MCI command given ("Open", "Play", "Stop", "Close", ...).</summary>
        Public Property Command() As String
            Get
                Return mstrCommand
            End Get
            Set(ByVal value As String)
                mstrCommand = value
            End Set
        End Property

        ''' <summary>The file to open, and the device and the modes it is opened with (Utils.ShowPreview sets them); kept.</summary>
        Public Property FileName() As String = ""
        Public Property DeviceType() As String = ""
        Public Property Notify() As Boolean
        Public Property Wait() As Boolean
        Public Property Shareable() As Boolean

        ''' <summary>The saved ActiveX state from the form's resources; kept, not used.</summary>
        Public Property OcxState() As AxHost.State

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
