' A last-in-first-out store of objects kept in an Object array. StackPointer indexes the top item,
' and -1 means empty. Pop clears the slot it vacates, so GetItemCount, which counts non-Nothing
' slots, stays in step with Push and Pop. PreserveGSItems compacts the store to only its
' GlobalSettingsChangedCommand entries, starting at slot 0, and GetLastGSItem then reads slot 0.
' Failures are logged through LogException and not rethrown.
Option Strict Off

Public Class Stack
    Private mlArrObjects() As Object
    Private StackPointer As Integer
    Private Const CLASSNAME As String = "Stack "
    Private MAXITEM As Integer

    ''' <summary>
    ''' ReDim with MAXITEM 10 gives 11 slots, indices 0 to 10.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        Try
            StackPointer = -1
            MAXITEM = 10
            ReDim mlArrObjects(MAXITEM)
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".Class_Initialize")
        End Try
    End Sub
    Public Sub New()
        MyBase.New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        Try
            mlArrObjects = Nothing
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".Class_Terminate")
        End Try
    End Sub
    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub

    Public Sub Push(ByRef pObjCmd As Object)
        Try
            StackPointer = StackPointer + 1

            ' The array grows before it is full. With MAXITEM 10, the push that makes the pointer
            ' 9 raises MAXITEM to 20 and the array to 21 slots. The push that makes it 19 raises
            ' the array to 31 slots.
            If (StackPointer = (MAXITEM - 1)) Then
                MAXITEM = MAXITEM + 10
                ReDim Preserve mlArrObjects(MAXITEM)
            End If

            mlArrObjects(StackPointer) = pObjCmd
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".Push")
        End Try
    End Sub

    Public Function Pop() As Object
        Try
            If (StackPointer >= 0) Then
                Pop = mlArrObjects(StackPointer)
                mlArrObjects(StackPointer) = Nothing
                StackPointer = StackPointer - 1
            Else
                ' An empty stack yields Nothing, which callers cannot tell apart from a pushed
                ' Nothing.
                Pop = Nothing
            End If
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".Pop")
        End Try
    End Function

    Public Function IsStackEmpty() As Boolean
        Try
            If StackPointer < 0 Then
                IsStackEmpty = True
            Else
                IsStackEmpty = False
            End If
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".IsStackEmpty")
        End Try
    End Function

    Public Function DeleteStack() As Boolean
        Try
            mlArrObjects = Nothing
            StackPointer = -1
            MAXITEM = 10

            ReDim mlArrObjects(MAXITEM)
        Catch ex As Exception
            LogException(ex, CLASSNAME & ".DeleteStack")
        End Try

    End Function

    Public Function GetItemCount() As Integer

        Dim lobjItem As Object
        Dim lintCount As Integer
        GetItemCount = 0

        ' Pushed Nothing values are not counted.
        For Each lobjItem In mlArrObjects
            If Not lobjItem Is Nothing Then
                lintCount = lintCount + 1
            End If
        Next

        GetItemCount = lintCount

    End Function

    Public Sub PreserveGSItems()
        Dim lobjItem As Object
        Dim arrAL As New ArrayList

        For Each lobjItem In mlArrObjects
            If Not lobjItem Is Nothing AndAlso TypeOf lobjItem Is GlobalSettingsChangedCommand Then
                arrAL.Add(lobjItem)
            End If
        Next

        mlArrObjects = Nothing
        ' Capacity stays at the current MAXITEM, so the kept items, at most the old slot count,
        ' fit.
        ReDim mlArrObjects(MAXITEM)
        arrAL.CopyTo(mlArrObjects)

        ' Kept items sit from the bottom up in their original order. With none kept, the pointer
        ' returns to -1.
        StackPointer = arrAL.Count - 1

    End Sub

    Public Function GetLastGSItem() As GlobalSettingsChangedCommand

        ' Reads the bottom slot, which after PreserveGSItems holds the earliest kept settings
        ' command.
        If Not mlArrObjects(0) Is Nothing AndAlso TypeOf mlArrObjects(0) Is GlobalSettingsChangedCommand Then
            Return mlArrObjects(0)
        Else
            Return Nothing
        End If

    End Function
End Class
