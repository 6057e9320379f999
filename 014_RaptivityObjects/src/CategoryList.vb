' Serializable list of Category objects with two linear lookups by exact, case-sensitive Name. One
' lookup reports whether a match exists; the other returns the first match or Nothing. Errors
' during the scan are logged and become False or Nothing rather than being thrown.
Option Strict On

<Serializable()> Public Class CategoryList
    Inherits List(Of Category)
    Private Const CLASSNAME As String = "CategoryList"
    Private _proc As String = String.Empty

    Public Function IsCategoryPresent(ByVal _categoryName As String) As Boolean
        _proc = "CategoryList.IsCategoryPresent"
        Try
            Dim categories As IEnumerator(Of Category) = Me.GetEnumerator
            While categories.MoveNext
                ' A category whose Name is Nothing throws here, so the scan stops and reports
                ' False even if a later item matches.
                If categories.Current.Name.Equals(_categoryName) Then
                    Return True
                End If
            End While
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
        Return False
    End Function

    Public Function GetCategory(ByVal _categoryName As String) As Category
        _proc = "CategoryList.IsCategoryPresent"
        Dim catObj As Category = Nothing
        Try
            Dim categories As IEnumerator(Of Category) = Me.GetEnumerator
            While categories.MoveNext
                If categories.Current.Name.Equals(_categoryName) Then
                    catObj = categories.Current
                    ' Exit While keeps the first match when several categories share a name.
                    Exit While
                End If
            End While
        Catch ex As Exception
            Common.LogException(ex, _proc)
        End Try
        Return catObj
    End Function
End Class
