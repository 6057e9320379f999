' Declares the Windows Forms controls and per-instance state of a partial form class, and
' overrides Dispose so the form's component container is released before the base form cleans up.
' The controls are declared WithEvents, so event handlers elsewhere in the partial class can
' attach to them through Handles clauses. The private fields hold sizes, paths and flags for the
' form's own methods, while the two Public fields can also be set or read by code outside the
' form.
Imports REnginePermitManager
Imports REnginePublisher
Imports RaptivityObjects
Imports System.Management
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports System.ComponentModel
Imports Microsoft.Win32
Imports REngineCustomization
Imports REngineSkinsManager
Imports REnginePathManager


' Class declaration
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmIntPublisher
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets a method declared with "Handles lblTitle.Click" (or any event of these
    ''' controls) be wired automatically when the field is assigned, and rewired if the field is
    ''' later replaced.
    ''' </summary>
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents picCloseButtonFlash As System.Windows.Forms.PictureBox
    Friend WithEvents pnlMainPanel As System.Windows.Forms.Panel
    Friend WithEvents pnlLocButtons As System.Windows.Forms.Panel
    Friend WithEvents cmdPublish As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents rbtJavascript As System.Windows.Forms.RadioButton
    Friend WithEvents rbtAicc As System.Windows.Forms.RadioButton
    Friend WithEvents rbtScorm2004 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtScorm12 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtTincan As System.Windows.Forms.RadioButton
    Friend WithEvents chkTracking As System.Windows.Forms.CheckBox
    Friend WithEvents pnlDimensionsFlash As System.Windows.Forms.Panel
    Friend WithEvents lblOutputType As System.Windows.Forms.Label
    Friend WithEvents cmbPublishType As System.Windows.Forms.ComboBox
    Friend WithEvents rbtAS3Publish As System.Windows.Forms.RadioButton
    Friend WithEvents rbtAS2Publish As System.Windows.Forms.RadioButton
    Friend WithEvents pnlDimensionsHtml As System.Windows.Forms.Panel
    Friend WithEvents txtViewHeight As TextBox
    Friend WithEvents txtViewWidth As TextBox
    Friend WithEvents lblHeight As System.Windows.Forms.Label
    Friend WithEvents lblWidth As System.Windows.Forms.Label
    Friend WithEvents rbCustomized As System.Windows.Forms.RadioButton
    Friend WithEvents rbDefault As System.Windows.Forms.RadioButton
    Friend WithEvents lblIntSize As System.Windows.Forms.Label
    Friend WithEvents picSizeTip As System.Windows.Forms.PictureBox
    Friend WithEvents lblSizeText1 As System.Windows.Forms.Label
    Friend WithEvents lblSizeTitle As System.Windows.Forms.Label
    Friend WithEvents lblSizeText3 As System.Windows.Forms.Label
    Friend WithEvents lblSizeText2 As System.Windows.Forms.Label
    Friend WithEvents pnlTitle As System.Windows.Forms.Panel
    Friend WithEvents lblSizeText4 As System.Windows.Forms.Label

    ' ------------------------------------------------------------------
    ' Task: Declare module-level Constants, Declarations and Variables
    ' ------------------------------------------------------------------
    Private Const CLASSNAME As String = "frmIntPublisher"
    ''' <summary>
    ''' Public rather than Private, so any caller holding the form can assign or read this instance
    ''' directly.
    ''' </summary>
    Public _InteractivityInst As InteractionModel
    Private _objEncDecLayer As FusionCryptoLayer.FusionCryptography

    Private lObjLicense As REnginePermitManager.REnginePermitManager.License

    Public tabpage As System.Windows.Forms.TabPage      'To get Authoring tab 
    Private _IsPreview As Boolean
    Private _IsToUseViewSize As Boolean

    Private _PublishFolderName As String
    Private _selected As String
    Private nodecnt As Integer
    Private strManifestPath As String
    Private _mediaAssetsFolder As String
    ''' <summary>
    ''' A class-level Dim is Private in Visual Basic, so these two behave like the Private fields
    ''' around them.
    ''' </summary>
    Dim _xDifference As Integer
    Dim _yDifference As Integer
    ''' <summary>
    ''' Kept as String while the maximum and swf sizes below are Integer, so comparing a view size
    ''' against them needs a conversion first.
    ''' </summary>
    Private _ViewWidth As String
    Private _ViewHeight As String
    Private _MaxHeight As Integer
    Private _MaxWidth As Integer
    Private _swfWidth As Integer
    Private _swfHeight As Integer

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if releasing the components throws.
        Try
            ' The components are released only when disposing is True, meaning Dispose was called
            ' explicitly rather than by the finalizer, and only if a container was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
