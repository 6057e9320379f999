' Answers licensing questions by delegating to an REngineInteractionManager.InteractionManager
' built from the singleton INI object. CheckForTrialVersion reuses the shared manager in
' GlobalVars and creates it there if it is missing, while Decrypt builds its own manager on every
' call.
Imports REngineInteractionManager
Imports System.Collections.ArrayList
Imports System.String
Public Class LicensingManager

#Region " Class Member Declarations "
    Private Const CLASSNAME As String = "LicensingManager"
    Public Shared gTrialVersion As Boolean
#End Region 'Class Member Declarations 

    ''' <summary>
    ''' Any doubt counts as a trial. A manager that is still Nothing after creation returns True,
    ''' and so does any exception. Only the manager's own False answer makes this return False.
    ''' </summary>
    Public Function CheckForTrialVersion() As Boolean
        Dim Interaction As InteractionInfo
        Try
            If IsNothing(GlobalVars.InteractionManager) Then
                GlobalVars.InteractionManager = New REngineInteractionManager.InteractionManager(GetSingletonINIObject())
            End If
            If IsNothing(GlobalVars.InteractionManager) = False Then
                If (GlobalVars.InteractionManager.Manager_CheckIfTrialVersion = True) Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return True
            End If
        Catch ex As Exception
            LogException(ex, "LicensingManager.CheckForTrialVersion")
            Return True
        Finally
            If IsNothing(Interaction) = False Then
                Interaction = Nothing
            End If
        End Try

    End Function

    ''' <summary>
    ''' Returns whatever Manager_Decrypt gives back. If construction or decryption throws, the
    ''' exception is logged and the function returns Nothing, the default of its unassigned result.
    ''' </summary>
    Public Function Decrypt(ByVal pstrData As String) As String
        Dim objINTMan As REngineInteractionManager.InteractionManager
        Try
            If IsNothing(objINTMan) Then
                objINTMan = New REngineInteractionManager.InteractionManager(GetSingletonINIObject())
            End If

            Decrypt = objINTMan.Manager_Decrypt(pstrData)
        Catch ex As Exception
            LogException(ex, "LicensingManager.Decrypt")
        Finally
            If IsNothing(objINTMan) = False Then
                objINTMan = Nothing
            End If
        End Try
    End Function

End Class
