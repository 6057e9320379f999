''' <summary>
''' Undo/redo record for an image rotation. It holds the direction, the image before and after, and
''' the image size, image location and form size before and after. Callers fill these through the
''' properties.
''' </summary>
Public Class RotateImageCommand
    Private mObjTarget As Object
    ''' <summary>
    ''' Clockwise and anticlockwise are separate flags. Nothing here keeps them exclusive, and both
    ''' may be False.
    ''' </summary>
    Private mblnRotateClockWise As Boolean
    Private mblnRotateAntiClockWise As Boolean
    ''' <summary>
    ''' The images are held by reference as given. This class never creates, copies or disposes
    ''' them.
    ''' </summary>
    Private mimgOrgImage As Image
    Private mimgNewImage As Image
    ''' <summary>
    ''' Size and Point are structures, so these fields keep copies. Later changes to a control do
    ''' not alter them.
    ''' </summary>
    Private mOrgImgSize As Size
    Private mOrgImgLocation As Point
    Private mOrgFormSize As Size
    Private mNewImgSize As Size
    Private mNewImgLocation As Point
    Private mNewFormSize As Size

    Private Const CLASSNAME As String = "RotateImageCommand "

    ''******************************************************************************************************
    '' * Name          : Class_Terminate_Renamed
    '' * Type          : Sub
    '' * Parameters    :
    '' * Return Value  :
    '' * Description   : Releases the resources.
    ''******************************************************************************************************
    Private Sub Class_Terminate_Renamed()
        mObjTarget = Nothing
    End Sub

    ''******************************************************************************************************
    '' * Name          : TargetObject
    '' * Type          : Property PUBLIC
    '' * Parameters    :
    '' * Return Value  : object
    '' * Description   : Gets/Sets the Target Object
    ''******************************************************************************************************
    Public Property TargetObject() As Object
        Get
            Try
                Return mObjTarget
            Catch ex As Exception
                Utils.LogException(ex, CLASSNAME & ".TargetObject_Get")
            End Try
        End Get
        Set(ByVal value As Object)
            Try
                mObjTarget = value
            Catch ex As Exception
                Utils.LogException(ex, CLASSNAME & ".TargetObject_Set")
            End Try
        End Set
    End Property

    ''******************************************************************************************************
    '' * Name          : RotateClockWise
    '' * Type          : Property PUBLIC
    '' * Parameters    :
    '' * Return Value  : Boolean
    '' * Description   : Gets/Sets the RotateClockWise property
    ''******************************************************************************************************
    Public Property RotateClockWise() As Boolean
        Get
            Try
                Return mblnRotateClockWise
            Catch ex As Exception
                Utils.LogException(ex, CLASSNAME & ".RotateClockWise")
            End Try
        End Get
        Set(ByVal value As Boolean)
            Try
                mblnRotateClockWise = value
            Catch ex As Exception
                Utils.LogException(ex, CLASSNAME & ".RotateClockWise")
            End Try
        End Set
    End Property

    ''******************************************************************************************************
    '' * Name          : RotateAntiClockWise
    '' * Type          : Property PUBLIC
    '' * Parameters    :
    '' * Return Value  : Boolean
    '' * Description   : Gets/Sets the RotateAntiClockWise property
    ''******************************************************************************************************
    Public Property RotateAntiClockWise() As Boolean
        Get
            Try
                Return mblnRotateAntiClockWise
            Catch ex As Exception
                Utils.LogException(ex, CLASSNAME & ".RotateAntiClockWise")
            End Try
        End Get
        Set(ByVal value As Boolean)
            Try
                mblnRotateAntiClockWise = value
            Catch ex As Exception
                Utils.LogException(ex, CLASSNAME & ".RotateAntiClockWise")
            End Try
        End Set
    End Property

    ''******************************************************************************************************
    '' * Name          : OriginalImage
    '' * Type          : Property PUBLIC
    '' * Parameters    :
    '' * Return Value  : image
    '' * Description   : Gets/Sets the OriginalImage property
    ''******************************************************************************************************
    Public Property OriginalImage() As System.Drawing.Image
        Get
            OriginalImage = mimgOrgImage
        End Get
        Set(ByVal Value As System.Drawing.Image)
            mimgOrgImage = Value
        End Set
    End Property

    ''******************************************************************************************************
    '' * Name          : NewImage
    '' * Type          : Property PUBLIC
    '' * Parameters    :
    '' * Return Value  : image
    '' * Description   : Gets/Sets the NewImage property
    ''******************************************************************************************************
    Public Property NewImage() As System.Drawing.Image
        Get
            NewImage = mimgNewImage
        End Get
        Set(ByVal Value As System.Drawing.Image)
            mimgNewImage = Value
        End Set
    End Property

    ''******************************************************************************************************
    '' * Name          : OriginalImageSize
    '' * Type          : Property PUBLIC
    '' * Parameters    :
    '' * Return Value  : Size
    '' * Description   : Gets/Sets the OriginalImageSize property
    ''******************************************************************************************************
    Public Property OriginalImageSize() As Size
        Get
            Return mOrgImgSize
        End Get
        Set(ByVal Value As Size)
            mOrgImgSize = Value
        End Set
    End Property

    ''******************************************************************************************************
    '' * Name          : OriginalImageLocation
    '' * Type          : Property PUBLIC
    '' * Parameters    :
    '' * Return Value  : point
    '' * Description   : Gets/Sets the OriginalImageLocation property
    ''******************************************************************************************************
    Public Property OriginalImageLocation() As Point
        Get
            Return mOrgImgLocation
        End Get
        Set(ByVal Value As Point)
            mOrgImgLocation = Value
        End Set
    End Property

    ''******************************************************************************************************
    '' * Name          : OriginalFormSize
    '' * Type          : Property PUBLIC
    '' * Parameters    :
    '' * Return Value  : Size
    '' * Description   : Gets/Sets the OriginalFormSize property
    ''******************************************************************************************************
    Public Property OriginalFormSize() As Size
        Get
            Return mOrgFormSize
        End Get
        Set(ByVal Value As Size)
            mOrgFormSize = Value
        End Set
    End Property

    ''******************************************************************************************************
    '' * Name          : NewImageSize
    '' * Type          : Property PUBLIC
    '' * Parameters    :
    '' * Return Value  : Size
    '' * Description   : Gets/Sets the NewImageSize property
    ''******************************************************************************************************
    Public Property NewImageSize() As Size
        Get
            Return mNewImgSize
        End Get
        Set(ByVal Value As Size)
            mNewImgSize = Value
        End Set
    End Property


    ''******************************************************************************************************
    '' * Name          : NewImageLocation
    '' * Type          : Property PUBLIC
    '' * Parameters    :
    '' * Return Value  : point
    '' * Description   : Gets/Sets the NewImageLocation property
    ''******************************************************************************************************
    Public Property NewImageLocation() As Point
        Get
            Return mNewImgLocation
        End Get
        Set(ByVal Value As Point)
            mNewImgLocation = Value
        End Set
    End Property

    ''******************************************************************************************************
    '' * Name          : NewFormSize
    '' * Type          : Property PUBLIC
    '' * Parameters    :
    '' * Return Value  : Size
    '' * Description   : Gets/Sets the NewFormSize property
    ''******************************************************************************************************
    Public Property NewFormSize() As Size
        Get
            Return mNewFormSize
        End Get
        Set(ByVal Value As Size)
            mNewFormSize = Value
        End Set
    End Property

    ''******************************************************************************************************
    '' * Name          : Undo
    '' * Type          : Sub PUBLIC
    '' * Parameters    :
    '' * Return Value  : 
    '' * Description   : Reverts to original image dimension
    ''******************************************************************************************************
    Public Sub Undo()
        ' Undo changes no image, size, location or form size. Its only effects are on the two
        ' Utils flags.
        Try
            'Set to Flag Changed
            If Not IsNothing(mblnRotateClockWise) Then
                Utils.mblnChangedFlag = True
            End If

            ' A Boolean boxed for IsNothing is never Nothing. This test, like the one above, is
            ' therefore always met, and the changed flag is set whether the direction flag is True
            ' or False.
            If Not IsNothing(mblnRotateAntiClockWise) Then
                Utils.mblnChangedFlag = True
            End If

            ' Cleared only on the normal path. If an exception is logged, the flag keeps its
            ' previous value.
            Utils.gblnUndoRedoFlag = False
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".Undo")
        Finally
        End Try
    End Sub

    ''******************************************************************************************************
    '' * Name          : Redo
    '' * Type          : Sub PUBLIC
    '' * Parameters    :
    '' * Return Value  : 
    '' * Description   : Sets to new image dimension
    ''******************************************************************************************************
    Public Sub Redo()
        ' Redo matches Undo. It applies none of the stored new image, size, location or form size,
        ' and only sets the changed flag and clears the undo/redo flag.
        Try
            ' This is the same always-met test as in Undo, so both branches set the changed flag.
            If Not IsNothing(mblnRotateClockWise) Then
                Utils.mblnChangedFlag = True
            End If

            If Not IsNothing(mblnRotateAntiClockWise) Then
                Utils.mblnChangedFlag = True
            End If

            Utils.gblnUndoRedoFlag = False
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".Redo")
        Finally

        End Try
    End Sub
End Class
