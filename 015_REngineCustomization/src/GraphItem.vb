''' <summary>
''' Holds one spreadsheet row read by GraphMaker: the first cell goes in XAxisLabel, the second in
''' YAxisLabel, and every later cell, in column order, in List.
''' </summary>
Public Class GraphItem
    Private xAxisLabelValue As String
    Private yAxisLabelValue As String
    Public List As New List(Of String)

    Public Property XAxisLabel() As String
        Get
            Return xAxisLabelValue
        End Get
        Set(ByVal value As String)
            xAxisLabelValue = value
        End Set
    End Property

    Public Property YAxisLabel() As String
        Get
            Return yAxisLabelValue
        End Get
        Set(ByVal value As String)
            yAxisLabelValue = value
        End Set
    End Property

End Class
