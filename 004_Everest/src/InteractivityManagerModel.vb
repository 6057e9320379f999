Imports System.IO
Imports System.Xml

''' <summary>
''' Keeps the interactivities opened in this session and the recent-interactivity list file
''' (Data\RecentInteractivities.xml in the program's all-users folder, where the new updates
''' panel reads it: root RecentInteractivities, one
''' Interactivity node per entry with name, path, date and importexportflag, newest first, at most
''' CONST_RECENTCOUNT entries). A recent entry is the interactivity's file path without its
''' extension, folder and name: D:\Work\Quiz2\Quiz2.
''' </summary>
Public Class InteractivityManagerModel
    Private Const CLASSNAME As String = "InteractivityManagerModel"

    Private _OpenedInteractivitiesList As ArrayList
    Private _RecentInteractivityPathList As New ArrayList
    ''' <summary>
    ''' Set once, when the instance is built, from the settings at that moment.
    ''' </summary>
    Private _RecentFilePath As String = AllUsersApplicationDataPath & "\" & ApplicationName & "\Data\RecentInteractivities.xml"

#Region "Properties"
    ''' <summary>
    ''' Paths of the interactivity files opened in this session; Nothing when none is open.
    ''' </summary>
    Public Property OpenedInteractivitiesList() As ArrayList
        Get
            Return _OpenedInteractivitiesList
        End Get
        Set(ByVal Value As ArrayList)
            _OpenedInteractivitiesList = Value
        End Set
    End Property

    Public Property RecentInteractivityPathList() As ArrayList
        Get
            Return _RecentInteractivityPathList
        End Get
        Set(ByVal Value As ArrayList)
            _RecentInteractivityPathList = Value
        End Set
    End Property
#End Region

#Region "Methods"
    ''' <summary>
    ''' Reads the recent list file into RecentInteractivityPathList, in file order.
    ''' </summary>
    Public Function GetRecentInteractivities() As Boolean
        Dim objXmlDoc As XmlDocument
        Try
            _RecentInteractivityPathList = New ArrayList
            If Not File.Exists(_RecentFilePath) Then
                Return False
            End If
            objXmlDoc = New XmlDocument
            objXmlDoc.XmlResolver = Nothing
            objXmlDoc.Load(_RecentFilePath)
            For Each objNode As XmlNode In objXmlDoc.DocumentElement.SelectNodes(CONST_RECENT_NODENAME)
                _RecentInteractivityPathList.Add(objNode.Attributes(CONST_ATTR_PATH).Value & "\" & objNode.Attributes(CONST_ATTR_NAME).Value)
            Next
            Return True
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".GetRecentInteractivities")
            Return False
        Finally
            objXmlDoc = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Puts the current interactivity (GlobalVars.InteractivityInst) first in the recent list
    ''' file. An entry for the same name and folder moves to the front; the oldest entry goes when
    ''' the list is full.
    ''' </summary>
    Public Function UpdateRecentInteractivitiesFile() As Boolean
        Dim objXmlDoc As XmlDocument
        Dim objRecentNode As XmlElement
        Dim objEntry As XmlElement = Nothing
        Try
            objXmlDoc = New XmlDocument
            objXmlDoc.XmlResolver = Nothing
            If File.Exists(_RecentFilePath) Then
                objXmlDoc.Load(_RecentFilePath)
            Else
                objXmlDoc.AppendChild(objXmlDoc.CreateElement(CONST_RECENT_ROOT))
            End If
            objRecentNode = objXmlDoc.DocumentElement
            For Each objNode As XmlElement In objRecentNode.SelectNodes(CONST_RECENT_NODENAME)
                If StrComp(objNode.GetAttribute(CONST_ATTR_NAME), InteractivityInst.InteractivityName, CompareMethod.Text) = 0 And _
                   StrComp(objNode.GetAttribute(CONST_ATTR_PATH), InteractivityInst.InteractivityFolderPath, CompareMethod.Text) = 0 Then
                    objEntry = objNode
                    objRecentNode.RemoveChild(objNode)
                    Exit For
                End If
            Next
            If objEntry Is Nothing Then
                objEntry = objXmlDoc.CreateElement(CONST_RECENT_NODENAME)
                objEntry.SetAttribute(CONST_ATTR_NAME, InteractivityInst.InteractivityName)
                objEntry.SetAttribute(CONST_ATTR_PATH, InteractivityInst.InteractivityFolderPath)
            End If
            objEntry.SetAttribute(CONST_ATRR_DATE, Date.Today.ToShortDateString)
            objEntry.SetAttribute(CONST_ATTR_IMPORTEXPORTFLAG, CStr(InteractivityInst.XMLImportExportEnabled))
            objRecentNode.PrependChild(objEntry)
            While objRecentNode.ChildNodes.Count > CONST_RECENTCOUNT
                objRecentNode.RemoveChild(objRecentNode.LastChild)
            End While
            Directory.CreateDirectory(Path.GetDirectoryName(_RecentFilePath))
            objXmlDoc.Save(_RecentFilePath)
            Return True
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".UpdateRecentInteractivitiesFile")
            Return False
        Finally
            objXmlDoc = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Takes the selected interactivity (ApplicationController.SelectedInteractivity, its file or
    ''' its folder) out of the opened list. One that is not in the list (the list is cleared when the
    ''' editor closes, and Save As does not add the new name) is closed already: True as well. False
    ''' only on an error, for which CloseInteractivity reports that it could not close.
    ''' </summary>
    Public Function Remove() As Boolean
        Try
            If _OpenedInteractivitiesList Is Nothing Then
                Return True
            End If
            For intCount As Integer = 0 To _OpenedInteractivitiesList.Count - 1
                If StrComp(_OpenedInteractivitiesList(intCount), ApplicationControllerInst.SelectedInteractivity, CompareMethod.Text) = 0 Or _
                   StrComp(GetFolderPath(_OpenedInteractivitiesList(intCount)).TrimEnd("\"c), ApplicationControllerInst.SelectedInteractivity, CompareMethod.Text) = 0 Then
                    _OpenedInteractivitiesList.RemoveAt(intCount)
                    Exit For
                End If
            Next
            Return True
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".Remove")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Discards the untitled interactivity's working folder (temp\Untitled1). It stays in the
    ''' opened list until Remove, which CloseInteractivity calls next.
    ''' </summary>
    Public Function RemoveUntiteled() As Boolean
        Try
            If Directory.Exists(InteractivityInst.InteractivityFolderPath) Then
                DeleteReadOnlyFiles(InteractivityInst.InteractivityFolderPath)
            End If
            Return True
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".RemoveUntiteled")
            Return False
        End Try
    End Function
#End Region

End Class
