' Exposes the editor form's file name and cropped file name as read-write properties over private
' fields. The constructor builds the designer components, then loads an icon named after the
' application from its install folder.
Imports System.Drawing.imaging
Imports System.IO

Partial Public Class frmImageEditor
    Inherits System.Windows.Forms.Form

    Public Property FileName() As String
        Get
            Return msFileName
        End Get
        Set(ByVal Value As String)
            msFileName = Value
        End Set
    End Property

    Public Property CroppedFileName() As String
        Get
            Return mstcroppedFileName
        End Get
        Set(ByVal Value As String)
            mstcroppedFileName = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' If the icon file is missing or unreadable, the exception is logged under the
        ' constructor's name and the form still opens with its existing icon.
        Try
            Dim sImagePath As String
            With Utils.INIManager
                sImagePath = .ApplicationInstallPath
                Dim iconPath As String = .ApplicationName + ".ico"
                Me.Icon = New System.Drawing.Icon(System.IO.Path.Combine(sImagePath, iconPath))
            End With
        Catch ex As System.Exception
            Utils.LogException(ex, "frmImageEditor.New()")
        End Try
    End Sub

    Private _mouseDown As Boolean = False

End Class
