''' <summary>
''' One pack of the licence: its name and version, whether it is activated, and whether it runs in
''' extended (time-limited) mode with the days that are left.
''' </summary>
Public Class Pack

    Private _packName As String = ""
    Private _packVersion As String = ""
    Private _activated As Boolean
    Private _extendedMode As Boolean
    Private _extendedDays As Integer

    Public Sub New()
    End Sub

    Public Sub New(ByVal pstrPackName As String, ByVal pstrPackVersion As String, ByVal pblnActivated As Boolean, ByVal pblnExtendedMode As Boolean, ByVal pintExtendedDays As Integer)
        _packName = pstrPackName
        _packVersion = pstrPackVersion
        _activated = pblnActivated
        _extendedMode = pblnExtendedMode
        _extendedDays = pintExtendedDays
    End Sub

    Public Property PackName() As String
        Get
            Return _packName
        End Get
        Set(ByVal value As String)
            _packName = value
        End Set
    End Property

    Public Property PackVersion() As String
        Get
            Return _packVersion
        End Get
        Set(ByVal value As String)
            _packVersion = value
        End Set
    End Property

    Public Property Activated() As Boolean
        Get
            Return _activated
        End Get
        Set(ByVal value As Boolean)
            _activated = value
        End Set
    End Property

    Public Property ExtendedMode() As Boolean
        Get
            Return _extendedMode
        End Get
        Set(ByVal value As Boolean)
            _extendedMode = value
        End Set
    End Property

    ''' <summary>Days left of the extended period (zero or less once it has run out).</summary>
    Public Property ExtendedDays() As Integer
        Get
            Return _extendedDays
        End Get
        Set(ByVal value As Integer)
            _extendedDays = value
        End Set
    End Property

End Class
