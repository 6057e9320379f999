' Loads parameter data type definitions from an XML file and looks them up by name.
' ParameterDataTypes.PopulateFromXML opens the file through LoadXML, walks the root's child
' elements, and picks a class by each element's type attribute. ComplexDataType also reads
' name/type pairs into Element objects, and ChoiceOfValueDataType also reads a list of values;
' both then call the base ParameterDataType reader for the common attributes. GetDisplayControl
' and the default GetParameter property scan the loaded array in order. Most failures are logged
' through LogException rather than thrown, so a bad file leaves entries partly filled instead of
' stopping the caller.
Imports System.Xml

Class ChoiceOfValueDataType
    Inherits ParameterDataType

    Const CLASSNAME = ".ChoiceOfValueDataType"
    Private marrValueList As String()

    ''' <summary>
    ''' Returns the stored array itself, so changes a caller makes to its entries are seen here too;
    ''' it is Nothing until a value list is set or read.
    ''' </summary>
    Function GetValueList() As String()
        Try
            Return marrValueList
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".GetValueList")
        End Try
    End Function
    Function SetValueList(ByVal values As String()) As Object
        Try
            marrValueList = values

        Catch ex As Exception
            LogException(ex, CLASSNAME & ".SetValueList")
        End Try
    End Function
    Overrides Function PupulateFromXML(ByVal pxmlNode As XmlNode) As Object
        Try
            Dim xmlValues As XmlNodeList
            Dim ivalueCount As Integer
            Dim i As Integer
            ' Each direct child named Vlaues becomes one entry from its InnerText, in document
            ' order. With no such child, ReDim to -1 yields an empty array rather than Nothing.
            ' Example: two Vlaues children "A" and "B" give {"A", "B"}.
            xmlValues = pxmlNode.SelectNodes("./Vlaues")
            ivalueCount = xmlValues.Count
            ReDim marrValueList(iValueCount - 1)
            For i = 0 To iValueCount - 1
                marrValueList(i) = xmlValues(i).InnerText
            Next

            ' The base reader runs after the values, so if a required attribute is missing the
            ' value list is still kept while the common fields stay partly Nothing.
            MyBase.PupulateFromXML(pxmlNode)
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".PupulateFromXML")
        End Try
    End Function
End Class
''' <summary>
''' Parameter type made of named, typed elements read from the elements/element children of its
''' node.
''' </summary>
Class ComplexDataType
    Inherits ParameterDataType
    Const CLASSNAME = "ComplexDataType "
    Private marrElements() As Element

    Function GetElements() As Element()
        Return marrElements
    End Function
    Function SetElements(ByVal elementList() As Element)
        marrElements = elementList
    End Function
    Overrides Function PupulateFromXML(ByVal pxmlNode As XmlNode) As Object
        Try
            Dim xmlElements As XmlNodeList
            Dim ielementcount As Integer
            Dim i As Integer
            Dim attribCollection As XmlAttributeCollection
            Dim element As Element
            ' Every element needs both name and type attributes. A missing one throws on .Value,
            ' the error is logged, the rest of the array stays Nothing and the base reader is
            ' skipped. Example: three elements with the second lacking type leave slot 0 filled
            ' and slots 1 and 2 Nothing.
            xmlElements = pxmlNode.SelectNodes("./elements/element")
            ielementcount = xmlElements.Count
            ReDim marrElements(ielementcount - 1)
            For i = 0 To ielementcount - 1
                attribCollection = xmlElements(i).Attributes
                element = New Element
                element.ElementName = attribCollection("name").Value
                element.ElementType = attribCollection("type").Value
                marrElements(i) = element
            Next

            MyBase.PupulateFromXML(pxmlNode)
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".PupulateFromXML")
        End Try
    End Function

End Class
Class Element

    Private mstrName As String
    Private mstrType As String

    Property ElementName() As String
        Get
            Return mstrName
        End Get
        Set(ByVal value As String)
            mstrName = value
        End Set
    End Property
    Property ElementType() As String
        Get
            Return mstrType
        End Get
        Set(ByVal value As String)
            mstrType = value
        End Set
    End Property
End Class
''' <summary>
''' Data type read from one XML node. Name, help and displayControl are required and are read in
''' order; a missing type is left Nothing. If a required one is missing, it and the ones after it
''' stay Nothing and the error is only logged.
''' </summary>
Public Class ParameterDataType

    Private mstrName As String
    Private mstrType As String
    Private mstrHelp As String
    Private mstrDisplayControl As String
    Const CLASSNAME = "ParameterDataType "

    Property DTName() As String
        Get
            Return mstrName
        End Get
        Set(ByVal value As String)
            mstrName = value
        End Set
    End Property

    Property DTType() As String
        Get
            Return mstrType
        End Get
        Set(ByVal value As String)
            mstrType = value
        End Set
    End Property
    Property DTDisplayCOntrol() As String
        Get
            Return mstrDisplayControl
        End Get
        Set(ByVal value As String)
            mstrDisplayControl = value
        End Set
    End Property
    Property DTHelp() As String
        Get
            Return mstrHelp
        End Get
        Set(ByVal value As String)
            mstrHelp = value
        End Set
    End Property
    ''' <summary>
    ''' Subclasses call this after reading their own children, so it only fills the fields every
    ''' type shares.
    ''' </summary>
    Overridable Function PupulateFromXML(ByVal xmlNode As XmlNode) As Object
        Try

            Dim attribCollection As XmlAttributeCollection

            attribCollection = xmlNode.Attributes
            DTName = attribCollection("name").Value
            If Not attribCollection("type") Is Nothing Then DTType = attribCollection("type").Value
            DTHelp = attribCollection("help").Value
            DTDisplayCOntrol = attribCollection("displayControl").Value

        Catch ex As Exception
            LogException(ex, CLASSNAME & ".PupulateFromXML")
        End Try
    End Function

End Class

Public Class ParameterDataTypes
    Const CLASSNAME = "ParameterDataTypes "
    ''' <summary>
    ''' Nothing until PopulateFromXML or SetParameterDataTypes runs; after a load, slot order
    ''' matches the order of the root's child elements.
    ''' </summary>
    Private marrParameterDataTypes As ParameterDataType()

    Public Function GetParameterDataTypes() As ParameterDataType()
        Try
            Return marrParameterDataTypes
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".GetParameterDataTypes")
        End Try
    End Function

    Public Function SetParameterDataTypes(dataTypes As ParameterDataType()) As Object
        Try
            marrParameterDataTypes = dataTypes
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".SetParameterDataTypes")
        End Try
    End Function

    ''' <summary>
    ''' Linear search on DTName, where the first match wins for duplicate names. With no match it
    ''' returns Nothing. If the array was never loaded, the NullReferenceException from Length is
    ''' logged and Nothing is returned as well.
    ''' </summary>
    Public Function GetDisplayControl(ByVal type As String) As String

        Dim permtTypeCount As Integer
        Dim i As Integer
        Dim displayControl As String
        Try
            permtTypeCount = marrParameterDataTypes.Length
            For i = 0 To permtTypeCount - 1
                If marrParameterDataTypes(i).DTName = type Then
                    displayControl = marrParameterDataTypes(i).DTDisplayCOntrol
                    Exit For
                End If
            Next
            Return displayControl
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".GetDisplayControl")
        End Try

    End Function

    ''' <summary>
    ''' Default property, so callers can write types("name"). Unlike GetDisplayControl it has no Try
    ''' block: an unloaded array makes For Each throw to the caller, and an unknown name returns
    ''' Nothing.
    ''' </summary>
    Public Default ReadOnly Property GetParameter(name As String) As ParameterDataType
        Get
            Dim return1s As ParameterDataType
            Dim param As ParameterDataType
            For Each param In marrParameterDataTypes
                If param.DTName = name Then
                    return1s = param
                    Exit For
                End If
            Next
            Return return1s
        End Get

    End Property
    Public Function PopulateFromXML(ByVal xmlPath As String)
        Try

            Dim ParameterDataType As ParameterDataType
            Dim xmlNode As XmlNode
            Dim i As Integer
            Dim xmlParamDataTypes As XmlDocument
            Dim paramCount As Integer
            Dim xmlNodes As XmlNodeList
            ' If LoadXML fails it logs and returns Nothing, so DocumentElement throws here and the
            ' existing array is left untouched.
            xmlParamDataTypes = LoadXML(xmlPath)
            ' Only the root's child elements are read; comments and other nodes are skipped.
            xmlNodes = xmlParamDataTypes.DocumentElement.SelectNodes("*")
            paramCount = xmlNodes.Count
            ' The array is resized before any entry is read. Each type reader catches its own
            ' errors, so the loop normally fills every slot, possibly with partly read entries.
            ' Zero children give an empty array.
            ReDim marrParameterDataTypes(paramCount - 1)
            For i = 0 To paramCount - 1
                xmlNode = xmlNodes(i)
                Dim attribCollection As XmlAttributeCollection
                Dim strParamType As String = ""
                attribCollection = xmlNode.Attributes
                If Not attribCollection("type") Is Nothing Then strParamType = attribCollection("type").Value
                ' The type is compared case-sensitively. Unknown or missing types load as a plain
                ' ParameterDataType.
                If strParamType = "complexDataType" Then
                    Dim complexType As ComplexDataType
                    complexType = New ComplexDataType
                    complexType.PupulateFromXML(xmlNode)
                    ParameterDataType = complexType
                ElseIf strParamType = "choiceOfValues" Then
                    Dim choiceOfValuesType As ChoiceOfValueDataType
                    choiceOfValuesType = New ChoiceOfValueDataType
                    choiceOfValuesType.PupulateFromXML(xmlNode)
                    ParameterDataType = choiceOfValuesType
                Else
                    ParameterDataType = New ParameterDataType
                    ParameterDataType.PupulateFromXML(xmlNode)
                End If
                marrParameterDataTypes(i) = ParameterDataType
            Next
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".PopulateFromXML")
        End Try
    End Function

    Private Function LoadXML(xmlPath As String) As XmlDocument
        Try
            Dim xmlDoc As XmlDocument
            If xmlPath <> "" Then
                xmlDoc = New XmlDocument
                ' With no resolver, external resources such as DTDs are not fetched while the file
                ' loads.
                xmlDoc.XmlResolver = Nothing
                xmlDoc.Load(xmlPath)
                Return xmlDoc
            Else
                ' An empty path is treated as an error: it is logged in the Catch below and the
                ' function returns Nothing.
                Throw New Exception(My.Resources.Resource.str284)
            End If
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".LoadXML")
        End Try
    End Function
End Class
