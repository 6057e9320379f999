' Stand-in for the CIM builder (My Raptivity), a separate program in which custom interaction
' models are made; the program opens it from the My Raptivity menu and the start page. Only its
' entry point is here: it tells the user that the builder is not part of this installation.

Public Class CIMController
    Public Shared Sub Main()
        MessageBox.Show("The CIM builder (My Raptivity) is a separate program and is not installed here.", "My Raptivity", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
End Class
