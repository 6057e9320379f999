' Declares the state of a partial Windows Forms form class; this part holds fields only and no
' methods. Option Strict On rejects implicit narrowing conversions and late binding, so every
' value stored in these typed fields must already have the declared type or be converted
' explicitly. Public fields can be read and set directly by any caller holding the form. Private
' fields are visible across all partial declarations of the class. Shared fields hold one value
' common to every instance of the form.
Option Strict On
Option Explicit On

#Region "Imports"
Imports System.Xml
Imports REnginePermitManager
Imports REnginePathManager.PathManager
Imports System.IO
Imports System.Threading
Imports System.Xml.Serialization
Imports System.ComponentModel
Imports Spell_Checker
Imports REPublishObjectHandler
Imports FusionExceptionHandler
Imports REngineSkinsManager
#End Region

Partial Public Class frmInteractionEditor
    Inherits System.Windows.Forms.Form

#Region "Members & Variables"
    ''' <summary>
    ''' A Const is implicitly Shared and fixed at compile time, so every instance reads the same
    ''' value.
    ''' </summary>
    Private Const CLASSNAME As String = "frmInteractionEditor.vb"
    ''' <summary>
    ''' There is no initializer, so this field stays Nothing until a caller assigns it, and readers
    ''' must allow for Nothing.
    ''' </summary>
    Public InteractionObject As Interaction
    'Variable defined to validate the preprocessor
    Public mblnValidateFlag As Boolean
    'Variables defined to hold current VSplitter value and Current Control as these are used in the Timer
    Private mCtrlCurrentPanel As Panel
    Private mCtrlPreviousSelectedTreeNode As TreeNode
    Public mstrXMlPath As String 'Holds the XML path for export/Image XMl
    Public objfrmIMSettings As frmInteractivitySettings
    Public objfrmInteractionWizard As frmInteractionWizard
    Public Image1 As Image
    Public StoryBoardClickFlag As Boolean
    Public EnhancedOptionsFlag As Boolean
    Public FlockpodFlag As Boolean
    Public mblPublishingFlag As Boolean
    Public blnWindowDocked As Boolean
    Public blnFormResized As Boolean
    ''' <summary>
    ''' Created once for the type, so entries added through one form instance are seen by every
    ''' other instance. Calling Add with a key that is already present throws ArgumentException.
    ''' </summary>
    Public Shared _GlobalFontObjects As Dictionary(Of String, String) = New Dictionary(Of String, String)
    ''' <summary>
    ''' Starts as String.Empty rather than Nothing, so Length checks and comparisons work before
    ''' anything is assigned.
    ''' </summary>
    Public Shared lbDllBackUpFilePath As String = String.Empty
    ''' <summary>
    ''' The non-generic Visual Basic Collection is indexed from 1, not 0. Like the other Collection
    ''' fields, it is Nothing until a new instance is assigned.
    ''' </summary>
    Public mcolStoryBoardPanelCollection As Collection
    Public mcolControlCollection As Collection
    Public mblnInteractivityPreviewMode As Boolean
    Public mcolPreprocessorObjects As Collection
    Public InteractionInterfaceObject As InteractionInterface
    Public clsInteractionInterface As InteractionInterface
    Public mcolInPlaceCustomization As Collection
    Private spellChecker As frmSpellChecker
    Public spellCheckerRunning As Boolean
    Private misSpeltSentence As String
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until ReDim or an assignment gives it
    ''' elements.
    ''' </summary>
    Private IgnoreAllList() As String
    Private ChangeAllList As Collection
    Private AddOnXMLPresent As Boolean
    Private SwapFlag As Boolean
    'Added to check the onscreen height of the screen
    Public Shared ScreenHeight As Double
    Public Shared ScreenWidth As Double
    Private pnlSplitterTemp As Panel
    Private pnlSplitterTempr As Panel

    ''' <summary>
    ''' These Shared Booleans start False, and a change made through one instance applies to all
    ''' instances.
    ''' </summary>
    Public Shared LeftFlag As Boolean
    Public Shared RightFlag As Boolean
    Public Shared BottomFlag As Boolean
    ''' <summary>
    ''' These saved sizes and positions are Integers that default to 0, so reading one before it is
    ''' stored yields 0.
    ''' </summary>
    Private OrigSpliterDistance As Integer
    Private OrientationFlag As Boolean
    Private InputOutputParameterPanelWidth As Integer
    Private InputParameterPanelWidth As Integer
    Private OutputParameterPanelWidth As Integer
    Private InteractionPanelWidth As Integer
    Private pnlMoreInfoDescHeight As Integer
    Private pnlMoreInfoTitleTop As Integer
    Private FlashPanelHeightLimit As Integer
    Private SplitFlag As Boolean
    Public LeftPicBoxValue As Integer
    'Variables defined to hold Server side & local system path
    Private SERVER_PATH As String
    Private LOCAL_PATH As String
    Private IMAGELOCAL_PATH As String
    Private XML_FILE_PATH As String
    Private XML_NAME As String
    Private ImageNameArray As ArrayList
    Private LeftRightvalue As String
    'Variables defined for resizing the interactivity name in  title panel
    Private TitleSpaceOffset As Double
    Private OrignalWidthTitle As Integer

    Private TempSplitterDistance As Integer
    Private OrigLeftPanelWidth As Integer
    Private OrigtvwInputTreeWidth As Integer
    Private OrigFlashPanelHeight As Integer
    'Variables defined for saving the changed value position of the splitter control
    Private SplitterDistanceValue As Integer
    Private misSpeltSentenceRTF As String

    Private msFontName As String
    Private msFontSize As String 'For spell check text formtting issue
    ''' <summary>
    ''' Because these controls are declared WithEvents, methods anywhere in the class can bind to
    ''' their events with Handles clauses. Assigning a different control to the field moves those
    ''' bindings to the new control.
    ''' </summary>
    Friend WithEvents pnlToolstrip As System.Windows.Forms.Panel
    Friend WithEvents tlbMain As System.Windows.Forms.ToolStrip
    Friend WithEvents tlbUndo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlbRedo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlbSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlbImport As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlbCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbpSplChk As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmbFontFace As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tblSettings As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblViewSize As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tblHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents ctxtstrColorTheme As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ctxtStageSetting As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuDefaultSize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTargetSize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tlbColorTheme As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tlbStageSet As System.Windows.Forms.ToolStripSplitButton
    Public WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents mnuFitToScreen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panShadowLeft As System.Windows.Forms.Panel
    Friend WithEvents panShadowRight As System.Windows.Forms.Panel
    Friend WithEvents cmdOK_new As RaptivityButton.VistaButton
    Friend WithEvents cmdCancel_new As RaptivityButton.VistaButton
    Friend WithEvents cmbHelp_new As RaptivityButton.VistaButton
    Friend WithEvents tlbGlobalSettings As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ctxMnuGlobalSettings As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuApplyGlobalSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuChangeGlobalSettings As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' At class level, Dim declares a Private field. Both strings start as Nothing, not as empty
    ''' strings.
    ''' </summary>
    Dim _FontName As String
    Dim _Fontsize As String
    Friend WithEvents mnuShowProperty As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Shared, so one saved cursor value is kept for all instances of the form.
    ''' </summary>
    Public Shared oldCursor As Cursor
    Public Shared cancelFlag As Boolean
    Private loopCount As Integer
    Private storeTreeNode As TreeNode
    Public WithEvents tabHTML5_Preview As System.Windows.Forms.PictureBox
    Friend WithEvents web_HTML5Preview As System.Windows.Forms.WebBrowser
#End Region

#Region "Declarations "

    ''' <summary>
    ''' Nothing until an instance is assigned; the field is typed as the interface, so any
    ''' IContainer implementation can be stored.
    ''' </summary>
    Private components As System.ComponentModel.IContainer


    Private mstrAttrvalue As String
    '****************New Controls ****************
    ''' <summary>
    ''' Private like the fields above, and both start at 0.
    ''' </summary>
    Dim _row As Integer
    Dim _col As Integer


#End Region

End Class
