''' <summary>
''' Records one image change for the undo/redo history: the object affected, the images before and
''' after, and the width and height of each. Callers fill the properties when the change is
''' recorded. Undo and Redo read none of the stored images or sizes and do not touch the target.
''' Each one raises the shared changed flag when its check passes and then clears the global
''' undo/redo flag.
''' </summary>
Public Class BrowseImageCommand
    Private Const CLASSNAME As String = "BrowseImageCommand"

    ''' <summary>
    ''' Object the change applies to, held as Object so any kind of target can be stored; it is
    ''' released when the instance terminates.
    ''' </summary>
    Private mObjTarget As Object

    ''' <summary>
    ''' Images from before and after the browse; they are kept here for the caller, and this class
    ''' never draws or disposes them.
    ''' </summary>
    Private mimgOrgImage As Image
    Private mimgNewImage As Image

    ''' <summary>
    ''' Pixel sizes stored alongside the two images; only Undo and Redo read mOrgImgHeight, and only
    ''' as their guard.
    ''' </summary>
    Private mOrgImgWidth As Integer
    Private mOrgImgHeight As Integer
    Private mNewImgWidth As Integer
    Private mNewImgHeight As Integer


    Private Sub Class_Terminate_Renamed()
        mObjTarget = Nothing
    End Sub

    ''' <summary>
    ''' The Try blocks only log; a failure leaves the property returning its default value instead
    ''' of throwing.
    ''' </summary>
    Public Property TargetObject() As Object
        Get
            Try
                TargetObject = mObjTarget
            Catch ex As Exception
                LogException(ex, "BrowseImageCommand.TargetObject_Get")
            End Try
        End Get
        Set(ByVal Value As Object)
            Try
                mObjTarget = Value
            Catch ex As Exception
                LogException(ex, "BrowseImageCommand.TargetObject_Set")
            End Try
        End Set
    End Property

    Public Property OriginalImage() As Image
        Get
            OriginalImage = mimgOrgImage
        End Get
        Set(ByVal Value As Image)
            mimgOrgImage = Value
        End Set
    End Property

    Public Property NewImage() As Image
        Get
            NewImage = mimgNewImage
        End Get
        Set(ByVal Value As Image)
            mimgNewImage = Value
        End Set
    End Property

    Public Property OriginalImageWidth() As Integer
        Get
            OriginalImageWidth = mOrgImgWidth
        End Get
        Set(ByVal Value As Integer)
            mOrgImgWidth = Value
        End Set
    End Property


    Public Property OriginalImageHeight() As Integer
        Get
            OriginalImageHeight = mOrgImgHeight
        End Get
        Set(ByVal Value As Integer)
            mOrgImgHeight = Value
        End Set
    End Property

    Public Property NewImageWidth() As Integer
        Get
            NewImageWidth = mNewImgWidth
        End Get
        Set(ByVal Value As Integer)
            mNewImgWidth = Value
        End Set
    End Property


    Public Property NewImageHeight() As Integer
        Get
            NewImageHeight = mNewImgHeight
        End Get
        Set(ByVal Value As Integer)
            mNewImgHeight = Value
        End Set
    End Property

    ''' <summary>
    ''' Undo and Redo have identical bodies, so replaying this entry in either direction has the
    ''' same effect on the shared flags.
    ''' </summary>
    Public Sub Undo()
        Try
            If Not IsNothing(mOrgImgHeight) Then
                mblnChangedFlag = True
            End If
            ' Runs whether or not the guard passed, so the global undo/redo flag is False after
            ' every call that does not throw.
            gblnUndoRedoFlag = False

        Catch ex As Exception
            LogException(ex, "BrowseImageCommand.Undo")
        Finally

        End Try
    End Sub


    ''' <summary>
    ''' Same flag updates as Undo; no image or size is restored.
    ''' </summary>
    Public Sub Redo()
        Try
            If Not IsNothing(mOrgImgHeight) Then
                mblnChangedFlag = True
            End If
            gblnUndoRedoFlag = False
        Catch ex As Exception
            LogException(ex, "BrowseImageCommand.Redo")
        Finally

        End Try
    End Sub
End Class
