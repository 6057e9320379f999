Option Explicit On

Imports System.IO

' STAND-IN: the single-file (SFO) publisher. The real one drives the Flash authoring tool to
' compile the interaction's movie, its definition file and its media into one .swf; that tool
' is a host program this project cannot have. This stand-in takes the same inputs and writes
' the movie itself to PublishPath, so the callers' success test (the .swf exists) and the pages
' they write beside it work; nothing is embedded into the movie.
Namespace SFOUtility

    Public Class SFOManager

        Public Property IDXPath As String
        Public Property PicsPath As String
        Public Property WavesPath As String
        Public Property VideoPath As String
        Public Property FlashPath As String
        Public Property PublishPath As String
        Public Property ImagesCollection As ArrayList
        Public Property SoundsCollection As ArrayList
        Public Property VideosCollection As ArrayList

        ''' <summary>
        ''' Writes the movie at FlashPath to PublishPath. A missing movie or definition file
        ''' writes nothing, which the callers report as a failed publish.
        ''' </summary>
        Public Sub Publish(ByVal pstrApplicationName As String)
            If File.Exists(FlashPath) AndAlso File.Exists(IDXPath) Then
                File.Copy(FlashPath, PublishPath, True)
            End If
        End Sub

    End Class

End Namespace
