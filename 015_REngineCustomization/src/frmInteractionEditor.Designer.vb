Partial Class frmInteractionEditor
    Inherits System.Windows.Forms.Form

    Friend WithEvents FlashPanel As System.Windows.Forms.Panel
    Public WithEvents lblInteractivityName As System.Windows.Forms.Label
    Friend WithEvents lblCustomizationPanel As System.Windows.Forms.Label
    Friend WithEvents picInteractivityName As System.Windows.Forms.PictureBox
    Friend WithEvents picClose As System.Windows.Forms.PictureBox
    Friend WithEvents picPanelMovement As System.Windows.Forms.PictureBox
    Friend WithEvents pnlMoreInfoTitle As System.Windows.Forms.Panel
    Friend WithEvents picMoreInfo1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblMoreInfo As System.Windows.Forms.Label
    Friend WithEvents pnlMoreInfoDesc As System.Windows.Forms.Panel
    Friend WithEvents picMoreInfo2 As System.Windows.Forms.PictureBox
    Friend WithEvents lblPercentage As System.Windows.Forms.Label
    Friend WithEvents lnklbReadmore As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlZoomInfo As System.Windows.Forms.Panel
    Friend WithEvents lblZoom As System.Windows.Forms.Label
    Friend WithEvents lblDimensions As System.Windows.Forms.Label
    Public WithEvents tabHTML5_Preview_dis As System.Windows.Forms.PictureBox
#Region "Editors Properties Intializations"
    Public Property TextFontName() As String
        Get
            Dim fntname As String

            fntname = _FontName
            Return fntname
        End Get
        Set(ByVal fontname As String)
            _FontName = fontname
        End Set
    End Property

    Public Property AttributeValue() As String
        Get
            Return mstrAttrvalue
        End Get
        Set(ByVal Value As String)
            mstrAttrvalue = Value
        End Set
    End Property
    Public Property TextFontSize() As String
        Get
            Dim fntsize As String

            fntsize = _Fontsize
            Return fntsize
        End Get
        Set(ByVal fontsize As String)
            _Fontsize = fontsize
        End Set
    End Property
    Public Shared Property GlobalFontObjects() As System.Collections.Generic.Dictionary(Of String, String)
        Get
            Return _GlobalFontObjects
        End Get
        Set(ByVal value As System.Collections.Generic.Dictionary(Of String, String))
            _GlobalFontObjects = value
        End Set
    End Property

#End Region

    Public Sub New()
        mblnValidateFlag = False
        StoryBoardClickFlag = True
        EnhancedOptionsFlag = True
        FlockpodFlag = True
        mblPublishingFlag = True
        blnWindowDocked = False
        blnFormResized = False
        clsInteractionInterface = New InteractionInterface()
        IgnoreAllList = Nothing
        ChangeAllList = Nothing
        AddOnXMLPresent = False
        pnlSplitterTemp = New System.Windows.Forms.Panel()
        pnlSplitterTempr = New System.Windows.Forms.Panel()
        SplitFlag = False
        SERVER_PATH = Nothing
        LOCAL_PATH = Utils.AllUsersApplicationDataPath & "\" & Utils.INIManager.ApplicationName & "\InteractionData\"
        IMAGELOCAL_PATH = Utils.AllUsersApplicationDataPath & "\" & Utils.INIManager.ApplicationName & "\InteractionData\IM_Images\"
        XML_FILE_PATH = Nothing
        XML_NAME = Nothing
        ImageNameArray = New System.Collections.ArrayList()

        InitializeComponent()

        TempSplitterDistance = 0
        Dim objSkinManager As REngineSkinsManager.SkinManager
        Dim objINI As REnginePathManager.REnginePathManager.INIFile = Utils.INIManager
        Dim strInstallPath As String = ""
        Dim strIconName, strIconPath As String
        Try
            strIconPath = objINI.ApplicationInstallPath
            strIconName = objINI.ApplicationName & ".ico"
            Me.Icon = New System.Drawing.Icon(System.IO.Path.Combine(strIconPath, strIconName))
            ScreenHeight = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height / 768
            ScreenWidth = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width / 1024
            objSkinManager = New REngineSkinsManager.SkinManager(objINI.ApplicationName)
            strInstallPath = objINI.ApplicationInstallPath
            objSkinManager.SkinFolder = objINI.ApplicationInstallPath & "\skins\Customization"
            objSkinManager.SkinXmlPath = objINI.ApplicationInstallPath & "\skins\Customization\DetailedCustomization.xml"
            objSkinManager.applySkin(Me)
            objSkinManager = Nothing
            BackUpDll()
            If Utils.ShowApplyGlobalSettings Or Utils.ApplyGlobalSettings Then
                tlbMain.Items("tlbGlobalSettings").Visible = True
            Else
                tlbMain.Items("tlbGlobalSettings").Visible = False
            End If
            Utils.ApplyGlobalSettings = False
            InteractionPanelWidth = InteractionPanel.Width
            InputOutputParameterPanelWidth = InputOutputParameterPanel.Width
            OutputParameterPanelWidth = OutputParameterPanel.Width
            InputParameterPanelWidth = InputParameterPanel.Width
            SplitFlag = False
            If Utils.DCAlignment = "Right" Then
                OrientationFlag = False
                BottomFlag = False
                LeftFlag = False
                RightFlag = True
                picPanelMovement.Size = New System.Drawing.Size(89, 14)
                picPanelMovement.Image = My.Resources.Resource.movetoleft_btn
                SplitContainer1.SplitterDistance = CInt(SplitContainer1.Width / 2)
                Utils.MoveRightRadioButton.Checked = True
                Utils.MoveLeftRadioButton.Checked = False
            ElseIf Utils.DCAlignment = "Left" Then
                OrientationFlag = False
                LeftFlag = False
                picPanelMovement.Size = New System.Drawing.Size(101, 14)
                picPanelMovement.Image = My.Resources.Resource.movetoright_btn
                SplitContainer1.SplitterDistance = CInt(SplitContainer1.Width / 2)
                btnLeft_Click()
                Utils.MoveRightRadioButton.Checked = False
                Utils.MoveLeftRadioButton.Checked = True
            Else
                OrientationFlag = False
                BottomFlag = False
                RightFlag = True
                btnChange_Click()
            End If
        Catch ex As Exception
            Utils.LogException(ex, "frmInteractionEditor.vb.New")
        End Try
        Try
            Me.SetStyle(System.Windows.Forms.ControlStyles.UserPaint Or System.Windows.Forms.ControlStyles.AllPaintingInWmPaint Or System.Windows.Forms.ControlStyles.DoubleBuffer, True)
            Me.UpdateStyles()
        Catch ex As Exception
        End Try
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents lblHelp As System.Windows.Forms.Label
    Friend WithEvents cmdRefresh As System.Windows.Forms.Button
    Friend WithEvents InputParameterPanel As REngineCustomization.BufferedPanel
    Friend WithEvents InteractionPanel As REngineCustomization.BufferedPanel
    Public WithEvents rtfInteractionHelp As System.Windows.Forms.RichTextBox
    Public WithEvents axFlshInteraction As AxShockwaveFlashObjects.AxShockwaveFlash
    Public WithEvents tvwInputTree As System.Windows.Forms.TreeView
    Friend WithEvents LeftPanel As REngineCustomization.BufferedPanel
    Public WithEvents StoryBoardTimer As System.Windows.Forms.Timer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblNotes As System.Windows.Forms.Label
    Friend WithEvents cmdInteractivityEditor As System.Windows.Forms.Button
    Friend WithEvents cmdInteractivityPreview As System.Windows.Forms.Button
    Friend WithEvents PreviewPanel As REngineCustomization.BufferedPanel
    Friend WithEvents cmbPercent As System.Windows.Forms.ComboBox
    Friend WithEvents cmdPreview As System.Windows.Forms.Button
    Friend WithEvents ImgFullscreen As System.Windows.Forms.ImageList
    Public WithEvents tabEditor As System.Windows.Forms.PictureBox
    Public WithEvents tabEditor_dis As System.Windows.Forms.PictureBox
    Public WithEvents tabQuickview As System.Windows.Forms.PictureBox
    Public WithEvents tabQuickview_dis As System.Windows.Forms.PictureBox
    Public WithEvents hlpEditor As System.Windows.Forms.HelpProvider
    Public WithEvents ImgLstToolbar As System.Windows.Forms.ImageList
    Friend WithEvents imgLstToolbarMouseOver As System.Windows.Forms.ImageList
    Friend WithEvents lblisCompliant As System.Windows.Forms.Label
    Friend WithEvents chkIsCompliant As System.Windows.Forms.CheckBox
    Friend WithEvents MainPanel As REngineCustomization.BufferedPanel
    Friend WithEvents OutputParameterPanel As REngineCustomization.BufferedPanel
    Friend WithEvents InputOutputParameterPanel As REngineCustomization.BufferedPanel
    Friend WithEvents cmdOk As System.Windows.Forms.PictureBox
    Friend WithEvents cmdOk_MouseOver As System.Windows.Forms.PictureBox
    Friend WithEvents CmdCancel As System.Windows.Forms.PictureBox
    Friend WithEvents CmdCancel_MouseOver As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelp As System.Windows.Forms.PictureBox
    Friend WithEvents cmdHelp_MouseOver As System.Windows.Forms.PictureBox
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton

End Class
