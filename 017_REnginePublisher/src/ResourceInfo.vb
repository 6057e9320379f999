Option Strict On
Option Explicit On

Imports REnginePathManager
''' <summary>
'''     '''I am unable to figure out the consumer of this bloody class, so close attention is necessary while modifying
''' </summary>
Public Class ResourceInfo
    ''' <summary>
    ''' Holds a Type and a Value string with no validation. Both stay Nothing until assigned, so
    ''' readers must handle an unset field.
    ''' </summary>
    Const CLASSNAME = "ResourceInfo"
    Private _type As String
    Private _value As String

    Public Property Type() As String
        Get
            Return _type
        End Get
        Set(ByVal value As String)
            _type = value
        End Set
    End Property

    Public Property Value() As String
        Get
            Return _value
        End Get
        Set(ByVal value As String)
            _value = value
        End Set
    End Property
End Class
