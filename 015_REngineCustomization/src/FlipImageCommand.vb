' Holds the state of one image flip for undo and redo: the target, which directions were flipped,
' and the original and flipped images, all set by the caller through properties. Undo and Redo do
' not exchange images themselves. Each only sets the shared mblnChangedFlag and clears
' gblnUndoRedoFlag, so the stored images are reachable only through the properties.
Option Explicit On
Option Strict On

Imports REngineCustomization.Utils
Public Class FlipImageCommand

    Private mObjTarget As Object
    ''' <summary>
    ''' Directions recorded for the flip, set by the caller and read back through FlippedVertically
    ''' and FlippedHorizontally.
    ''' </summary>
    Private mblnFlipVert As Boolean
    Private mblnFlipHorz As Boolean
    ''' <summary>
    ''' Image before the flip; the next two fields hold the horizontally and vertically flipped
    ''' results.
    ''' </summary>
    Private mimgOrgImage As Image
    Private mimgNewHorzImage As Image
    Private mimgNewVertImage As Image

    Private Const CLASSNAME As String = "FlipImageCommand "
    ''' <summary>
    ''' Like the other accessors with Try blocks, failures are logged under a fixed name and not
    ''' rethrown.
    ''' </summary>
    Public Property TargetObject() As Object
        Get
            Try
                TargetObject = mObjTarget
            Catch ex As Exception
                LogException(ex, "FlipImageCommand .TargetObject_Get")
            End Try
        End Get
        Set(ByVal value As Object)
            Try
                mObjTarget = value
            Catch ex As Exception
                LogException(ex, "FlipImageCommand .TargetObject_Set")
            End Try
        End Set
    End Property

    Public Property FlippedVertically() As Boolean
        Get
            Try
                FlippedVertically = mblnFlipVert
            Catch ex As Exception
                LogException(ex, "FlipImageCommand .FlippedVertically")
            End Try
        End Get
        Set(ByVal value As Boolean)
            Try
                mblnFlipVert = value
            Catch ex As Exception
                LogException(ex, "FlipImageCommand .FlippedVertically")
            End Try
        End Set
    End Property

    Public Property FlippedHorizontally() As Boolean
        Get
            Try
                FlippedHorizontally = mblnFlipHorz
            Catch ex As Exception
                LogException(ex, "FlipImageCommand .FlippedHorizontally")
            End Try
        End Get
        Set(ByVal value As Boolean)
            Try
                mblnFlipHorz = value
            Catch ex As Exception
                LogException(ex, "FlipImageCommand .FlippedHorizontally")
            End Try
        End Set
    End Property
    ''' <summary>
    ''' The image properties are plain field access without exception handling.
    ''' </summary>
    Public Property OriginalImage() As Image
        Get
            OriginalImage = mimgOrgImage
        End Get
        Set(ByVal Value As Image)
            mimgOrgImage = Value
        End Set
    End Property

    Public Property NewHorizontalImage() As Image
        Get
            NewHorizontalImage = mimgNewHorzImage
        End Get
        Set(ByVal Value As Image)
            mimgNewHorzImage = Value
        End Set
    End Property
    Public Property NewVerticalImage() As Image
        Get
            NewVerticalImage = mimgNewVertImage

        End Get
        Set(ByVal Value As Image)
            mimgNewVertImage = Value

        End Set
    End Property


    ''' <summary>
    ''' Sets the shared change flag and clears gblnUndoRedoFlag; it reads none of the stored images
    ''' or the target.
    ''' </summary>
    Public Sub Undo()
        Try


            If Not IsNothing(mblnFlipVert) Then
                ' Raising the change flag lets the next edit be recorded as undoable, as the
                ' trailing comment states.
                mblnChangedFlag = True 'this code triggers the change event which makes any other action undoable
            End If

            If Not IsNothing(mblnFlipHorz) Then
                mblnChangedFlag = True
            End If

            gblnUndoRedoFlag = False  '/// reset to false so that the user can redo again, and yet still not undo by accident 

        Catch ex As Exception
            LogException(ex, "FlipImageCommand .Undo")
        End Try
    End Sub

    ''' <summary>
    ''' Does the same flag work as Undo; the two differ only in the name they log under.
    ''' </summary>
    Public Sub Redo()
        Try
            If Not IsNothing(mblnFlipVert) Then
                mblnChangedFlag = True
            End If

            If Not IsNothing(mblnFlipHorz) Then
                mblnChangedFlag = True
            End If

            gblnUndoRedoFlag = False  '/// reset to false so that the user can undo again, and yet still not redo by accident
        Catch ex As Exception
            LogException(ex, "FlipImageCommand .Redo")
        End Try
    End Sub

    ''' <summary>
    ''' Drops the target reference; the image fields are left as they are.
    ''' </summary>
    Private Sub Class_Terminate_Renamed()
        mObjTarget = Nothing
    End Sub

End Class
