''' <summary>
''' Undo/redo record for an image resize. It keeps the image and its width and height before and
''' after the change, as set by the caller through the properties.
''' </summary>
Public Class ScaleImageCommand
    Private mObjTarget As Object
    ''' <summary>
    ''' The images are held by reference as given. Nothing here copies or disposes them.
    ''' </summary>
    Private mimgOrgImage As Image
    Private mimgNewImage As Image
    ''' <summary>
    ''' Widths and heights are plain Integers with no range check, so zero or negative values are
    ''' stored as given.
    ''' </summary>
    Private mOrgImgWidth As Integer
    Private mOrgImgHeight As Integer
    Private mNewImgWidth As Integer
    Private mNewImgHeight As Integer

    Private Const CLASSNAME As String = "ScaleImageCommand "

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
    '' * Name          : OriginalImageWidth
    '' * Type          : Property PUBLIC
    '' * Parameters    :
    '' * Return Value  : integer
    '' * Description   : Gets/Sets the OriginalImageWidth property
    ''******************************************************************************************************
    Public Property OriginalImageWidth() As Integer
        Get
            OriginalImageWidth = mOrgImgWidth
        End Get
        Set(ByVal Value As Integer)
            mOrgImgWidth = Value
        End Set
    End Property

    ''******************************************************************************************************
    '' * Name          : OriginalImageHeight
    '' * Type          : Property PUBLIC
    '' * Parameters    :
    '' * Return Value  : integer
    '' * Description   : Gets/Sets the OriginalImageHeight property
    ''******************************************************************************************************
    Public Property OriginalImageHeight() As Integer
        Get
            OriginalImageHeight = mOrgImgHeight
        End Get
        Set(ByVal Value As Integer)
            mOrgImgHeight = Value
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
    '' * Name          : NewImageWidth
    '' * Type          : Property PUBLIC
    '' * Parameters    :
    '' * Return Value  : integer
    '' * Description   : Gets/Sets the NewImageWidth property
    ''******************************************************************************************************
    Public Property NewImageWidth() As Integer
        Get
            NewImageWidth = mNewImgWidth
        End Get
        Set(ByVal Value As Integer)
            mNewImgWidth = Value
        End Set
    End Property

    ''******************************************************************************************************
    '' * Name          : NewImageHeight
    '' * Type          : Property PUBLIC
    '' * Parameters    :
    '' * Return Value  : integer
    '' * Description   : Gets/Sets the NewImageHeight property
    ''******************************************************************************************************
    Public Property NewImageHeight() As Integer
        Get
            NewImageHeight = mNewImgHeight
        End Get
        Set(ByVal Value As Integer)
            mNewImgHeight = Value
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
        ' Undo applies none of the stored images or dimensions. Its only effects are on the two
        ' Utils flags.
        Try
            'Set to Flag Changed
            If Not IsNothing(mNewImgHeight) Or Not IsNothing(mNewImgWidth) Then
                ' An Integer boxed for IsNothing is never Nothing, so the test above always holds,
                ' even for zero dimensions, and the change is always marked. Or evaluates both
                ' sides.
                Utils.mblnChangedFlag = True
            End If

            ' Cleared only on the normal path. A logged exception leaves the flag as it was.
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
        ' Redo behaves exactly as Undo: same always-met test, same flag updates, no images or
        ' dimensions applied.
        Try
            'Set to Flag Changed
            If Not IsNothing(mNewImgHeight) Or Not IsNothing(mNewImgWidth) Then
                Utils.mblnChangedFlag = True
            End If

            Utils.gblnUndoRedoFlag = False
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".Redo")
        Finally
        End Try
    End Sub
End Class
