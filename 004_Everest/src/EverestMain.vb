' Declares the main Windows Forms window: its menu items, buttons, panels, splitters and search
' box, plus private state for search results, a recent list, splitter position and font settings.
' Controls are declared WithEvents so handlers using Handles clauses attach and detach when a
' field is assigned. The component container is released in Dispose before the base form disposes
' itself. Option Strict Off permits late binding and implicit narrowing conversions throughout the
' file.
Option Strict Off

Imports RaptivityApplication
Imports REnginePathManager
Imports RaptivityManifestObject
Imports RaptivityLibrary
Imports REnginePermitManager
Imports RaptivityConstant
Imports RaptivityObjects
Imports RaptivityApplicationConfig
Imports REnginePublisher
Imports System.ComponentModel
Imports FusionExceptionHandler
Imports System.Xml
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Management
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class EverestMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds designer-created non-visual components; it stays Nothing when none are added, which
    ''' Dispose checks for.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents means assigning a new control to any of these fields moves its Handles-bound
    ''' event handlers to the new instance and drops them from the old one.
    ''' </summary>
    Friend WithEvents mnuFromMyRaptivity As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMyRaptivity As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRaptivityWeb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents splitMain As System.Windows.Forms.Splitter
    Friend WithEvents cmdMainSplit As System.Windows.Forms.PictureBox
    Friend WithEvents panBottom As System.Windows.Forms.Panel
    Friend WithEvents lblSep As System.Windows.Forms.Label
    Friend WithEvents btnDetailCustomization As System.Windows.Forms.Button
    Friend WithEvents btnWizardCustomization As System.Windows.Forms.Button
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents lblRight As System.Windows.Forms.Label
    Friend WithEvents lblLeft As System.Windows.Forms.Label
    Friend WithEvents lbltop As System.Windows.Forms.Label
    Friend WithEvents ctxmnunew As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuFromIB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFromCIM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panEditorHeading As System.Windows.Forms.Panel
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblEditorHeading As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnHelp As RaptivityButton.VistaButton
    Friend WithEvents btnPublish As RaptivityButton.VistaButton
    Friend WithEvents btnPreviewTB As RaptivityButton.VistaButton
    Friend WithEvents btnDelete As RaptivityButton.VistaButton
    Friend WithEvents btnSave As RaptivityButton.VistaButton
    Friend WithEvents btnOpen As RaptivityButton.VistaButton
    Friend WithEvents btnNew As RaptivityButton.VistaButton
    Friend WithEvents btnWizardCustGlass As RaptivityButton.VistaButton
    Friend WithEvents btnPreviewGlass As RaptivityButton.VistaButton
    Friend WithEvents btnDetailedCustGlass As RaptivityButton.VistaButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAdvanced As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportAsXMLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportAsExcelWorkBookXLSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents splitExplorerSettings As System.Windows.Forms.Splitter
    Friend WithEvents mnuWriteToSupport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFlashPublish As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHTML5Publish As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents searchTextImage As System.Windows.Forms.Panel
    Friend WithEvents SearchTextContainer As System.Windows.Forms.Panel
    Friend WithEvents txtSearchbox As System.Windows.Forms.TextBox

    Private Const CLASSNAME As String = "EverestMain"


    ''' <summary>
    ''' Search state: a dialog, an XML document with a selected node, and separate node lists for
    ''' videos, FAQs and blog entries.
    ''' </summary>
    Private _searchDialog As frmSearchForm
    Private lObjLicense As REnginePermitManager.REnginePermitManager.License
    Private lObjINIManger As REnginePathManager.REnginePathManager.INIFile
    Private _searchXmlDoc As System.Xml.XmlDocument
    Private _searchXmlNode As System.Xml.XmlNode
    Private _videoXmlNodeList As XmlNodeList
    Private _faqXmlNodeList As XmlNodeList
    Private _blogXmlNodeList As XmlNodeList
    ''' <summary>
    ''' Typed as Object, so with Option Strict Off these fields accept any value and member access
    ''' on them is late bound at run time.
    ''' </summary>
    Private SearchTextOriLoc As Object
    Private SerchIconLoc As Object
    Private SerchContLoc As Object



    ''' <summary>
    ''' Win32 message sent when the left mouse button is double-clicked in a window's non-client
    ''' area, such as its title bar; &amp;HA3 is 163 decimal.
    ''' </summary>
    Public Const WM_NCLBUTTONDBLCLK As Integer = &HA3

    ''' <summary>
    ''' A bare file name with no folder part.
    ''' </summary>
    Private Const XML_FILE_PATH As String = "ProductHelp.xml"
    ''' <summary>
    ''' An untyped ArrayList, so items come back as Object and rely on implicit conversion under
    ''' Option Strict Off.
    ''' </summary>
    Private _Recentlist As ArrayList
    ''' <summary>
    ''' Starts at 0, since Integer fields default to zero until assigned.
    ''' </summary>
    Private _ExplorerSettingSplitPosition As Integer

    Private _FontName As String
    ''' <summary>
    ''' The font size is kept as a String, not a number, so any arithmetic on it depends on implicit
    ''' conversion.
    ''' </summary>
    Private _Fontsize As String

    ''' <summary>
    ''' The debugger steps over this method and treats it as non-user code.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call (disposing True), not
        ' on the finalizer path, and only if the container was created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Always runs, so the base form releases its window handle and child controls even when
        ' there is no component container.
        MyBase.Dispose(disposing)
    End Sub
End Class
