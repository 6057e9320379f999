' Fills a dialog with up to six entries from an XML list kept in the all-users data folder,
' ordered by their noofinserts count with the highest first, and opens the entry the user clicks.
' On load the form builds the list path. ShowFrequentlyIMs then loads the list, has
' SortLatestUsedXmlNode reorder its entries, hides every slot and shows one picture box and label
' pair per usable entry, storing that entry's XmlNode in the Tag of both controls. A click on
' either control of a pair goes to HandleFrequentlyUsedClick, which closes the form, turns the
' tagged node into an InteractionInfo through FillInteractivityData and passes it to the
' application controller once its pack is found installed. Closing the form disposes the
' thumbnails, and other handlers start a blank interactivity or close the form.
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms
Imports System.IO
Imports REngineInteractionManager
Imports REngineCustomization.Utils
Imports RaptivityObjects
Imports System.Xml
Partial Public Class CreateInteractivity

    ''' <summary>
    ''' Holds the ArrayList the interactivity manager returns on load; the RecentInteractivityList
    ''' property hands out and replaces this same reference.
    ''' </summary>
    Private _RecentList As ArrayList
    ''' <summary>
    ''' Reloaded from latestUsedDLLPath by both ShowFrequentlyIMs and HandleFrequentlyUsedClick, so
    ''' each reads the list as it is on disk at that moment.
    ''' </summary>
    Private mgExampleXMLDocument As XmlDocument
    ''' <summary>
    ''' Used only to test whether the Interactions element has a first child before any further work
    ''' is done.
    ''' </summary>
    Private lxmlNode As XmlNode
    Private xmlNodelst As XmlNodeList
    ''' <summary>
    ''' The node taken from the clicked control's Tag, which is one of the sorted entries that
    ''' ShowFrequentlyIMs stored.
    ''' </summary>
    Private eachInteractionNode As XmlNode
    ''' <summary>
    ''' Full path of the list file; despite the .dll ending it is loaded as an XML document. It is
    ''' set in Load before ShowFrequentlyIMs reads it.
    ''' </summary>
    Private latestUsedDLLPath As String
    Private Startup As StartupView = New StartupView
    Private Const PREVIEW_ONLY As String = "(Preview Only)"

    Private Sub CreateInteractivity_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            _RecentList = InteractivityManagerInst.RecentInteractivityPathList
            ' Must be built before ShowFrequentlyIMs is called on the next line, because that
            ' method loads the document from this path.
            latestUsedDLLPath = AllUsersApplicationDataPath & "\" & INIManager.ApplicationName & "\" & "Interactivities\IDX\" & "LatestUsed.dll"
            ShowFrequentlyIMs()

            ' The picture box and the label of each slot share one handler, and ShowFrequentlyIMs
            ' puts the same XmlNode in both Tags, so a click on either opens the same entry.
            AddHandler PicBoxFreqUsed1.Click, AddressOf HandleFrequentlyUsedClick
            AddHandler PicBoxFreqUsed2.Click, AddressOf HandleFrequentlyUsedClick
            AddHandler PicBoxFreqUsed3.Click, AddressOf HandleFrequentlyUsedClick
            AddHandler PicBoxFreqUsed4.Click, AddressOf HandleFrequentlyUsedClick
            AddHandler PicBoxFreqUsed5.Click, AddressOf HandleFrequentlyUsedClick
            AddHandler PicBoxFreqUsed6.Click, AddressOf HandleFrequentlyUsedClick

            AddHandler FreqUsed1.Click, AddressOf HandleFrequentlyUsedClick
            AddHandler FreqUsed2.Click, AddressOf HandleFrequentlyUsedClick
            AddHandler FreqUsed3.Click, AddressOf HandleFrequentlyUsedClick
            AddHandler FreqUsed4.Click, AddressOf HandleFrequentlyUsedClick
            AddHandler FreqUsed5.Click, AddressOf HandleFrequentlyUsedClick
            AddHandler FreqUsed6.Click, AddressOf HandleFrequentlyUsedClick

        Catch ex As Exception
            ' Errors are logged and swallowed so the form still opens, possibly with fewer or no
            ' slots filled.
            LogException(ex, "Create_Interactivity CreateInteractivity_Load")
        End Try
    End Sub

    ''' <summary>
    ''' Gets or replaces the list reference taken from the interactivity manager in Load; setting it
    ''' changes only this form's field, not the manager's list.
    ''' </summary>
    Public Property RecentInteractivityList() As ArrayList
        Get
            Return _RecentList
        End Get
        Set(ByVal Value As ArrayList)
            _RecentList = Value
        End Set
    End Property

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reorders the child elements of categoryNode in place by their integer noofinserts attribute,
    ''' highest first. A clone keeps the original children to pick from while categoryNode is
    ''' emptied. Each pass of the outer loop then takes the next count from the descending list and
    ''' appends the matching node from the clone, which moves it out of the clone. Example: counts
    ''' 2, 9, 5 give the list 9, 5, 2 and that child order.
    ''' </summary>
    Private Sub SortLatestUsedXmlNode(ByRef categoryNode As XmlNode)

        Dim lXmlNodeIterator As XmlNode = Nothing
        Dim TempNode As XmlNode = Nothing
        Dim InsertedIMsList As ArrayList = Nothing
        Dim counter As Integer = 0

        Try
            InsertedIMsList = New ArrayList

            'Point the iterator to the starting of the category node
            TempNode = categoryNode.Clone()

            'Fetch the "no of inserts" for each IM and add it to the collection
            For Each lXmlNodeIterator In TempNode
                ' A missing or non-numeric noofinserts throws here, before RemoveAll, so the node
                ' is left unchanged and the exception is only logged.
                InsertedIMsList.Add(Integer.Parse(lXmlNodeIterator.Attributes("noofinserts").Value))
                counter = counter + 1
            Next

            'Sort the arraylist of inserts
            InsertedIMsList.Sort()
            ' Sort leaves the counts ascending; Reverse turns them descending so the highest count
            ' is appended first.
            InsertedIMsList.Reverse()

            counter = 0
            ' RemoveAll clears the element's attributes as well as its children; only the children
            ' are put back below.
            categoryNode.RemoveAll()

            ' Runs once for each collected count, taking the counts in descending order.
            Do Until counter = InsertedIMsList.Count
                For Each lXmlNodeIterator In TempNode
                    If (Integer.Parse(lXmlNodeIterator.Attributes("noofinserts").Value) = InsertedIMsList(counter)) Then
                        categoryNode.AppendChild(lXmlNodeIterator)
                    End If
                Next

                counter = counter + 1
            Loop

        Catch ex As Exception
            LogException(ex, "Create_Interactivity.SortLatestUsedXmlNode")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the six slots from the list file. After sorting, it walks the entries in order and
    ''' keeps at most six whose thumbnail name can be resolved, recording for each the display name,
    ''' an image file name and the node. The Select Case then shows slots 1 to n for n kept entries
    ''' and loads each thumbnail. With zero kept entries every slot stays hidden. Any exception is
    ''' logged, and slots already set stay as they are.
    ''' </summary>
    Private Function ShowFrequentlyIMs() As Integer

        Dim lstrDestinationFolder As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) + "\Raptivity\IM_Packs\"
        Dim lintCounter As Integer = 0
        Dim categoryNode As XmlNode = Nothing
        Dim objXML As XmlDataObjectsFiller
        Dim isDirectoryExists As String
        Dim llistPathList As ArrayList
        Dim llistNameList As ArrayList
        Dim llistCount As Integer = 0
        Dim flag As Boolean = True
        Dim ImagePath As String = String.Empty
        Dim subcategoryNode As XmlNode
        Dim InteractivityName As Object
        Dim ThumbnailImagePath As String
        Dim IMName As String
        Dim sortedNodes As ArrayList

        Try
            mgExampleXMLDocument = New XmlDocument
            mgExampleXMLDocument.Load(latestUsedDLLPath)
            ' Everything is hidden first so that only the slots filled below become visible (none
            ' when the file lists no model, as the install leaves it).
            For Each contControl As Control In recentlyUsedContainer.Controls
                contControl.Visible = False
            Next
            ' A missing file (above), or a document without an Interactions element, throws and ends
            ' in the Catch. An element with no children gives Nothing from ChildNodes(0).
            lxmlNode = mgExampleXMLDocument.DocumentElement().SelectSingleNode("//Interactions").ChildNodes(0)

            If IsNothing(lxmlNode) Then Exit Try

            ' The same element as above; the sorter rearranges it in place, so the loop below
            ' walks the sorted order.
            categoryNode = mgExampleXMLDocument.DocumentElement.SelectSingleNode("//Interactions")
            SortLatestUsedXmlNode(categoryNode)

            llistNameList = New ArrayList(6)
            llistPathList = New ArrayList(6)
            sortedNodes = New ArrayList(6)

            For Each subcategoryNode In categoryNode
                If IsNothing(subcategoryNode) Then Exit For

                ' Stops once six entries are kept; entries dropped for lack of a thumbnail do not
                ' count toward the six.
                If lintCounter >= 6 Then Exit For

                ' A missing name or swf attribute makes GetNamedItem return Nothing, and reading
                ' InnerText then throws, ending the whole method in the Catch.
                InteractivityName = subcategoryNode.Attributes.GetNamedItem("name").InnerText
                IMName = subcategoryNode.Attributes.GetNamedItem("swf").InnerText

                'Code to check if the IM is from latest pack or from previous pack
                ThumbnailImagePath = ApplicationInstallPath & "\IM_Packs\" & EssentialPackName & "\" & GetString("ThumbnailImagePath") & System.IO.Path.GetFileNameWithoutExtension(IMName) & ".jpg"
                If System.IO.File.Exists(ThumbnailImagePath) Then
                    flag = True
                    ImagePath = IMName
                Else
                    ' When the essential pack has no such thumbnail, the name is looked up by file
                    ' name and the entry's trimmed PackName.
                    objXML = New XmlDataObjectsFiller
                    Common.IMPacksFolderPath = ApplicationInstallPath & "\IM_Packs\"
                    ImagePath = objXML.ThumbnailImageName(System.IO.Path.GetFileNameWithoutExtension(IMName), subcategoryNode.Attributes("PackName").InnerText.Trim)

                    If ImagePath <> String.Empty Then
                        flag = True
                        ' The added ".swf" is stripped again by GetFileNameWithoutExtension when
                        ' the image path is built, so a returned "Peeler" is loaded as Peeler.jpg.
                        ImagePath += ".swf"
                    Else
                        ' An empty lookup result drops the entry; it gets no slot and does not
                        ' count toward the six.
                        flag = False
                    End If
                End If

                If flag = True Then
                    ' The three lists stay index-aligned: entry i of each feeds slot i+1.
                    llistNameList.Add(InteractivityName)
                    llistPathList.Add(ImagePath)
                    sortedNodes.Add(subcategoryNode)
                    lintCounter = lintCounter + 1
                End If
            Next

            If lintCounter > 6 Then
                lintCounter = 6
            End If

            ' Each case shows slots 1 to lintCounter, and the slots beyond it stay hidden from the
            ' loop at the start. A count of 0 matches no case.
            Select Case lintCounter
                Case 1
                    PicBoxFreqUsed1.Visible = True
                    FreqUsed1.Visible = True

                    ' Thumbnails are always read from the essential pack folder, including names
                    ' returned by the lookup for entries of other packs.
                    PicBoxFreqUsed1.Image = LoadImage(ApplicationInstallPath & "\IM_Packs\" & EssentialPackName & "\" & GetString("ThumbnailImagePath") & System.IO.Path.GetFileNameWithoutExtension(llistPathList(0)) & ".jpg")
                    FreqUsed1.Text = llistNameList(0)

                    ' The node is stored on both controls of the slot; HandleFrequentlyUsedClick
                    ' reads it back from whichever one was clicked.
                    PicBoxFreqUsed1.Tag = sortedNodes(0)
                    FreqUsed1.Tag = sortedNodes(0)
                Case 2
                    PicBoxFreqUsed1.Visible = True
                    FreqUsed1.Visible = True
                    PicBoxFreqUsed2.Visible = True
                    FreqUsed2.Visible = True

                    PicBoxFreqUsed1.Image = LoadImage(ApplicationInstallPath & "\IM_Packs\" & EssentialPackName & "\" & GetString("ThumbnailImagePath") & System.IO.Path.GetFileNameWithoutExtension(llistPathList(0)) & ".jpg")
                    FreqUsed1.Text = llistNameList(0)
                    PicBoxFreqUsed1.Tag = sortedNodes(0)
                    FreqUsed1.Tag = sortedNodes(0)

                    FreqUsed2.Text = llistNameList(1)
                    PicBoxFreqUsed2.Image = LoadImage(ApplicationInstallPath & "\IM_Packs\" & EssentialPackName & "\" & GetString("ThumbnailImagePath") & System.IO.Path.GetFileNameWithoutExtension(llistPathList(1)) & ".jpg")
                    PicBoxFreqUsed2.Tag = sortedNodes(1)
                    FreqUsed2.Tag = sortedNodes(1)
                Case 3
                    PicBoxFreqUsed1.Visible = True
                    FreqUsed1.Visible = True
                    PicBoxFreqUsed2.Visible = True
                    FreqUsed2.Visible = True
                    PicBoxFreqUsed3.Visible = True
                    FreqUsed3.Visible = True

                    PicBoxFreqUsed1.Image = LoadImage(ApplicationInstallPath & "\IM_Packs\" & EssentialPackName & "\" & GetString("ThumbnailImagePath") & System.IO.Path.GetFileNameWithoutExtension(llistPathList(0)) & ".jpg")
                    FreqUsed1.Text = llistNameList(0)
                    PicBoxFreqUsed1.Tag = sortedNodes(0)
                    FreqUsed1.Tag = sortedNodes(0)

                    PicBoxFreqUsed2.Image = LoadImage(ApplicationInstallPath & "\IM_Packs\" & EssentialPackName & "\" & GetString("ThumbnailImagePath") & System.IO.Path.GetFileNameWithoutExtension(llistPathList(1)) & ".jpg")
                    FreqUsed2.Text = llistNameList(1)
                    PicBoxFreqUsed2.Tag = sortedNodes(1)
                    FreqUsed2.Tag = sortedNodes(1)

                    PicBoxFreqUsed3.Image = LoadImage(ApplicationInstallPath & "\IM_Packs\" & EssentialPackName & "\" & GetString("ThumbnailImagePath") & System.IO.Path.GetFileNameWithoutExtension(llistPathList(2)) & ".jpg")
                    FreqUsed3.Text = llistNameList(2)
                    PicBoxFreqUsed3.Tag = sortedNodes(2)
                    FreqUsed3.Tag = sortedNodes(2)
                Case 4
                    PicBoxFreqUsed1.Visible = True
                    FreqUsed1.Visible = True
                    PicBoxFreqUsed2.Visible = True
                    FreqUsed2.Visible = True
                    PicBoxFreqUsed3.Visible = True
                    FreqUsed3.Visible = True
                    PicBoxFreqUsed4.Visible = True
                    FreqUsed4.Visible = True

                    PicBoxFreqUsed1.Image = LoadImage(ApplicationInstallPath & "\IM_Packs\" & EssentialPackName & "\" & GetString("ThumbnailImagePath") & System.IO.Path.GetFileNameWithoutExtension(llistPathList(0)) & ".jpg")
                    FreqUsed1.Text = llistNameList(0)
                    PicBoxFreqUsed1.Tag = sortedNodes(0)
                    FreqUsed1.Tag = sortedNodes(0)

                    PicBoxFreqUsed2.Image = LoadImage(ApplicationInstallPath & "\IM_Packs\" & EssentialPackName & "\" & GetString("ThumbnailImagePath") & System.IO.Path.GetFileNameWithoutExtension(llistPathList(1)) & ".jpg")
                    FreqUsed2.Text = llistNameList(1)
                    PicBoxFreqUsed2.Tag = sortedNodes(1)
                    FreqUsed2.Tag = sortedNodes(1)

                    PicBoxFreqUsed3.Image = LoadImage(ApplicationInstallPath & "\IM_Packs\" & EssentialPackName & "\" & GetString("ThumbnailImagePath") & System.IO.Path.GetFileNameWithoutExtension(llistPathList(2)) & ".jpg")
                    FreqUsed3.Text = llistNameList(2)
                    PicBoxFreqUsed3.Tag = sortedNodes(2)
                    FreqUsed3.Tag = sortedNodes(2)

                    PicBoxFreqUsed4.Image = LoadImage(ApplicationInstallPath & "\IM_Packs\" & EssentialPackName & "\" & GetString("ThumbnailImagePath") & System.IO.Path.GetFileNameWithoutExtension(llistPathList(3)) & ".jpg")
                    FreqUsed4.Text = llistNameList(3)
                    PicBoxFreqUsed4.Tag = sortedNodes(3)
                    FreqUsed4.Tag = sortedNodes(3)
                Case 5
                    PicBoxFreqUsed1.Visible = True
                    FreqUsed1.Visible = True
                    PicBoxFreqUsed2.Visible = True
                    FreqUsed2.Visible = True
                    PicBoxFreqUsed3.Visible = True
                    FreqUsed3.Visible = True
                    PicBoxFreqUsed4.Visible = True
                    FreqUsed4.Visible = True
                    PicBoxFreqUsed5.Visible = True
                    FreqUsed5.Visible = True

                    PicBoxFreqUsed1.Image = LoadImage(ApplicationInstallPath & "\IM_Packs\" & EssentialPackName & "\" & GetString("ThumbnailImagePath") & System.IO.Path.GetFileNameWithoutExtension(llistPathList(0)) & ".jpg")
                    FreqUsed1.Text = llistNameList(0)
                    PicBoxFreqUsed1.Tag = sortedNodes(0)
                    FreqUsed1.Tag = sortedNodes(0)

                    PicBoxFreqUsed2.Image = LoadImage(ApplicationInstallPath & "\IM_Packs\" & EssentialPackName & "\" & GetString("ThumbnailImagePath") & System.IO.Path.GetFileNameWithoutExtension(llistPathList(1)) & ".jpg")
                    FreqUsed2.Text = llistNameList(1)
                    PicBoxFreqUsed2.Tag = sortedNodes(1)
                    FreqUsed2.Tag = sortedNodes(1)

                    PicBoxFreqUsed3.Image = LoadImage(ApplicationInstallPath & "\IM_Packs\" & EssentialPackName & "\" & GetString("ThumbnailImagePath") & System.IO.Path.GetFileNameWithoutExtension(llistPathList(2)) & ".jpg")
                    FreqUsed3.Text = llistNameList(2)
                    PicBoxFreqUsed3.Tag = sortedNodes(2)
                    FreqUsed3.Tag = sortedNodes(2)

                    PicBoxFreqUsed4.Image = LoadImage(ApplicationInstallPath & "\IM_Packs\" & EssentialPackName & "\" & GetString("ThumbnailImagePath") & System.IO.Path.GetFileNameWithoutExtension(llistPathList(3)) & ".jpg")
                    FreqUsed4.Text = llistNameList(3)
                    PicBoxFreqUsed4.Tag = sortedNodes(3)
                    FreqUsed4.Tag = sortedNodes(3)

                    PicBoxFreqUsed5.Image = LoadImage(ApplicationInstallPath & "\IM_Packs\" & EssentialPackName & "\" & GetString("ThumbnailImagePath") & System.IO.Path.GetFileNameWithoutExtension(llistPathList(4)) & ".jpg")
                    FreqUsed5.Text = llistNameList(4)
                    PicBoxFreqUsed5.Tag = sortedNodes(4)
                    FreqUsed5.Tag = sortedNodes(4)
                Case 6
                    PicBoxFreqUsed1.Visible = True
                    FreqUsed1.Visible = True
                    PicBoxFreqUsed2.Visible = True
                    FreqUsed2.Visible = True
                    PicBoxFreqUsed3.Visible = True
                    FreqUsed3.Visible = True
                    PicBoxFreqUsed4.Visible = True
                    FreqUsed4.Visible = True
                    PicBoxFreqUsed5.Visible = True
                    FreqUsed5.Visible = True
                    PicBoxFreqUsed6.Visible = True
                    FreqUsed6.Visible = True

                    PicBoxFreqUsed1.Image = LoadImage(ApplicationInstallPath & "\IM_Packs\" & EssentialPackName & "\" & GetString("ThumbnailImagePath") & System.IO.Path.GetFileNameWithoutExtension(llistPathList(0)) & ".jpg")
                    FreqUsed1.Text = llistNameList(0)
                    PicBoxFreqUsed1.Tag = sortedNodes(0)
                    FreqUsed1.Tag = sortedNodes(0)

                    PicBoxFreqUsed2.Image = LoadImage(ApplicationInstallPath & "\IM_Packs\" & EssentialPackName & "\" & GetString("ThumbnailImagePath") & System.IO.Path.GetFileNameWithoutExtension(llistPathList(1)) & ".jpg")
                    FreqUsed2.Text = llistNameList(1)
                    PicBoxFreqUsed2.Tag = sortedNodes(1)
                    FreqUsed2.Tag = sortedNodes(1)

                    PicBoxFreqUsed3.Image = LoadImage(ApplicationInstallPath & "\IM_Packs\" & EssentialPackName & "\" & GetString("ThumbnailImagePath") & System.IO.Path.GetFileNameWithoutExtension(llistPathList(2)) & ".jpg")
                    FreqUsed3.Text = llistNameList(2)
                    PicBoxFreqUsed3.Tag = sortedNodes(2)
                    FreqUsed3.Tag = sortedNodes(2)

                    PicBoxFreqUsed4.Image = LoadImage(ApplicationInstallPath & "\IM_Packs\" & EssentialPackName & "\" & GetString("ThumbnailImagePath") & System.IO.Path.GetFileNameWithoutExtension(llistPathList(3)) & ".jpg")
                    FreqUsed4.Text = llistNameList(3)
                    PicBoxFreqUsed4.Tag = sortedNodes(3)
                    FreqUsed4.Tag = sortedNodes(3)

                    PicBoxFreqUsed5.Image = LoadImage(ApplicationInstallPath & "\IM_Packs\" & EssentialPackName & "\" & GetString("ThumbnailImagePath") & System.IO.Path.GetFileNameWithoutExtension(llistPathList(4)) & ".jpg")
                    FreqUsed5.Text = llistNameList(4)
                    PicBoxFreqUsed5.Tag = sortedNodes(4)
                    FreqUsed5.Tag = sortedNodes(4)

                    PicBoxFreqUsed6.Image = LoadImage(ApplicationInstallPath & "\IM_Packs\" & EssentialPackName & "\" & GetString("ThumbnailImagePath") & System.IO.Path.GetFileNameWithoutExtension(llistPathList(5)) & ".jpg")
                    FreqUsed6.Text = llistNameList(5)
                    PicBoxFreqUsed6.Tag = sortedNodes(5)
                    FreqUsed6.Tag = sortedNodes(5)
            End Select

        Catch ex As Exception
            LogException(ex, "ShowFrequentlyIMs()")
        End Try
    End Function

    ''' <summary>
    ''' Opens the interactivity behind a clicked slot. It reloads the list and returns when
    ''' Interactions has no children, then closes the form and builds an InteractionInfo from the
    ''' node in sender.Tag. The result either goes to the controller or produces a not-installed
    ''' message. sender is used late-bound, so any control whose Tag holds such a node works.
    ''' </summary>
    Private Sub HandleFrequentlyUsedClick(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim lobjInteractionInfo As InteractionInfo
        Dim IMname As String
        Dim lnameString As String, lStrCount As Integer

        Try

            lStrCount = sender.Name.Length
            lnameString = sender.name
            IMname = lnameString.Substring(lStrCount - 1)

            lobjInteractionInfo = Nothing
            mgExampleXMLDocument = New XmlDocument
            mgExampleXMLDocument.Load(latestUsedDLLPath)
            lxmlNode = mgExampleXMLDocument.DocumentElement().SelectSingleNode("//Interactions").ChildNodes(0)

            If IsNothing(lxmlNode) Then Exit Sub
            ' The form closes before the node is read and filled, so a failure in
            ' FillInteractivityData still leaves it closed.
            Me.Close()
            ' Tag holds the node set by ShowFrequentlyIMs; it belongs to the document loaded then,
            ' not to the one just reloaded above.
            eachInteractionNode = sender.Tag

            FillInteractivityData(lobjInteractionInfo, eachInteractionNode)

            ' Pack is what FillInteractivityData filled. When the skin file loads,
            ' this is the skin's pack attribute or "IT Pack", not the PackName from the node.
            If CheckIfPackInstalled(lobjInteractionInfo.Pack) = True Then
                ' The open editor is closed first. SavedImClose is read only afterwards, and only
                ' the values "6" and "7" lead to the new interactivity being opened.
                ApplicationControllerInst.InteractionEditorClose(New Object, New EventArgs)

                If SavedImClose = "6" Or SavedImClose = "7" Then
                    ApplicationControllerInst.ProcessCommand_NEWINTERACTIVITY_FrequentlyUsed(lobjInteractionInfo)
                End If
            Else
                ' The message wraps the pack name between two localized strings.
                MsgBox(GetString("str217") & lobjInteractionInfo.Pack & GetString("str218"), MsgBoxStyle.Information, ApplicationName)
            End If
        Catch ex As Exception
            LogException(ex, "HandleFrequentlyUsedClick()")
        End Try

    End Sub

    ''' <summary>
    ''' Builds a new InteractionInfo from a list entry, then lets the entry's skin XML override
    ''' fields or supply defaults. The node gives codebase, category, name, pack and the skin path
    ''' &lt;install&gt;\IM_Packs\&lt;PackName&gt;\IDX\&lt;xmlFile&gt;. The skin's root attributes
    ''' then replace codebase, help, pack, version, wizard flag, size, output type and swf size
    ''' where present. If LoadXML returns Nothing, only the node values are kept, and width, height,
    ''' version and output type stay unset.
    ''' </summary>
    Private Sub FillInteractivityData(ByRef lobjInteractionInfo As InteractionInfo, ByVal interactionNode As XmlNode)
        Dim lxmlSkinDoc As XmlDocument = Nothing
        Try
            ' Assigning a new object to the ByRef parameter is what hands the result back to the
            ' caller.
            lobjInteractionInfo = New InteractionInfo
            lobjInteractionInfo.Codebase = interactionNode.Attributes.GetNamedItem("swf").Value
            ' This bare file name is replaced three lines down by the full skin path.
            lobjInteractionInfo.XMLSource = interactionNode.Attributes.GetNamedItem("xmlFile").Value
            lobjInteractionInfo.CategoryName = interactionNode.Attributes.GetNamedItem("CategoryName").Value
            lobjInteractionInfo.Name = interactionNode.Attributes.GetNamedItem("name").Value
            lobjInteractionInfo.XMLSource = Utils.ApplicationInstallPath & "\IM_Packs\" & interactionNode.Attributes.GetNamedItem("PackName").Value & "\IDX\" & interactionNode.Attributes.GetNamedItem("xmlFile").Value
            ' The pack root, as the media explorer gives it: InsertInteractivity and the editor add
            ' "\Flash\" and the codebase to it.
            lobjInteractionInfo.PackPath = Utils.ApplicationInstallPath & "\IM_Packs\" & interactionNode.Attributes.GetNamedItem("PackName").Value
            lobjInteractionInfo.Pack = interactionNode.Attributes.GetNamedItem("PackName").Value

            lxmlSkinDoc = Utils.LoadXML(lobjInteractionInfo.XMLSource)
            If Not IsNothing(lxmlSkinDoc) Then
                If Not IsNothing(lxmlSkinDoc) Then

                    If Not IsNothing(lxmlSkinDoc.DocumentElement.Attributes("codebase")) Then
                        lobjInteractionInfo.Codebase = lxmlSkinDoc.DocumentElement.Attributes("codebase").Value
                    End If

                    If Not IsNothing(lxmlSkinDoc.DocumentElement.Attributes("help")) Then
                        lobjInteractionInfo.Help = lxmlSkinDoc.DocumentElement.Attributes("help").Value
                    End If

                    If Not IsNothing(lxmlSkinDoc.DocumentElement.Attributes("pack")) Then
                        lobjInteractionInfo.Pack = lxmlSkinDoc.DocumentElement.Attributes("pack").Value
                    Else
                        ' Without a pack attribute the pack becomes "IT Pack", replacing the
                        ' PackName taken from the node above.
                        lobjInteractionInfo.Pack = "IT Pack"
                    End If

                    If Not IsNothing(lxmlSkinDoc.DocumentElement.Attributes("version")) Then
                        lobjInteractionInfo.Version = lxmlSkinDoc.DocumentElement.Attributes("version").Value
                    Else
                        ' Version defaults to "1.0", and further down the output type to "dat",
                        ' when the skin omits them.
                        lobjInteractionInfo.Version = "1.0"
                    End If

                    If Not IsNothing(lxmlSkinDoc.DocumentElement.Attributes("mandatory")) Then
                        lobjInteractionInfo.ShowWizard = lxmlSkinDoc.DocumentElement.Attributes("mandatory").Value
                    End If


                    If Not IsNothing(lxmlSkinDoc.DocumentElement.Attributes("width")) Then
                        ' A width made only of blanks counts as missing: width="  " trims to ""
                        ' and the node's width is used instead.
                        If StrComp(Trim(lxmlSkinDoc.DocumentElement.Attributes("width").Value), "") <> 0 Then
                            lobjInteractionInfo.Width = lxmlSkinDoc.DocumentElement.Attributes("width").Value
                        Else
                            ' GetNamedItem returns Nothing when the node lacks width. The
                            ' resulting exception is logged and passed on, and the caller opens
                            ' nothing.
                            lobjInteractionInfo.Width = interactionNode.Attributes.GetNamedItem("width").Value
                        End If
                    Else
                        lobjInteractionInfo.Width = interactionNode.Attributes.GetNamedItem("width").Value
                    End If

                    If Not IsNothing(lxmlSkinDoc.DocumentElement.Attributes("height")) Then
                        ' Height follows the same rule as width: a non-blank skin value wins,
                        ' otherwise the node's value is used.
                        If StrComp(Trim(lxmlSkinDoc.DocumentElement.Attributes("height").Value), "") <> 0 Then
                            lobjInteractionInfo.Height = lxmlSkinDoc.DocumentElement.Attributes("height").Value
                        Else
                            lobjInteractionInfo.Height = interactionNode.Attributes.GetNamedItem("height").Value
                        End If
                    Else
                        lobjInteractionInfo.Height = interactionNode.Attributes.GetNamedItem("height").Value
                    End If


                    If Not IsNothing(lxmlSkinDoc.DocumentElement.Attributes("outputtype")) Then
                        lobjInteractionInfo.OutputType = lxmlSkinDoc.DocumentElement.Attributes("outputtype").Value
                    Else
                        lobjInteractionInfo.OutputType = "dat"
                    End If

                    'If DocumentElement node has attribute of swfHeight. 
                    If Not IsNothing(lxmlSkinDoc.DocumentElement.Attributes("swfHeight")) Then
                        ' swfHeight and swfWidth are set only when present and otherwise keep
                        ' whatever InteractionInfo starts with.
                        lobjInteractionInfo.SwfHeight = lxmlSkinDoc.DocumentElement.Attributes("swfHeight").Value
                    End If

                    'If DocumentElement node has attribute of swfWidth. 
                    If Not IsNothing(lxmlSkinDoc.DocumentElement.Attributes("swfWidth")) Then
                        lobjInteractionInfo.SwfWidth = lxmlSkinDoc.DocumentElement.Attributes("swfWidth").Value
                    End If
                End If
            End If
        Catch ex As Exception
            LogException(ex, "FillInteractivityData")
            ' Rethrowing makes HandleFrequentlyUsedClick skip the pack check and the controller
            ' call for this entry.
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Starts a blank interactivity through the menu toolbar, then closes this form; if
    ''' NewInteractivity throws, the form stays open.
    ''' </summary>
    Private Sub pic_createIM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_createIM.Click
        Try
            MenuToolbarViewInst.NewInteractivity()
            Me.Close()
        Catch ex As Exception
            LogException(ex, "pic_createIM_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Releases the thumbnails created by LoadImage. Each box is cleared before its image is
    ''' disposed, so no box is left pointing at a disposed image.
    ''' </summary>
    Private Sub CreateInteractivity_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            For Each picBox As PictureBox In New PictureBox() {PicBoxFreqUsed1, PicBoxFreqUsed2, PicBoxFreqUsed3, PicBoxFreqUsed4, PicBoxFreqUsed5, PicBoxFreqUsed6}
                Dim lImage As Image = picBox.Image
                If Not IsNothing(lImage) Then
                    picBox.Image = Nothing
                    lImage.Dispose()
                End If
            Next
        Catch ex As Exception
            LogException(ex, "CreateInteractivity_FormClosed")
        End Try
    End Sub

    Private Sub pic_close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pic_close.Click
        Try
            Me.Close()
        Catch ex As Exception
            LogException(ex, "pic_close_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Turns an interactivity name into a lowercase hyphenated slug and opens the sample page for
    ''' it in the default browser through Process.Start. The replacements run in order, so ", " and
    ''' " - " each become a single hyphen before lone commas and spaces are replaced. Example:
    ''' "Drag, Drop - Quiz" becomes "Drag-Drop - Quiz", then "Drag-Drop-Quiz", then
    ''' "drag-drop-quiz".
    ''' </summary>
    Private Function SampleViewOnRaptivitySite(ByVal interactionName As String)
        Try
            If interactionName.Contains(", ") Then interactionName = interactionName.Replace(", ", "-")
            If interactionName.Contains(" - ") Then interactionName = interactionName.Replace(" - ", "-")
            If interactionName.Contains(",") Then interactionName = interactionName.Replace(",", "-")
            If interactionName.Contains(" ") Then interactionName = interactionName.Replace(" ", "-")
            ' Compared after the replacements but before ToLower, so it matches the hyphenated
            ' form in its original case.
            If interactionName.Equals("Info-Peel-Banner") Then interactionName = "memory-aid-peeler"

            Diagnostics.Process.Start("http://www.samples.example/elearning-interactivity-samples/" & interactionName.ToLower)

        Catch ex As Exception
            LogException(ex, "CreateInteractivity:SampleViewOnRaptivitySite()")
        End Try
    End Function

    Private Sub CreateInteractivity_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Escape closes the form the same way as the close picture box does.
            If e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception
            LogException(ex, "CreateInteractivity_KeyDown")
        End Try
    End Sub
End Class
