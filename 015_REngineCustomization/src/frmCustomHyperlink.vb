''' <summary>
''' Declares an empty form class; the shown code gives it no members or behavior.
''' </summary>
Public Class frmCustomHyperlink

End Class
