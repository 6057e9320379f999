' Checks an interaction definition (IDX) in two passes: the file named by the source path is
' validated against a schema from the IDX folder, then the Interaction element of the passed
' XmlDocument is checked attribute by attribute. Control starts in
' ValidateInteractionDefinationXML, which stores the document and source path in fields that
' ValidateIDXAgainstXSD then reads, so the path must be set before the schema check runs. The
' structural pass descends Interaction, InputParameters, Parameter, Attributes and Parameters, and
' ValidateType dispatches on each node's type attribute to the type-specific checks. Collection
' types call back into ValidateType through ValidateAttributeNode, so nested collections are
' checked recursively. Every check logs exceptions through Utils.LogException and reports a plain
' Boolean.
Imports System.Xml
Imports System.Xml.Schema
Imports REnginePathManager.PathManager


''' <summary>
''' Holds one document and one source path at a time in its fields, so one instance should not run
''' two validations at once.
''' </summary>
Public Class ValidateIDX


    'the Constants
    Private Const CLASSNAME As String = "ValidateIDX"

    'the member variables
    Private mxmlXMLDocument As New XmlDocument
    ''' <summary>
    ''' Live only while ValidateIDXAgainstXSD runs; both readers are closed and set to Nothing on
    ''' the success path and on the exception path.
    ''' </summary>
    Private mxmlValidateReader As XmlValidatingReader
    Private mxmlReader As XmlReader
    ''' <summary>
    ''' Path of the IDX file. ValidateIDXAgainstXSD reloads the file from this path, so the schema
    ''' check covers the file on disk rather than the in-memory document passed to the public entry
    ''' point.
    ''' </summary>
    Private mstrXmlSource As String
    ''' <summary>
    ''' Folder that holds the schema file added in ValidateIDXAgainstXSD.
    ''' </summary>
    Private mstrDirectoryPath As String


    '------------------------------------------------------------------------------------------------
    'Constructor
    '------------------------------------------------------------------------------------------------
    Friend Sub New()

        Try
            ' An exception here is swallowed and leaves the folder path Nothing, so the failure
            ' only shows up later, when the schema cannot be loaded.
            mstrDirectoryPath = Utils.mgstrActivityBuilderPath & "\IDX"
        Catch ex As Exception

        End Try

    End Sub

    '------------------------------------------------------------------------------------------------
    'ValidateInteractionDefinationXML
    'Purpose            :This Function is used for validating the IDX against the Schema(XSD)
    'Arguments          :The xmlDocument Object as first parameter and the XLM Source File as 
    '                    string as second parameter. 
    'Return Values      :If the IDX Validation against the Schema is conducted successfully
    '                    it will return true else false
    '------------------------------------------------------------------------------------------------

    Public Function ValidateInteractionDefinationXML(ByVal pxmlXMLDocument As XmlDocument, _
                                     ByVal pstrXmlSource As String) As Boolean
        Try

            Dim lxmlNode As XmlNode
            Dim llngNodeLooper As Integer
            Dim lxmlChildNode As XmlNode
            Dim llngNodeCount As Integer
            Dim llngChildNodeLooper As Integer
            Dim lxmlChildNodeList As XmlNodeList
            Dim lxmlInputParameterNodeList As XmlNodeList
            ' Both fields must be set before ValidateIDXAgainstXSD is called, because that method
            ' takes no arguments and reads them.
            mxmlXMLDocument = pxmlXMLDocument
            mstrXmlSource = pstrXmlSource
            ' The structural checks run only after the schema pass succeeds, so they can rely on
            ' the element layout the schema enforces.
            If ValidateIDXAgainstXSD() = True Then
                ' These are the document-level children, such as an XML declaration, comments and
                ' the root element. Only a node named exactly "Interaction" (the comparison is
                ' case-sensitive) is checked, and the others are skipped.
                lxmlChildNodeList = mxmlXMLDocument.ChildNodes
                llngNodeCount = lxmlChildNodeList.Count
                For llngNodeLooper = 0 To llngNodeCount - 1
                    lxmlNode = lxmlChildNodeList.Item(llngNodeLooper)
                    Select Case lxmlNode.Name
                        Case "Interaction"
                            If ValidateInteractionNode(lxmlNode) = True Then
                                ' A missing InputParameters element leaves lxmlChildNode Nothing,
                                ' and reading its ChildNodes then throws into the catch below,
                                ' which returns False.
                                lxmlChildNode = lxmlNode.SelectSingleNode("./InputParameters")
                                lxmlInputParameterNodeList = lxmlChildNode.ChildNodes
                                If ValidateInputParameters(lxmlInputParameterNodeList) = False Then
                                    Return False
                                End If
                            Else
                                Return False
                            End If
                    End Select
                Next
                ' The document reference is cleared on each exit path, including the catch, so the
                ' instance keeps no hold on the caller's document between calls.
                mxmlXMLDocument = Nothing
                Return True
            Else
                mxmlXMLDocument = Nothing
                Return False
            End If
        Catch ex As Exception
            mxmlXMLDocument = Nothing
            Utils.LogException(ex, CLASSNAME & ".ValidateIDX")
            Return False
        End Try
    End Function

    '-------------------------------------------------------------------------------------------------
    'ValidateIDXAgainstXSD()
    'Purpose            :This function loads the IDX file and validates it against the XSD file
    'Arguments          :None
    'Return Value       :Boolean value indicating the Validation of IDX against XSD
    '-------------------------------------------------------------------------------------------------
    Public Function ValidateIDXAgainstXSD() As Boolean
        Dim xmlSchema As New XmlSchemaCollection
        Try
            ' The file is loaded again and serialized back to text through OuterXml, because
            ' XmlValidatingReader validates a reader over text and not an XmlDocument already in
            ' memory.
            Dim lxmlDocumentToValidate As XmlDocument

            'Creating a new document for Loading the IDX
            lxmlDocumentToValidate = Utils.LoadXML(mstrXmlSource)

            'Loading the Readers and attaching those to the Document and specifying the Validation Types
            mxmlReader = New XmlTextReader(lxmlDocumentToValidate.OuterXml, XmlNodeType.Document, Nothing)

            ' No ValidationEventHandler is attached, so the first schema violation raises an
            ' XmlSchemaException out of Read. The catch turns that into False.
            mxmlValidateReader = New XmlValidatingReader(mxmlReader)
            ' Requests XSD validation and not DTD or XDR validation.
            mxmlValidateReader.ValidationType = ValidationType.Schema

            'Adding the XSD to the Schema Collection
            xmlSchema.Add("", mstrDirectoryPath & "\Test.dll")
            ' The schema is registered with an empty target namespace, so it applies to elements
            ' that have no namespace.
            mxmlValidateReader.Schemas.Add(xmlSchema)
            ' The loop body is empty, because reading every node to the end is what drives
            ' validation. Reaching the end without an exception is the only path to True.
            Do
            Loop While (mxmlValidateReader.Read())

            'Closing and releasing all the resources
            mxmlReader.Close()
            mxmlValidateReader.Close()
            mxmlReader = Nothing
            mxmlValidateReader = Nothing
            xmlSchema = Nothing
            lxmlDocumentToValidate = Nothing
            Return True
        Catch ex As Exception
            ' Readers are closed only if they were created, because LoadXML or the reader
            ' constructors may throw before either exists.
            If Not mxmlValidateReader Is Nothing Then mxmlValidateReader.Close()
            If Not mxmlReader Is Nothing Then mxmlReader.Close()
            mxmlValidateReader = Nothing
            mxmlReader = Nothing
            Utils.LogException(ex, CLASSNAME & ".ValidateIDXAgainstXSD")
            Return False
        End Try
    End Function

    '-------------------------------------------------------------------------------------------------
    'ValidateInteractionNode()
    'Purpose        :This function will validate NodeAttributes and values
    'Arguments      :xmlNode object
    'Return Value   :if validating is successfully returns true else false
    'Calling Objects:ValidateIDX() 
    '------------------------------------------------------------------------------------------------


    Public Function ValidateInteractionNode(ByVal pxmlNode As XmlNode) As Boolean
        Try
            Dim larrstrCodebase() As String
            Dim llngCount As Integer
            Dim lxmlAttributeCollection As XmlAttributeCollection
            Dim llngCountForAttribute As Integer
            Dim llngNodeLooperForAttribute As Integer
            Dim lxmlAttribute As XmlAttribute
            Dim llngNonNodeAttributes As Integer = 0
            ' Each attribute is checked independently and attributes that are not listed below are
            ' ignored. The first failing attribute returns False at once, and a node with no
            ' recognised attributes passes.
            lxmlAttributeCollection = pxmlNode.Attributes
            llngCountForAttribute = lxmlAttributeCollection.Count

            For llngNodeLooperForAttribute = 0 To llngCountForAttribute - 1
                lxmlAttribute = lxmlAttributeCollection(llngNodeLooperForAttribute)

                ' Names are upper-cased on both sides, so name="x" and NAME="x" are handled alike.
                ' The values themselves are compared as written, apart from type and codebase.
                Select Case UCase(lxmlAttribute.Name)
                    Case UCase("name")
                        If lxmlAttribute.Value = "" Then
                            Return False
                        Else
                            llngNonNodeAttributes += 1
                        End If
                    Case UCase("type")
                        If lxmlAttribute.Value = "" Then
                            Return False
                        ElseIf UCase(lxmlAttribute.Value) = UCase("Flash") Or UCase(lxmlAttribute.Value) = UCase("Applet") Then
                            Return False
                        Else
                            llngNonNodeAttributes += 1
                        End If
                    Case UCase("Category")
                        If lxmlAttribute.Value = "" Then
                            Return False
                        Else
                            llngNonNodeAttributes += 1
                        End If

                    ' The codebase must end in an swf extension in any case, so "movie.SWF" passes
                    ' and "movie.swf.bak" fails because its last piece is "bak".
                    Case UCase("codebase")
                        If lxmlAttribute.Value = "" Then
                            Return False
                        Else

                            larrstrCodebase = Split(lxmlAttribute.Value, ".")
                            ' The last element is the text after the last dot; "movie.swf" splits into
                            ' {"movie", "swf"}. A codebase with no dot throws here, and the catch
                            ' returns False.
                            If UCase(larrstrCodebase(Math.Max(1, UBound(larrstrCodebase)))) <> "SWF" Then
                                Return False
                            Else
                                llngNonNodeAttributes += 1
                            End If
                        End If
                    ' help is accepted even when it is empty.
                    Case UCase("help")
                        llngNonNodeAttributes += 1
                    Case (UCase("xmlns:xsi"))
                        If lxmlAttribute.Value = "" Then
                            Return False
                        Else
                            llngNonNodeAttributes += 1
                        End If
                    Case (UCase("xsi:schemaLocation"))
                        If lxmlAttribute.Value = "" Then
                            Return False
                        Else
                            llngNonNodeAttributes += 1
                        End If

                End Select
            Next
            Return True
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".ValidateInteractionNode")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Only child nodes named Parameter (in any letter case) are checked, so whitespace or comment
    ''' nodes in the list are skipped. On an exception nothing is returned explicitly, so the
    ''' function yields the Boolean default False.
    ''' </summary>
    Public Function ValidateInputParameters(ByVal pxmlNodeList As XmlNodeList) As Boolean
        Try
            Dim llngCount As Integer
            Dim lllngNodeLooper As Integer
            Dim lxmlNode As XmlNode

            llngCount = pxmlNodeList.Count
            For lllngNodeLooper = 0 To llngCount - 1
                lxmlNode = pxmlNodeList.Item(lllngNodeLooper)

                ' Each Parameter is validated in full, including its nested attributes and
                ' parameters, through ValidateParameter.
                Select Case UCase(lxmlNode.Name)
                    Case UCase("Parameter")
                        If ValidateParameter(lxmlNode) = False Then
                            Return False
                        End If
                End Select
            Next
            Return True
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".ValidateInputParameters")
        End Try
    End Function

    '-------------------------------------------------------------------------------------------------------
    '                                    'VALIDATION IDX
    '------------------------------------------------------------------------------------------------------

    Public Function ValidateCollection(ByVal pxmlNode As XmlNode) As Boolean
        ' Validates a variable-size collection node. It reads value, min and max from the
        ' Attribute whose type is CollectionSize, checks the declared size against those bounds,
        ' validates every Attribute, and then requires one Parameters element per declared item. A
        ' size of 0 skips that count check.
        Try
            Dim llngNodeLooper As Integer
            Dim llngCountAttributes As Integer
            Dim llngCountParameters As Integer
            Dim llngCollectionMin As Integer = 0
            Dim llngCollectionMax As Integer = 0
            Dim lingCollectionSize As Integer
            Dim lxmlAttributesOfCollection As XmlAttributeCollection
            Dim lxmlAttribute As XmlAttribute
            Dim lxmlNode As XmlNode
            Dim lxmlParameterOfCollectionNodeList As XmlNodeList
            Dim llngCountOfCollectionParameters As Integer

            ' A collection without a CollectionSize attribute fails at once, so the Not-Nothing
            ' branch below always runs.
            lxmlNode = pxmlNode.SelectSingleNode("./Attributes/Attribute[@type='CollectionSize']")
            If lxmlNode Is Nothing Then
                Return False
            End If
            If Not lxmlNode Is Nothing Then
                lxmlAttributesOfCollection = lxmlNode.Attributes
                For llngNodeLooper = 0 To lxmlAttributesOfCollection.Count - 1
                    lxmlAttribute = lxmlAttributesOfCollection.Item(llngNodeLooper)
                    Select Case UCase(lxmlAttribute.Name)
                        ' Matching uses the upper-cased attribute name, so "value", "Value" and
                        ' "VALUE" all land here.
                        Case "VALUE"
                            If Not IsNumeric(lxmlAttribute.Value) Then Return False
                            ' IsNumeric accepts decimals and CInt rounds them to the nearest even
                            ' integer, so "2.5" becomes 2 and "3.5" becomes 4.
                            lingCollectionSize = CInt(lxmlAttribute.Value)
                        Case "MIN"
                            If lxmlAttribute.Value = "" Then
                                llngCollectionMin = 0
                            ElseIf Not IsNumeric(lxmlAttribute.Value) Then
                                Return False
                            Else
                                llngCollectionMin = CInt(lxmlAttribute.Value)
                            End If
                        Case "MAX"
                            If lxmlAttribute.Value = "" Then
                                llngCollectionMax = 0
                            ElseIf Not IsNumeric(lxmlAttribute.Value) Then
                                Return False
                            Else
                                llngCollectionMax = CInt(lxmlAttribute.Value)
                            End If
                    End Select
                Next
                'If after the check of Attribute unspecified Max an min value then cehck for the 
                'specified ones else return true
                If llngCollectionMax = 0 And Not llngCollectionMin = 0 Then
                    ' An empty or zero max counts as no upper bound. With min="2" and max="", a
                    ' size of 3 passes and a size of 1 fails.
                    If lingCollectionSize >= llngCollectionMin Then

                    Else
                        Return False
                    End If
                Else
                    ' When max is set, both bounds apply. With min 0 and max 5, a size of 6 fails,
                    ' and when both are 0 no range check is made.
                    If Not llngCollectionMin = 0 Or Not llngCollectionMax = 0 Then
                        If lingCollectionSize > llngCollectionMax Or lingCollectionSize < llngCollectionMin Then
                            Return False
                        End If
                    End If
                End If
                ' Includes the CollectionSize attribute itself, which is validated again through
                ' ValidateType as an integer against its own min and max.
                lxmlParameterOfCollectionNodeList = pxmlNode.SelectNodes("./Attributes/Attribute")
                llngCountAttributes = lxmlParameterOfCollectionNodeList.Count
                For llngNodeLooper = 0 To llngCountAttributes - 1
                    If Not ValidateAttributeNode(lxmlParameterOfCollectionNodeList.Item(llngNodeLooper)) = True Then Return False
                Next
                lxmlParameterOfCollectionNodeList = pxmlNode.SelectNodes("./Parameters")
                ' A size of 3 requires exactly three Parameters children. A size of 0 allows any
                ' number, including none.
                If Not lingCollectionSize = 0 Then
                    If Not lxmlParameterOfCollectionNodeList.Count = lingCollectionSize Then Return False
                End If
                llngCountOfCollectionParameters = lxmlParameterOfCollectionNodeList.Count
                ' Each Parameters element is checked through ValidateParametersNode, which
                ' validates the Parameter children inside it.
                For llngNodeLooper = 0 To llngCountOfCollectionParameters - 1
                    lxmlNode = lxmlParameterOfCollectionNodeList.Item(llngNodeLooper)
                    If ValidateParametersNode(lxmlNode) = False Then Return False
                Next
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".ValidateCollection")
            Return False
        End Try
    End Function

    'Validate method to validate the fixed collection 
    Public Function ValidateFixedCollection(ByVal pxmlNode As XmlNode) As Boolean
        ' Validates a fixed-size collection. Unlike ValidateCollection it ignores min and max when
        ' sizing, and the number of Parameters elements must equal the value exactly, even when
        ' that value is 0.
        Try
            Dim llngCountAttributes As Integer
            Dim llngCountOfParameters As Integer
            Dim llngNodeLooper As Integer
            Dim lxmlAttribute As XmlAttribute
            Dim lxmlAttributesCollection As XmlAttributeCollection
            Dim lxmlNode As XmlNode
            Dim lxmlParametersNodeList As XmlNodeList
            Dim llngCollectionSize As Integer
            lxmlNode = pxmlNode.SelectSingleNode("./Attributes/Attribute[@type='CollectionSize']")
            If lxmlNode Is Nothing Then Return False
            If Not lxmlNode Is Nothing Then
                lxmlAttributesCollection = lxmlNode.Attributes
                ' A CollectionSize attribute without a value gives Nothing here, and reading
                ' .Value then throws into the catch, which returns False.
                lxmlAttribute = lxmlAttributesCollection.GetNamedItem("value")
                If Not IsNumeric(lxmlAttribute.Value) Then Return False
                llngCollectionSize = CInt(lxmlAttribute.Value)
                lxmlParametersNodeList = pxmlNode.SelectNodes("./Attributes/Attribute")
                llngCountAttributes = lxmlParametersNodeList.Count
                For llngNodeLooper = 0 To llngCountAttributes - 1
                    If Not ValidateAttributeNode(lxmlParametersNodeList.Item(llngNodeLooper)) = True Then Return False
                Next
                lxmlParametersNodeList = pxmlNode.SelectNodes("./Parameters")
                ' For example value="2" with three Parameters children returns False before any
                ' parameter is inspected.
                If Not lxmlParametersNodeList.Count = llngCollectionSize Then Return False
                llngCountOfParameters = lxmlParametersNodeList.Count
                For llngNodeLooper = 0 To llngCountOfParameters - 1
                    lxmlNode = lxmlParametersNodeList.Item(llngNodeLooper)
                    If ValidateParametersNode(lxmlNode) = False Then Return False
                Next
                Return True

            Else
                Return False
            End If
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".ValidateFixedCollection")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Thin wrapper, so the rules for an Attribute element are exactly the type rules applied in
    ''' ValidateType.
    ''' </summary>
    Public Function ValidateAttributeNode(ByVal pxmlNode As XmlNode) As Boolean
        Try
            If Not ValidateType(pxmlNode) Then Return False
            Return True
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".ValidateAttributeNode")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks the Parameter's own type and value first, then each nested Attribute, and then each
    ''' nested Parameter by recursion, so the whole subtree under a Parameter is covered. Return 0
    ''' converts to False.
    ''' </summary>
    Public Function ValidateParameter(ByVal pxmlNode As XmlNode) As Boolean
        Try
            'Validating the Complete Node
            Dim llngCountParameters As Integer
            Dim llngCountAttribute As Integer
            Dim lxmlAttributesNodeList As XmlNodeList
            Dim lxmlInnerParameterNodeList As XmlNodeList

            If Not ValidateType(pxmlNode) Then Return False
            ' A Parameter with no child nodes is judged on its own attributes alone.
            If pxmlNode.HasChildNodes Then
                lxmlAttributesNodeList = pxmlNode.SelectNodes("./Attributes/Attribute")
                If Not lxmlAttributesNodeList Is Nothing Then
                    For llngCountAttribute = 0 To lxmlAttributesNodeList.Count - 1
                        If Not ValidateAttributeNode(lxmlAttributesNodeList.Item(llngCountAttribute)) = True Then Return 0
                    Next
                End If
                ' Only Parameter elements directly under this node's Parameters child are visited
                ' here. Deeper levels are reached through the recursive call.
                lxmlInnerParameterNodeList = pxmlNode.SelectNodes("./Parameters/Parameter")
                If Not lxmlInnerParameterNodeList Is Nothing Then
                    For llngCountParameters = 0 To lxmlInnerParameterNodeList.Count - 1
                        If Not ValidateParameter(lxmlInnerParameterNodeList.Item(llngCountParameters)) = True Then Return 0
                    Next
                End If
            End If
            Return True
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".ValidateParameter")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Receives a Parameters container from a collection check and validates each Parameter
    ''' directly inside it.
    ''' </summary>
    Public Function ValidateParametersNode(ByVal pxmlNode As XmlNode) As Boolean
        Try
            Dim llngCountOfCollectionParameters As Integer
            Dim lxmlParameterNode As XmlNode
            Dim llngNodeLooper As Integer
            Dim lxmlParameterNodeList As XmlNodeList

            lxmlParameterNodeList = pxmlNode.SelectNodes("./Parameter")
            If Not lxmlParameterNodeList Is Nothing Then
                For llngNodeLooper = 0 To lxmlParameterNodeList.Count - 1
                    lxmlParameterNode = lxmlParameterNodeList.Item(llngNodeLooper)
                    If ValidateParameter(lxmlParameterNode) = False Then Return False
                Next
            End If
            Return True
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".ValidateParamtersNode")
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Accepts only "true" or "false" in any letter case. An empty or other value throws into the
    ''' catch, which logs it, and the function then returns the Boolean default False.
    ''' </summary>
    Public Function ValidateBooleanType(ByVal pxmlValueAttribute As XmlAttribute) As Boolean
        Try
            If pxmlValueAttribute.Value = "" Then Throw New Exception(pxmlValueAttribute.Name & " value is null")
            ' A value that is not TRUE must be FALSE. When the value is TRUE, the ElseIf branch
            ' cannot throw, so it passes.
            If Not UCase(pxmlValueAttribute.Value) = "TRUE" Then
                If Not UCase(pxmlValueAttribute.Value) = "FALSE" Then Throw New Exception(pxmlValueAttribute.Name & " Not boolean")
            ElseIf Not UCase(pxmlValueAttribute.Value) = "FALSE" Then
                If Not UCase(pxmlValueAttribute.Value) = "TRUE" Then Throw New Exception(pxmlValueAttribute.Name & " Not boolean")
            End If
            Return True
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".ValidateBooleanType")
        End Try
    End Function

    ''' <summary>
    ''' Checks an integer value against optional min and max attributes, treating a missing or empty
    ''' bound as unspecified. With neither bound present, or both present but empty, the value
    ''' passes.
    ''' </summary>
    Public Function ValidateIntegerType(ByVal pxmlMaxAttribute As XmlAttribute, ByVal pxmlMinAttribute As XmlAttribute, ByVal pxmlValueAttribute As XmlAttribute) As Boolean
        Try
            Dim lintMaxValue As Integer
            Dim lintMinValue As Integer
            Dim lintValue As Integer
            ' CInt runs before any bound check, so a non-numeric value throws here and the
            ' function returns False.
            lintValue = CInt(pxmlValueAttribute.Value)
            'The min unspecified and the max specified
            If Not pxmlMaxAttribute Is Nothing And pxmlMinAttribute Is Nothing Then
                ' With only max present, value 12 against max "10" throws with the attribute name
                ' and a resource message attached, and it is logged before False is returned.
                If Not pxmlMaxAttribute.Value = "" Then
                    If Not IsNumeric(pxmlMaxAttribute.Value) Then Throw New Exception(pxmlMaxAttribute.Name & My.Resources.Resource.str285)
                    lintMaxValue = CInt(pxmlMaxAttribute.Value)
                    If lintValue > lintMaxValue Then Throw New Exception(pxmlMaxAttribute.Name & My.Resources.Resource.str286)
                End If
                'When the max is unspecified and the min value is specified
            ElseIf Not pxmlMinAttribute Is Nothing And pxmlMaxAttribute Is Nothing Then
                ' With only min present, a value below min throws in the same way and ends as
                ' False.
                If Not pxmlMinAttribute.Value = "" Then
                    If Not IsNumeric(pxmlMinAttribute.Value) Then Throw New Exception(pxmlMinAttribute.Name & My.Resources.Resource.str285)
                    lintMinValue = CInt(pxmlMinAttribute.Value)
                    If lintValue < lintMinValue Then Throw New Exception(pxmlMinAttribute.Name & My.Resources.Resource.str287)
                End If
            ElseIf Not pxmlMinAttribute Is Nothing And Not pxmlMaxAttribute Is Nothing Then
                If pxmlMinAttribute.Value = "" And Not pxmlMaxAttribute.Value = "" Then
                    If Not IsNumeric(pxmlMaxAttribute.Value) Then Return False
                    lintMaxValue = CInt(pxmlMaxAttribute.Value)
                    If lintValue <= lintMaxValue Then
                    Else
                        Return False
                    End If
                ElseIf pxmlMaxAttribute.Value = "" And Not pxmlMinAttribute.Value = "" Then
                    If Not IsNumeric(pxmlMinAttribute.Value) Then Return False
                    lintMinValue = CInt(pxmlMinAttribute.Value)
                    If lintValue >= lintMinValue Then
                    Else
                        Return False
                    End If
                ElseIf Not pxmlMaxAttribute.Value = "" And Not pxmlMinAttribute.Value = "" Then
                    If Not IsNumeric(pxmlMinAttribute.Value) Then Return False
                    If Not IsNumeric(pxmlMaxAttribute.Value) Then Return False
                    lintMaxValue = CInt(pxmlMaxAttribute.Value)
                    lintMinValue = CInt(pxmlMinAttribute.Value)
                    If lintValue >= lintMinValue And lintValue <= lintMaxValue Then
                    Else
                        Return False
                    End If
                End If
            End If
            ' Reached when no bound rejected the value, including the case where both bounds are
            ' absent.
            Return True
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".ValidateIntegerType")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks only that a choices attribute exists and is not empty. It does not check whether the
    ''' chosen value is one of the choices.
    ''' </summary>
    Public Function ValidateChoiceOfValues(ByVal pxmlChoiceAttribute As XmlAttribute) As Boolean
        Try
            If pxmlChoiceAttribute Is Nothing Then
                Return False
            ElseIf pxmlChoiceAttribute.Value = "" Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".ValidateChoiceOfValues")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same bound logic as ValidateIntegerType, but the text length is compared and each failure
    ''' returns False without logging. For example "Hello" has length 5 and fails against min "1"
    ''' and max "4".
    ''' </summary>
    Public Function ValidateTextType(ByVal pxmlMaxAttribute As XmlAttribute, ByVal pxmlMinAttribute As XmlAttribute, ByVal pxmlValueAttribute As XmlAttribute) As Boolean
        Try
            Dim lintMaxValue As Integer
            Dim lintMinValue As Integer
            Dim lintValue As Integer
            ' A Text node without a value attribute throws here and the function returns False.
            lintValue = pxmlValueAttribute.Value.Length
            'The min unspecified and the max specified
            If Not pxmlMaxAttribute Is Nothing And pxmlMinAttribute Is Nothing Then
                If Not pxmlMaxAttribute.Value = "" Then
                    If Not IsNumeric(pxmlMaxAttribute.Value) Then Return False
                    lintMaxValue = CInt(pxmlMaxAttribute.Value)
                    If lintValue > lintMaxValue Then Return False
                End If
                'When the max is unspecified and the min value is specified
            ElseIf Not pxmlMinAttribute Is Nothing And pxmlMaxAttribute Is Nothing Then
                If Not pxmlMinAttribute.Value = "" Then
                    If Not IsNumeric(pxmlMinAttribute.Value) Then Return False
                    lintMinValue = CInt(pxmlMinAttribute.Value)
                    If lintValue < lintMinValue Then Return False
                End If
            ElseIf Not pxmlMinAttribute Is Nothing And Not pxmlMaxAttribute Is Nothing Then
                If pxmlMinAttribute.Value = "" And Not pxmlMaxAttribute.Value = "" Then
                    If Not IsNumeric(pxmlMaxAttribute.Value) Then Return False
                    lintMaxValue = CInt(pxmlMaxAttribute.Value)
                    If lintValue <= lintMaxValue Then
                    Else
                        Return False
                    End If
                ElseIf pxmlMaxAttribute.Value = "" And Not pxmlMinAttribute.Value = "" Then
                    If Not IsNumeric(pxmlMinAttribute.Value) Then Return False
                    lintMinValue = CInt(pxmlMinAttribute.Value)
                    If lintValue >= lintMinValue Then
                    Else
                        Return False
                    End If
                ElseIf Not pxmlMaxAttribute.Value = "" And Not pxmlMinAttribute.Value = "" Then
                    If Not IsNumeric(pxmlMinAttribute.Value) Then Return False
                    If Not IsNumeric(pxmlMaxAttribute.Value) Then Return False
                    lintMaxValue = CInt(pxmlMaxAttribute.Value)
                    lintMinValue = CInt(pxmlMinAttribute.Value)
                    If lintValue >= lintMinValue And lintValue <= lintMaxValue Then
                    Else
                        Return False
                    End If
                End If

            End If
            Return True
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".ValidateTextType")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Dispatches on the node's type attribute in any letter case. A node without a type attribute
    ''' throws on .Value, and the catch returns 0, which converts to False. Types with no case, and
    ''' the listed types with empty branches, pass without further checks.
    ''' </summary>
    Public Function ValidateType(ByVal pxmlNode As XmlNode) As Boolean

        Try
            Dim lxmlAttributeCollection As XmlAttributeCollection
            Dim llngAttributeCount As Integer
            Dim lxmlAttributeMax As XmlAttribute
            Dim lxmlAttributeMin As XmlAttribute
            Dim lxmlXMLValueAttribute As XmlAttribute
            Dim lxmlTypeAttribute As XmlAttribute
            Dim lxmlChoiceAttribute As XmlAttribute
            lxmlAttributeCollection = pxmlNode.Attributes
            llngAttributeCount = lxmlAttributeCollection.Count
            ' GetNamedItem matches names exactly, so these attributes must be written in lower
            ' case to be found. A missing attribute gives Nothing, which the typed checks either
            ' test for or fail on through the catch.
            lxmlXMLValueAttribute = lxmlAttributeCollection.GetNamedItem("value")
            lxmlTypeAttribute = lxmlAttributeCollection.GetNamedItem("type")
            lxmlAttributeMax = lxmlAttributeCollection.GetNamedItem("max")
            lxmlAttributeMin = lxmlAttributeCollection.GetNamedItem("min")
            lxmlChoiceAttribute = lxmlAttributeCollection.GetNamedItem("choices")
            'Select Case for the Type of the Attribute and dictates the invocation of the
            'Type specific functions for Type Checking
            Select Case UCase(lxmlTypeAttribute.Value)
                ' The numeric pre-check rejects values such as "abc" before the range check runs.
                Case UCase("Integer")
                    If Not IsNumeric(lxmlXMLValueAttribute.Value) Then Return False
                    If Not ValidateIntegerType(lxmlAttributeMax, lxmlAttributeMin, lxmlXMLValueAttribute) Then Return False
                ' Sizes of collections follow the same numeric and range rules as plain integers.
                Case UCase("CollectionSize")
                    If Not IsNumeric(lxmlXMLValueAttribute.Value) Then Return False
                    If Not ValidateIntegerType(lxmlAttributeMax, lxmlAttributeMin, lxmlXMLValueAttribute) Then Return False
                Case UCase("Boolean")
                    If Not ValidateBooleanType(lxmlXMLValueAttribute) Then Return False
                ' String and the other types with empty branches fall through to Return True with
                ' no check on their value.
                Case UCase("String")
                Case UCase("Font")
                    If Not lxmlXMLValueAttribute.Value = "" Then
                    Else
                        Return 0
                    End If
                Case UCase("Color")
                    If Not lxmlXMLValueAttribute.Value = "" Then
                    Else
                        Return False
                    End If
                Case UCase("ImageSrc")
                Case UCase("ImageSize")
                Case UCase("SoundSrc")
                ' The selected value must be non-empty and the node must carry a non-empty choices
                ' list.
                Case UCase("Choiceofvalues")
                    If lxmlXMLValueAttribute.Value = "" Then Return False
                    If Not ValidateChoiceOfValues(lxmlChoiceAttribute) Then Return False
                ' The whole node is handed to the collection validator, which calls
                ' ValidateAttributeNode and so comes back into this method for each nested
                ' attribute.
                Case UCase("FixedCollection")
                    If ValidateFixedCollection(pxmlNode) Then
                        Return True
                    Else
                        Return False
                    End If
                Case UCase("Collection")
                    If ValidateCollection(pxmlNode) Then
                        Return True
                    Else
                        Return False
                    End If
                Case UCase("BooleanExtended")
                ' Text is bounded by length. String, handled above, is not checked at all.
                Case UCase("Text")
                    If Not ValidateTextType(lxmlAttributeMax, lxmlAttributeMin, lxmlXMLValueAttribute) Then Return False
                Case UCase("Image")
                Case UCase("Sound")
                Case UCase("Time")
                    If lxmlXMLValueAttribute.Value = "" Then Return False
            End Select
            ' Also reached for any type name that no case above matches.
            Return True
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".ValidateType")
            ' Return 0 converts to False for the Boolean result.
            Return 0
        End Try
    End Function


End Class
