' Makes string comparisons in this file, including StrComp, ignore case. The form steps through a
' caller-supplied list of file paths, with _count as a cursor to the entry currently in question.
' Yes appends "*$*" to mark the entry for overwrite and moves on. No moves on without marking it.
' Yes to All marks every remaining entry. No to All removes the marker from every entry, including
' ones already accepted. The caller sets FileList before showing the form and reads the marks back
' after it closes.
Option Compare Text
Public Class FileCheckForOverWrite
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Entries are read as strings through late binding, so each element must be a String.
    ''' </summary>
    Dim _FileList As ArrayList
    Private _count As Integer
    Const CLASSNAME As String = "FileCheckForOverWrite"

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property FileList() As ArrayList
        Get
            Return _FileList
        End Get
        Set(ByVal Value As ArrayList)
            _FileList = Value
        End Set
    End Property

    Private Sub FileCheckForOverWrite_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The cursor starts at the first entry whenever the form loads.
            _count = 0
        Catch ex As Exception

        End Try
    End Sub

#Region "OverWrite Methods"

    Private Sub cmdYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdYes.Click
        Try
            Dim FilePath As String
            Dim count As Int32
            count = _count
            ' If the cursor has already passed the last entry, the form only closes.
            If count = _FileList.Count Then
                Me.Close()
            Else
                ' Example: with three entries and the cursor at 0, the first entry becomes
                ' "path*$*" and the cursor moves to 1. After the third Yes the cursor reaches 3
                ' and the form closes.
                _FileList(count) = (_FileList(count) & "*$*")
                _count += 1
                If _count = _FileList.Count Then
                    Me.Close()
                ElseIf (StrComp(_FileList(_count).Substring(_FileList(_count).Length - 3, 3), "\A\") = 0) Then
                    FilePath = CStr(_FileList(_count))
                    FilePath = FilePath.Remove(FilePath.Length - 3, 3)
                    lblMessage.Text = FilePath
                Else
                    lblMessage.Text = CStr(_FileList(_count))
                End If
            End If
        Catch ex As Exception
            LogException(ex, "FileCheckForOverWrite.cmdYes_click")
        End Try
    End Sub

    Private Sub cmdYesAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdYesAll.Click
        Try
            Dim count As Int32
            ' Marking starts at the cursor, so entries answered earlier keep their answers.
            For count = _count To _FileList.Count - 1
                _FileList(count) = (_FileList(count) & "*$*")
            Next
            Me.Close()
        Catch ex As Exception
            LogException(ex, "FileCheckForOverWrite.cmdYesAll_Click")
        End Try
    End Sub

    Private Sub cmdNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNo.Click
        Try
            Dim FilePath As String
            Dim count As Int32
            count = _count
            If count = _FileList.Count Then
                Me.Close()
            Else
                ' No leaves the entry unmarked, so the file is not replaced.
                _count += 1
                If _count = _FileList.Count Then
                    Me.Close()
                ElseIf (StrComp(_FileList(_count).Substring(_FileList(_count).Length - 3, 3), "\A\") = 0) Then
                    FilePath = CStr(_FileList(_count))
                    FilePath = FilePath.Remove(FilePath.Length - 3, 3)
                    lblMessage.Text = FilePath
                Else
                    lblMessage.Text = CStr(_FileList(_count))
                End If
            End If
        Catch ex As Exception
            LogException(ex, "FileCheckForOverWrite.cmdNo_Click")
        End Try
    End Sub

    Private Sub cmdNotoall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNotoall.Click
        Try
            Dim count As Int32
            Dim filePath As String
            ' The loop starts at 0, so it also undoes earlier Yes answers. Entries without the
            ' marker are left unchanged.
            For count = 0 To _FileList.Count - 1
                filePath = _FileList(count)
                If StrComp(filePath.Substring(filePath.Length - 3, 3), "*$*") = 0 Then
                    filePath = filePath.Remove(filePath.Length - 3, 3)
                    _FileList(count) = filePath
                End If
            Next
            Me.Close()
        Catch ex As Exception
            LogException(ex, "FileCheckForOverWrite.cmdNottoall_Click")
        End Try
    End Sub
#End Region

End Class
