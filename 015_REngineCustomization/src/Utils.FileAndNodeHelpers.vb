' Gathers small shared helpers on the Utils class for files and paths, media extensions, arrays,
' tree nodes and brace-delimited font strings. The file operations go through the late-bound
' Scripting.FileSystemObject. Each helper is self-contained and shares no state with the others.
' Most helpers catch their own exceptions, so callers get a default result instead of an error:
' False, Nothing or an empty return.
Option Strict Off
Option Explicit On

Imports REnginePermitManager
Imports REngineInteractionManager.clsIM
Imports REnginePublisher.ClsPublisher
Partial Public NotInheritable Class Utils
    Public Shared Function RemoveReadOnly(ByVal sFile As String) As Boolean
        ' -----------------------------------------------
        ' remove read only attributes for a given file
        ' -----------------------------------------------

        Dim obj As Object, fle As Object

        Try
            obj = CreateObject("Scripting.FileSystemObject")
            If obj.FileExists(sFile) Then
                fle = obj.GetFile(sFile)
                ' Assigning Archive alone replaces the whole attribute set, so the read-only flag
                ' is cleared along with the other settable flags.
                fle.Attributes = Archive
            End If
            obj = Nothing
            fle = Nothing
            ' A file that does not exist still counts as success, because nothing was blocking it.
            Return True

        Catch e As Exception
            obj = Nothing
            Return False
        End Try
    End Function

    Public Shared Function ParseFileName(ByRef sPath As String) As String
        ' -------------------------------------------------------------------
        ' parse the input string and return the file name
        ' -------------------------------------------------------------------

        Dim ipos As Integer

        Try
            ' Get the last backslash, or slash (the file dialogs' paths under Mono)
            ipos = Math.Max(InStrRev(sPath, "\"), InStrRev(sPath, "/"))

            ' Get the name...
            Return Right(sPath, Len(sPath) - ipos)

        Catch e As Exception
            LogException(e, "Utils.ParseFileName")
        End Try
    End Function

    Public Shared Function CheckExtension(ByRef prmeResType As EnmActionType, ByRef prmsFilePath As String) As Boolean
        Dim obj As Object
        Dim strExt As String

        Try
            obj = CreateObject("Scripting.FileSystemObject")
            ' Uppercasing the extension makes the comparisons below case-insensitive.
            strExt = UCase(obj.GetExtensionName(prmsFilePath))
            'Select the right extension
            Select Case prmeResType
                Case EnmActionType.EnmVideo
                    If strExt = "SWF" Or strExt = "FLV" Or strExt = "OGV" Or strExt = "F4V" Or strExt = "MP4" Then
                        CheckExtension = True
                    Else
                        CheckExtension = False
                    End If
                Case EnmActionType.EnmSound
                    If strExt = "MP3" Or strExt = "OGG" Then
                        CheckExtension = True
                    Else
                        CheckExtension = False
                    End If
                Case EnmActionType.EnmPicture
                    ' SWF is also accepted as video, so the same file passes for both types.
                    If strExt = "JPG" Or strExt = "SWF" Or strExt = "PNG" Or strExt = "GIF" Then
                        CheckExtension = True
                    Else
                        CheckExtension = False
                    End If
                Case Else
                    ' Action types that are not media accept any extension.
                    CheckExtension = True
            End Select

            obj = Nothing

        Catch e As Exception
            ' After a logged failure the function returns its default value, False.
            LogException(e, "Utils.CheckExtension")
        End Try
    End Function

    Public Shared Function IsVarArrayFilled(ByRef lAry As Object) As Boolean
        Dim lTest As Integer

        Try
            ' UBound throws on Nothing or a non-array, which the Catch turns into False. An empty
            ' array has UBound -1, below LBound 0, so it also gives False.
            lTest = UBound(lAry, 1)
            Return lTest >= LBound(lAry, 1)

        Catch e As Exception
            Return False

        End Try
    End Function
    Public Shared Function GetNodeFromName(ByVal psKey As String, ByVal pObjTreeNode As System.Windows.Forms.TreeNode) As System.Windows.Forms.TreeNode
        ' -----------------------------------------------------------
        ' get Node Object from Node key
        ' -----------------------------------------------------------
        Dim pObjChild As System.Windows.Forms.TreeNode

        Try
            ' Depth-first pre-order search that matches on the node's Text, ignoring case. The
            ' node passed in is never compared itself, only its descendants, and the first match
            ' found is returned.
            For Each pObjChild In pObjTreeNode.Nodes
                If UCase(pObjChild.Text) = UCase(psKey) Then
                    GetNodeFromName = pObjChild
                    Exit Function
                End If
                ' recursion
                GetNodeFromName = GetNodeFromName(psKey, pObjChild)
                If Not GetNodeFromName Is Nothing Then
                    Exit Function
                End If
            Next
            Return Nothing
        Catch e As Exception
            LogException(e, "Utils.GetNodeFromName")
            Return Nothing
        End Try
    End Function

    Public Shared Function GetFontPart(ByRef FontInfo As String, ByRef Index As Short) As String
        Dim I As Integer
        Dim J As Integer
        Dim Temp As String

        Try
            Temp = FontInfo
            ' Each "{...}" part is dropped by cutting after its "}" until the wanted part comes
            ' first. For "{Arial}{12}{B}" with Index 2, Temp becomes "{12}{B}" and J is 4, so the
            ' result is "12".
            For I = 1 To Index - 1
                J = InStr(Temp, "}")
                Temp = Mid(Temp, J + 1)
            Next

            J = InStr(Temp, "}")
            If J <> 0 Then
                ' Starting at 2 skips the opening "{". If no "}" remains, the result is Nothing.
                GetFontPart = Mid(Temp, 2, J - 2)
            End If

        Catch e As Exception
            LogException(e, "Utils.GetFontPart")

        End Try
    End Function

End Class
