' Builds the editor's parameter-customization screen from a tree of InputParameter definitions and
' their attributes, placing labels, help icons and input controls on the editor form, on a
' supplied container, or on panels tied to tree nodes. Each parameter becomes a group box, a tree
' node with its own panel, a registered preprocessor object, or a label/help-icon/control row, and
' its attributes follow as further rows. Collection parameters add one child node and panel per
' item, and nested parameter lists are handled by recursive calls that return their size so the
' caller can keep stacking. Layout state runs through a vertical cursor, a horizontal cursor and a
' running right-edge maximum. Created controls are also recorded in shared keyed collections and
' counters (controlIndx, the control, panel, in-place and preprocessor collections, and
' Utils.collectionCount), so the order in which parameters and items are processed decides the
' keys and indexes they receive.
Imports System.ComponentModel
Imports Microsoft.VisualBasic.Collections
Imports System.Drawing
Imports REngineSkinsManager
Imports Microsoft.Office.Interop
Imports REnginePathManager


Partial Public Class InteractionInterface
    ''' <summary>
    ''' Lays out each displayable entry of parrParemeters, starting at pintTop/pintLeft inside
    ''' pObjContainer, or inside the editor form when that is Nothing. It returns an array whose
    ''' first entry is the widest right edge reached and whose second is the vertical space used,
    ''' measured from pintTop; callers read both to keep stacking. pintMaxRight is ByVal, so a
    ''' caller sees the new maximum only through that result. A non-zero pintCollectionCounter marks
    ''' a call for one collection item, and registry keys then get the collection identifier
    ''' appended. Any exception is logged and the function returns Nothing.
    ''' </summary>
    Friend Function CustomizeParameters(ByVal parrParemeters() As InputParameter, ByVal pintMaxRight As Integer, ByVal pintTop As Integer, ByVal pintLeft As Integer, Optional ByVal pObjContainer As Control = Nothing, Optional ByVal pObjContainerTreeNode As System.Windows.Forms.TreeNode = Nothing, Optional ByVal pintCollectionCounter As Integer = 0) As Integer()
        Try
            ' llngTop is the vertical cursor relative to pintTop; it starts at 0 and grows by one
            ' row height plus a 15-pixel gap for each control placed.
            Dim larrATCounter, llngTop As Integer
            Dim llngCounter As Integer
            Dim lngAtCounter As Integer
            Dim lblLabel, ctlNewControl As Control

            ' intLeft is the horizontal cursor relative to pintLeft; it tracks the right edge of
            ' the current row so pintMaxRight can record the widest row.
            Dim intLeft As Integer = 0
            Dim objGB As GroupBox
            Dim strControl As String
            Dim larrySubParameter() As InputParameter
            Dim larrAttributes() As Attribute
            Dim larrATCount As Integer
            Dim strGroupName As String = String.Empty
            Dim objAT As Attribute
            Dim objTempAT As Attribute
            Dim objPT As InputParameter
            Dim objTmp As Object

            Dim pnlContainerPanel, pnlNode As Panel
            Dim tvnNode, tvnNodeContainer As TreeNode
            Dim llngTopExtra As Integer
            Dim larrTmpCCounter, larrTmpCCount As Integer
            Dim larrTmpAtCounter, larrTmpCCounter1, larrTmpYCounter As Integer
            Dim larrTmpYCounter1, larrTmpYCounter3, larrTmpYCounter6, _
                larrTmpYCounter7, larrTmpYCounter8 As Integer
            ' Holds the {right edge, height} result of the latest recursive call; it is reused as
            ' this call's own return array at the end.
            Dim larrPCounter() As Integer
            Dim sa As Integer


            ' sa snapshots the starting indent; intLeft is reset to it after each parameter, and
            ' it is part of the group box width calculation.
            sa = intLeft
            Dim sv As Integer
            sv = llngTop

            ' llngCounter is the extra left indent applied to attribute labels: 15 after a group
            ' box opens, 0 at first and after a tree node panel opens.
            llngCounter = 0

            objGB = Nothing





            ' A zero-length array skips the loop and returns {pintMaxRight, 0, 0}.
            larrTmpCCount = parrParemeters.Length

            ' A container tree node means the controls go onto that node's panel, so the vertical
            ' origin restarts instead of following the caller's top.
            If Not pObjContainerTreeNode Is Nothing Then
                If pObjContainerTreeNode.Text.Equals(Utils.INPUT_PARAMETERS) Then
                    If musrInteraction.IsCompliant Then

                        ' Under the root input-parameters node of a compliant interaction, rows
                        ' start 15 pixels below the bottom of the compliance checkbox so they do
                        ' not cover it; every other node panel starts at 15.
                        pintTop = pintTop + Me.mfrmInteractionXMLEditor. _
                                    chkIsCompliant.Height + Me.mfrmInteractionXMLEditor. _
                                    chkIsCompliant.Top + 15
                    Else
                        pintTop = 15
                    End If
                Else
                    pintTop = 15
                End If

            End If



            ' larrTmpCCounter1 holds the current row height (the larger of label and control
            ' height) and is cleared for each parameter.
            For larrTmpCCounter = 0 To larrTmpCCount - 1
                larrTmpCCounter1 = 0
                objPT = parrParemeters(larrTmpCCounter)
                If Not objPT Is Nothing Then
                    ' A parameter type with no display control is skipped completely, including
                    ' its attributes, collection items and sub-parameters.
                    strControl = musrInteraction.ParameterDataTypes.GetDisplayControl(objPT.PType)
                    If strControl Is Nothing Then
                        Continue For
                    End If

                    objPT.Displaycontrol = strControl
                    objPT.clsInteractionInterface = Me
                    ' Only user-editable sources produce UI; a parameter with any other source
                    ' skips everything below, including its attributes and nested parameters.
                    If UCase(objPT.PSource) = "USER" Or UCase(objPT.PSource) = "USER/CONTAINER" Or UCase(objPT.PSource) = "SOURCETYPE" Then

                        If strControl = "GroupBox" Then

                            ' The group box is added as a sibling of the controls that follow, not
                            ' as their parent, so it only frames them visually and is sized after
                            ' its content is laid out.
                            objGB = objPT.GetControl(Nothing)
                            objGB.Visible = True
                            If Not pObjContainer Is Nothing Then
                                pObjContainer.Controls.Add(objGB)
                            Else
                                Me.mfrmInteractionXMLEditor.Controls.Add(objGB)
                            End If

                            ' The root "Input Parameters" group starts at the unindented left edge
                            ' and gets the shared input-parameters name instead of its own.
                            If objPT.PName = "Input Parameters" Then
                                intLeft = 0
                                strGroupName = Utils.INPUT_PARAMETERS
                            Else
                                strGroupName = objPT.PName
                            End If
                            AssignControlValues(objGB, pintLeft + intLeft, pintTop + llngTop, objPT.PName, strGroupName, objPT.PHelp, 0, pObjContainer)

                            ' Later content is indented 15 pixels and dropped 30 pixels below the
                            ' caption; llngCounter = 15 gives this parameter's attribute labels
                            ' the same indent.
                            intLeft = intLeft + 15
                            llngTop = llngTop + 30
                            llngCounter = 15

                        ElseIf strControl = "TreeNode" Then

                            ' This branch needs pObjContainerTreeNode to be set: VB's And
                            ' evaluates both sides, so its Text is read even when the type is not
                            ' Collection. A Collection directly under the input-parameters node
                            ' becomes a root node of the TreeView; anything else becomes a child
                            ' of the container node.
                            tvnNodeContainer = CreateTreeNode(objPT.PName)
                            If objPT.PType = "Collection" And pObjContainerTreeNode.Text.Equals(Utils.INPUT_PARAMETERS) Then
                                pObjContainerTreeNode.TreeView.Nodes.Add(tvnNodeContainer)
                            Else
                                pObjContainerTreeNode.Nodes.Add(tvnNodeContainer)
                            End If
                            pnlContainerPanel = AddNewPanel(objPT, 280, 564, 504, 164)
                            ' The parent's vertical cursor is saved and restored after this
                            ' parameter, so content placed on the node's panel takes up no space
                            ' in the parent layout; the panel's own layout starts from 0 with no
                            ' indent.
                            larrTmpAtCounter = llngTop
                            llngTop = 0
                            llngCounter = 0
                            ' Node and panel hold each other in Tag, so either can be reached from
                            ' the other.
                            objPT.PTreeNode = tvnNodeContainer
                            tvnNodeContainer.Tag = pnlContainerPanel
                            pnlContainerPanel.Tag = tvnNodeContainer
                        Else
                            If strControl = "Flash" Then
                                Try

                                    ' Flash parameters get no visible control; they are only
                                    ' registered as preprocessor objects, keyed by name, plus the
                                    ' collection identifier for a collection item.
                                    If pintCollectionCounter <> 0 Then

                                        objTmp = Nothing
                                        Try
                                            ' The lookup is wrapped so that a missing key just
                                            ' leaves objTmp Nothing; an existing entry is removed
                                            ' first so that rebuilding an item replaces its
                                            ' registration instead of failing on a duplicate key.
                                            objTmp = mcolPreprocessorObjects.Item(objPT.PName & objPT.PCollectionIdentifer)
                                        Catch ex1 As Exception

                                        End Try
                                        If Not objTmp Is Nothing Then
                                            mcolPreprocessorObjects.Remove(objPT.PName & objPT.PCollectionIdentifer)
                                        End If
                                        mcolPreprocessorObjects.Add(objPT, objPT.PName & objPT.PCollectionIdentifer)

                                    Else
                                        ' At top level a duplicate name makes Add raise, which the
                                        ' surrounding Try absorbs, so the first registration
                                        ' stays.
                                        mcolPreprocessorObjects.Add(objPT, objPT.PName)
                                    End If
                                Catch ex As Exception


                                End Try
                            Else
                                ' Plain parameter labels start at sa and do not take llngCounter's
                                ' group indent, unlike attribute labels.
                                intLeft = sa
                                lblLabel = AddNewLabel(pintLeft + intLeft, pintTop + llngTop, objPT.PName, objPT.PName, _
                                                 objPT.PHelp, objPT.IsCompliantParameter, objPT.ReferenceID, _
                                                 objPT.PCollectionIdentifer, controlIndx, objPT.PCountRelationIndex)
                                CheckForCountRelation(lblLabel, objPT)
                                larrTmpCCounter1 = lblLabel.Height
                                If Not pObjContainer Is Nothing Then
                                    pObjContainer.Controls.Add(lblLabel)
                                Else
                                    Me.mfrmInteractionXMLEditor.Controls.Add(lblLabel)
                                End If

                                ' The help icon sits 300 pixels to the right of the label's left
                                ' edge, on the same row.
                                intLeft = intLeft + 300

                                lblLabel = AddHelpIcon(lblLabel, pintLeft + intLeft, pintTop + llngTop, objPT.PName, objPT.PHelp, objPT.IsCompliantParameter, objPT.ReferenceID, _
                                                             objPT.PCollectionIdentifer, controlIndx, objPT.PCountRelationIndex, False)
                                If Not lblLabel Is Nothing Then

                                    CheckForCountRelation(lblLabel, objPT)
                                    If Not pObjContainer Is Nothing Then
                                        pObjContainer.Controls.Add(lblLabel)
                                    Else
                                        Me.mfrmInteractionXMLEditor.Controls.Add(lblLabel)
                                    End If
                                    lblLabel.Visible = True
                                    lblLabel.BringToFront()
                                End If

                                ' The parameter builds its own input control; it is added to the
                                ' same container as its label.
                                ctlNewControl = objPT.GetControl(pObjContainer)
                                ctlNewControl.BringToFront()
                                ctlNewControl.Visible = True

                                If Not pObjContainer Is Nothing Then
                                    pObjContainer.Controls.Add(ctlNewControl)

                                Else
                                    Me.mfrmInteractionXMLEditor.Controls.Add(ctlNewControl)
                                End If


                                ' The control goes one label height below the label, at pintLeft +
                                ' 3. Example: llngTop 30, label 13, control 20 places the control
                                ' at 43; the row height then becomes 20 and the cursor moves to 43
                                ' + 20 + 15 = 78.
                                llngTop = llngTop + larrTmpCCounter1
                                ' controlIndx is a running counter shared across calls, including
                                ' recursive ones, so each control gets a distinct index in its
                                ' name.
                                AssignControlProperties(ctlNewControl, pintTop + llngTop, pintLeft + 3, controlIndx & " p:" & objPT.PName, Nothing, Nothing)
                                controlIndx = controlIndx + 1

                                If larrTmpCCounter1 < ctlNewControl.Height Then larrTmpCCounter1 = ctlNewControl.Height

                                llngTop = llngTop + larrTmpCCounter1 + 15

                                ' When the control's Tag is another control, the row width counts
                                ' from that control's left edge to this control's right edge
                                ' instead of using this control's width alone. Example: intLeft
                                ' 300 and width 150 with no such Tag gives 450.
                                If TypeOf (ctlNewControl.Tag) Is Control Then
                                    intLeft += ctlNewControl.Left + ctlNewControl.Width - ctlNewControl.Tag.Left
                                Else
                                    intLeft += ctlNewControl.Width
                                End If
                                ' Each registration has its own Try so that a duplicate key in one
                                ' collection does not stop the others; the first entry for a key
                                ' stays. The panel recorded here is pObjContainer, which may be
                                ' Nothing.
                                Try
                                    If Not objPT.ParameterKey Is Nothing Then
                                        mcolStoryBoardPanelCollection.Add(pObjContainer, objPT.ParameterKey)
                                    End If
                                Catch ex1 As Exception
                                End Try
                                Try
                                    If Not objPT.ParameterKey Is Nothing Then
                                        mcolControlCollection.Add(ctlNewControl, objPT.ParameterKey)
                                    End If

                                Catch ex1 As Exception
                                End Try

                                Try
                                    ' Inside a collection item, the name plus the collection
                                    ' identifier keeps items that share parameter names apart.
                                    If Not pintCollectionCounter = 0 Then

                                        mcolInPlaceCustomization.Add(ctlNewControl, objPT.PName & objPT.PCollectionIdentifer)
                                    Else
                                        mcolInPlaceCustomization.Add(ctlNewControl, objPT.PName)
                                    End If

                                Catch ex1 As Exception
                                End Try

                                ' pintMaxRight keeps the widest row seen so far; it feeds group
                                ' box widths and the returned result.
                                If pintMaxRight < intLeft Then
                                    pintMaxRight = intLeft
                                End If
                            End If
                        End If


                        ' Attributes are laid out below their parameter whatever its control kind,
                        ' so a group box, tree node or Flash parameter can still have editable
                        ' attribute rows.
                        larrAttributes = objPT.GetAttributeList
                        If Not larrAttributes Is Nothing Then
                            larrATCount = larrAttributes.Length
                            For larrATCounter = 0 To larrATCount - 1
                                objAT = larrAttributes(larrATCounter)
                                If Not objAT Is Nothing Then
                                    Dim dragDropEnabled As Boolean = mfrmInteractionXMLEditor.InteractionObject.DragdropEnabled
                                    ' Boolean.ToString gives "True", so this comparison holds
                                    ' exactly when drag-and-drop is enabled.
                                    If dragDropEnabled.ToString.ToLower = "true" Then
                                        objAT.clsInteractionInterface = Me
                                    End If
                                    If UCase(objAT.AttributeSource) = "USER" Or UCase(objAT.AttributeSource) = "USER/CONTAINER" Or UCase(objAT.AttributeSource) = "SOURCETYPE" Then
                                        strControl = musrInteraction.ParameterDataTypes.GetDisplayControl(objAT.AttributeType)
                                        objAT.Displaycontrol = strControl
                                        objAT.clsInteractionInterface = Me

                                        ' Flash attributes are only registered as preprocessor
                                        ' objects; here a duplicate key is not removed first, so
                                        ' Add fails and the Try keeps the old entry.
                                        If strControl = "Flash" Then

                                            Try
                                                If Not pintCollectionCounter = 0 Then

                                                    mcolPreprocessorObjects.Add(objAT, objAT.AttributeName & objAT.AttributeCollectionIdentifer)
                                                Else
                                                    mcolPreprocessorObjects.Add(objAT, objAT.AttributeName)
                                                End If

                                            Catch ex As Exception
                                            End Try

                                        ElseIf Not strControl = "" And Not strControl = Nothing Then

                                            ' With several reference attributes, the last one laid
                                            ' out decides mblnMultipleReferences.
                                            If objAT.AttributeType.ToLower.Equals("reference") Then
                                                mblnMultipleReferences = objAT.IsMultiple
                                            End If


                                            ' Attribute labels take the group indent from
                                            ' llngCounter, so inside a group box they start 15
                                            ' pixels further in than sa.
                                            intLeft = sa + llngCounter
                                            lblLabel = AddNewLabel(pintLeft + intLeft, pintTop + llngTop, objAT.AttributeName, objAT.AttributeName, _
                                                                 objAT.AttributeHelp, objAT.IsCompliantParameter, objAT.ReferenceID, _
                                                                 objAT.AttributeCollectionIdentifer, controlIndx, objAT.AttributeCountRelationIndex)
                                            CheckForCountRelation(lblLabel, objAT)
                                            larrTmpCCounter1 = lblLabel.Height

                                            ' The target is chosen in order: the panel of the
                                            ' current tree node, then the caller's container, then
                                            ' the editor form. Under a parameter named "Node" with
                                            ' neither of the first two, the label is not added
                                            ' here.
                                            If Not pnlContainerPanel Is Nothing Then
                                                pnlContainerPanel.Controls.Add(lblLabel)
                                            ElseIf Not pObjContainer Is Nothing Then
                                                pObjContainer.Controls.Add(lblLabel)
                                            ElseIf Not objPT.PName = "Node" Then
                                                Me.mfrmInteractionXMLEditor.Controls.Add(lblLabel)
                                            End If
                                            lblLabel.Visible = True

                                            intLeft = intLeft + 300

                                            lblLabel = AddHelpIcon(lblLabel, pintLeft + intLeft, pintTop + llngTop, objAT.AttributeName, objAT.AttributeHelp, objAT.IsCompliantParameter, objAT.ReferenceID, _
                                                                         objAT.AttributeCollectionIdentifer, controlIndx, objAT.AttributeCountRelationIndex, False)
                                            If Not lblLabel Is Nothing Then

                                                CheckForCountRelation(lblLabel, objAT)
                                                If Not pnlContainerPanel Is Nothing Then
                                                    pnlContainerPanel.Controls.Add(lblLabel)
                                                ElseIf Not pObjContainer Is Nothing Then
                                                    pObjContainer.Controls.Add(lblLabel)
                                                ElseIf Not objPT.PName = "Node" Then
                                                    Me.mfrmInteractionXMLEditor.Controls.Add(lblLabel)
                                                End If

                                                lblLabel.Visible = True
                                                lblLabel.BringToFront()
                                            End If


                                            ' The input control is built for the panel when there
                                            ' is one, matching where it is added below.
                                            If Not pnlContainerPanel Is Nothing Then
                                                ctlNewControl = objAT.GetControl(pnlContainerPanel)
                                            Else
                                                ctlNewControl = objAT.GetControl(pObjContainer)
                                            End If

                                            ctlNewControl.Visible = True

                                            If Not pnlContainerPanel Is Nothing Then
                                                pnlContainerPanel.Controls.Add(ctlNewControl)

                                                ' Utils.collectionCount is shared across calls and
                                                ' raised here once for each user CollectionSize
                                                ' attribute placed on a panel. A count of 2 stores
                                                ' the parent's collection in slmColCollection; 3 or
                                                ' more stores it in tlmColCollection; 1 stores
                                                ' neither.
                                                If objAT.AttributeType = "CollectionSize" Then

                                                    Utils.collectionCount = Utils.collectionCount + 1
                                                    If (Utils.collectionCount > 1 And Utils.collectionCount < 3) Then
                                                        Attribute.slmColCollection = objPT.PCollection
                                                    ElseIf Utils.collectionCount > 2 Then
                                                        Attribute.tlmColCollection = objPT.PCollection
                                                    End If
                                                    objAT.PCollection = objPT.PCollection
                                                    ' The size box accepts at most two characters, so at
                                                    ' most two digits can be typed as the item count.
                                                    CType(ctlNewControl, TextBox).MaxLength = 2
                                                    ' Leaving the size box runs the attribute's
                                                    ' collection update with the value entered.
                                                    AddHandler ctlNewControl.Leave, AddressOf objAT.ChangeCollectionObjects
                                                End If
                                            ElseIf Not pObjContainer Is Nothing Then
                                                pObjContainer.Controls.Add(ctlNewControl)
                                            ElseIf Not objPT.PName = "Node" Then
                                                Me.mfrmInteractionXMLEditor.Controls.Add(ctlNewControl)
                                            End If

                                            ' As for parameters, the control sits one label height
                                            ' below its label, and the row then advances by the
                                            ' taller of the two plus 15.
                                            llngTop = llngTop + larrTmpCCounter1
                                            AssignControlProperties(ctlNewControl, pintTop + llngTop, pintLeft + 3, controlIndx & " p:" & objPT.PName & ".a:" & objAT.AttributeName, Nothing, Nothing)
                                            controlIndx = controlIndx + 1

                                            If larrTmpCCounter1 < ctlNewControl.Height Then larrTmpCCounter1 = ctlNewControl.Height

                                            llngTop = llngTop + larrTmpCCounter1 + 15

                                            If TypeOf (ctlNewControl.Tag) Is Control Then
                                                intLeft += ctlNewControl.Left + ctlNewControl.Width - ctlNewControl.Tag.Left
                                            Else
                                                intLeft += ctlNewControl.Width
                                            End If

                                            ' Registration mirrors the parameter case, except that
                                            ' the panel recorded is the node's panel when one
                                            ' exists.
                                            Try
                                                If Not objAT.AttributeKey Is Nothing Then
                                                    If Not pnlContainerPanel Is Nothing Then
                                                        mcolStoryBoardPanelCollection.Add(pnlContainerPanel, objAT.AttributeKey)
                                                    Else
                                                        mcolStoryBoardPanelCollection.Add(pObjContainer, objAT.AttributeKey)
                                                    End If

                                                End If
                                            Catch ex1 As Exception
                                            End Try

                                            Try
                                                If Not objAT.AttributeKey Is Nothing Then
                                                    mcolControlCollection.Add(ctlNewControl, objAT.AttributeKey)
                                                End If
                                            Catch ex1 As Exception
                                            End Try

                                            Try
                                                ' An identifier of "0" is treated like no
                                                ' identifier, so the control is keyed by attribute
                                                ' name alone.
                                                If Not objAT.AttributeCollectionIdentifer Is Nothing And Not objAT.AttributeCollectionIdentifer = "0" Then
                                                    'cae0019 - Remove node using delete on collection
#Region "Modifications related to CAE0019"
                                                    ' Under a parameter named "Node" any control already
                                                    ' stored under the same key is dropped first, so a
                                                    ' rebuilt item replaces the stale entry instead of
                                                    ' Add failing on the duplicate.
                                                    objTmp = Nothing
                                                    Try
                                                        If objPT.PName = "Node" Then
                                                            objTmp = mcolInPlaceCustomization.Item(objAT.AttributeName & objAT.AttributeCollectionIdentifer)
                                                            If Not objTmp Is Nothing Then
                                                                mcolInPlaceCustomization.Remove(objAT.AttributeName & objAT.AttributeCollectionIdentifer)
                                                            End If
                                                        End If
                                                    Catch ex1 As Exception

                                                    End Try
#End Region

                                                    mcolInPlaceCustomization.Add(ctlNewControl, objAT.AttributeName & objAT.AttributeCollectionIdentifer)
                                                Else
                                                    mcolInPlaceCustomization.Add(ctlNewControl, objAT.AttributeName)
                                                End If
                                            Catch ex1 As Exception
                                            End Try

                                            If pintMaxRight < intLeft Then
                                                pintMaxRight = intLeft
                                            End If

                                        End If
                                    ElseIf UCase(objAT.AttributeSource) = "SOFTWARE" Then
                                        strControl = musrInteraction.ParameterDataTypes.GetDisplayControl(objAT.AttributeType)
                                        objAT.Displaycontrol = strControl
                                        objAT.clsInteractionInterface = Me
                                        intLeft = 120
                                        If objAT.AttributeType.ToLower.Equals("reference") Then
                                            mblnMultipleReferences = objAT.IsMultiple
                                        End If

                                        ' Label position uses the same indent rule as user
                                        ' attributes.
                                        intLeft = sa + llngCounter
                                        lblLabel = AddNewLabel(pintLeft + intLeft, pintTop + llngTop, objAT.AttributeName, objAT.AttributeName, _
                                                             objAT.AttributeHelp, objAT.IsCompliantParameter, objAT.ReferenceID, _
                                                             objAT.AttributeCollectionIdentifer, controlIndx, objAT.AttributeCountRelationIndex)
                                        CheckForCountRelation(lblLabel, objAT)
                                        larrTmpCCounter1 = lblLabel.Height
                                        ' Only the excelgraphimport type keeps its label visible
                                        ' among software-sourced attributes.
                                        If objAT.AttributeType.ToLower.Equals("excelgraphimport") Then
                                            lblLabel.Visible = True
                                        Else
                                            lblLabel.Visible = False
                                        End If
                                        If Not pnlContainerPanel Is Nothing Then
                                            pnlContainerPanel.Controls.Add(lblLabel)
                                        ElseIf Not pObjContainer Is Nothing Then
                                            pObjContainer.Controls.Add(lblLabel)
                                        Else
                                            Me.mfrmInteractionXMLEditor.Controls.Add(lblLabel)
                                        End If


                                        intLeft = intLeft + 300

                                        lblLabel = AddHelpIcon(lblLabel, pintLeft + intLeft, pintTop + llngTop, objAT.AttributeName, objAT.AttributeHelp, objAT.IsCompliantParameter, objAT.ReferenceID, _
                                                                     objAT.AttributeCollectionIdentifer, controlIndx, objAT.AttributeCountRelationIndex, False)
                                        If Not lblLabel Is Nothing Then
                                            CheckForCountRelation(lblLabel, objAT)
                                            If Not pnlContainerPanel Is Nothing Then
                                                pnlContainerPanel.Controls.Add(lblLabel)
                                            ElseIf Not pObjContainer Is Nothing Then
                                                pObjContainer.Controls.Add(lblLabel)
                                            Else
                                                Me.mfrmInteractionXMLEditor.Controls.Add(lblLabel)
                                            End If


                                        End If


                                        If Not pnlContainerPanel Is Nothing Then
                                            ctlNewControl = objAT.GetControl(pnlContainerPanel)
                                        Else
                                            ctlNewControl = objAT.GetControl(pObjContainer)
                                        End If

                                        ' The control is shown even when its label is hidden.
                                        ctlNewControl.Visible = True

                                        If Not pnlContainerPanel Is Nothing Then
                                            pnlContainerPanel.Controls.Add(ctlNewControl)
                                            ' Unlike the user branch, this does not raise
                                            ' Utils.collectionCount and only ever sets
                                            ' slmColCollection.
                                            If objAT.AttributeType = "CollectionSize" Then
                                                If Utils.collectionCount > 1 Then
                                                    Attribute.slmColCollection = objPT.PCollection
                                                End If
                                                objAT.PCollection = objPT.PCollection
                                                CType(ctlNewControl, TextBox).MaxLength = 2
                                                AddHandler ctlNewControl.Leave, AddressOf objAT.ChangeCollectionObjects
                                            End If
                                        ElseIf Not pObjContainer Is Nothing Then
                                            pObjContainer.Controls.Add(ctlNewControl)
                                        Else
                                            Me.mfrmInteractionXMLEditor.Controls.Add(ctlNewControl)
                                        End If


                                        ' llngTop is not first advanced by the label height here,
                                        ' so the control sits at the top of the label's row
                                        ' instead of below it.
                                        AssignControlProperties(ctlNewControl, pintTop + llngTop, pintLeft + 3, controlIndx & " p:" & objPT.PName & ".a:" & objAT.AttributeName, Nothing, Nothing)
                                        controlIndx = controlIndx + 1
                                        If larrTmpCCounter1 < ctlNewControl.Height Then larrTmpCCounter1 = ctlNewControl.Height

                                        llngTop = llngTop + larrTmpCCounter1 + 15

                                        If TypeOf (ctlNewControl.Tag) Is Control Then
                                            intLeft += ctlNewControl.Left + ctlNewControl.Width - ctlNewControl.Tag.Left
                                        Else
                                            intLeft += ctlNewControl.Width
                                        End If

                                        Try
                                            If Not objAT.AttributeKey Is Nothing Then
                                                If Not pnlContainerPanel Is Nothing Then
                                                    mcolStoryBoardPanelCollection.Add(pnlContainerPanel, objAT.AttributeKey)
                                                Else
                                                    mcolStoryBoardPanelCollection.Add(pObjContainer, objAT.AttributeKey)
                                                End If

                                            End If
                                        Catch ex1 As Exception
                                        End Try

                                        Try
                                            If Not objAT.AttributeKey Is Nothing Then
                                                mcolControlCollection.Add(ctlNewControl, objAT.AttributeKey)
                                            End If
                                        Catch ex1 As Exception
                                        End Try

                                        Try
                                            If Not objAT.AttributeCollectionIdentifer Is Nothing And Not objAT.AttributeCollectionIdentifer = "0" Then
                                                mcolInPlaceCustomization.Add(ctlNewControl, objAT.AttributeName & objAT.AttributeCollectionIdentifer)
                                            Else
                                                mcolInPlaceCustomization.Add(ctlNewControl, objAT.AttributeName)
                                            End If
                                        Catch ex1 As Exception
                                        End Try

                                        If pintMaxRight < intLeft Then
                                            pintMaxRight = intLeft
                                        End If
                                    End If
                                End If
                            Next larrATCounter
                        End If


                        ' Collection parameters first wire context menus and drag-and-drop on
                        ' their container node, then expand one child node per item.
                        If (objPT.PType = "Collection" Or objPT.PType = "FixedCollection") Then

                            larrAttributes = objPT.GetAttributeList
                            larrATCount = larrAttributes.Length
                            For larrTmpYCounter = 0 To larrATCount - 1
                                objTempAT = larrAttributes(larrTmpYCounter)

                                If Not objTempAT Is Nothing Then
                                    ' tvnNodeContainer is the node created by the latest TreeNode
                                    ' parameter in this call; it is not cleared between
                                    ' parameters, so a collection here relies on one having been
                                    ' created. "additional media" collections and attributes whose
                                    ' source is "none" get no Add menu.
                                    If objTempAT.AttributeType = "CollectionSize" And Not objPT.PName.ToLower = "additional media" And Not objTempAT.AttributeSource.ToLower = "none" Then

                                        Dim nodeContextMenuSrip As New ContextMenuStrip
                                        ' The field is overwritten for every collection; only the
                                        ' handler bound to this instance stays connected to the
                                        ' menu.
                                        _addNodeContextMenu = New ToolStripMenuItem("Add")
                                        nodeContextMenuSrip.Items.Clear()
                                        nodeContextMenuSrip.Items.Add(_addNodeContextMenu)
                                        tvnNodeContainer.ContextMenuStrip = Nothing
                                        tvnNodeContainer.ContextMenuStrip = nodeContextMenuSrip
                                        AddHandler _addNodeContextMenu.Click, AddressOf objTempAT.ChangeCollectionObjectsOnAddNode
                                    End If
                                    If objTempAT.AttributeType = "CollectionSize" Then
                                        ' The TreeView and its DragDrop handler are set only while
                                        ' _flag is False; with several collections each adds
                                        ' another handler to the same TreeView.
                                        If Not _flag Then
                                            objTempAT.TVWTreeView = tvnNodeContainer.TreeView
                                            Dim dragDrop As Boolean = mfrmInteractionXMLEditor.InteractionObject.DragdropEnabled
                                            If dragDrop.ToString.ToLower = "true" Then
                                                AddHandler tvnNodeContainer.TreeView.DragDrop, AddressOf objTempAT.DragDropTreeNode
                                            End If
                                        End If

                                    End If
                                End If


                            Next larrTmpYCounter
                            ' Item content is indented 15 pixels from the starting indent.
                            intLeft = sa + 15
                            ' Items are counted from 1, and that index is used for both the node
                            ' text and the collection counter passed on.
                            For larrTmpYCounter1 = 1 To objPT.PCollection.Count
                                Dim itemContextMenuStrip As New ContextMenuStrip

                                larrAttributes = objPT.GetAttributeList
                                larrATCount = larrAttributes.Length

                                For larrTmpYCounter3 = 0 To larrATCount - 1
                                    objTempAT = larrAttributes(larrTmpYCounter3)
                                    If Not objTempAT Is Nothing Then
                                        If objTempAT.AttributeType = "CollectionSize" Then

                                            ' The size value must convert to Double; a non-numeric
                                            ' value raises, the outer handler logs it and the
                                            ' whole call returns Nothing.
                                            If CType(objTempAT.AttributeValue, Double) > 0 Then
                                                ' Example: a display text of "Slide %i" for item 3
                                                ' gives "Slide 3"; "Slide" gives "Slide 3" by
                                                ' appending a space and the index.
                                                If InStr(objPT.PDisplayText, "%i") Then
                                                    tvnNode = CreateTreeNode(Replace(objPT.PDisplayText, "%i", larrTmpYCounter1))
                                                Else

                                                    tvnNode = CreateTreeNode(objPT.PDisplayText & " " & larrTmpYCounter1)
                                                End If

                                                objTempAT.PCollection = objPT.PCollection
                                                ' Delete and Duplicate are offered only when the Add
                                                ' menu would be, and each item gets its own menu
                                                ' strip.
                                                If Not objPT.PName.ToLower = "additional media" And Not objTempAT.AttributeSource.ToLower = "none" Then
                                                    _deleteNodeContextMenu = New ToolStripMenuItem("Delete")
                                                    _copyNodeContextMenu = New ToolStripMenuItem("Duplicate")
                                                    AddHandler _deleteNodeContextMenu.Click, AddressOf objTempAT.DeleteNode_handler
                                                    AddHandler _copyNodeContextMenu.Click, AddressOf objTempAT.CopyPasteTreeNode
                                                    itemContextMenuStrip.Items.Clear()
                                                    itemContextMenuStrip.Items.Add(_deleteNodeContextMenu)
                                                    itemContextMenuStrip.Items.Add(_copyNodeContextMenu)

                                                    tvnNode.ContextMenuStrip = itemContextMenuStrip

                                                End If
                                                tvnNodeContainer.Nodes.Add(tvnNode)
                                                ' Each item node gets its own panel, cross-linked
                                                ' through Tag like the container node.
                                                pnlNode = AddNewPanel(objPT, 280, 564, 504, 164)

                                                tvnNode.Tag = pnlNode
                                                pnlNode.Tag = tvnNode
                                            End If

                                            ' The item's parameter array is laid out on the item's
                                            ' panel. The callee sees a node whose text is not the
                                            ' input-parameters label, so its top restarts at 15,
                                            ' and the non-zero index makes its keys include
                                            ' collection identifiers.
                                            larrPCounter = CustomizeParameters(objPT.PCollection(larrTmpYCounter1), pintMaxRight, pintTop, pintLeft, pnlNode, tvnNode, larrTmpYCounter1)

                                        End If
                                    End If
                                Next
                            Next

                        End If

                        ' Nested parameters are laid out by recursion, either on this parameter's
                        ' panel or inline in the same container.
                        larrySubParameter = objPT.GetParameterList
                        If Not larrySubParameter Is Nothing Then
                            If Not pnlContainerPanel Is Nothing Then

                                If Not ctlNewControl Is Nothing Then

                                    ' On a panel, nested parameters start one row height plus 15
                                    ' below the top of the last control placed, or at that height
                                    ' alone if there was no control.
                                    llngTop = ctlNewControl.Top + larrTmpCCounter1 + 15
                                Else
                                    llngTop = larrTmpCCounter1 + 15
                                End If

                                llngTopExtra = llngTop
                                larrTmpYCounter6 = pintLeft
                                ' The container node is passed on, so nested TreeNode parameters
                                ' become its children. The callee restarts its top at 15 unless
                                ' that node's text is the input-parameters label.
                                larrPCounter = CustomizeParameters(larrySubParameter, pintMaxRight, llngTopExtra, larrTmpYCounter6, pnlContainerPanel, tvnNodeContainer)
                            Else

                                intLeft = sa + 15
                                ' Inline nesting leaves a 30-pixel gap and passes an absolute top,
                                ' pintTop + llngTop, because the callee measures from its own
                                ' pintTop.
                                llngTop = llngTop + 30
                                larrTmpYCounter7 = pintTop + llngTop
                                larrTmpYCounter8 = pintLeft
                                larrPCounter = CustomizeParameters(larrySubParameter, pintMaxRight, larrTmpYCounter7, larrTmpYCounter8, pObjContainer)
                            End If

                            ' The callee's width becomes the running maximum, and its height is
                            ' added to the cursor. Example: llngTop 130 and a result of {500, 90}
                            ' give llngTop 220.
                            pintMaxRight = larrPCounter(0)
                            llngTop = llngTop + larrPCounter(1)

                        End If
                        If objPT.Displaycontrol = "GroupBox" Then
                            If pintMaxRight < intLeft Then
                                pintMaxRight = intLeft
                            End If
                            ' The group box is sized to wrap everything laid out since it was
                            ' placed, with 15 pixels of padding. Example: pintTop 15, box top 15
                            ' and llngTop 200 give a height of 15 + 200 - 15 + 15 = 215.
                            objGB.Height = pintTop + llngTop - objGB.Top + 15
                            objGB.Width = pintMaxRight - sa * 2 + 15
                            ' SendToBack keeps the sibling controls drawn over the frame.
                            objGB.SendToBack()
                            ' The cursor moves to 15 below the box's bottom; with the numbers
                            ' above, 15 + 215 - 15 + 15 = 230.
                            llngTop = objGB.Top + objGB.Height - pintTop + 15
                            sv = llngTop
                        End If
                        ' Collections keep their indented cursor; other parameters return to the
                        ' starting indent for the next one.
                        If Not (objPT.PType = "Collection" Or objPT.PType = "FixedCollection") Then
                            intLeft = sa
                        End If
                        ' Restoring the cursor saved when the panel was made keeps panel content
                        ' out of the parent's vertical layout.
                        If Not pnlContainerPanel Is Nothing Then
                            llngTop = larrTmpAtCounter
                        End If

                        ' These are cleared so the next parameter does not reuse this one's panel
                        ' or control; tvnNodeContainer and objGB are not cleared.
                        pnlContainerPanel = Nothing
                        pnlNode = Nothing
                        ctlNewControl = Nothing
                    End If
                End If
            Next larrTmpCCounter

            ' The height returned is the final vertical cursor, relative to the pintTop this call
            ' used.
            larrPCounter = New Integer() {pintMaxRight, llngTop, lngAtCounter}

            Return larrPCounter

        Catch ex As Exception
            ' After logging, the function ends without a return value, so the caller receives
            ' Nothing.
            Utils.LogException(ex, "InteractionInterface.CustomizeParamters")
        End Try

    End Function

End Class
