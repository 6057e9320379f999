Imports System.Xml

''' <summary>
''' The search box's result list under the toolbar (EverestMain.txtSearchbox). The search terms
''' come from ProductHelp.xml in the Interactivities\IDX folder under the common application data
''' folder, which EverestMain.UpdateLocalXml keeps current:
''' &lt;SearchTerms version=""&gt;&lt;Term keyword=""&gt;&lt;Video|FAQ|Blog title="" url="" /&gt;...&lt;/Term&gt;&lt;/SearchTerms&gt;.
''' Every help item of the terms that contain the search string is listed; a click opens its page.
''' </summary>
Public Class frmSearchForm
    Inherits System.Windows.Forms.Form
    Private Const CLASSNAME As String = "frmSearchForm"
    Private Const XML_FILE_PATH As String = "ProductHelp.xml"

    Friend WithEvents pnlResults As System.Windows.Forms.FlowLayoutPanel
    ''' <summary>
    ''' Stays Nothing until FillSearchTermData loads the file, and goes back to Nothing if a load
    ''' fails. FillCacheList and ShowResults both treat Nothing as having no terms.
    ''' </summary>
    Private _searchXmlDoc As XmlDocument
    Private _searchString As String = String.Empty
    ''' <summary>
    ''' CacheList hands out this same collection, so a caller that holds it sees each later refill
    ''' by FillCacheList.
    ''' </summary>
    Private _cacheList As New System.Windows.Forms.AutoCompleteStringCollection

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.pnlResults = New System.Windows.Forms.FlowLayoutPanel
        Me.SuspendLayout()
        Me.pnlResults.AutoScroll = True
        Me.pnlResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlResults.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.pnlResults.WrapContents = False
        Me.pnlResults.Name = "pnlResults"
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(430, 220)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlResults)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmSearchForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.ResumeLayout(False)
    End Sub

#Region "Properties"
    ''' <summary>
    ''' The search terms, for the search box's suggestions.
    ''' </summary>
    Public ReadOnly Property CacheList() As System.Windows.Forms.AutoCompleteStringCollection
        Get
            Return _cacheList
        End Get
    End Property

    Public Property SearchString() As String
        Get
            Return _searchString
        End Get
        Set(ByVal value As String)
            ' Each assignment rebuilds the list, even when the value is unchanged. An empty string
            ' matches every keyword, because IndexOf returns 0 for it.
            _searchString = value
            ShowResults()
        End Set
    End Property
#End Region

#Region "Methods"
    ''' <summary>
    ''' Loads ProductHelp.xml; without it there is nothing to search.
    ''' </summary>
    Public Sub FillSearchTermData()
        Try
            _searchXmlDoc = New XmlDocument
            ' With no resolver, Load does not fetch external DTDs or entities that the file refers
            ' to.
            _searchXmlDoc.XmlResolver = Nothing
            _searchXmlDoc.Load(Utils.AllUsersApplicationDataPath & "\" & Utils.ApplicationName & "\Interactivities\IDX\" & XML_FILE_PATH)
        Catch ex As Exception
            _searchXmlDoc = Nothing
            Utils.LogException(ex, CLASSNAME & ".FillSearchTermData")
        End Try
    End Sub

    Public Sub FillCacheList()
        Try
            ' Clearing comes before the Nothing check, so a failed load leaves no suggestions
            ' rather than old ones.
            _cacheList.Clear()
            If _searchXmlDoc Is Nothing Then
                Exit Sub
            End If
            For Each objTerm As XmlNode In _searchXmlDoc.SelectNodes("//SearchTerms/Term")
                ' A Term without a keyword attribute throws here. The loop then stops, and the
                ' keywords added before it remain.
                _cacheList.Add(objTerm.Attributes("keyword").Value)
            Next
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".FillCacheList")
        End Try
    End Sub

    ''' <summary>
    ''' Removes the results of the previous search.
    ''' </summary>
    Public Sub DisposeObject()
        Try
            For Each objControl As Control In pnlResults.Controls
                objControl.Dispose()
            Next
            pnlResults.Controls.Clear()
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".DisposeObject")
        End Try
    End Sub

    ''' <summary>
    ''' Lists every help item of the terms whose keyword contains the search string, ignoring case.
    ''' </summary>
    Private Sub ShowResults()
        Dim lnkItem As LinkLabel
        Try
            DisposeObject()
            If Not _searchXmlDoc Is Nothing Then
                For Each objTerm As XmlNode In _searchXmlDoc.SelectNodes("//SearchTerms/Term")
                    ' For example, the search string "pub" matches the keyword "Publishing",
                    ' because case is ignored.
                    If objTerm.Attributes("keyword").Value.IndexOf(_searchString, StringComparison.OrdinalIgnoreCase) >= 0 Then
                        For Each objItem As XmlNode In objTerm.ChildNodes
                            ' Only elements become links, so whitespace and comment nodes inside a
                            ' Term are skipped. The element name becomes the prefix, as in "Video:
                            ' title".
                            If objItem.NodeType = XmlNodeType.Element Then
                                lnkItem = New LinkLabel
                                lnkItem.AutoSize = True
                                lnkItem.Font = New Font("Arial", 9.0!)
                                lnkItem.Text = objItem.Name & ": " & objItem.Attributes("title").Value
                                ' Item_LinkClicked reads the url back from Tag. If title or url is
                                ' missing, the exception ends the listing with the links added so
                                ' far, and the no-result label is not added.
                                lnkItem.Tag = objItem.Attributes("url").Value
                                AddHandler lnkItem.LinkClicked, AddressOf Item_LinkClicked
                                pnlResults.Controls.Add(lnkItem)
                            End If
                        Next
                    End If
                Next
            End If
            ' The label appears when no document is loaded or no keyword matches.
            If pnlResults.Controls.Count = 0 Then
                Dim lblNone As New Label
                lblNone.AutoSize = True
                lblNone.Font = New Font("Arial", 9.0!)
                lblNone.Text = Utils.GetString("NoSearchResult")
                pnlResults.Controls.Add(lblNone)
            End If
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".ShowResults")
        End Try
    End Sub

    Private Sub Item_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs)
        Try
            ' Process.Start hands the url to the shell, which opens it with the program registered
            ' for it.
            Process.Start(CStr(CType(sender, LinkLabel).Tag))
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".Item_LinkClicked")
        End Try
    End Sub

    Private Sub frmSearchForm_Deactivate(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Deactivate
        ' The list closes as soon as it loses focus, for example when the main window is clicked.
        Me.Close()
    End Sub
#End Region
End Class
