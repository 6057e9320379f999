' Holds one editable attribute of an input parameter and builds the Windows Forms control that
' edits it, picking the control's shape from the attribute's type and its starting state from a
' single value string. Each control builder reads that same string in its own format, wires shared
' focus, key and help handlers, and returns the main control. A companion picture, label or text
' box is added to the container and linked through the returned control's Tag, so the shared
' layout routines move the pair together. Those routines find rows by control names of the form
' "index name". A Reference choice shows or hides the parameters tied to it and lays the panel out
' again, and a snapshot capture saves the screen and records the change on the undo stack.
#Region " Imports "

Imports REngineColor
Imports REngineFont
Imports REngineHTMLEncoder
Imports REngineXPathQueryGenerator
Imports XmlForms

#End Region


Partial Public Class Attribute
#Region " Attribute Variables  "

    ''' <summary>
    ''' Prefix joined to the method name in the Utils.LogException calls of the control builders;
    ''' the layout, reference and snapshot methods write their own literal prefix instead.
    ''' </summary>
    Private Const CLASSNAME As String = "Arrtibute"


    Private mstrName As String
    Private mstrType As String
    Private mstrSource As String
    ''' <summary>
    ''' The attribute's value as one string, read in a different format by each builder: a text part
    ''' plus an RTF marker for rich text, a boolean, a choice, a colour before "*", font parts, or a
    ''' path before "*".
    ''' </summary>
    Private mstrAttrvalue As String
    Private mstrDefaultvalue As String
    Private mstrHelp As String
    ''' <summary>
    ''' Choices separated by commas, or by "%%$%%" when the type is VariableChoice; GetComboBox and
    ''' UpdateReferenceParameters split it.
    ''' </summary>
    Private mstrChoices As String
    Private mstrControl As String
    Private mstrMandatory As String
    Private mstrRelation As String
    Private mstrRelationIndex As String
    Private mstrDependentOn As String
    Private musrParameter As InputParameter
    Private lusrAttributeForContext As Attribute
    Private mblnShowControl As Boolean
    Private mstrCollectionIdentifier As String
    ''' <summary>
    ''' A value of 0 means no MaxLength is set on the text controls; it is written through PMax.
    ''' </summary>
    Private mintMaxValue As Integer
    Private mintMinValue As Integer
    Private mstrKey As String
    Private mstrDisplayText As String
    Private mColCollection As Collection
    Public Shared slmColCollection As Collection
    Public Shared tlmColCollection As Collection
    Public mtxtTextBox As TextBox
    Public mcmdButton As Button
    Public mcboComboBox As ComboBox
    Public mchkCheckBox As CheckBox
    Public rlCheckButton As Button
    Public mdtLinkLabel As LinkLabel
    Public mdtImportLabel As Button
    Public mdtDatePicker As DateTimePicker
    Public mrchTxtboxControl As RichTextControl
    ''' <summary>
    ''' These three dialogs are Shared, so all Attribute instances hold one of each, and every
    ''' Get...Dialog call replaces that one with a new instance.
    ''' </summary>
    Public Shared mdlgColorDialog As ColorDialog
    Public Shared mdlgFontDialog As FontDialog
    Public Shared mdlgOpenFileDialog As OpenFileDialog
    Public mPicBoxColor As PictureBox
    Public mlblFont As Label
    Private mobjControlFont As Font
    Private mstrXmldestination As String
    Private mfrmXmlEditor As frmInteractionEditor
    Private mfrmInteractionWizard As frmInteractionWizard
    ''' <summary>
    ''' CustomizeParameters and SnapCapture_Click call through this, so it must be set before either
    ''' runs.
    ''' </summary>
    Public clsInteractionInterface As InteractionInterface
    Public mlstListBox As CheckedListBox

    Private mstrCountRelation As String
    Private mstrCountRelationIndex As String
    Private mstrCountDependentOn As String

    Private mblnIsCompliantParameter As Boolean
    Private mstrReferenceID As String
    Public msnapControl As SnapControl
    Private mstrAttributeInnerText As String
    Private mstrControlName As String
    Public mblnHyperlinkEnabled As Boolean
    Private mblnMultiple As Boolean
    Private firstCheck As Boolean
    Private lpointSelectedControlLocation As Point

#End Region

#Region "Attribute Properties"
    Public Shared MaincountControlCollection As Collection
    Public Shared controlIndx As Integer = 0
    Private Shared mblnMultipleReferences As Boolean = False
    Public Shared panelsToRefresh As Dictionary(Of Panel, Boolean) = New Dictionary(Of Panel, Boolean)
    Private Shared lintCounterRelationIndx As Integer = 0

    ''' <summary>
    ''' Backed by mstrValueIndex, which starts as "0"; GetComboBox passes it through CInt as the
    ''' selected index of the mind map "Parent Node" list, so it must hold a whole number.
    ''' </summary>
    Public Property AttributeValueIndex() As String
        Get
            Return mstrValueIndex
        End Get
        Set(ByVal value As String)
            mstrValueIndex = value
        End Set
    End Property
    Public Property AttributeNodeTextValue() As String
        Get
            Return mstrNodeTextValue
        End Get
        Set(ByVal value As String)
            mstrNodeTextValue = value
        End Set
    End Property
    Public Property AttributeNodeType() As String
        Get
            Return mstrNodetype
        End Get
        Set(ByVal value As String)
            mstrNodetype = value
        End Set
    End Property

    Public Property TVWTreeView As TreeView
        Get
            Return _treeview
        End Get
        Set(ByVal Value As TreeView)
            _treeview = Value
        End Set

    End Property

    Public Property IsMultiple() As Boolean
        Get
            Return mblnMultiple
        End Get
        Set(ByVal value As Boolean)
            mblnMultiple = value
        End Set
    End Property

    Public Property AttributeInnerText() As String
        Get
            Return mstrAttributeInnerText
        End Get
        Set(ByVal value As String)
            mstrAttributeInnerText = value
        End Set
    End Property
    Public Property Pparent() As InputParameter
        Get
            Return musrParameter
        End Get
        Set(ByVal Value As InputParameter)
            musrParameter = Value
        End Set
    End Property
    ''' <summary>
    ''' The setter assigns the string to an Integer by implicit conversion: "250" stores 250, and
    ''' text that is not a whole number raises InvalidCastException. The getter returns "0" when
    ''' nothing was set.
    ''' </summary>
    Public Property PMax() As String
        Get
            PMax = CStr(mintMaxValue)
        End Get
        Set(ByVal Value As String)
            mintMaxValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Converts the same way as PMax, so a non-numeric string raises here too.
    ''' </summary>
    Public Property PMin() As String
        Get
            PMin = CStr(mintMinValue)
        End Get
        Set(ByVal Value As String)
            mintMinValue = Value
        End Set
    End Property

    Public Property AttributeName() As String
        Get
            AttributeName = mstrName
        End Get
        Set(ByVal Value As String)
            mstrName = Value
        End Set
    End Property

    Public Property AttributeType() As String
        Get
            AttributeType = mstrType
        End Get
        Set(ByVal Value As String)
            mstrType = Value
        End Set
    End Property

    Public Property AttributeSource() As String
        Get
            AttributeSource = mstrSource
        End Get
        Set(ByVal Value As String)
            mstrSource = Value
        End Set
    End Property

    Public Property AttributeValue() As String
        Get
            AttributeValue = mstrAttrvalue
        End Get
        Set(ByVal Value As String)
            mstrAttrvalue = Value
        End Set
    End Property

    Public Property AttributeDefaultValue() As String
        Get
            AttributeDefaultValue = mstrDefaultvalue
        End Get
        Set(ByVal Value As String)
            mstrDefaultvalue = Value
        End Set
    End Property


    Public Property AttributeHelp() As String
        Get
            AttributeHelp = mstrHelp
        End Get
        Set(ByVal Value As String)
            mstrHelp = Value
        End Set
    End Property

    Public Property AttributeChoices() As String
        Get
            AttributeChoices = mstrChoices
        End Get
        Set(ByVal Value As String)
            mstrChoices = Value
        End Set
    End Property

    Public Property AttributeMandatory() As String
        Get
            AttributeMandatory = mstrMandatory
        End Get
        Set(ByVal Value As String)
            mstrMandatory = Value
        End Set
    End Property

    Public Property Displaycontrol() As String
        Get
            Displaycontrol = mstrControl
        End Get
        Set(ByVal Value As String)
            mstrControl = Value
        End Set
    End Property
    Public Property PCollection() As Collection
        Get
            PCollection = mColCollection
        End Get
        Set(ByVal Value As Collection)
            mColCollection = Value
        End Set
    End Property
    Public Property InteractionXMLPath() As String
        Get
            InteractionXMLPath = mstrXmldestination
        End Get
        Set(ByVal Value As String)
            mstrXmldestination = Value
        End Set
    End Property

    Public Property AttributeKey() As String
        Get
            AttributeKey = mstrKey
        End Get
        Set(ByVal Value As String)
            mstrKey = Value
        End Set
    End Property

    Public Property AttributeDisplayText() As String
        Get
            AttributeDisplayText = mstrDisplayText
        End Get
        Set(ByVal Value As String)
            mstrDisplayText = Value
        End Set
    End Property

    Public Property AttributeRelation() As String
        Get
            AttributeRelation = mstrRelation
        End Get
        Set(ByVal Value As String)
            mstrRelation = Value
        End Set
    End Property

    Public Property AttributeRelationIndex() As String
        Get
            AttributeRelationIndex = mstrRelationIndex
        End Get
        Set(ByVal Value As String)
            mstrRelationIndex = Value
        End Set
    End Property

    Public Property AttributeDependentOn() As String
        Get
            AttributeDependentOn = mstrDependentOn
        End Get
        Set(ByVal Value As String)
            mstrDependentOn = Value
        End Set
    End Property

    Public Property AttributeCountRelation() As String
        Get
            AttributeCountRelation = mstrCountRelation
        End Get
        Set(ByVal Value As String)
            mstrCountRelation = Value
        End Set
    End Property

    Public Property AttributeCountRelationIndex() As String
        Get
            AttributeCountRelationIndex = mstrCountRelationIndex
        End Get
        Set(ByVal Value As String)
            mstrCountRelationIndex = Value
        End Set
    End Property

    Public Property AttributeCountDependentOn() As String
        Get
            AttributeCountDependentOn = mstrCountDependentOn
        End Get
        Set(ByVal Value As String)
            mstrCountDependentOn = Value
        End Set
    End Property

    Public Property AttributeCollectionIdentifer() As String
        Get
            AttributeCollectionIdentifer = mstrCollectionIdentifier
        End Get
        Set(ByVal Value As String)
            mstrCollectionIdentifier = Value
        End Set
    End Property

    Public Property IsCompliantParameter() As Boolean
        Get
            IsCompliantParameter = mblnIsCompliantParameter
        End Get
        Set(ByVal Value As Boolean)
            mblnIsCompliantParameter = Value
        End Set
    End Property

    Public Property ReferenceID() As String
        Get
            ReferenceID = mstrReferenceID
        End Get
        Set(ByVal Value As String)
            mstrReferenceID = Value
        End Set
    End Property

    Public Property ShowControl() As Boolean
        Get
            ShowControl = mblnShowControl
        End Get
        Set(ByVal Value As Boolean)
            mblnShowControl = Value
        End Set
    End Property

    Public Property AttributeControlName() As String
        Get
            AttributeControlName = mstrControlName
        End Get
        Set(ByVal Value As String)
            mstrControlName = Value
        End Set
    End Property
    Public Property IsHyperlinkEnabled() As Boolean
        Get
            Return mblnHyperlinkEnabled
        End Get
        Set(ByVal Value As Boolean)
            mblnHyperlinkEnabled = Value
        End Set
    End Property

    Public _treeview As TreeView
    Private _deleteNodeMenuItem As ToolStripMenuItem
    Private _copyNodeMenuItem As ToolStripMenuItem
    Private _addNodeContextMenu As ToolStripMenuItem
    ''' <summary>
    ''' Starts True for each new Attribute.
    ''' </summary>
    Private _attributeSetFocus As Boolean = True
    Public Property AttributeSetFocus() As Boolean
        Get
            Return Me._attributeSetFocus
        End Get
        Set(ByVal Value As Boolean)
            Me._attributeSetFocus = Value
        End Set
    End Property

    ''' <summary>
    ''' The "0" default makes the mind map parent list select its first item unless an index was
    ''' stored.
    ''' </summary>
    Private mstrValueIndex As String = "0"
    Private mstrNodeTextValue As String = ""
    Private mstrNodetype As String = ""

    ''' <summary>
    ''' The item text recorded by ComboboxControl_Enter when the combo box takes focus, which is the
    ''' choice as it stood before the user changes it.
    ''' </summary>
    Private selectedValue As String = String.Empty
    Private oldValue As String = ""

#End Region

#Region "Attribute Controls"

    ''' <summary>
    ''' The stored value is a text part, a marker, and then Base64-encoded ASCII RTF as its last
    ''' segment. The RTF is loaded into the editor, and the text part is rebuilt from it with
    ''' Utils.GetHTMLTags, so the two parts match whenever the control is built.
    ''' </summary>
    Public Function GetRichTextControl(Optional ByVal pObjContainer As Control = Nothing) As Control
        Try
            mrchTxtboxControl = New RichTextControl
            mrchTxtboxControl.Left = 135
            mrchTxtboxControl.Width = 322
            mrchTxtboxControl.Height = 170
            ' MaxLength is only set for a nonzero limit, so 0 leaves the box's default limit.
            If mintMaxValue <> 0 Then
                mrchTxtboxControl.rchTextBox.MaxLength = mintMaxValue
            End If
            Dim lobjEncoding As New System.Text.ASCIIEncoding
            Dim lstrHtml As String
            ' Splitting on the marker puts the old text part in element 0 and the encoded RTF in
            ' the last element. With no marker, there is a single element that holds the whole
            ' value.
            Dim larrValues() As String = Split(mstrAttrvalue, "$$RAPTIVITY_RTF$$")
            ' With no marker the whole value must be Base64. Text that is not Base64 raises
            ' FormatException, which is logged, and the method returns Nothing.
            mrchTxtboxControl.rchTextBox.Rtf = lobjEncoding.GetString(Convert.FromBase64String(larrValues(larrValues.Length - 1)))
            ' For right-to-left layout, all text is right-aligned first and the selection is then
            ' collapsed to the start, so the editor opens with nothing highlighted.
            If Utils.RightLeftAlign Then
                mrchTxtboxControl.rchTextBox.SelectAll()
                mrchTxtboxControl.rchTextBox.SelectionAlignment = HorizontalAlignment.Right
                mrchTxtboxControl.rchTextBox.Select(0, 0)
                ' The RTF is saved before RightToLeft is switched on and loaded back afterwards,
                ' so the right-aligned content is what the editor shows once the direction has
                ' changed.
                Dim lstrRtf As String = mrchTxtboxControl.rchTextBox.Rtf
                mrchTxtboxControl.RightToLeft = RightToLeft.Yes
                mrchTxtboxControl.rchTextBox.Rtf = lstrRtf
                lstrHtml = Utils.GetHTMLTags(mrchTxtboxControl, mblnHyperlinkEnabled)
                ' The value is left as it is only when both the new text and the stored text part
                ' are blank. Otherwise the new text replaces element 0 and everything from the
                ' first marker on is kept: "OLD"+marker+"X" with new text "<p>Hi</p>" becomes
                ' "<p>Hi</p>"+marker+"X". With no marker, Substring yields "" and the value
                ' becomes the new text alone.
                If Not (lstrHtml.Trim().Equals("") And larrValues(0) = "") Then
                    mstrAttrvalue = lstrHtml & mstrAttrvalue.Substring(larrValues(0).Length)
                End If
            Else
                lstrHtml = Utils.GetHTMLTags(mrchTxtboxControl, mblnHyperlinkEnabled)
                If Not (lstrHtml.Trim().Equals("") And larrValues(0) = "") Then
                    mstrAttrvalue = lstrHtml & mstrAttrvalue.Substring(larrValues(0).Length)
                End If
            End If
            ' URL detection follows the attribute's hyperlink flag, the same flag passed to
            ' GetHTMLTags above.
            mrchTxtboxControl.rchTextBox.DetectUrls = mblnHyperlinkEnabled
            ' Handlers are wired after the RTF is loaded, so the initial load raises no
            ' TextChanged to this class. Help is shown on focus, click and double-click on both
            ' the inner box and its wrapper.
            AddHandler mrchTxtboxControl.rchTextBox.TextChanged, AddressOf TextControl_TextChanged
            AddHandler mrchTxtboxControl.rchTextBox.KeyPress, AddressOf TextControl_KeyPress
            AddHandler mrchTxtboxControl.Leave, AddressOf TextControl_Leave
            AddHandler mrchTxtboxControl.Enter, AddressOf TextControl_Enter
            AddHandler mrchTxtboxControl.rchTextBox.MouseClick, AddressOf ShowHelpOnEnter
            AddHandler mrchTxtboxControl.rchTextBox.MouseDoubleClick, AddressOf ShowHelpOnEnter
            AddHandler mrchTxtboxControl.Enter, AddressOf ShowHelpOnEnter
            AddHandler mrchTxtboxControl.MouseClick, AddressOf ShowHelpOnEnter
            AddHandler mrchTxtboxControl.MouseDoubleClick, AddressOf ShowHelpOnEnter
            Return mrchTxtboxControl
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".GetRichTextControl")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds a plain text box whose shape comes from the type: TEXT gets a multi-line box with a
    ''' vertical scroll bar, STRING gets a wide single line, and any other type gets a narrow single
    ''' line.
    ''' </summary>
    Public Function GetTextControl(Optional ByVal pObjContainer As Control = Nothing) As Control
        Try
            mtxtTextBox = New TextBox
            mtxtTextBox.Left = 135
            If Utils.RightLeftAlign Then
                mtxtTextBox.RightToLeft = RightToLeft.Yes
            Else
                mtxtTextBox.RightToLeft = RightToLeft.No
            End If
            ' UCase makes the type test case-insensitive, so "text" and "Text" both match.
            If UCase(mstrType) = "TEXT" Then
                mtxtTextBox.Multiline = True
                mtxtTextBox.Height = 60
                mtxtTextBox.Width = 300
                mtxtTextBox.ScrollBars = ScrollBars.Vertical
                mtxtTextBox.AcceptsReturn = True
                If mintMaxValue <> 0 Then
                    mtxtTextBox.MaxLength = mintMaxValue
                End If
            ElseIf UCase(mstrType) = "STRING" Then
                mtxtTextBox.Multiline = False
                mtxtTextBox.Height = 20
                mtxtTextBox.Width = 300
                mtxtTextBox.ScrollBars = ScrollBars.None
                If mintMaxValue <> 0 Then
                    mtxtTextBox.MaxLength = mintMaxValue
                End If
            Else
                ' Other types get no MaxLength, even when PMax is set.
                mtxtTextBox.Multiline = False
                mtxtTextBox.Height = 20
                mtxtTextBox.Width = 100
                mtxtTextBox.ScrollBars = ScrollBars.None
            End If
            ' The text is set before the handlers are added, so loading the stored value does not
            ' reach TextControl_TextChanged.
            mtxtTextBox.Text = mstrAttrvalue
            AddHandler mtxtTextBox.TextChanged, AddressOf TextControl_TextChanged
            AddHandler mtxtTextBox.KeyPress, AddressOf TextControl_KeyPress
            AddHandler mtxtTextBox.Leave, AddressOf TextControl_Leave
            AddHandler mtxtTextBox.Enter, AddressOf TextControl_Enter
            AddHandler mtxtTextBox.Enter, AddressOf ShowHelpOnEnter
            AddHandler mtxtTextBox.MouseClick, AddressOf ShowHelpOnEnter
            AddHandler mtxtTextBox.MouseDoubleClick, AddressOf ShowHelpOnEnter
            Return mtxtTextBox
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".GetTextControl")
            Return Nothing
        End Try
    End Function

    Public Function GetCheckBox(Optional ByVal pObjContainer As Control = Nothing) As Control
        Try
            mchkCheckBox = New CheckBox
            mchkCheckBox.Left = 135
            mchkCheckBox.Width = 15
            If mstrAttrvalue <> "" Then
                ' CBool accepts "True" or "False" in any case. A string it cannot convert raises,
                ' is logged, and makes the method return Nothing. An empty value means unchecked.
                mchkCheckBox.Checked = CBool(mstrAttrvalue)
            Else
                mchkCheckBox.Checked = False
            End If
            ' The handler is added after Checked is set, so the initial state raises no change to
            ' this class.
            AddHandler mchkCheckBox.CheckStateChanged, AddressOf CheckBoxControl_CheckStateChanged
            AddHandler mchkCheckBox.Enter, AddressOf ShowHelpOnEnter
            AddHandler mchkCheckBox.MouseClick, AddressOf ShowHelpOnEnter
            Return mchkCheckBox
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".GetCheckBox")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fills a drop-down-only list from the choices, labels blank entries, sizes the box to its
    ''' longest item within a 300-pixel cap, and shows the stored value.
    ''' </summary>
    Public Function GetComboBox(Optional ByVal pObjContainer As Control = Nothing) As Control
        Dim lintIndex As Integer, lintLongest As Integer, lintCounter As Integer
        Try
            mcboComboBox = New ComboBox
            mcboComboBox.Left = 135
            mcboComboBox.DropDownStyle = ComboBoxStyle.DropDownList
            ' In VB a string compared with Nothing equals "", so both tests reject null and empty
            ' alike, and no items are added in either case.
            If Not (mstrChoices = Nothing) And Not (mstrChoices = "") Then
                If UCase(mstrType) = UCase("VariableChoice") Then
                    mcboComboBox.Width = 300
                    mcboComboBox.Items.AddRange(Split(mstrChoices, "%%$%%"))
                Else
                    If UCase(mstrType) = UCase("Reference") Then
                        ' This 300 is overwritten by the measured width below whenever the list
                        ' has items.
                        mcboComboBox.Width = 300
                    End If
                    mcboComboBox.Items.AddRange(Split(mstrChoices, ","))
                End If
            End If
            ' Blank choices get readable text: "A,,B" gives the items "A", "This option is not
            ' available", "B".
            For lintIndex = 0 To mcboComboBox.Items.Count - 1
                If mcboComboBox.Items(lintIndex) = "" Then
                    mcboComboBox.Items(lintIndex) = "This option is not available"
                End If
            Next
            ' lintLongest starts at 0 and keeps the index of the first longest item:
            ' "Yes,Maybe,No" gives index 1, "Maybe". IIf evaluates both of its branches on every
            ' pass.
            For lintCounter = 0 To mcboComboBox.Items.Count - 1
                lintLongest = IIf(mcboComboBox.Items(lintCounter).Length > mcboComboBox.Items(lintLongest).Length, lintCounter, lintLongest)
            Next
            If mcboComboBox.Items.Count > 0 Then
                ' The width is the measured pixel width of the longest item plus 35, which leaves
                ' room for the drop-down arrow; the next test caps it at 300.
                Using lobjGraphics As Graphics = mcboComboBox.CreateGraphics()
                    mcboComboBox.Width = lobjGraphics.MeasureString(CStr(mcboComboBox.Items(lintLongest)), mcboComboBox.Font).Width + 35
                End Using
            End If
            If mcboComboBox.Width > 300 Then
                mcboComboBox.Width = 300
            End If
            ' The text is set before SelectedValueChanged is wired, so showing the stored value
            ' does not reach ComboboxControl_SelectedValueChanged.
            mcboComboBox.Text = mstrAttrvalue
            ' For a "Parent Node" attribute of a mind map, the item is chosen by the stored index,
            ' not by text. This needs Utils.gfrmInteractivityEditor to be set, and an index
            ' outside the list raises, is logged, and the method returns Nothing.
            If Utils.gfrmInteractivityEditor.InteractionObject.InteractionName.ToLower() = "mind map" AndAlso AttributeName = "Parent Node" Then
                mcboComboBox.SelectedIndex = CInt(mstrValueIndex)
            End If
            ' ComboboxControl_Enter records the current choice on focus, before any selection
            ' change is handled.
            AddHandler mcboComboBox.Enter, AddressOf ComboboxControl_Enter
            AddHandler mcboComboBox.SelectedValueChanged, AddressOf ComboboxControl_SelectedValueChanged
            AddHandler mcboComboBox.Enter, AddressOf ShowHelpOnEnter
            AddHandler mcboComboBox.MouseClick, AddressOf ShowHelpOnEnter
            AddHandler mcboComboBox.MouseDoubleClick, AddressOf ShowHelpOnEnter
            Return mcboComboBox
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".GetComboBox")
            Return Nothing
        End Try
    End Function

    Private Sub ComboboxControl_Enter(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' When nothing is selected, SelectedItem is Nothing and ToString raises. The empty
            ' Catch then leaves selectedValue holding the last recorded choice.
            Dim lcboComboBox As ComboBox = CType(sender, ComboBox)
            selectedValue = lcboComboBox.SelectedItem.ToString()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds a colour swatch and a button that opens the shared ColorDialog, returning the button.
    ''' </summary>
    Public Function GetColorDialog(Optional ByVal pObjContainer As Control = Nothing) As Control
        Dim lcolColor As Color
        Dim larrColor() As String
        Try
            mdlgColorDialog = New ColorDialog
            mPicBoxColor = New PictureBox
            mPicBoxColor.BorderStyle = BorderStyle.FixedSingle
            mPicBoxColor.Left = 135
            mPicBoxColor.Width = 50
            mPicBoxColor.Height = 24
            ' The swatch is only added when a container is given; the caller adds the returned
            ' button. The button's Tag points at the swatch, so ArragneControls gives both the
            ' same Top.
            If pObjContainer IsNot Nothing Then
                pObjContainer.Controls.Add(mPicBoxColor)
            End If
            mcmdButton = New Button
            mcmdButton.BackColor = Control.DefaultBackColor
            mcmdButton.Left = 240
            mcmdButton.Width = 85
            mcmdButton.Height = 24
            mcmdButton.Tag = mPicBoxColor
            mcmdButton.Text = Utils.GetString(133)
            lcolColor = Nothing
            larrColor = mstrAttrvalue.Split(","c)
            ' Only the part before the first "*" is read as an HTML colour: "#FF0000*x" gives red.
            ' Text that is not a colour raises, is logged, and makes the method return Nothing.
            mPicBoxColor.BackColor = ColorTranslator.FromHtml(Split(mstrAttrvalue, "*")(0))
            AddHandler mcmdButton.Click, AddressOf ColorDialogBoxButton_Click
            AddHandler mcmdButton.Enter, AddressOf ShowHelpOnEnter
            AddHandler mcmdButton.MouseClick, AddressOf ShowHelpOnEnter
            Return mcmdButton
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".GetColorDialog")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds a preview label and a button that opens the shared FontDialog, returning the button;
    ''' the Tag links the two as in GetColorDialog.
    ''' </summary>
    Public Function GetFontDialog(Optional ByVal pObjContainer As Control = Nothing) As Control
        Dim lstrBold As String, lstrItalic As String, lstrFontName As String, lstrFontSize As String
        Try
            mdlgFontDialog = New FontDialog
            mlblFont = New Label
            mlblFont.Left = 135
            mlblFont.Width = 90
            mlblFont.Height = 35
            If pObjContainer IsNot Nothing Then
                pObjContainer.Controls.Add(mlblFont)
            End If
            mcmdButton = New Button
            mcmdButton.BackColor = Control.DefaultBackColor
            mcmdButton.Left = 240
            mcmdButton.Width = 85
            mcmdButton.Height = 24
            mcmdButton.Tag = mlblFont
            mcmdButton.Text = Utils.GetString(132)
            ' Parts 1 to 4 of the stored value are read as font name, size, bold and italic. Any
            ' missing part falls back to the defaults below.
            lstrFontName = Utils.GetFontPart(mstrAttrvalue, 1)
            lstrFontSize = Utils.GetFontPart(mstrAttrvalue, 2)
            lstrBold = Utils.GetFontPart(mstrAttrvalue, 3)
            lstrItalic = Utils.GetFontPart(mstrAttrvalue, 4)
            If lstrFontName = "" Then
                lstrFontName = "Arial"
            End If
            If lstrFontSize = "" Then
                lstrFontSize = "10"
            End If
            If lstrBold = "" Then
                lstrBold = "False"
            End If
            If lstrItalic = "" Then
                lstrItalic = "False"
            End If
            ' The preview is always drawn at size 10, whatever size is stored. CBool raises on
            ' bold or italic text that is not a boolean, which ends in Nothing.
            mlblFont.Font = Utils.ReturnFont(lstrFontName, 10, CBool(lstrBold), CBool(lstrItalic), False)
            ' The label shows the name of the font that ReturnFont actually created.
            mlblFont.Text = mlblFont.Font.Name
            AddHandler mcmdButton.Click, AddressOf FontDialogBoxButton_Click
            AddHandler mcmdButton.Enter, AddressOf ShowHelpOnEnter
            AddHandler mcmdButton.MouseClick, AddressOf ShowHelpOnEnter
            Return mcmdButton
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".GetFontDialog")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds a path text box and a "..." button that opens the shared OpenFileDialog. The box
    ''' shares the text handlers of GetTextControl, and the button is returned with the box in its
    ''' Tag.
    ''' </summary>
    Public Function GetFileOpenDialog(Optional ByVal pObjContainer As Control = Nothing) As Control
        Dim larrValues() As String
        Try
            mdlgOpenFileDialog = New OpenFileDialog
            mtxtTextBox = New TextBox
            mtxtTextBox.Left = 135
            mtxtTextBox.Width = 160
            mtxtTextBox.Height = 21
            ' Multiline lets the box keep the set height of 21 to match the button, and WordWrap
            ' off keeps a long path on one line.
            mtxtTextBox.Multiline = True
            mtxtTextBox.WordWrap = False
            mtxtTextBox.BackColor = Color.White
            If pObjContainer IsNot Nothing Then
                pObjContainer.Controls.Add(mtxtTextBox)
            End If
            AddHandler mtxtTextBox.TextChanged, AddressOf TextControl_TextChanged
            AddHandler mtxtTextBox.KeyPress, AddressOf TextControl_KeyPress
            AddHandler mtxtTextBox.Leave, AddressOf TextControl_Leave
            AddHandler mtxtTextBox.Enter, AddressOf TextControl_Enter
            AddHandler mtxtTextBox.Enter, AddressOf ShowHelpOnEnter
            AddHandler mtxtTextBox.MouseClick, AddressOf ShowHelpOnEnter
            AddHandler mtxtTextBox.MouseDoubleClick, AddressOf ShowHelpOnEnter
            mcmdButton = New Button
            mcmdButton.BackColor = Control.DefaultBackColor
            mcmdButton.Left = 300
            mcmdButton.Width = 25
            mcmdButton.Height = 21
            mcmdButton.Tag = mtxtTextBox
            mcmdButton.Text = "..."
            AddHandler mcmdButton.Click, AddressOf FileDialogBoxButton_Click
            AddHandler mcmdButton.Enter, AddressOf ShowHelpOnEnter
            AddHandler mcmdButton.MouseClick, AddressOf ShowHelpOnEnter
            ' For IMAGE, only the part before the first "*" is shown when Utils.IsVarArrayFilled
            ' accepts the split: "a.png*x" shows "a.png". Other types show the whole value.
            If UCase(mstrType) = "IMAGE" Then
                If mstrAttrvalue <> "" Then
                    larrValues = Split(mstrAttrvalue, "*")
                    If Utils.IsVarArrayFilled(larrValues) Then
                        mtxtTextBox.Text = larrValues(0)
                    Else
                        mtxtTextBox.Text = mstrAttrvalue
                    End If
                Else
                    mtxtTextBox.Text = mstrAttrvalue
                End If
            Else
                mtxtTextBox.Text = mstrAttrvalue
            End If
            Return mcmdButton
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".GetFileOpenDialog")
            Return Nothing
        End Try
    End Function

#End Region

#Region " Layout, References and Snapshots "

    ''' <summary>
    ''' Builds the controls of a list of parameters into a panel. The interaction interface that
    ''' built this attribute's own control does the work.
    ''' </summary>
    Private Function CustomizeParameters(ByVal parrParemeters() As InputParameter, ByVal pintMaxRight As Integer, ByVal pintTop As Integer, ByVal pintLeft As Integer, Optional ByVal pObjContainer As Control = Nothing, Optional ByVal pObjContainerTreeNode As System.Windows.Forms.TreeNode = Nothing, Optional ByVal pintCollectionCounter As Integer = 0) As Integer()
        ' Throws if clsInteractionInterface has not been set; the returned array is whatever that
        ' interface produces.
        Return clsInteractionInterface.CustomizeParameters(parrParemeters, pintMaxRight, pintTop, pintLeft, pObjContainer, pObjContainerTreeNode, pintCollectionCounter)
    End Function

    ''' <summary>
    ''' Lays a panel (or group box) out again after controls were shown, hidden or resized: its
    ''' labels, help icons and value controls, and those inside its group boxes, go to
    ''' CorrectControlPosition.
    ''' </summary>
    Public Shared Sub RearrangePanelControls(ByVal pctlContainer As Control)
        Dim arrLabel As New System.Collections.ArrayList
        Dim arrValueControl As New System.Collections.ArrayList
        Dim arrPictureBox As New System.Collections.ArrayList
        Try
            If pctlContainer Is Nothing Then Exit Sub
            ' Controls are collected before any are moved, so positions are set from complete
            ' lists.
            CollectPanelControls(pctlContainer, arrLabel, arrValueControl, arrPictureBox)
            CorrectControlPosition(arrLabel, arrValueControl, arrPictureBox)
        Catch ex As Exception
            Utils.LogException(ex, "Arrtibute.RearrangePanelControls")
        End Try
    End Sub

    ''' <summary>
    ''' Flattens the container into three lists in control order: labels, help icons, and every
    ''' other control as a value control. A group box is added as a value control before its own
    ''' children are added by the recursion.
    ''' </summary>
    Private Shared Sub CollectPanelControls(ByVal pctlContainer As Control, ByVal arrLabel As System.Collections.ArrayList, ByVal arrValueControl As System.Collections.ArrayList, ByVal arrPictureBox As System.Collections.ArrayList)
        For Each lctlControl As Control In pctlContainer.Controls
            If TypeOf lctlControl Is Label Then
                arrLabel.Add(lctlControl)
            ElseIf TypeOf lctlControl Is PictureBox Then
                ' Help icons are named "N hlp_Name"; other pictures follow their owner's Tag.
                If lctlControl.Name.Contains(" hlp_") Then arrPictureBox.Add(lctlControl)
            Else
                arrValueControl.Add(lctlControl)
                If TypeOf lctlControl Is GroupBox Then
                    CollectPanelControls(lctlControl, arrLabel, arrValueControl, arrPictureBox)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Places one row at pintTop: the label named "N Name" and its help icon, then the value
    ''' control under the label (with the companion control held in its Tag). pintTop moves on
    ''' to the next row, 15 below the control.
    ''' </summary>
    Private Shared Sub ArragneControls(ByVal pctlValueControl As Control, ByVal arrLabel As System.Collections.ArrayList, ByVal arrPictureBox As System.Collections.ArrayList, ByVal pstrIndex As String, ByVal pstrName As String, ByRef pintTop As Integer, ByVal pgrpGroupBox As GroupBox)
        ' Looks the row's label up by its exact name; if more than one matches, the last match
        ' wins.
        Dim lctlLabel As Control = Nothing
        For Each lctlControl As Control In arrLabel
            If lctlControl.Name = pstrIndex & " " & pstrName Then lctlLabel = lctlControl
        Next
        ' A missing or hidden label takes up no space, so the value control goes straight to
        ' pintTop.
        If lctlLabel IsNot Nothing AndAlso lctlLabel.Visible Then
            lctlLabel.Top = pintTop
            For Each lctlControl As Control In arrPictureBox
                ' The help icon name turns spaces into underscores: index "3" and name "Font Size"
                ' give the label "3 Font Size" and the icon "3 hlp_Font_Size".
                If lctlControl.Name = pstrIndex & " hlp_" & pstrName.Replace(" ", "_") Then lctlControl.Top = pintTop
            Next
            ' Worked numbers: with pintTop 10, a label 13 high and a control 20 high, the label
            ' sits at 10, the control at 23, and pintTop leaves at 23 + 20 + 15 = 58.
            pintTop = pintTop + lctlLabel.Height
        End If
        pctlValueControl.Top = pintTop
        ' The companion swatch, preview label or path box held in Tag is put on the same row as
        ' the control.
        If TypeOf pctlValueControl.Tag Is Control Then
            CType(pctlValueControl.Tag, Control).Top = pintTop
        End If
        pintTop = pintTop + pctlValueControl.Height + 15
    End Sub

    ''' <summary>
    ''' The group box among the controls whose name, after its leading number, is pstrName.
    ''' </summary>
    Private Shared Function GetControlAgainstString(ByVal arrControls As System.Collections.ArrayList, ByVal pstrName As String) As Control
        For Each lctlControl As Control In arrControls
            ' The name is compared from after its first space: "4 Options" matches "Options". A
            ' name with no space is compared whole, since IndexOf gives -1. The first match is
            ' returned.
            If TypeOf lctlControl Is GroupBox AndAlso lctlControl.Name.Substring(lctlControl.Name.IndexOf(" ") + 1) = pstrName Then
                Return lctlControl
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' For a Reference list: shows the controls of the chosen reference, hides those of the other
    ''' choices, and lays the panel out again.
    ''' </summary>
    Public Sub UpdateReferenceParameters()
        Try
            ' The choices are split on commas only. If mstrChoices is Nothing, the call raises and
            ' the exception is logged.
            ShowHideReferenceParameters(mstrAttrvalue, mstrCollectionIdentifier, mstrChoices.Split(","))
            ' The layout is only redone when a combo box was built, and it covers that box's
            ' parent.
            If mcboComboBox IsNot Nothing Then RearrangePanelControls(mcboComboBox.Parent)
        Catch ex As Exception
            Utils.LogException(ex, "Arrtibute.UpdateReferenceParameters")
        End Try
    End Sub

    ''' <summary>
    ''' The snapshot control: its capture button takes a picture of the screen into the pictures
    ''' folder, and the file name becomes the value (undoable as a file change).
    ''' </summary>
    Public Function GetSnapControl(Optional ByVal pObjContainer As Control = Nothing) As Control
        ' Only the capture button is wired here; no help handlers are attached to this control.
        Try
            msnapControl = New SnapControl
            msnapControl.Left = 135
            AddHandler msnapControl.cmdCapture.Click, AddressOf SnapCapture_Click
            Return msnapControl
        Catch ex As Exception
            Utils.LogException(ex, "Arrtibute.GetSnapControl")
            Return Nothing
        End Try
    End Function

    Private Sub SnapCapture_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Only the primary screen is captured, at its full bounds.
            Dim lrecBounds As Rectangle = Screen.PrimaryScreen.Bounds
            ' The name carries the time down to the second, so two captures in the same second
            ' produce the same file name.
            Dim lstrFile As String = "Snap_" & Now.ToString("yyyyMMddHHmmss") & ".png"
            Using lbmpSnap As New Bitmap(lrecBounds.Width, lrecBounds.Height)
                Using lgrpSnap As Graphics = Graphics.FromImage(lbmpSnap)
                    ' Disposing the Graphics before Save means the copy is finished before the
                    ' bitmap is written, and the Using blocks release both objects even when Save
                    ' raises.
                    lgrpSnap.CopyFromScreen(lrecBounds.Location, Point.Empty, lrecBounds.Size)
                End Using
                lbmpSnap.Save(System.IO.Path.Combine(mgstrPicturePath, lstrFile), System.Drawing.Imaging.ImageFormat.Png)
            End Using
            Dim lobjCommand As New FileChangeCommand
            lobjCommand.TargetObject = Me
            ' The old value is stored before it is overwritten, so undo can restore it; reversing
            ' these two steps would record the new file name as the original.
            lobjCommand.OriginalValue = mstrAttrvalue
            mstrAttrvalue = lstrFile
            lobjCommand.NewValue = mstrAttrvalue
            UndoStack.Push(lobjCommand)
            ' A new change starts a fresh history, so the redo stack is cleared after the push.
            RedoStack.DeleteStack()
            mblnChangedFlag = True
            ' The preview is refreshed once the value, the undo record and the changed flag are
            ' all up to date.
            clsInteractionInterface.ShowPreviewForDetailMode(sender, e)
        Catch ex As Exception
            Utils.LogException(ex, "Arrtibute.SnapCapture_Click")
        End Try
    End Sub

#End Region

End Class
