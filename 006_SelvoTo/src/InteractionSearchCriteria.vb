''' <summary>
''' Holds no members and has no behaviour of its own.
''' </summary>
Public Class InteractionSearchCriteria

End Class
