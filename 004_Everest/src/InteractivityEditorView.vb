' Drives the interactivity editor form and its embedded player control, and keeps an
' interactivity's size in step between its XML and .dat files. Load creates the single editor
' form. ShowInteractivity makes that form the selected one, points the player at the
' interactivity's movie and shows it, while Hide, Pause, UnPause and RefreshInteractivity swap the
' player's Movie value. Sizing, refresh and unload act on the selected form, so ShowInteractivity
' or the SelectedInteractivityForm setter must run first. Editor commands go by name to
' ApplicationControllerInst, and the XML methods read and patch the Interaction element of files
' under the Activities folder, using the shared InteractivityInst.
Imports System.Reflection
Imports FusionExceptionHandler.MainClass
Imports REngineCustomization.Utils
Imports System.Xml
Imports System.Windows.Forms

Public Class InteractivityEditorView
    Private Const CLASSNAME As String = "InteractivityEditorView"

    ''' <summary>
    ''' The one form Load creates. ShowInteractivity copies this reference into _SelectedForm, so
    ''' both fields may name the same form.
    ''' </summary>
    Private _InteractivityEditor As InteractivityEditor

    Private _SelectedInteractivity As String

    ''' <summary>
    ''' Form that SetLocatinOfInteractivity, RefreshInteractivity and UnloadMovieForDelete act on.
    ''' It is Nothing until ShowInteractivity or the property setter assigns it; until then those
    ''' methods throw and log.
    ''' </summary>
    Private _SelectedForm As InteractivityEditor

    Private _SoundPath As String

#Region "Get,Set Functions"
    Public Property SoundPath() As String
        Get
            Return _SoundPath
        End Get
        Set(ByVal value As String)
            _SoundPath = value
        End Set
    End Property

    Public Property SelectedInteracivity() As String

        Get
            Return _SelectedInteractivity
        End Get
        Set(ByVal value As String)
            _SelectedInteractivity = value
        End Set
    End Property

    Public Property SelectedInteractivityForm() As InteractivityEditor

        Get
            Return _SelectedForm
        End Get
        Set(ByVal value As InteractivityEditor)
            _SelectedForm = value
        End Set
    End Property

    ''' <summary>
    ''' Height, Width, Left and Top are filled by SetLocatinOfInteractivity with the selected form's
    ''' bounds, not the player's, so they keep old values until that method runs.
    ''' </summary>
    Private _Height As Integer

    Public Property Height() As Integer
        Get
            Return _Height
        End Get
        Set(ByVal value As Integer)
            _Height = value
        End Set
    End Property


    Private _width As Integer

    Public Property Width() As Integer
        Get
            Return _width
        End Get
        Set(ByVal value As Integer)
            _width = value
        End Set
    End Property


    Private _Left As Integer

    Public Property Left() As Integer
        Get
            Return _Left
        End Get
        Set(ByVal value As Integer)
            _Left = value
        End Set
    End Property


    Private _Top As Integer

    Public Property Top() As Integer
        Get
            Return _Top
        End Get
        Set(ByVal value As Integer)
            _Top = value
        End Set
    End Property
#End Region

    Public Function SetPosition()

        Try
            If _SelectedForm.Visible Then
            End If

        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Sizes the player to InteractivitySettingViewInst's size. On each axis where the player fits
    ''' inside the selected form it is centred; otherwise it is placed at 0 on that axis.
    ''' </summary>
    Public Sub SetLocatinOfInteractivity()
        Try
            _SelectedForm.AutoScroll = False

            _SelectedForm.axInteractivity.Height = InteractivitySettingViewInst.Height
            _SelectedForm.axInteractivity.Width = InteractivitySettingViewInst.Width

            If _SelectedForm.axInteractivity.Width < _SelectedForm.Width Then
                ' The / operator gives a Double that is rounded half to even on assignment. A form
                ' 801 wide with a 600-wide player gives 400.5 - 300 = 100.5, so Left becomes 100.
                _SelectedForm.axInteractivity.Left = (_SelectedForm.Width / 2) - (_SelectedForm.axInteractivity.Width / 2)
            Else
                ' A player as wide as the form or wider starts at the left edge. The AutoScroll
                ' switched back on at the end lets the overflow be scrolled into view.
                _SelectedForm.axInteractivity.Left = 0
            End If
            If _SelectedForm.axInteractivity.Height < _SelectedForm.Height Then
                _SelectedForm.axInteractivity.Top = (_SelectedForm.Height / 2) - (_SelectedForm.axInteractivity.Height / 2)
            Else
                _SelectedForm.axInteractivity.Top = 0
            End If

            _SelectedForm.axInteractivity.Height = InteractivitySettingViewInst.Height
            _SelectedForm.axInteractivity.Width = InteractivitySettingViewInst.Width

            ' Records the form's bounds after layout for readers of Height, Width, Left and Top.
            _Height = _SelectedForm.Height
            _width = _SelectedForm.Width
            _Left = _SelectedForm.Left
            _Top = _SelectedForm.Top

            _SelectedForm.AutoScroll = True
        Catch ex As Exception
            LogException(ex, "InteractivityEditorView.SetLocatinOfInteractivity")
        End Try
    End Sub

    ''' <summary>
    ''' A TargetInvocationException or COMException while creating the form is reported in a message
    ''' box, built from the Everest and FlashPlayerCheck strings, instead of being logged. Any other
    ''' failure is only logged. After a failure _InteractivityEditor keeps its previous value
    ''' (Nothing on a first call), so a later Show, Hide or Pause throws and logs.
    ''' </summary>
    Public Function Load()
        Try

            Try

                _InteractivityEditor = New InteractivityEditor
            Catch ex As System.Reflection.TargetInvocationException
                System.Windows.Forms.MessageBox.Show(GetString("Everest") & GetString("FlashPlayerCheck"), GetString("Everest"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Catch ex2 As System.Runtime.InteropServices.COMException
                System.Windows.Forms.MessageBox.Show(GetString("Everest") & GetString("FlashPlayerCheck"), GetString("Everest"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Catch ex3 As Exception
                LogException(ex3, "InteractivityEditorView.Load")
            End Try


        Finally
        End Try
    End Function

    Public Sub Hide()
        Try

            ' Gives the player the same one-space Movie value that Pause, RefreshInteractivity and
            ' UnloadMovieForDelete use. Form.Hide keeps the form, so Show can display it again.
            _InteractivityEditor.axInteractivity.Movie = " "
            _InteractivityEditor.Hide()

        Catch ex As Exception
            LogException(ex, "InteractivityEditorView.Hide")
        End Try
    End Sub

    Public Function Show()
        Try
            ' Hands the editor the current list from InteractivityManagerInst on every call.
            ' Form.Show is modeless, so the caller is not blocked.
            _InteractivityEditor.OpenedInteractiviesList = InteractivityManagerInst.OpenedInteractivitiesList
            _InteractivityEditor.Show()

        Catch ex As Exception
            LogException(ex, "InteractivityEditorView.Show")
        End Try
    End Function

    Public Function Pause()
        Try
            ' Keeps the playing movie's name before replacing it. UnPause sets Movie back from the
            ' saved name and then clears it.
            OldSWFName = _InteractivityEditor.axInteractivity.Movie
            _InteractivityEditor.axInteractivity.Movie = " "
        Catch ex As Exception
            LogException(ex, "InteractivityEditorView.Pause")
        End Try
    End Function

    Public Function UnPause()
        Try
            ' An empty saved name leaves the player as it is, and an unset (Nothing) name compares
            ' equal to "" here. The name is cleared either way, so a second UnPause changes
            ' nothing.
            If OldSWFName <> "" Then
                _InteractivityEditor.axInteractivity.Movie = OldSWFName
            End If
            OldSWFName = ""
        Catch ex As Exception
            LogException(ex, "InteractivityEditorView.UnPause")
        End Try
    End Function

    Public Function SaveInteractivity()
        Try
            ' Commands go by name to ApplicationControllerInst. The names sent by
            ' WizardCustomization ("ExpressCustomization") and Publish ("AcceptPublishSettings")
            ' differ from the method names, so search for those strings when tracing them.
            ApplicationControllerInst.ExecuteCommand("SaveInteractivity")
        Catch ex As Exception
            LogException(ex, "InteractivityEditorView.SaveInteractivity")
        End Try
    End Function

    Public Function DeleteInteractivity()
        Try

            ApplicationControllerInst.ExecuteCommand("DeleteInteractivity")

        Catch ex As Exception
            LogException(ex, "InteractivityEditorView.DeleteInteractivity")
        End Try
    End Function

    Public Function CloseInteractivity()
        Try

            ApplicationControllerInst.ExecuteCommand("CloseInteractivity")

        Catch ex As Exception
            LogException(ex, "InteractivityEditorView.CloseInteractivity")
        End Try
    End Function

    Public Function DetailedCustomization() As Boolean
        Try
            ' BlankTemplate is set to False before the command runs. The command's result is
            ' returned as the Boolean. If anything throws, the catch falls through and the
            ' function returns False, the Boolean default.
            REngineCustomization.Utils.BlankTemplate = False

            Return ApplicationControllerInst.ExecuteCommand("DetailedCustomization")

        Catch ex As Exception
            LogException(ex, "InteractivityEditorView.DetailedCustomization")
        End Try
    End Function

    Public Function WizardCustomization()
        Try
            ApplicationControllerInst.ExecuteCommand("ExpressCustomization")
        Catch ex As Exception
            LogException(ex, "InteractivityEditorView.WizardCustomization")
        End Try
    End Function

    Public Function Preview()
        Try
            ApplicationControllerInst.ExecuteCommand("Preview")
        Catch ex As Exception
            LogException(ex, "InteractivityEditorView.Preview")
        End Try
    End Function

    Public Function Publish()
        Try
            ApplicationControllerInst.ExecuteCommand("AcceptPublishSettings")


        Catch ex As Exception
            LogException(ex, "InteractivityEditorView.Publish")
        End Try
    End Function

    Public Function RefreshInteractivity()
        Try
            ' Works on SelectedInteractivityForm, not on the form made by Load, so the selected
            ' form must already be set.
            SelectedInteractivityForm.axInteractivity.Movie = " "

        Catch ex As Exception
            LogException(ex, "InteractivityEditorView.RefreshInteractivity")
        End Try
    End Function

    ''' <summary>
    ''' Shows the current interactivity (GlobalVars.InteractivityInst) in the editor form made by
    ''' Load, which becomes the selected form: its player loads the movie from the Activities
    ''' folder and asks for the files through "getvar" (FsCommandforInteractivity). The
    ''' interactivity starts out saved.
    ''' </summary>
    Public Sub ShowInteractivity()
        Try
            _SelectedForm = _InteractivityEditor
            ' Removing the handler before adding it keeps exactly one FsCommandforInteractivity
            ' handler attached however often ShowInteractivity runs. RemoveHandler for a handler
            ' that is not attached has no effect.
            RemoveHandler _SelectedForm.axInteractivity.FSCommand, AddressOf _SelectedForm.FsCommandforInteractivity
            AddHandler _SelectedForm.axInteractivity.FSCommand, AddressOf _SelectedForm.FsCommandforInteractivity
            _SelectedForm.IsSaved = True
            _SelectedForm.Text = InteractivityInst.InteractivityName
            ' For folder "C:\Work\Quiz" and SWF "quiz.swf", the player gets
            ' "C:\Work\Quiz\Activities\quiz.swf".
            _SelectedForm.axInteractivity.Movie = InteractivityInst.InteractivityFolderPath & "\Activities\" & InteractivityInst.InteractivitySWF
            Show()
        Catch ex As Exception
            LogException(ex, "InteractivityEditorView.ShowInteractivity")
        End Try
    End Sub

    Public Sub UnloadMovieForDelete()
        Try
            ' Needs the selected form set. The first step that throws, for example because no form
            ' is selected, is logged and the remaining steps are skipped.
            SelectedInteractivityForm.axInteractivity.Stop()
            SelectedInteractivityForm.axInteractivity.Movie = " "
            SelectedInteractivityForm.axInteractivity.Play()
            SelectedInteractivityForm.axInteractivity.Movie = " "
        Catch ex As Exception
            LogException(ex, "InteractivityEditorView.UnloadMovieForDelete")
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure the Interaction element in &lt;folder&gt;\Activities\&lt;name&gt;.xml carries
    ''' version and size data, taking values from InteractivityInst, InteractionName and
    ''' InteractionVersion.
    ''' </summary>
    Public Sub UpdateSmallXML()
        Try
            Dim xmldoc As New XmlDocument()
            Dim rootNode As XmlNode
            Dim Attribute As XmlAttribute
            Dim ExtractFilePath As String
            ExtractFilePath = InteractivityInst.InteractivityFolderPath & "\Activities\" & _
                                InteractivityInst.InteractivityName & ".xml"
            ' With no resolver, external DTDs and entities referenced by the file are not fetched
            ' while loading.
            xmldoc.XmlResolver = Nothing
            xmldoc.Load(ExtractFilePath)

            If Not xmldoc Is Nothing Then
                ' If the file has no Interaction element, rootNode is Nothing. The next line then
                ' throws, the failure is logged and the file is left untouched.
                rootNode = xmldoc.SelectSingleNode("//Interaction")
                ' If any of version, height or width is missing, all six attributes are written.
                ' Append replaces an attribute of the same name, so existing values are
                ' overwritten too: width="500" with no version ends up holding InteractivityWidth.
                ' The file is saved here and again below.
                If (rootNode.Attributes("version") Is Nothing Or rootNode.Attributes("height") Is Nothing Or rootNode.Attributes("width") Is Nothing) Then

                    Attribute = xmldoc.CreateAttribute("name")
                    Attribute.Value = InteractionName
                    rootNode.Attributes.Append(Attribute)

                    Attribute = xmldoc.CreateAttribute("version")
                    Attribute.Value = InteractionVersion
                    rootNode.Attributes.Append(Attribute)

                    Attribute = xmldoc.CreateAttribute("height")
                    Attribute.Value = InteractivityInst.InteractivityHeight
                    rootNode.Attributes.Append(Attribute)

                    Attribute = xmldoc.CreateAttribute("width")
                    Attribute.Value = InteractivityInst.InteractivityWidth
                    rootNode.Attributes.Append(Attribute)

                    Attribute = xmldoc.CreateAttribute("swfWidth")
                    Attribute.Value = InteractivityInst.swfWidth
                    rootNode.Attributes.Append(Attribute)

                    Attribute = xmldoc.CreateAttribute("swfHeight")
                    Attribute.Value = InteractivityInst.swfHeight
                    rootNode.Attributes.Append(Attribute)
                    xmldoc.Save(ExtractFilePath)

                End If

                ' Attributes that exist but are empty are filled in. After the block above all
                ' three attributes exist, so these lookups cannot return Nothing.
                If rootNode.Attributes("width").Value = String.Empty Then
                    rootNode.Attributes("width").Value = InteractivityInst.InteractivityWidth
                End If
                If rootNode.Attributes("height").Value = String.Empty Then
                    rootNode.Attributes("height").Value = InteractivityInst.InteractivityHeight
                End If
                If rootNode.Attributes("version").Value = String.Empty Then
                    rootNode.Attributes("version").Value = InteractionVersion
                End If

                xmldoc.Save(ExtractFilePath)
            End If

        Catch ex As Exception
            LogException(ex, "InteractivityEditorView.UpdateSmallXML")
        End Try

    End Sub

    ''' <summary>
    ''' Same steps as UpdateSmallXML, applied to &lt;name&gt;_html.xml in the same folder. Keep the
    ''' two methods in step when changing either one.
    ''' </summary>
    Public Sub UpdateSmallHtmlXML()
        Try
            Dim xmldoc As New XmlDocument()
            Dim rootNode As XmlNode
            Dim Attribute As XmlAttribute
            Dim ExtractFilePath As String
            ExtractFilePath = InteractivityInst.InteractivityFolderPath & "\Activities\" & _
                                InteractivityInst.InteractivityName & "_html.xml"
            xmldoc.XmlResolver = Nothing
            xmldoc.Load(ExtractFilePath)

            If Not xmldoc Is Nothing Then
                rootNode = xmldoc.SelectSingleNode("//Interaction")
                ' As in UpdateSmallXML, a missing Interaction element throws at this point and is
                ' logged before anything is saved.
                If (rootNode.Attributes("version") Is Nothing Or rootNode.Attributes("height") Is Nothing Or rootNode.Attributes("width") Is Nothing) Then

                    Attribute = xmldoc.CreateAttribute("name")
                    Attribute.Value = InteractionName
                    rootNode.Attributes.Append(Attribute)

                    Attribute = xmldoc.CreateAttribute("version")
                    Attribute.Value = InteractionVersion
                    rootNode.Attributes.Append(Attribute)

                    Attribute = xmldoc.CreateAttribute("height")
                    Attribute.Value = InteractivityInst.InteractivityHeight
                    rootNode.Attributes.Append(Attribute)

                    Attribute = xmldoc.CreateAttribute("width")
                    Attribute.Value = InteractivityInst.InteractivityWidth
                    rootNode.Attributes.Append(Attribute)

                    Attribute = xmldoc.CreateAttribute("swfWidth")
                    Attribute.Value = InteractivityInst.swfWidth
                    rootNode.Attributes.Append(Attribute)

                    Attribute = xmldoc.CreateAttribute("swfHeight")
                    Attribute.Value = InteractivityInst.swfHeight
                    rootNode.Attributes.Append(Attribute)
                    xmldoc.Save(ExtractFilePath)

                End If

                If rootNode.Attributes("width").Value = String.Empty Then
                    rootNode.Attributes("width").Value = InteractivityInst.InteractivityWidth
                End If
                If rootNode.Attributes("height").Value = String.Empty Then
                    rootNode.Attributes("height").Value = InteractivityInst.InteractivityHeight
                End If
                If rootNode.Attributes("version").Value = String.Empty Then
                    rootNode.Attributes("version").Value = InteractionVersion
                End If

                xmldoc.Save(ExtractFilePath)
            End If

        Catch ex As Exception
            LogException(ex, "InteractivityEditorView.UpdateSmallHtmlXML")
        End Try
    End Sub

    ''' <summary>
    ''' Works in the opposite direction to UpdateSmallXML: copies width and height from the .xml
    ''' Interaction element into InteractivityInst. Any attribute that is missing or empty is
    ''' skipped, so the current value stays.
    ''' </summary>
    Public Sub SetInteractivityHeightWidth()
        Try
            Dim rootNode As XmlNode
            Dim xmldoc As New XmlDocument
            Dim extractFilePath As String
            extractFilePath = InteractivityInst.InteractivityFolderPath & "\Activities\" & _
                                InteractivityInst.InteractivityName & ".xml"
            xmldoc.XmlResolver = Nothing
            xmldoc.Load(extractFilePath)

            If Not xmldoc Is Nothing Then
                rootNode = xmldoc.SelectSingleNode("//Interaction")

                If (rootNode.Attributes("width") Is Nothing) = False Then
                    If rootNode.Attributes("width").Value <> String.Empty Then
                        InteractivityInst.InteractivityWidth = rootNode.Attributes("width").Value
                    End If
                End If

                If (rootNode.Attributes("height") Is Nothing) = False Then
                    If rootNode.Attributes("height").Value <> String.Empty Then
                        InteractivityInst.InteractivityHeight = rootNode.Attributes("height").Value
                    End If
                End If

            End If
        Catch ex As Exception
            LogException(ex, "InteractivityEditorView.SetInteractivityHeightWidth")
        End Try
    End Sub

    ''' <summary>
    ''' Writes InteractivityInst's width and height onto the root element of &lt;name&gt;.dat, which
    ''' is read through LoadXML, and stores the result back through FusionCryptography.EncryptIDX.
    ''' The New XmlDocument is replaced by whatever LoadXML returns.
    ''' </summary>
    Public Sub SetInteractivityHeightWidthInDat()
        Try
            Dim strFilePath As String = String.Empty
            Dim xmlDoc As New XmlDocument

            strFilePath = InteractivityInst.InteractivityFolderPath & "\Activities\" & _
                                      InteractivityInst.InteractivityName & ".dat"
            xmlDoc = LoadXML(strFilePath)

            If Not xmlDoc Is Nothing Then

                ' A root element without width or height throws here. The outer catch logs it and
                ' nothing is written.
                If xmlDoc.DocumentElement.Attributes("width").Value <> InteractivityInst.InteractivityWidth Then
                    xmlDoc.DocumentElement.Attributes("width").Value = InteractivityInst.InteractivityWidth
                End If

                If xmlDoc.DocumentElement.Attributes("height").Value <> InteractivityInst.InteractivityHeight Then
                    xmlDoc.DocumentElement.Attributes("height").Value = InteractivityInst.InteractivityHeight
                End If
            End If

            ' The file is rewritten even when neither value changed. Failures of the encryption
            ' step are logged.
            Dim fusionCryptography As New FusionCryptoLayer.FusionCryptography
            Try
                ' If LoadXML returned Nothing, reading OuterXml throws and this inner catch logs
                ' it, so no file is written.
                fusionCryptography.EncryptIDX(xmlDoc.OuterXml, strFilePath)
            Catch ex As Exception
                LogException(ex, "InteractivityEditorView.SetInteractivityHeightWidthInDat")
            End Try


        Catch ex As Exception
            LogException(ex, "InteractivityEditorView.SetInteractivityHeightWidthInDat")
        End Try

    End Sub

End Class
