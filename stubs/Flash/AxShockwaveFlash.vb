' STAND-IN: replaces the Flash player ActiveX control (AxShockwaveFlashObjects.AxShockwaveFlash),
' a renderer that is not available here. It plays nothing: it keeps the members the forms set and
' call, shows a movie that is a picture file (the sample images), and otherwise the movie's name.
Imports System.ComponentModel
Imports System.IO

Public Class _IShockwaveFlashEvents_FSCommandEvent
    Public command As String
    Public args As String

    Public Sub New(ByVal command As String, ByVal args As String)
        Me.command = command
        Me.args = args
    End Sub
End Class

Public Delegate Sub _IShockwaveFlashEvents_FSCommandEventHandler(ByVal sender As Object, ByVal e As _IShockwaveFlashEvents_FSCommandEvent)

Public Class AxShockwaveFlash
    Inherits Control
    Implements ISupportInitialize

    Private mstrMovie As String = ""
    Private mobjPicture As Image
    Private ReadOnly mdicVariables As New Dictionary(Of String, String)

    ''' <summary>Raised by a movie through fscommand; a stand-in movie sends none.</summary>
    Public Event FSCommand As _IShockwaveFlashEvents_FSCommandEventHandler

    Public Property OcxState As AxHost.State
    Public Property ScaleMode As Integer
    Public Property CtlScale As String
    Public Property [Loop] As Boolean = True
    Public Property Playing As Boolean

    Public Property Movie() As String
        Get
            Return mstrMovie
        End Get
        Set(ByVal value As String)
            mstrMovie = If(value, "")
            mobjPicture = Nothing
            Try
                If {".jpg", ".jpeg", ".png", ".gif", ".bmp"}.Contains(Path.GetExtension(mstrMovie.Trim()).ToLower()) AndAlso File.Exists(mstrMovie) Then
                    mobjPicture = Image.FromStream(New MemoryStream(File.ReadAllBytes(mstrMovie)))
                End If
            Catch ex As Exception
                mobjPicture = Nothing
            End Try
            Playing = mstrMovie.Trim() <> ""
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' This stub keeps variables in its own dictionary, so they never reach a movie; the Flash
    ''' control passes SetVariable and GetVariable to the loaded movie.
    ''' </summary>
    Public Sub SetVariable(ByVal name As String, ByVal value As String)
        mdicVariables(name) = value
    End Sub

    Public Function GetVariable(ByVal name As String) As String
        Dim strValue As String = ""
        mdicVariables.TryGetValue(name, strValue)
        Return strValue
    End Function

    Public Sub Play()
        Playing = True
    End Sub

    Public Sub [Stop]()
        Playing = False
    End Sub

    ''' <summary>
    ''' Does nothing in this stub; the Flash control's Rewind goes back to the movie's first frame.
    ''' </summary>
    Public Sub Rewind()
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        If mobjPicture IsNot Nothing Then
            e.Graphics.DrawImage(mobjPicture, ClientRectangle)
        ElseIf mstrMovie.Trim() <> "" Then
            TextRenderer.DrawText(e.Graphics, Path.GetFileName(mstrMovie.Replace("\", "/")), Font, ClientRectangle, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak)
        End If
    End Sub

End Class
