' Declares the controls of an image editing window and the state its cropping feature keeps, and
' releases the form's owned components when the form is disposed. Buttons offer undo, redo, flip,
' rotate, crop, size and help actions, each beside a label. Text boxes and an aspect ratio check
' box take pixel dimensions for cropping and resizing. The cropping fields hold a source bitmap, a
' result bitmap, corner coordinates and a pen. Because they are instance fields, they keep their
' values between calls on the same form instance rather than being passed as arguments.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.IO

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmImageEditor
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing flag is true only for an explicit Dispose call. On the finalizer path,
        ' managed objects such as this container must not be touched. The container can also be
        ' Nothing when the designer placed no component that needs it, so both checks are required
        ' before disposing it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This is reached on both paths so the base form can release its window handle and child
        ' controls. Leaving it out would keep those resources alive after the form is disposed.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods attach to these controls through Handles clauses. Assigning
    ''' a new object to one of these fields moves those handlers to the new object automatically.
    ''' </summary>
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btnRedo As RaptivityButton.VistaButton
    Friend WithEvents btnUndo As RaptivityButton.VistaButton
    Friend WithEvents btnFlipHorizontal As RaptivityButton.VistaButton
    Friend WithEvents btnFlipVertical As RaptivityButton.VistaButton
    Friend WithEvents btnRotateClockwise As RaptivityButton.VistaButton
    Friend WithEvents btnRotateCounterClockwise As RaptivityButton.VistaButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CroppedImagePicBox As System.Windows.Forms.PictureBox
    Friend WithEvents Help_ImageEditor As System.Windows.Forms.HelpProvider
    Friend WithEvents grpImagePreview As System.Windows.Forms.GroupBox
    Friend WithEvents lblPrevimg As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblImageName As System.Windows.Forms.Label
    Friend WithEvents btnHelp As RaptivityButton.VistaButton
    Friend WithEvents cropPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents panImageEditor As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnSizeImage As RaptivityButton.VistaButton
    Friend WithEvents btnCropImage As RaptivityButton.VistaButton
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents lblCrop As System.Windows.Forms.Label
    Friend WithEvents lblSize As System.Windows.Forms.Label
    Friend WithEvents lblRotate As System.Windows.Forms.Label
    Friend WithEvents lblUndo As System.Windows.Forms.Label
    Friend WithEvents lblFlip As System.Windows.Forms.Label
    Friend WithEvents lblRedo As System.Windows.Forms.Label
    Friend WithEvents lblHelp As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pic_close As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' These text boxes hold dimensions as text. Any code that uses them as pixel counts must first
    ''' parse the text and handle empty or non-numeric input.
    ''' </summary>
    Friend WithEvents txtSelectionHeight As System.Windows.Forms.TextBox
    Friend WithEvents txtSelectionWidth As System.Windows.Forms.TextBox
    Friend WithEvents lblCropWidthPix As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblCropHeightPix As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnCropScale As System.Windows.Forms.Button
    Friend WithEvents btnCropCancel As System.Windows.Forms.Button
    Friend WithEvents pnlTitlebg As System.Windows.Forms.Panel
    Friend WithEvents pnlPicturebox As System.Windows.Forms.Panel
    Friend WithEvents grpDescription As System.Windows.Forms.GroupBox
    Friend WithEvents chkaspectRatio As System.Windows.Forms.CheckBox
    Friend WithEvents btnSizeCancel As System.Windows.Forms.Button
    Friend WithEvents btnScale As System.Windows.Forms.Button
    Friend WithEvents lblSizePix As System.Windows.Forms.Label
    Friend WithEvents lblSizeHeightPix As System.Windows.Forms.Label
    Friend WithEvents lblheight As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtHeight As System.Windows.Forms.TextBox
    Friend WithEvents txtWidth As System.Windows.Forms.TextBox
    Friend WithEvents lblwidth As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents lblScaleIamge As System.Windows.Forms.Label

    'Strings used to refer to this class when publishing error messages
    Private Const CLASSNAME As String = "frmImageEditor"

    Private mstrParametervalue As String


    '-----variables used for cropping functionality------
    'true or false
    Private _xDifference As Int32
    Private _yDifference As Int32

    'holds the refrence image name and the cropped file name
    Private msFileName As String
    Private mstcroppedFileName As String

    'Holds the dimensions for the image
    Private cropWidth As Int32
    Private cropHeight As Int32

    'Hold the bitmap images of the original picture, copy and the cropped image
    Private cropBitmap As Bitmap
    ''' <summary>
    ''' Bitmap wraps unmanaged GDI+ memory. These fields are not part of the components container,
    ''' so the Dispose override above does not release them.
    ''' </summary>
    Private croppedBitmap As Bitmap

    'used to hold the locations that will allow us to extract the cropped image
    Private cropX1, cropY1, cropX2, cropY2 As Int32

    'pen that allows us to draw the moving rectangle
    Public cropPen As Pen

End Class
