Option Strict On

''' <summary>
''' Pairs a control with a column slot. Index is the slot the control holds, and NewIndex is the
''' slot it should move to.
''' </summary>
Public Class Column
    'Represents the Column index order this control occupies
    Private _index As Integer

    'Represents the Column index order this control should occupies
    'New index will be updated when any control moves ahead to its index
    'so, the assigned control should center align to the new index
    Private _newIndex As Integer
    Private _occupant As Control

    ''' <summary>
    ''' NewIndex is not set here and reads 0 until assigned, which is also a valid column index.
    ''' </summary>
    Public Sub New(ByVal pIndex As Integer, ByVal pOccupant As Control)
        _index = pIndex
        _occupant = pOccupant
    End Sub

    Public Property Index() As Integer
        Get
            Return _index
        End Get
        Set(ByVal value As Integer)
            _index = value
        End Set
    End Property

    Public Property NewIndex() As Integer
        Get
            Return _newIndex
        End Get
        Set(ByVal value As Integer)
            _newIndex = value
        End Set
    End Property

    Public Property Occupant() As Control
        Get
            Return _occupant
        End Get
        Set(ByVal value As Control)
            _occupant = value
        End Set
    End Property
End Class
