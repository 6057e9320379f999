' Prepares an interaction's XML for output and wires up its compliance options.
' UpdateFlashInstanceXML trims the interaction document and hands its InputParameters node to
' UpdateSmallXMLParameterList, which pairs XML child nodes with InputParameter objects by
' position, writes dotted names and values, and recurses into nested parameters and collections.
' UpdateSmallXMLAttributeList does the same for attribute nodes. Count-relation helpers group
' label controls by a dependency key in mcolCountRelation and refresh dependents listed in
' mcolParentCountRelation. The compliance routines copy the checkbox state into
' musrInteraction.IsCompliantRequired, refresh the preview and show or hide the controls held in
' mcolComplianceControls.
Option Strict Off
Option Explicit On

Imports System.Xml

Partial Public Class InteractionInterface


    ''' <summary>
    ''' Counts the attributes that get a visible input: type not CollectionSize, source USER or
    ''' USER/CONTAINER and mandatory TRUE (all case-insensitive), and a display control other than
    ''' TreeNode, GroupBox or Group. For example, four mandatory USER attributes where one maps to
    ''' GroupBox give 3. If the array is Nothing or a lookup fails, the exception is logged and the
    ''' result stays at its default of 0.
    ''' </summary>
    Public Function GetAttrbuteLength(ByVal parrAttributeList() As Attribute) As Integer
        Try
            ' Reading Length on a Nothing array throws here, before any counting starts.
            Dim intTotalCount As Integer = parrAttributeList.Length()

            Dim intStackCounter As Integer

            Dim lobjAttribute As Attribute

            Dim lstrGetDisplayControlName As String
            ' Starts at 0 and only grows, so a list with no qualifying attributes returns 0.
            Dim lintcountDisplayableAttributes As Integer

            For intStackCounter = 0 To intTotalCount - 1

                lobjAttribute = parrAttributeList(intStackCounter)
                'If its Colleaction/FixedCollection type
                'then show next collection/fixedCollection item's attributes
                'If not colletion/FixedCollection then show its attributes only
                'check If attribute type is collectionsize then pass it
                'select attribute which has source user or user/container and mandatory true
                If Not lobjAttribute.AttributeType = "CollectionSize" Then
                    ' Both source values are accepted, so attributes shared between the user and a
                    ' container also count.
                    If ((UCase(lobjAttribute.AttributeSource) = "USER") Or
                        (UCase(lobjAttribute.AttributeSource) = "USER/CONTAINER")) And
                        (UCase(lobjAttribute.AttributeMandatory) = "TRUE") Then
                        'Exclude Treenode- and Groupboxtype attributes
                        lstrGetDisplayControlName = musrInteraction.ParameterDataTypes.GetDisplayControl(lobjAttribute.AttributeType)

                        ' The empty Then branch skips the container-style controls; only the Else
                        ' branch counts.
                        If lstrGetDisplayControlName = "TreeNode" Or
                            lstrGetDisplayControlName = "GroupBox" Or
                            lstrGetDisplayControlName = "Group" Then
                        Else
                            lintcountDisplayableAttributes += 1
                        End If
                    End If
                End If
            Next
            GetAttrbuteLength = lintcountDisplayableAttributes

        Catch ex As Exception
            LogException(ex, "InteractionInterface.GetAttrbuteLength")
        End Try
    End Function

    ''' <summary>
    ''' Groups a label control under the key "CountDependentOn$CountRelationIndex" of its Attribute
    ''' or InputParameter, so every control that depends on the same count and index shares one
    ''' Collection in mcolCountRelation. For example, dependent-on "Rows" and index "2" give the key
    ''' "Rows$2". Objects of any other type, and objects with either part empty, are ignored.
    ''' </summary>
    Private Sub CheckForCountRelation(ByRef labelControl As Control, ByRef containerObject As Object)
        Try
            Dim lstrKey As String
            Dim lcolControl As Collection
            If TypeOf containerObject Is Attribute Then
                ' Both parts must be non-empty; otherwise the key could merge unrelated relations,
                ' so no entry is made.
                If ((CType(containerObject, Attribute).AttributeCountDependentOn <> "") And _
                        (CType(containerObject, Attribute).AttributeCountRelationIndex <> "")) Then
                    lstrKey = CType(containerObject, Attribute).AttributeCountDependentOn & "$" & _
                        CType(containerObject, Attribute).AttributeCountRelationIndex
                    ' The VB Collection throws when a key is missing, and the Catch is what
                    ' creates the group on first use. Later controls with the same key are then
                    ' added to that existing group.
                    Try
                        lcolControl = mcolCountRelation.Item(lstrKey)
                        lcolControl.Add(labelControl)
                    Catch ex As Exception
                        lcolControl = New Collection
                        lcolControl.Add(labelControl)
                        ' The group is stored under the composed key so that later lookups with
                        ' the same key find it.
                        mcolCountRelation.Add(lcolControl, lstrKey)
                    End Try
                End If
            ElseIf TypeOf containerObject Is InputParameter Then
                ' Same rule as for attributes, using the parameter's PCountDependentOn and
                ' PCountRelationIndex.
                If ((CType(containerObject, InputParameter).PCountDependentOn <> "") And _
                        (CType(containerObject, InputParameter).PCountRelationIndex <> "")) Then
                    lstrKey = CType(containerObject, InputParameter).PCountDependentOn & "$" & _
                        CType(containerObject, InputParameter).PCountRelationIndex
                    Try
                        lcolControl = mcolCountRelation.Item(lstrKey)
                        lcolControl.Add(labelControl)
                    Catch ex As Exception
                        lcolControl = New Collection
                        lcolControl.Add(labelControl)
                        mcolCountRelation.Add(lcolControl, lstrKey)
                    End Try

                End If
            End If
        Catch ex As Exception
            LogException(ex, "InteractionInterface.CheckForCountRelation")
        End Try
    End Sub

    ''' <summary>
    ''' Asks every Attribute or InputParameter in mcolParentCountRelation to refresh both its single
    ''' and its multiple count-related parameters. Entries of any other type are skipped. The first
    ''' failure is logged and ends the loop, so the entries after it are not updated.
    ''' </summary>
    Public Sub UpdateAllCountRelations()
        Try
            Dim lobjAttribute As Object
            For Each lobjAttribute In mcolParentCountRelation
                If TypeOf lobjAttribute Is Attribute Then
                    ' Single-count dependents are updated before the multiple-count ones for each
                    ' entry.
                    CType(lobjAttribute, Attribute).UpdateCountRelatedParameter()
                    CType(lobjAttribute, Attribute).UpdateMultipleCountRelatedParameter()
                ElseIf TypeOf lobjAttribute Is InputParameter Then
                    CType(lobjAttribute, InputParameter).UpdateCountRelatedParameter()
                    CType(lobjAttribute, InputParameter).UpdateMultipleCountRelatedParameter()
                End If
            Next


        Catch ex As Exception
            LogException(ex, "InteractionInterface.UpdateAllCountRelations")
        End Try
        'for each collection 
        'based on there counter update fixed collection parameters
    End Sub
    ''' <summary>
    ''' Turns the interaction XML into its reduced form in place. It fills parameter values and
    ''' names, drops the Description element, strips editor-only attributes from the Interaction
    ''' element and renames the root. An exception at any step is logged and the later steps are
    ''' skipped.
    ''' </summary>
    Private Function UpdateFlashInstanceXML(ByVal xmlDocument As Xml.XmlDocument, Optional ByVal pstrCategory As String = "")

        Try
            'In the xmlDocumnet Pass Parameters Values
            Dim lxmlNode As Xml.XmlNode
            Dim lxmlAttributeNode As Xml.XmlNode

            ' "//InputParameters" matches anywhere in the document, so only the first
            ' InputParameters element is filled in.
            lxmlNode = xmlDocument.DocumentElement.SelectSingleNode("//InputParameters")
            ' The category is only used to rename the root below; True marks this as the top-level
            ' run, so parameter names start without a prefix.
            UpdateSmallXMLParameterList(lxmlNode, musrInteraction.GetInputParameterList, pstrCategory, "", True)
            lxmlNode = xmlDocument.DocumentElement.SelectSingleNode("//Description")
            ' Description must be a direct child of the root element. If it is missing or nested
            ' deeper, RemoveChild throws, and the exception skips the attribute removal and
            ' renaming that follow.
            xmlDocument.DocumentElement.RemoveChild(lxmlNode)

            lxmlNode = xmlDocument.DocumentElement.SelectSingleNode("//Interaction")
            ' RemoveNamedItem returns Nothing for an attribute that is absent, so these removals
            ' also succeed on documents that lack some of them.
            lxmlNode.Attributes.RemoveNamedItem("xsi:schemaLocation")
            lxmlNode.Attributes.RemoveNamedItem("help")
            lxmlNode.Attributes.RemoveNamedItem("codebase")
            lxmlNode.Attributes.RemoveNamedItem("type")
            lxmlNode.Attributes.RemoveNamedItem("xmlns:xsi")
            lxmlNode.Attributes.RemoveNamedItem("category")
            lxmlNode.Attributes.RemoveNamedItem("mandatory")

            ' A non-empty category replaces the interaction name as the root's name attribute; the
            ' root must already carry a name attribute.
            If (pstrCategory <> "") Then
                xmlDocument.DocumentElement.Attributes("name").Value = pstrCategory
            Else
                xmlDocument.DocumentElement.Attributes("name").Value = musrInteraction.InteractionName()
            End If
            lxmlNode = Nothing
            lxmlAttributeNode = Nothing
        Catch ex As Exception
            LogException(ex, "InteractionInterface.UpdateFlashInstanceXML")
        End Try

    End Function
    ''' <summary>
    ''' Walks parameters and XML child nodes in parallel: the parameter at index i is written into
    ''' child node i of pxmlParametersNode, so the node order must match the array order. Each node
    ''' gets a dotted name built from pstrParentName, with spaces turned into underscores and, for
    ''' collection items, the 1-based item counter appended. It also gets the parameter's value, and
    ''' its editor-only attributes are removed. Nested Attributes and Parameters children are
    ''' handled by this method and UpdateSmallXMLAttributeList recursively. An exception is logged
    ''' and stops processing of the current level only.
    ''' </summary>
    Private Function UpdateSmallXMLParameterList(ByVal pxmlParametersNode As XmlNode, ByVal parrParameters() As InputParameter, _
    Optional ByVal pstrCategory As String = "", Optional ByVal pstrParentName As String = "", Optional ByVal pbIsFirstRun As Boolean = True, Optional ByVal piCollectionCount As Integer = 0)
        ' Short counters limit one level to 32767 parameters; a longer array overflows on the
        ' assignment to lintUBound.
        Dim lintLoopCounter1 As Short
        Dim lintUBound As Short
        Dim lobjParameter As Object
        Dim lobjInputParameter As InputParameter
        Dim lxmlParameterNode As XmlNode
        Dim lxmlAttributeNode As XmlNode
        Dim lxmlNodeList As XmlNodeList
        Dim lxmlParentParameterNode As XmlNode
        Dim lxmlNewNode As XmlNode
        Dim lxmlNode As XmlNode
        Dim lintCount As Integer
        Dim lintXMLCounter As Integer
        Dim lstrParentPrefix As String
        Try
            ' Keeps the incoming prefix, because pstrParentName is overwritten per parameter
            ' inside the loop.
            lstrParentPrefix = pstrParentName
            lintUBound = parrParameters.Length()
            For lintLoopCounter1 = 0 To lintUBound - 1
                ' ChildNodes counts every child, including comments and whitespace nodes if they
                ' are kept, so such nodes would shift the pairing. A missing child yields Nothing,
                ' and the resulting exception ends this level.
                lxmlParameterNode = pxmlParametersNode.ChildNodes(lintLoopCounter1)
                lobjInputParameter = parrParameters(lintLoopCounter1)
                ' The top-level run clears the prefix for each parameter and nested runs restore
                ' the prefix they were given, so siblings never inherit each other's names.
                If pbIsFirstRun Then
                    pstrParentName = ""
                Else
                    pstrParentName = lstrParentPrefix
                End If
                With lobjInputParameter
                    If pstrParentName.Trim() <> "" Then
                        lxmlParameterNode.Attributes("name").Value = pstrParentName & "." & .PName
                        ' The prefix passed on to children keeps its spaces; only the attribute
                        ' value is converted below. Because each child converts its own full name,
                        ' deeper names still end up with underscores.
                        pstrParentName = pstrParentName & "." & .PName
                    Else
                        pstrParentName = .PName
                        lxmlParameterNode.Attributes("name").Value = .PName
                    End If
                    'If multiple xml file is split then for replace spaces by underscore
                    lxmlParameterNode.Attributes("name").Value = ReplaceSpacesByUnderscore(lxmlParameterNode.Attributes("name").Value)
                    'If multiple xml file is split then suffix multuple parameters name with there counters
                    If piCollectionCount > 0 Then
                        ' Every parameter in one collection item gets the same counter. For
                        ' example, the prefix "Items" with PName "Item Text" and counter 2 gives
                        ' the name "Items.Item_Text2" and the child prefix "Items.Item Text2".
                        lxmlParameterNode.Attributes("name").Value = lxmlParameterNode.Attributes("name").Value & CStr(piCollectionCount)
                        pstrParentName = pstrParentName & CStr(piCollectionCount)
                    End If

                    lxmlParameterNode.Attributes("value").Value = .PValue
                    ' Removes editor metadata; only the name, the value and any nested content
                    ' stay on the node.
                    lxmlParameterNode.Attributes.RemoveNamedItem("type")
                    lxmlParameterNode.Attributes.RemoveNamedItem("source")
                    lxmlParameterNode.Attributes.RemoveNamedItem("help")
                    lxmlParameterNode.Attributes.RemoveNamedItem("defaultvalue")
                    lxmlParameterNode.Attributes.RemoveNamedItem("mandatory")
                    lxmlParameterNode.Attributes.RemoveNamedItem("key")
                    ' The choices attribute is removed only for choiceofvalues parameters; other
                    ' parameter types keep it.
                    If LCase(.PType) = "choiceofvalues" Then
                        lxmlParameterNode.Attributes.RemoveNamedItem("choices")
                    End If
                    ' Text and String values are moved into a CDATA child so that markup in the
                    ' value survives, and the value attribute is left empty.
                    If UCase(.PType) = "TEXT" Or UCase(.PType) = "STRING" Then
                        lxmlParameterNode.Attributes("value").Value = ""
                        Dim lxmlCDATA As Object = lxmlParameterNode.OwnerDocument.CreateCDataSection(.PValue)

                        ' The node's first child is replaced by the CDATA section, which then sits
                        ' at the front of the node.
                        lxmlParameterNode.RemoveChild(lxmlParameterNode.FirstChild)
                        lxmlParameterNode.InsertBefore(lxmlCDATA, lxmlParameterNode.FirstChild)

                    End If

                    ''Now if the type is Collection/Fixedcollection then pass this collection for processing
                    If .PType = "FixedCollection" Then
                        lxmlAttributeNode = lxmlParameterNode.SelectSingleNode("./Attributes")
                        If lxmlAttributeNode Is Nothing Then
                        Else
                            UpdateSmallXMLAttributeList(lxmlAttributeNode, CType(lobjInputParameter, InputParameter).GetAttributeList(), pstrCategory, pstrParentName)
                        End If

                        lxmlNodeList = lxmlParameterNode.SelectNodes("./Parameters")
                        lintXMLCounter = 0
                        lintCount = 0

                        ' Each PCollection item is an array of InputParameter for one instance,
                        ' passed as the child list of the recursive call together with the 1-based
                        ' counter.
                        For Each lobjParameter In .PCollection
                            lintCount += 1
                            ' Indexing past the end of the XmlNodeList returns Nothing rather than
                            ' throwing, which is why the next check is needed.
                            lxmlParentParameterNode = lxmlNodeList(lintXMLCounter)

                            If Not lxmlParentParameterNode Is Nothing Then
                                Me.UpdateSmallXMLParameterList(lxmlParentParameterNode, lobjParameter, pstrCategory, pstrParentName, False, lintCount)
                            End If
                            lintXMLCounter += 1

                        Next
                        'Pass Attributelist for processing
                    ElseIf .PType = "Collection" Then

                        lxmlAttributeNode = lxmlParameterNode.SelectSingleNode("./Attributes")
                        If lxmlAttributeNode Is Nothing Then
                        Else
                            UpdateSmallXMLAttributeList(lxmlAttributeNode, CType(lobjInputParameter, InputParameter).GetAttributeList(), pstrCategory, pstrParentName)
                        End If
                        'Clone with the first xmlparentnode and put into template
                        'First clone Tempate -- clones of it Later
                        lxmlNewNode = lxmlParameterNode.SelectSingleNode("./Parameters").Clone

                        lxmlNodeList = lxmlParameterNode.SelectNodes("./Parameters")
                        For Each lxmlParentParameterNode In lxmlNodeList
                            lxmlParameterNode.RemoveChild(lxmlParentParameterNode)
                        Next

                        'Now clone for each collection and Append into Child Node
                        lintCount = 0
                        For Each lobjParameter In .PCollection
                            lintCount += 1

                            If Not lxmlNewNode Is Nothing Then
                                lxmlNode = lxmlNewNode.Clone
                                ' AppendChild returns the node now placed in the document, and the
                                ' recursion edits that node.
                                lxmlNode = lxmlParameterNode.AppendChild(lxmlNode)
                                ' The counter starts at 1, so the first item's names end in "1".
                                Me.UpdateSmallXMLParameterList(lxmlNode, lobjParameter, pstrCategory, pstrParentName, False, lintCount)
                            End If
                        Next
                    Else
                        'Now Pass attribute list and parameter list for processing 
                        lxmlAttributeNode = lxmlParameterNode.SelectSingleNode("./Attributes")
                        lxmlParentParameterNode = lxmlParameterNode.SelectSingleNode("./Parameters")
                        If lxmlAttributeNode Is Nothing Then
                        Else
                            UpdateSmallXMLAttributeList(lxmlAttributeNode, CType(lobjInputParameter, InputParameter).GetAttributeList(), pstrCategory, pstrParentName)
                        End If
                        If lxmlParentParameterNode Is Nothing Then
                        Else
                            ' False makes the nested level restore this parameter's full name as
                            ' the prefix for each of its children.
                            UpdateSmallXMLParameterList(lxmlParentParameterNode, CType(lobjInputParameter, InputParameter).GetParameterList(), pstrCategory, pstrParentName, False)
                        End If
                    End If

                End With


            Next
            lxmlParameterNode = Nothing
            lxmlAttributeNode = Nothing
            lxmlParentParameterNode = Nothing
            lxmlNodeList = Nothing
            lxmlNewNode = Nothing
            lxmlNode = Nothing
        Catch ex As Exception
            LogException(ex, "InteractionInterface.UpdateSmallXMLParameterList")
            lxmlParameterNode = Nothing
            lxmlAttributeNode = Nothing
            lxmlParentParameterNode = Nothing
            lxmlNodeList = Nothing
            lxmlNewNode = Nothing
            lxmlNode = Nothing

        End Try


    End Function
    ''' <summary>
    ''' Writes the attribute at index i into child node i of pxmlAttributesNode. It sets a name
    ''' prefixed with pstrParentName (spaces replaced by underscores) and the value, and removes
    ''' editor metadata, including choices, for every attribute type. Text and String values become
    ''' a CDATA child. A mismatch between nodes and attributes throws; the exception is logged and
    ''' the remaining attributes are skipped.
    ''' </summary>
    Private Function UpdateSmallXMLAttributeList(ByVal pxmlAttributesNode As XmlNode, ByVal parrAttributes() As Attribute, _
    Optional ByVal pstrCategory As String = "", Optional ByVal pstrParentName As String = "")

        Try
            Dim lintUBound As Short
            Dim lintLoopCounter1 As Short
            Dim lobjAttribute As Attribute
            Dim lxmlAttributeNode As XmlNode
            Dim lobjCDataSec As Object

            lintUBound = parrAttributes.Length
            For lintLoopCounter1 = 0 To lintUBound - 1
                lxmlAttributeNode = pxmlAttributesNode.ChildNodes(lintLoopCounter1)
                lobjAttribute = parrAttributes(lintLoopCounter1)
                'Add parent parameter name into attributes name
                If pstrParentName.Trim() <> "" Then
                    lxmlAttributeNode.Attributes("name").Value = pstrParentName & "." & lobjAttribute.AttributeName
                Else
                    lxmlAttributeNode.Attributes("name").Value = lobjAttribute.AttributeName
                End If
                'If multiple xml file is split but for replace spaces by underscore
                lxmlAttributeNode.Attributes("name").Value = ReplaceSpacesByUnderscore(lxmlAttributeNode.Attributes("name").Value)
                lxmlAttributeNode.Attributes("value").Value = lobjAttribute.AttributeValue
                lxmlAttributeNode.Attributes.RemoveNamedItem("type")
                lxmlAttributeNode.Attributes.RemoveNamedItem("source")
                lxmlAttributeNode.Attributes.RemoveNamedItem("help")
                lxmlAttributeNode.Attributes.RemoveNamedItem("defaultvalue")
                lxmlAttributeNode.Attributes.RemoveNamedItem("mandatory")
                lxmlAttributeNode.Attributes.RemoveNamedItem("key")
                lxmlAttributeNode.Attributes.RemoveNamedItem("choices")

                'Doing this This is makesure all the data within CData is placed under the node
                If UCase(lobjAttribute.AttributeType) = "TEXT" Or UCase(lobjAttribute.AttributeType) = "STRING" Then
                    lxmlAttributeNode.Attributes("value").Value = ""
                    lobjCDataSec = lxmlAttributeNode.OwnerDocument.CreateCDataSection(lobjAttribute.AttributeValue)
                    ' Unlike the parameter version, this checks for an existing child before
                    ' removing it, so an attribute node without children also works.
                    If lxmlAttributeNode.ChildNodes.Count > 0 Then
                        lxmlAttributeNode.RemoveChild(lxmlAttributeNode.FirstChild)
                    End If
                    ' The CDATA is appended rather than inserted, so it follows any other children
                    ' that remain.
                    lxmlAttributeNode.AppendChild(lobjCDataSec)
                End If
            Next
        Catch ex As Exception
            LogException(ex, "InteractionInterface.UpdateSmallXMLAttributeList")
        End Try


    End Function

    ''' <summary>
    ''' Only the space character is replaced; tabs and other whitespace pass through. For example,
    ''' "Node Text" becomes "Node_Text".
    ''' </summary>
    Private Function ReplaceSpacesByUnderscore(ByVal prmsSourceString As String) As String

        ReplaceSpacesByUnderscore = prmsSourceString.Replace(" ", "_")

    End Function

    ''' <summary>
    ''' Adds the compliance frame to the wizard pages, hidden at first, only when the interaction
    ''' supports compliance. The checkbox starts from the stored IsCompliantRequired value.
    ''' AddHandler adds one more subscription on every call, so the handler runs once for each time
    ''' this method has run.
    ''' </summary>
    Public Sub WizardCheckIFCompliant()
        Try
            If musrInteraction.IsCompliant Then
                mfrmInteractionWizard.lblIsCompliant.Text = GetString(189)
                mfrmInteractionWizard.lblComplianceHelp.Text = GetString(190)
                ' The checked state is set before the handler is attached, so this initial value
                ' does not trigger a preview refresh.
                mfrmInteractionWizard.chkIsCompliantRequired.Checked = musrInteraction.IsCompliantRequired
                mfrmInteractionWizard.fraCompliance.Visible = False
                mcolWizardCollection.Add(mfrmInteractionWizard.fraCompliance)
                AddHandler mfrmInteractionWizard.chkIsCompliantRequired.CheckStateChanged, AddressOf WizardCompliance_CheckStateChanged
            End If
        Catch ex As Exception
            LogException(ex, "InteractionInterface.WizardCheckIFCompliant")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the wizard checkbox state into the interaction so that later XML editing sees it,
    ''' then redraws the wizard preview.
    ''' </summary>
    Private Sub WizardCompliance_CheckStateChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try
            'Need to keep track of compliance flag settings in the interaction object for XML editing 
            Dim lchkControl As CheckBox = Sender
            musrInteraction.IsCompliantRequired = lchkControl.Checked

            ShowPreviewOnWizardForm()

        Catch ex As Exception
            LogException(ex, "InteractionInterface.WizardCompliance_CheckStateChanged")
        End Try
    End Sub
    ''' <summary>
    ''' The XML-editor version of the compliance setup: shows and initialises the compliance
    ''' checkbox and label when the interaction supports compliance, otherwise hides both. As in the
    ''' wizard version, each call attaches one more handler.
    ''' </summary>
    Public Sub CheckIFCompliant()
        Try
            If musrInteraction.IsCompliant Then
                mfrmInteractionXMLEditor.chkIsCompliant.Text = GetString(189)
                mfrmInteractionXMLEditor.chkIsCompliant.Tag = GetString(190)
                mfrmInteractionXMLEditor.lblisCompliant.Tag = GetString(190)
                mfrmInteractionXMLEditor.lblisCompliant.Text = GetString(194)
                ' The stored flag is applied before AddHandler, so this initial value does not
                ' count as a user change.
                mfrmInteractionXMLEditor.chkIsCompliant.Checked = musrInteraction.IsCompliantRequired
                AddHandler mfrmInteractionXMLEditor.chkIsCompliant.CheckStateChanged, AddressOf Compliance_CheckStateChanged

            Else
                mfrmInteractionXMLEditor.lblisCompliant.Visible = False
                mfrmInteractionXMLEditor.chkIsCompliant.Visible = False
            End If
        Catch ex As Exception
            LogException(ex, "InteractionInterface.CheckIFCompliant")
        End Try
    End Sub

    ''' <summary>
    ''' Stores the new compliance flag and marks the interaction as changed. It then refreshes the
    ''' detail preview, and only afterwards shows or hides the compliance controls to match the
    ''' flag.
    ''' </summary>
    Private Sub Compliance_CheckStateChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try
            'Need to keep track of compliance flag settings in the interaction object for XML editing 
            Dim lchkControl As CheckBox = Sender
            musrInteraction.IsCompliantRequired = lchkControl.Checked
            mblnChangedFlag = True
            ShowPreviewForDetailMode(Sender, e)
            ShowComplianceControls(lchkControl.Checked)
        Catch ex As Exception
            LogException(ex, "InteractionInterface.Compliance_ChecStateChanged")
        End Try

    End Sub

    ''' <summary>
    ''' Shows or hides every control in mcolComplianceControls according to pblnShowFlag, then lays
    ''' out the panel again. On the first call the flag is forced to True and IsFirstTime is
    ''' cleared, so the controls always appear once, whatever value is passed.
    ''' </summary>
    Public Sub ShowComplianceControls(ByVal pblnShowFlag As Boolean)
        Dim lctlControl As Control
        Try
            ''Kept this for first time autocompliant where the fnc is called twice
            If IsFirstTime Then
                pblnShowFlag = True
                IsFirstTime = False
            End If
            ' Nothing entries in the collection are skipped instead of raising an exception.
            For Each lctlControl In mcolComplianceControls
                If Not IsNothing(lctlControl) Then
                    ''Always show up attempt count group box
                    If TypeOf (lctlControl) Is GroupBox And (lctlControl.Text = "Question On wrong Attempt") Then
                        lctlControl.Visible = True
                    Else
                        lctlControl.Visible = pblnShowFlag
                    End If
                End If
            Next
            ' The layout is redone only when there are compliance controls; it uses the checkbox's
            ' parent panel, so the checkbox must already be placed in it.
            If mcolComplianceControls.Count > 0 Then
                Attribute.RearrangePanelControls(mfrmInteractionXMLEditor.chkIsCompliant.Parent)
            End If
        Catch ex As Exception
            LogException(ex, "InteractionInterface.ShowComplianceControls")
        End Try

    End Sub


    ''' <summary>
    ''' Builds one element, named by the string GetString(193) returns, with an id attribute, the
    ''' value wrapped in CDATA, and appends it directly under the document root. A type attribute is
    ''' added only for the exact value "POSITION", and a help attribute only while isExport is set.
    ''' </summary>
    Public Function CreateSmallXMLNode(ByVal lobjSmallXMLDoc As Xml.XmlDocument, ByVal id As String, ByVal value As String, ByVal help As String, Optional ByVal type As String = "") As Xml.XmlNode
        Dim lParameterNode As Xml.XmlNode
        Dim lAttribute As Xml.XmlAttribute
        Try
            ' The element is created without a namespace, so it does not inherit one from the
            ' root.
            lParameterNode = lobjSmallXMLDoc.CreateNode(Xml.XmlNodeType.Element, "", GetString(193), "")
            lAttribute = lobjSmallXMLDoc.CreateNode(Xml.XmlNodeType.Attribute, "", "id", "")
            lAttribute.Value = id
            lParameterNode.Attributes.Append(lAttribute)
            If type = "POSITION" Then
                lAttribute = lobjSmallXMLDoc.CreateNode(Xml.XmlNodeType.Attribute, "", "type", "")
                lAttribute.Value = type
                lParameterNode.Attributes.Append(lAttribute)
            End If
            If isExport Then
                lAttribute = lobjSmallXMLDoc.CreateNode(Xml.XmlNodeType.Attribute, "", "help", "")
                lAttribute.Value = help
                lParameterNode.Attributes.Append(lAttribute)
            End If

            lParameterNode.AppendChild(lobjSmallXMLDoc.CreateCDataSection(value))
            lobjSmallXMLDoc.DocumentElement.AppendChild(lParameterNode)
        Catch ex As Exception
            LogException(ex, "InteractionInterface.CreateSmallXMLNode")
        Finally
            lParameterNode = Nothing
            lAttribute = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds the collection identifiers of parameters and their attributes from the parent's
    ''' identifier and the item counter, recursing through collections and nested parameter lists.
    ''' An identifier that already contains "$" gets the form parent$counter, any other gets
    ''' parent&amp;counter. For example, parent "2" and counter 3 give "2$3" or "23". The top-level
    ''' call with the defaults gives "$0" or "0".
    ''' </summary>
    Private Function UpdateParameterCollectionIdentifier(ByVal parrParameters() As InputParameter, _
                                        Optional ByVal pstrParentCollectionID As String = "", _
                                        Optional ByVal pintCollectionCounter As Integer = 0, Optional ByVal deletedIdentifier As Integer = 0) As Boolean

        Dim larrAttributes() As Attribute
        Dim lintAttributeCounter As Integer
        Dim lintAttributeUpperBound As Integer
        Dim lintLoopID As Integer
        Dim lintUpperBound As Integer
        Dim lobjAttribute As Attribute
        Dim lobjInputParameter As InputParameter
        Try
            Dim lstrCollectionIdentifer As String
            lintUpperBound = parrParameters.Length
            For lintLoopID = 0 To lintUpperBound - 1
                lobjInputParameter = parrParameters(lintLoopID)
                lstrCollectionIdentifer = lobjInputParameter.PCollectionIdentifer
                ' The existing identifier only chooses between the two forms; its old content is
                ' otherwise discarded.
                If lstrCollectionIdentifer.IndexOf("$") >= 0 Then
                    lobjInputParameter.PCollectionIdentifer = pstrParentCollectionID & "$" & CStr(pintCollectionCounter)
                Else
                    lobjInputParameter.PCollectionIdentifer = pstrParentCollectionID & CStr(pintCollectionCounter)
                End If
                larrAttributes = lobjInputParameter.GetAttributeList()
                If Not IsNothing(larrAttributes) Then
                    lintAttributeUpperBound = larrAttributes.Length
                    For lintAttributeCounter = 0 To lintAttributeUpperBound - 1
                        lobjAttribute = larrAttributes(lintAttributeCounter)
                        lstrCollectionIdentifer = lobjAttribute.AttributeCollectionIdentifer
                        If lstrCollectionIdentifer.IndexOf("$") >= 0 Then
                            lobjAttribute.AttributeCollectionIdentifer = pstrParentCollectionID & "$" & CStr(pintCollectionCounter)
                        Else
                            lobjAttribute.AttributeCollectionIdentifer = pstrParentCollectionID & CStr(pintCollectionCounter)
                        End If
                        ' For the "mind map" interaction, the Node Text and Node Type attributes
                        ' get a relation index one above their numeric identifier. For example,
                        ' "12" gives "13". An identifier containing "$" cannot be converted by
                        ' CDbl, and the exception stops the whole pass.
                        If (InteractionObject.InteractionName.ToString().ToLower() = "mind map") And _
                            ((lobjAttribute.AttributeName = "Node Text") Or _
                            (lobjAttribute.AttributeName = "Node Type")) Then

                            lobjAttribute.AttributeRelationIndex = CStr(CDbl(lobjAttribute.AttributeCollectionIdentifer) + 1)
                        End If

                        'check reference collection
                        UpdateReferenceCollection(lobjAttribute, deletedIdentifier)

                    Next
                End If
                ' Each collection item is numbered from 1 and uses this parameter's freshly set
                ' identifier as its parent. deletedIdentifier is not passed on, so nested levels
                ' use its default of 0.
                If lobjInputParameter.PType = "Collection" Or lobjInputParameter.PType = "FixedCollection" Then
                    Dim lcolParameters As InputParameter()
                    Dim lintCount As Integer
                    lintCount = 0
                    For Each lcolParameters In lobjInputParameter.PCollection
                        lintCount += 1
                        UpdateParameterCollectionIdentifier(lcolParameters, lobjInputParameter.PCollectionIdentifer, lintCount)
                    Next
                ElseIf Not IsNothing(lobjInputParameter.GetParameterList) Then
                    ' Plain nested parameter lists keep the same parent identifier and counter, so
                    ' they share their parent's identifier.
                    UpdateParameterCollectionIdentifier(lobjInputParameter.GetParameterList, pstrParentCollectionID, pintCollectionCounter)
                End If
            Next
        Catch ex As Exception
            LogException(ex, "InteractionInterface.UpdateParamterCollectionIdentifier")
        Finally
            lobjInputParameter = Nothing
            lobjAttribute = Nothing
            larrAttributes = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Applies the setting named by the sender's Text to the parameter attribute lists, then
    ''' refreshes the detail preview. The Text is read late-bound under Option Strict Off.
    ''' gblnIsColorThemeApplied is cleared afterwards, but only if both earlier steps finish without
    ''' an exception.
    ''' </summary>
    Public Sub ApplyGlobalSettings(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.UpdateParameterAttributeLists(sender.text)
            ShowPreviewForDetailMode(sender, e)
            gblnIsColorThemeApplied = False
        Catch ex As Exception
            LogException(ex, "InteractionInterface.ApplyGlobalSettings")
        End Try
    End Sub

End Class
