' Holds the settings of one interactivity, read from a CIM descriptor XML file, and keeps a
' most-recently-used list in a RecentCIM.xml file. GetInformationFromCIMFile fills the fields from
' the descriptor and computes _FolderPath. UpdateRecentCIMFile then matches and records entries by
' _InteractivityName and _FolderPath, so it depends on a prior descriptor read, since nothing else
' sets _FolderPath. GetRecentCIMList reads the stored path of each entry back into
' RecentCIMFilePathList. Each method logs exceptions and returns False instead of letting them
' escape.
Imports System.IO
Imports System.IO.Path
Imports System.Xml
Imports System.Xml.XmlNodeList
Public Class MyRaptivityIntegrator

#Region "Private Memeber Declarations"
    Private Const CLASSNAME As String = "MyRaptivityIntegrator"

    Private _InteractivityName As String
    Private _Date As String
    Private _Path As String
    Private _DLLName As String
    Private _SWFName As String
    Private _OutPutType As String
    Private _Height As Integer
    Private _Width As Integer
    Private _Top As Integer
    Private _Left As Integer
    Private _swfHeight As Integer
    Private _swfWidth As Integer
    Private _RecentCIMFilePathList As ArrayList
    ''' <summary>
    ''' Built once per instance from ApplicationControllerInst.EvrestPath when the object is
    ''' constructed. Every read and save of the recent list goes to this same file.
    ''' </summary>
    Private _RecentCIMFilePath As String = ApplicationControllerInst.EvrestPath & "\Data\RecentCIM.xml"
    Private _FolderPath As String
#End Region

#Region "Constant Declarations"
    ''' <summary>
    ''' Declared with Dim and no type, so these are per-instance Object fields rather than
    ''' constants. They supply the fallback layout when the descriptor's height, width, left or top
    ''' attribute is absent or empty.
    ''' </summary>
    Dim CONST_HEIGHT = 500
    Dim CONST_WIDTH = 780
    Dim CONST_LEFT = 0
    Dim CONST_TOP = 0
#End Region

#Region "Public Property Declarations"
    ''' <summary>
    ''' OutPutType and InteractivityOutputType both read and write _OutPutType, so setting either
    ''' one changes the value seen through both.
    ''' </summary>
    Public Property OutPutType() As String
        Get
            OutPutType = _OutPutType
        End Get
        Set(ByVal Value As String)
            _OutPutType = Value
        End Set
    End Property
    Public Property InteractivityName() As String
        Get
            InteractivityName = _InteractivityName
        End Get
        Set(ByVal Value As String)
            _InteractivityName = Value
        End Set
    End Property
    Public Property InteractivityDate() As String
        Get
            InteractivityDate = _Date
        End Get
        Set(ByVal Value As String)
            _Date = Value
        End Set
    End Property
    Public Property InteractivityPath() As String
        Get
            InteractivityPath = _Path
        End Get
        Set(ByVal Value As String)
            _Path = Value
        End Set
    End Property
    Public Property InteractivityDLL() As String
        Get
            InteractivityDLL = _DLLName
        End Get
        Set(ByVal Value As String)
            _DLLName = Value
        End Set
    End Property
    Public Property InteractivitySWF() As String
        Get
            InteractivitySWF = _SWFName
        End Get
        Set(ByVal Value As String)
            _SWFName = Value
        End Set
    End Property
    Public Property InteractivityOutputType() As String
        Get
            InteractivityOutputType = _OutPutType
        End Get
        Set(ByVal Value As String)
            _OutPutType = Value
        End Set
    End Property
    Public Property InteractivityHeight() As Integer
        Get
            InteractivityHeight = _Height
        End Get
        Set(ByVal Value As Integer)
            _Height = Value
        End Set
    End Property
    Public Property InteractivityWidth() As Integer
        Get
            InteractivityWidth = _Width
        End Get
        Set(ByVal Value As Integer)
            _Width = Value
        End Set
    End Property
    Public Property InteractivityTop() As Integer
        Get
            InteractivityTop = _Top
        End Get
        Set(ByVal Value As Integer)
            _Top = Value
        End Set
    End Property
    Public Property InteractivityLeft() As Integer
        Get
            InteractivityLeft = _Left
        End Get
        Set(ByVal Value As Integer)
            _Left = Value
        End Set
    End Property
    ''' <summary>
    ''' The property and its setter are untyped, so a value assigned here is converted to Integer on
    ''' storage. Text that is not numeric throws InvalidCastException at the assignment.
    ''' </summary>
    Public Property swfHeight()
        Get
            swfHeight = _swfHeight
        End Get
        Set(ByVal Value)
            _swfHeight = Value
        End Set
    End Property
    Public Property swfWidth()
        Get
            swfWidth = _swfWidth
        End Get
        Set(ByVal Value)
            _swfWidth = Value
        End Set
    End Property
    Public Property RecentCIMFilePathList() As ArrayList
        Get
            RecentCIMFilePathList = _RecentCIMFilePathList
        End Get
        Set(ByVal Value As ArrayList)
            _RecentCIMFilePathList = Value
        End Set
    End Property
    ''' <summary>
    ''' Replaces RecentCIMFilePathList with a fresh list rather than appending to the old one. The
    ''' XPath "//CIM" matches CIM elements at any depth, in document order.
    ''' </summary>
    Public Function GetRecentCIMList() As Boolean
        Dim objXmlDoc As XmlDocument
        Dim xmlNodeLst As XmlNodeList
        Dim objXmlNode As XmlNode
        Dim intCount As Integer
        Try
            objXmlDoc = New XmlDocument
            objXmlDoc.Load(_RecentCIMFilePath)
            xmlNodeLst = objXmlDoc.DocumentElement.SelectNodes("//CIM")
            ' SelectNodes returns an empty list rather than Nothing when nothing matches. A file
            ' with no CIM elements therefore gives True and an empty list.
            If xmlNodeLst IsNot Nothing Then
                _RecentCIMFilePathList = Nothing
                _RecentCIMFilePathList = New ArrayList
                For intCount = 0 To xmlNodeLst.Count - 1
                    objXmlNode = xmlNodeLst.Item(intCount)
                    ' A CIM element without a path attribute throws here. The method then returns
                    ' False, leaving the paths added so far in the new list.
                    _RecentCIMFilePathList.Add(objXmlNode.Attributes("path").Value)
                Next
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            LogException(ex, "MyRaptivityIntegrator.GetRecentCIMList")
            Return False
        Finally
            objXmlDoc = Nothing
            xmlNodeLst = Nothing
            objXmlNode = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Moves the current interactivity to the front of the RecentCIM list, or adds it there if it
    ''' is new. Only one list entry is dropped per call, and only when the list is at exactly twelve
    ''' children. Returns False when the file has no RecentCIM element or when anything throws.
    ''' </summary>
    Public Function UpdateRecentCIMFile() As Boolean
        Dim objXmlDoc As XmlDocument
        Dim RecentListNode As XmlNode
        Dim TempXmlnode1 As XmlNode
        Dim FlagRemoveNode As Boolean = False
        Dim TempXmlnode As XmlNode
        Dim RemovedXmlNode As XmlNode
        Dim nodeType As XmlNodeType
        Dim RemovedNode As XmlNode
        Try
            objXmlDoc = New XmlDocument
            objXmlDoc.Load(_RecentCIMFilePath)
            RecentListNode = objXmlDoc.DocumentElement.SelectSingleNode("//RecentCIM")

            If RecentListNode IsNot Nothing Then
                RemovedNode = Nothing
                For Each TempXmlnode In RecentListNode.SelectNodes("CIM")
                    ' An entry matches only when both its name and path attributes exist and equal
                    ' the current _InteractivityName and _FolderPath. Only the first match is
                    ' used.
                    If TempXmlnode.Attributes.Item("name") IsNot Nothing AndAlso TempXmlnode.Attributes.Item("path") IsNot Nothing AndAlso TempXmlnode.Attributes.Item("name").Value = _InteractivityName AndAlso TempXmlnode.Attributes.Item("path").Value = _FolderPath Then
                        RemovedNode = TempXmlnode
                        Exit For
                    End If
                Next

                If RemovedNode IsNot Nothing Then
                    RemovedXmlNode = RemovedNode
                    RecentListNode.RemoveChild(RemovedNode)
                    FlagRemoveNode = True
                End If
                ' The matched entry is reinserted before the first remaining child. If it was the
                ' only child, that child reference is Nothing, and InsertBefore with Nothing
                ' appends, which still places it first.
                If FlagRemoveNode = True Then
                    TempXmlnode1 = RecentListNode.ChildNodes.Item(0)
                    RecentListNode.InsertBefore(RemovedXmlNode, TempXmlnode1)
                Else
                    ' Counts every child node, not only CIM elements. For example, with twelve
                    ' entries and a new interactivity, the twelfth entry (index 11) is removed and
                    ' the new one is inserted at the front, so the count stays twelve.
                    If RecentListNode.ChildNodes.Count = 12 Then
                        RemovedNode = RecentListNode.ChildNodes.Item(11)
                        RecentListNode.RemoveChild(RemovedNode)
                        ' The trimmed document is written here and again after the insert below,
                        ' so the file ends up holding both changes.
                        objXmlDoc.Save(_RecentCIMFilePath)
                    End If

                    TempXmlnode1 = RecentListNode.ChildNodes.Item(0)
                    ' Builds the new entry with name, path and date attributes. The date is
                    ' today's date in the current culture's short format.
                    TempXmlnode = objXmlDoc.CreateNode(XmlNodeType.Element, "CIM", "")
                    RemovedNode = objXmlDoc.CreateNode(XmlNodeType.Attribute, "name", "")
                    RemovedNode.Value = _InteractivityName
                    TempXmlnode.Attributes.SetNamedItem(RemovedNode)
                    RemovedNode = objXmlDoc.CreateNode(XmlNodeType.Attribute, "path", "")
                    RemovedNode.Value = _FolderPath
                    TempXmlnode.Attributes.SetNamedItem(RemovedNode)
                    RemovedNode = objXmlDoc.CreateNode(XmlNodeType.Attribute, "date", "")
                    RemovedNode.Value = Date.Today.ToShortDateString
                    TempXmlnode.Attributes.SetNamedItem(RemovedNode)
                    RecentListNode.InsertBefore(TempXmlnode, TempXmlnode1)
                End If

                objXmlDoc.Save(_RecentCIMFilePath)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            LogException(ex, "MyRaptivityIntegrator.UpdateRecentCIMFile")
            Return False
        Finally
            objXmlDoc = Nothing
            RecentListNode = Nothing
            RemovedNode = Nothing
            TempXmlnode = Nothing
            TempXmlnode1 = Nothing
            nodeType = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Attributes(name) is the collection's indexer by name (Attributes.Item is XmlNamedNodeMap.Item,
    ''' which takes a position). Loads the descriptor at _Path. The name comes from the first CIM element. Every other value
    ''' comes from that element's first child node. A missing name, swfName or dllName returns
    ''' False, though fields read before that keep their new values.
    ''' </summary>
    Public Function GetInformationFromCIMFile() As Boolean
        Dim objXmlDoc As XmlDocument
        Dim CIMNode As XmlNode
        Try
            objXmlDoc = New XmlDocument
            objXmlDoc.Load(_Path)
            CIMNode = objXmlDoc.DocumentElement.SelectSingleNode("//CIM")
            ' Set before the CIM element is checked, so _FolderPath changes even when the method
            ' later returns False. This value is the path key that UpdateRecentCIMFile matches and
            ' stores.
            _FolderPath = GetFolderPath(_Path) & GetName(ParseFileName(_Path))
            If CIMNode IsNot Nothing Then
                ' Item(0) is the first child node of any kind. If it is a comment or a text node,
                ' its Attributes is Nothing, the attribute lookups below throw, and the method
                ' returns False through the catch.
                If CIMNode.ChildNodes.Item(0) IsNot Nothing Then
                    ' The name, swfName and dllName attributes are mandatory. Each missing one is
                    ' blanked before the early return, and the remaining fields keep their old
                    ' values.
                    If Not IsNothing(CIMNode.Attributes("name")) Then
                        _InteractivityName = CIMNode.Attributes("name").Value
                    Else
                        _InteractivityName = ""
                        Return False
                    End If
                    If Not IsNothing(CIMNode.ChildNodes.Item(0).Attributes("swfName")) Then
                        _SWFName = CIMNode.ChildNodes.Item(0).Attributes("swfName").Value
                    Else
                        _SWFName = ""
                        Return False
                    End If
                    If Not IsNothing(CIMNode.ChildNodes.Item(0).Attributes("dllName")) Then
                        _DLLName = CIMNode.ChildNodes.Item(0).Attributes("dllName").Value
                    Else
                        _DLLName = ""
                        Return False
                    End If
                    If Not IsNothing(CIMNode.ChildNodes.Item(0).Attributes("height")) Then
                        ' An empty attribute counts the same as a missing one. A value such as
                        ' height="600" gives 600, while height="" or no height attribute gives
                        ' 500. Non-numeric text throws on the implicit Integer conversion, which
                        ' makes the method return False.
                        If StrComp(CIMNode.ChildNodes.Item(0).Attributes("height").Value, "", CompareMethod.Text) <> 0 Then
                            _Height = CIMNode.ChildNodes.Item(0).Attributes("height").Value
                        Else
                            _Height = CONST_HEIGHT
                        End If
                    Else
                        _Height = CONST_HEIGHT
                    End If

                    If Not IsNothing(CIMNode.ChildNodes.Item(0).Attributes("width")) Then
                        If StrComp(CIMNode.ChildNodes.Item(0).Attributes("width").Value, "", CompareMethod.Text) <> 0 Then
                            _Width = CIMNode.ChildNodes.Item(0).Attributes("width").Value
                        Else
                            _Width = CONST_WIDTH
                        End If
                    Else
                        _Width = CONST_WIDTH
                    End If
                    If Not IsNothing(CIMNode.ChildNodes.Item(0).Attributes("left")) Then
                        If StrComp(CIMNode.ChildNodes.Item(0).Attributes("left").Value, "", CompareMethod.Text) <> 0 Then
                            _Left = CIMNode.ChildNodes.Item(0).Attributes("left").Value
                        Else
                            _Left = CONST_LEFT
                        End If
                    Else
                        _Left = CONST_LEFT
                    End If
                    If Not IsNothing(CIMNode.ChildNodes.Item(0).Attributes("top")) Then
                        If StrComp(CIMNode.ChildNodes.Item(0).Attributes("top").Value, "", CompareMethod.Text) <> 0 Then
                            _Top = CIMNode.ChildNodes.Item(0).Attributes("top").Value
                        Else
                            _Top = CONST_TOP
                        End If
                    Else
                        _Top = CONST_TOP
                    End If


                    ' The swf size fallbacks are the literals 500 and 780, not CONST_HEIGHT and
                    ' CONST_WIDTH, so changing those fields leaves these defaults as they are.
                    If Not IsNothing(CIMNode.ChildNodes.Item(0).Attributes("swfHeight")) Then
                        If StrComp(CIMNode.ChildNodes.Item(0).Attributes("swfHeight").Value, "", CompareMethod.Text) <> 0 Then
                            _swfHeight = CIMNode.ChildNodes.Item(0).Attributes("swfHeight").Value
                        Else
                            _swfHeight = 500
                        End If
                    Else
                        _swfHeight = 500
                    End If

                    If Not IsNothing(CIMNode.ChildNodes.Item(0).Attributes("swfWidth")) Then
                        If StrComp(CIMNode.ChildNodes.Item(0).Attributes("swfWidth").Value, "", CompareMethod.Text) <> 0 Then
                            _swfWidth = CIMNode.ChildNodes.Item(0).Attributes("swfWidth").Value
                        Else
                            _swfWidth = 780
                        End If
                    Else
                        _swfWidth = 780
                    End If

                    ' Only a missing outPutType falls back to "xml". An attribute that is present
                    ' but empty is stored as an empty string, unlike the numeric fields.
                    If Not IsNothing(CIMNode.ChildNodes.Item(0).Attributes("outPutType")) Then
                        _OutPutType = CIMNode.ChildNodes.Item(0).Attributes("outPutType").Value
                    Else
                        _OutPutType = "xml"
                    End If
                    ' Reached only when all three mandatory attributes exist and every numeric
                    ' value converted without error.
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            LogException(ex, "MyRaptivityIntegrator.GetInformationFromCIMFile")
            Return False
        Finally
            objXmlDoc = Nothing
            CIMNode = Nothing
        End Try
    End Function

#End Region 'Class Member Declarations 
End Class
