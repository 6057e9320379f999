' Exposes the main form's recent-file list, font name and size, search text and a font dictionary
' shared across instances as properties over backing fields, beside the panels and label whose
' events the form handles. Values pass through unchanged except search text, which is converted to
' a string on assignment.
Imports System.Windows.Forms.ToolStrip


Partial Public Class EverestMain
    Inherits System.Windows.Forms.Form

    Public WithEvents ToolStripPanel1 As System.Windows.Forms.ToolStripPanel
    Public WithEvents pnlDCContainer As System.Windows.Forms.Panel
    Public WithEvents pnlUpdateScreen As System.Windows.Forms.Panel
    Public WithEvents panExplorer As System.Windows.Forms.Panel
    Public WithEvents pnltooltip As System.Windows.Forms.Panel
    Public WithEvents lblToolTipText As System.Windows.Forms.Label


#Region "PropertySets"

    ''' <summary>
    ''' Shared, so every instance of the form reads and replaces the same dictionary.
    ''' </summary>
    Public Shared _GlobalFontObjects As New Dictionary(Of String, String)

    Public Property RecentFileList() As ArrayList
        Get
            Return _Recentlist
        End Get
        Set(ByVal value As ArrayList)
            _Recentlist = value
        End Set
    End Property

    Public Property TextFontName() As String
        Get
            Return _FontName
        End Get
        Set(ByVal Value As String)
            _FontName = Value
        End Set
    End Property
    ''' <summary>
    ''' Size is stored as text and is not validated on assignment.
    ''' </summary>
    Public Property TextFontSize() As String
        Get

            Return _Fontsize
        End Get
        Set(ByVal Value As String)
            _Fontsize = Value
        End Set
    End Property

    Public Shared Property GlobalFontObjects() As Dictionary(Of String, String)
        Get
            Return _GlobalFontObjects
        End Get
        Set(ByVal value As Dictionary(Of String, String))
            _GlobalFontObjects = value
        End Set
    End Property

    Public Property SearchString() As Object
        Get
            Return _searchString
        End Get
        Set(ByVal value As Object)
            ' A value CStr cannot convert throws InvalidCastException here, on assignment, not
            ' when read.
            _searchString = CStr(value)
        End Set
    End Property

#End Region

  
End Class
