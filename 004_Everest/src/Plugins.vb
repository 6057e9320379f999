''' <summary>
''' Holds one plugin's description as four independent values: a name, a location, a configured flag
''' and a signed value kept as a string rather than a Boolean. It has no behaviour of its own. Each
''' property only reads or writes its backing field, and no value is checked.
''' </summary>
Public Class Plugins

#Region "Plugins's Data Members"
    Private _name As String
    Private _location As String
    Private _configured As Boolean
    Private _signed As String
#End Region

#Region "Plugins's Properties"
    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            _name = Value
        End Set
    End Property

    Public Property Location() As String
        Get
            Return _location
        End Get
        Set(ByVal Value As String)
            _location = Value
        End Set
    End Property

    Public Property IsConfigured() As Boolean
        Get
            Return _configured
        End Get
        Set(ByVal Value As Boolean)
            _configured = Value
        End Set
    End Property

    Public Property Signed() As String
        Get
            Return _signed
        End Get
        Set(ByVal Value As String)
            _signed = Value
        End Set
    End Property
#End Region

#Region "Plugins's Methods"
#End Region

End Class
