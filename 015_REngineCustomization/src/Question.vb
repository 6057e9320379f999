' Plain data holder for one question: its text, its options and which options are correct. Each
' property only stores and returns its field, so OptionCount is not kept in step with OptionList,
' and the list and array handed out are the same objects the question holds.
Imports System.Collections

Public Class Question
#Region "Class Member Variables"

    private m_text As String
    private m_optionCount As Integer
    ''' <summary>
    ''' An array, so a question can mark more than one option as correct; it is Nothing until set.
    ''' </summary>
    private m_correctOptionID() As Integer
    private m_optionList As System.Collections.Generic.List(Of String)

#End Region
#Region "Properties"

    Public Property Text() As String
        Get
            Return m_text
        End Get
        Set(ByVal value As String)
            m_text = value
        End Set
    End Property

    Public Property OptionCount() As Integer
        Get
            Return m_optionCount
        End Get
        Set(ByVal value As Integer)
            m_optionCount = value
        End Set
    End Property

    Public Property CorrectOptionID() As Integer()
        Get
            Return m_correctOptionID
        End Get
        Set(ByVal value() As Integer)
            m_correctOptionID = value
        End Set
    End Property

    Public Property OptionList() As System.Collections.Generic.List(Of String)
        Get
            Return m_optionList
        End Get
        Set(ByVal value As System.Collections.Generic.List(Of String))
            m_optionList = value
        End Set
    End Property
#End Region


End Class
