' Builds the start-pod HTML page, switches the interaction editor between edit and preview modes,
' opens the modal preview, and adds or removes numbered hotspots. Each hotspot is kept in three
' linked places: a child tree node named from the parent's display text plus its 1-based number, a
' panel stored in that node's Tag, and a parameter array in the parent parameter's PCollection.
' Deleting a hotspot moves the numbered keys in mcolInPlaceCustomization and
' mcolPreprocessorObjects down by one so the numbers stay contiguous, then renumbers the
' collection identifiers. Mode switches and mind-map deletions save the XML first and then reload
' the Flash movie.
Option Strict Off
Option Explicit On

Imports System.Xml
Imports System.Windows.Forms
Imports REnginePermitManager
Imports REnginePathManager
Imports FusionExceptionHandler
Imports REngineInteractionManager

Partial Public Class InteractionInterface

    ' Create HTML File for Start Pod
    Public Function CreatePodHTMLFile(ByVal pstrStoryBoardText As String, ByVal strHtmlFilename As String) As Boolean
        Try

            ' The file goes into the shared temp folder under the caller's name, so a later call
            ' with the same name replaces it.
            Dim strFilePath As String = Utils.mstrTempFolderPath & "\" & strHtmlFilename
            Dim objFileSys = CreateObject("Scripting.FileSystemObject")
            ' With these FileSystemObject arguments, an existing file is overwritten and the text
            ' is written as Unicode.
            Dim objHTMLFile = objFileSys.CreateTextFile(strFilePath, True, True)
            objHTMLFile.WriteLine("<HTML>")
            objHTMLFile.WriteLine("<HEAD>")
            objHTMLFile.WriteLine("<script language=""Javascript"">")
            objHTMLFile.WriteLine("function StartPod()")
            objHTMLFile.WriteLine("{")
            ' The only thing StartPod does is set the page title to START_POD, so whatever hosts
            ' the page sees that title change.
            objHTMLFile.WriteLine("document.title=""START_POD"";")
            objHTMLFile.WriteLine("}")
            objHTMLFile.WriteLine("</script>")
            objHTMLFile.WriteLine("</HEAD>")
            ' Returning false from onContextMenu stops the right-click menu from opening over the
            ' page.
            objHTMLFile.WriteLine("<BODY onContextMenu=""return false"" style=""border:none"">")

            'for modifying style properties and rich text formatting in story board
            Dim strStoryBoardText As String
            strStoryBoardText = pstrStoryBoardText

            ' set CSS for story board text
            strStoryBoardText = "<P style=""FONT-FAMILY: Arial; font-size:10pt; "">" & strStoryBoardText & "</P>"

            objHTMLFile.WriteLine(strStoryBoardText)
            objHTMLFile.WriteLine("</BODY>")
            objHTMLFile.WriteLine("</HTML>")
            objHTMLFile.Close()
            objHTMLFile = Nothing
            objFileSys = Nothing

            Return True
        Catch ex As Exception
            LogException(ex, "InteractionInterface.CreatePodHtmlFile")
            ' Any failure, such as an unwritable temp path, is logged and reported as False and
            ' not rethrown.
            Return False
        End Try
    End Function
    Private Sub cmdInteractivityEditor_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Edit mode clears the preview flag. The DarkGray button marks whichever mode is
            ' active, and the other button goes back to the default colour.
            mfrmInteractionXMLEditor.mblnInteractivityPreviewMode = False
            mfrmInteractionXMLEditor.tvwInputTree.Focus()
            'change preview panel
            mfrmInteractionXMLEditor.cmdInteractivityEditor.BackColor = Drawing.Color.DarkGray
            mfrmInteractionXMLEditor.cmdInteractivityPreview.BackColor = Control.DefaultBackColor
            ' The XML is saved before the movie is reloaded.
            SaveXMLForPreview("")
            Dim strMovie As String = mfrmInteractionXMLEditor.axFlshInteraction.Movie
            ' Assigning a single space and then the saved path makes the Flash control load the
            ' movie again instead of keeping the copy it already has.
            mfrmInteractionXMLEditor.axFlshInteraction.Movie = " "
            mfrmInteractionXMLEditor.axFlshInteraction.Movie = strMovie
            mfrmInteractionXMLEditor.axFlshInteraction.Focus()
            ' The pending changes were just saved, so the changed flag is cleared.
            mblnChangedFlag = False
        Catch ex As Exception
            LogException(ex, "InteractionInterface.cmdInteractivityEditor_Click")
        End Try
    End Sub

    Private Sub cmdInteractivityPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' This matches the editor handler step for step. Only the preview flag and the
            ' highlighted button differ.
            mfrmInteractionXMLEditor.mblnInteractivityPreviewMode = True
            mfrmInteractionXMLEditor.tvwInputTree.Focus()
            'change preview panel
            mfrmInteractionXMLEditor.cmdInteractivityEditor.BackColor = Control.DefaultBackColor
            mfrmInteractionXMLEditor.cmdInteractivityPreview.BackColor = Drawing.Color.DarkGray

            SaveXMLForPreview("")
            Dim strMovie As String = mfrmInteractionXMLEditor.axFlshInteraction.Movie
            mfrmInteractionXMLEditor.axFlshInteraction.Movie = " "
            mfrmInteractionXMLEditor.axFlshInteraction.Movie = strMovie
            mfrmInteractionXMLEditor.axFlshInteraction.Focus()
            mblnChangedFlag = False
        Catch ex As Exception
            LogException(ex, "InteractionInterface.cmdInteractivityPreview_Click")
        End Try
    End Sub
    Private Sub cmdPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A new preview form is built on each click, outside the Try, so an error while
        ' constructing it is not logged here.
        mfrmPreviewHandler = New frmPreviewHandler
        Try

            SaveXMLForPreview("")
            mfrmPreviewHandler.musrInteraction = musrInteraction
            mfrmPreviewHandler.StartPosition = FormStartPosition.CenterScreen
            ' ShowDialog blocks until the form closes, and Dispose then releases it.
            mfrmPreviewHandler.ShowDialog()
            mfrmPreviewHandler.Dispose()

        Catch ex As Exception
            LogException(ex, "InteractionInterface.cmdPreview_Click")
        End Try
    End Sub


    ''' <summary>
    ''' Adds hotspot number pintIndex under the parent of pObjParamter: it creates a tree node and a
    ''' linked panel, then files a filled parameter array in the parent's PCollection. Returns False
    ''' when the parent has no tree node or when an error is logged.
    ''' </summary>
    Public Function AddFlashHotspot(ByVal pObjParamter As InputParameter, ByVal pintIndex As Integer, ByVal pobjParentContainer As Object, Optional ByVal addcontrol As String = Nothing) As Boolean
        Dim blnhasChild As Boolean = False
        Dim lObjInputParameter() As InputParameter
        Dim lNewNode, lParentNode As TreeNode
        Dim lParamterArray As InputParameter()
        Dim lObjParentParamter As InputParameter
        Dim lNewPanel As Panel

        Try
            lObjParentParamter = pObjParamter.PParent
            ' The container is kept in the field for the other handlers. Option Strict Off lets
            ' RightFlag, BottomFlag and SplitContainer1 be reached late-bound through the Object
            ' parameter.
            mfrmInteractionXMLEditor = pobjParentContainer

            lParentNode = lObjParentParamter.PTreeNode
            If Not lParentNode Is Nothing Then

                If Not lObjParentParamter Is Nothing Then
                    ' The name takes the form display text, a space, then the index, for example
                    ' "Hotspot 3". DeleteFlashHotspot searches for exactly this name, so the two
                    ' must stay in step.
                    lNewNode = CreateTreeNode(lObjParentParamter.PDisplayText & " " & pintIndex)
                Else
                    lNewNode = CreateTreeNode("Object " & pintIndex)
                End If

                ' A parent with no child nodes yet means this is its first hotspot, so entry 1 of
                ' PCollection is replaced below rather than added to.
                If lParentNode.Nodes.Count = 0 Then
                    blnhasChild = True
                End If
                lParentNode.Nodes.Add(lNewNode)

                lNewPanel = AddNewPanel(lObjParentParamter, 280, 564, 504, 164)

                If pobjParentContainer.RightFlag = True Or pobjParentContainer.BottomFlag = True Then
                    pobjParentContainer.SplitContainer1.Panel2.Controls.Add(lNewPanel)
                Else
                    pobjParentContainer.SplitContainer1.Panel1.Controls.Add(lNewPanel)
                End If

                ' The node and the panel hold each other in Tag. DeleteFlashHotspot disposes the
                ' panel through node.Tag.
                lNewNode.Tag = lNewPanel
                lNewPanel.Tag = lNewNode

                ' add new collection for the childs of hotspot
                lObjInputParameter = lObjParentParamter.PCollection(1)

                ' fill the paramters for referencing object to the input collection

                lParamterArray = FillParameterList(lObjInputParameter, lObjParentParamter, pintIndex, lObjParentParamter, addcontrol)

                ' PCollection is 1-based, and entry 1 serves as the template passed to
                ' FillParameterList. For a first hotspot the filled array replaces that entry, so
                ' the count stays 1; later hotspots are appended, so the count matches the number
                ' of hotspots.
                If blnhasChild Then
                    lObjParentParamter.PCollection.Remove(1)
                    lObjParentParamter.PCollection.Add(lParamterArray)
                    blnhasChild = False
                Else
                    lObjParentParamter.PCollection.Add(lParamterArray)
                End If

                ' customize paramters by new panel and treenode referemce
                CustomizeParameters(lParamterArray, 15, 15, 15, lNewPanel, lNewNode, pintIndex)

                ' paramter reference
                UpdateAllCountRelations()
                ' The size attribute mirrors the parent's PCollection count, for example 2 after
                ' the second hotspot is added.
                lObjParentParamter.PCollectionSizeAttribute.AttributeValue = CStr(lObjParentParamter.PCollection.Count)

                Return True
            End If

            ' Returned only when the parent parameter has no tree node.
            Return False
        Catch ex As System.Exception
            LogException(ex, "InteractionInterface.AddFlashHotspot")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Removes hotspot number pintIndex, then shifts every higher-numbered hotspot down by one in
    ''' the tree text, the control and object collections, and the identifiers. Returns False when
    ''' the parent node or the named child is missing.
    ''' </summary>
    Public Function DeleteFlashHotspot(ByVal pObjParamter As InputParameter, ByVal pstrHotspotName As String, ByVal pintIndex As Integer, ByVal pobjParentContainer As Object) As Boolean
        Dim lInputParameter As InputParameter
        Dim lParentNode As TreeNode
        Dim lNewNode As TreeNode
        Dim lstrParentText As String
        Dim lphotospotParamter As InputParameter
        Dim lAttrlist As Array
        Dim lAttrarr As Attribute
        Dim laryAttrNames() As String
        Dim lintCounter As Integer
        Dim lintCount As Integer
        Dim lctlTemp As Control
        Dim lOuter As Integer
        Dim lInner As Integer
        Dim lInnerCount As Integer
        Dim lParamterArr As InputParameter()
        Dim lintPCount As Integer
        Dim lRefArr As Array
        Dim lstrFirstAttribute As String
        Try
            lInputParameter = pObjParamter.PParent
            lstrParentText = lInputParameter.PDisplayText
            mfrmInteractionXMLEditor = CType(pobjParentContainer, frmInteractionEditor)
            lParentNode = lInputParameter.PTreeNode
            If lParentNode Is Nothing Then Return False
            ' The node is looked up with the same "text index" name that AddFlashHotspot gave it.
            lNewNode = Utils.GetNodeFromName(lstrParentText & " " & pintIndex, lParentNode)
            If lNewNode Is Nothing Then Return False
            ' Tag holds the hotspot's panel. Disposing the panel also takes it out of the
            ' split-container panel that holds it.
            lNewNode.Tag.Dispose()
            ' Node.Index is 0-based and PCollection is 1-based, hence the +1. A lone remaining
            ' entry is kept so a template stays available for AddFlashHotspot.
            If lInputParameter.PCollection.Count > 1 Then
                lInputParameter.PCollection.Remove(lNewNode.Index + 1)
            End If
            lParentNode.Nodes.Remove(lNewNode)

            'and delete members of collection also
            lphotospotParamter = DirectCast(mcolPreprocessorObjects(pstrHotspotName & pintIndex), InputParameter)
            ' Builds a key prefix for each attribute: its name, plus the part before "$" and the
            ' "$" itself when the collection identifier contains one. For example, name "Label"
            ' with identifier "2$5" gives "Label2$". The array has room for 21 prefixes.
            ReDim laryAttrNames(20)
            lintCounter = 0
            lAttrlist = lphotospotParamter.GetAttributeList()
            For lOuter = 0 To lAttrlist.Length - 1
                lAttrarr = lAttrlist(lOuter)
                laryAttrNames(lOuter) = lAttrarr.AttributeName
                If lAttrarr.AttributeCollectionIdentifer.IndexOf("$") >= 0 Then
                    lRefArr = lAttrarr.AttributeCollectionIdentifer.Split("$")
                    laryAttrNames(lOuter) = laryAttrNames(lOuter) & lRefArr(0) & "$"
                End If
                lintCounter = lintCounter + 1
            Next
            ' This count is taken after the node was removed. The loop below runs up to it
            ' inclusive, so it also reaches the old highest number.
            lintCount = lParentNode.GetNodeCount(False)
            For lOuter = 0 To lintCount

                ' "&" binds looser than "+", so lOuter + 1 is added before being appended.
                ' Deleting 2 of 4: key 2 is dropped, the control at 3 moves to 2, and the control
                ' at 4 moves to 3.
                If lOuter + 1 >= pintIndex Then
                    For lInner = 0 To lintCounter - 1
                        lctlTemp = mcolInPlaceCustomization(laryAttrNames(lInner) & lOuter + 1)
                        mcolInPlaceCustomization.Remove(laryAttrNames(lInner) & lOuter + 1)
                        If lOuter + 1 > pintIndex Then

                            mcolInPlaceCustomization.Add(lctlTemp, laryAttrNames(lInner) & lOuter)
                        End If
                    Next
                End If
            Next

            ' Renames the remaining nodes 1 to n and moves each preprocessor object from number
            ' n+1 to n, starting at the deleted position. Deleting 2 of 4 puts object 3 at key 2
            ' and object 4 at key 3.
            For lInnerCount = 0 To lParentNode.GetNodeCount(False) - 1
                lParentNode.Nodes(lInnerCount).Text = lstrParentText & " " & lInnerCount + 1
                If lInnerCount + 1 >= pintIndex Then

                    mcolPreprocessorObjects.Remove(pstrHotspotName & lInnerCount + 1)
                    mcolPreprocessorObjects.Add(mcolPreprocessorObjects(pstrHotspotName & lInnerCount + 2), pstrHotspotName & lInnerCount + 1)
                End If
            Next

            If lInputParameter.PCollection.Count > 1 Then
                ' After the loop, lInnerCount equals the remaining node count, so this removes the
                ' leftover duplicate at the old highest number (key 4 in the example).
                mcolPreprocessorObjects.Remove(pstrHotspotName & lInnerCount + 1)
                lInputParameter.PCollectionSizeAttribute.AttributeValue = CStr(lInputParameter.PCollection.Count)
            Else
                ' When the collection had only one entry it was not trimmed, so the node count is
                ' used instead.
                lInputParameter.PCollectionSizeAttribute.AttributeValue = CStr(lParentNode.Nodes.Count)
            End If
            If Me.InteractionObject.InteractionName.ToLower = "mind map" And pstrHotspotName.ToLower = "node" Then
                ' lAttrarr is the last attribute visited in the attribute loop above. The position
                ' after the deleted one is passed to it as text.
                lstrFirstAttribute = (pintIndex + 1).ToString()
                lAttrarr.UpdateChoicesAfterDelete(lstrFirstAttribute, "")
            End If

            ' Each remaining parameter array gets its new 1-based position, together with the
            ' deleted index, so its identifiers can be renumbered.
            lintPCount = 0
            For Each lParamterArr In lInputParameter.PCollection
                lintPCount = lintPCount + 1
                UpdateParameterCollectionIdentifier(lParamterArr, lInputParameter.PCollectionIdentifer, lintPCount, pintIndex)
            Next
            If Me.InteractionObject.InteractionName.ToLower = "mind map" And pstrHotspotName.ToLower = "node" Then
                ' Mind-map nodes are saved and the movie is reloaded, the same way as in the
                ' mode-switch handlers.
                SaveXMLForPreview("")
                Dim strMovie As String = mfrmInteractionXMLEditor.axFlshInteraction.Movie
                mfrmInteractionXMLEditor.axFlshInteraction.Movie = " "
                mfrmInteractionXMLEditor.axFlshInteraction.Movie = strMovie
            End If
            Return True
        Catch ex As System.Exception
            LogException(ex, "InteractionInterface.DeleteFlashHotspot")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' For each comma-separated reference in ReferenceID, drops the mcolReferenceControls entry
    ''' whose collection identifier is at or after deletedIdentifier, then fills that key from the
    ''' next-numbered entry.
    ''' </summary>
    Private Sub UpdateReferenceCollection(ByVal lusrAttribute As Attribute, ByVal deletedIdentifier As Integer)
        Try
            Dim arrRef() As String
            Dim lintCount As Integer
            Dim lstr As String
            Dim lstrKey As String
            Dim lcolTemp As Collection
            Dim lintId As Integer
            If lusrAttribute.ReferenceID <> "" Then
                arrRef = lusrAttribute.ReferenceID.Split(",")
                If IsVarArrayFilled(arrRef) Then
                    For lintCount = 0 To UBound(arrRef)
                        If arrRef(lintCount) <> "" Then
                            ' The key is reference, then identifier, then count index, the last
                            ' part added only when the count index evaluates as true. Reference
                            ' "A", identifier "3" and count index 2 give "A32". IIf evaluates both
                            ' branches.
                            lstrKey = IIf(lusrAttribute.AttributeCountRelationIndex, arrRef(lintCount) & lusrAttribute.AttributeCollectionIdentifer & lusrAttribute.AttributeCountRelationIndex, arrRef(lintCount) & lusrAttribute.AttributeCollectionIdentifer)
                            lstr = ""
                            lstr = IIf(lusrAttribute.AttributeCountRelationIndex, lusrAttribute.AttributeCountRelationIndex, "")
                            Try


                                ' Item throws when the key is absent. The surrounding Catch
                                ' swallows that and moves on to the next reference.
                                lcolTemp = mcolReferenceControls.Item(lstrKey)
                                'code added to delete reference for deleted hotspot      
                                Try
                                    If lusrAttribute.AttributeCollectionIdentifer.Contains("$") Then
                                        ' The number after "$" is compared with deletedIdentifier,
                                        ' for example 5 from "2$5". Entries at or after the
                                        ' deleted number are removed, and lower ones are kept.
                                        lintId = lusrAttribute.AttributeCollectionIdentifer.ToString.Split("$")(1)
                                        If lintId < deletedIdentifier Then

                                        Else
                                            mcolReferenceControls.Remove(lstrKey)
                                        End If
                                    ElseIf lusrAttribute.AttributeCollectionIdentifer >= deletedIdentifier Then
                                        mcolReferenceControls.Remove(lstrKey)
                                    End If
                                Catch ex As Exception

                                End Try


                                If lusrAttribute.AttributeCollectionIdentifer.Contains("$") Then
                                    ' When the key was removed, the entry one number higher takes
                                    ' its place. With identifier "2$3" and a deletion at 3, the
                                    ' entry at "A2$4" is stored under "A2$3". If the key is still
                                    ' present, removing and re-adding it only moves it to the end
                                    ' of the collection.
                                    If Not mcolReferenceControls.Contains(arrRef(lintCount) & lusrAttribute.AttributeCollectionIdentifer) Then
                                        lcolTemp = mcolReferenceControls.Item(arrRef(lintCount) & lusrAttribute.AttributeCollectionIdentifer.ToString.Split("$")(0) & "$" & lintId + 1)
                                        mcolReferenceControls.Add(lcolTemp, arrRef(lintCount) & lusrAttribute.AttributeCollectionIdentifer)
                                    Else
                                        lcolTemp = mcolReferenceControls.Item(arrRef(lintCount) & lusrAttribute.AttributeCollectionIdentifer)
                                        mcolReferenceControls.Remove(arrRef(lintCount) & lusrAttribute.AttributeCollectionIdentifer)
                                        mcolReferenceControls.Add(lcolTemp, arrRef(lintCount) & lusrAttribute.AttributeCollectionIdentifer)

                                    End If
                                Else
                                    If Not mcolReferenceControls.Contains(arrRef(lintCount) & lusrAttribute.AttributeCollectionIdentifer & lstr) Then
                                        ' The identifier plus 1 is computed as a number, so
                                        ' identifier "3" looks up "A4" followed by the count-index
                                        ' text.
                                        lcolTemp = mcolReferenceControls.Item(arrRef(lintCount) & (lusrAttribute.AttributeCollectionIdentifer + 1) & lstr)
                                        mcolReferenceControls.Add(lcolTemp, arrRef(lintCount) & lusrAttribute.AttributeCollectionIdentifer & lstr)
                                    Else
                                        lcolTemp = mcolReferenceControls.Item(arrRef(lintCount) & lusrAttribute.AttributeCollectionIdentifer & lstr)
                                        mcolReferenceControls.Remove(arrRef(lintCount) & lusrAttribute.AttributeCollectionIdentifer & lstr)
                                        mcolReferenceControls.Add(lcolTemp, arrRef(lintCount) & lusrAttribute.AttributeCollectionIdentifer & lstr)
                                    End If
                                End If

                            Catch ex As Exception

                            End Try
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            ' Errors outside the per-reference handlers are logged, and the method returns
            ' normally.
            LogException(ex, "InteractionInterface.UpdateReferenceCollection")
        End Try
    End Sub

End Class
