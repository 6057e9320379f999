''' <summary>
''' Gives the splash form the outline of its picture. On load it copies the picture box image and
''' treats the colour of its top-left pixel as background. GetRegion turns every other pixel into a
''' Region that clips the form to the image's shape. The version label is then filled in.
''' </summary>
Public NotInheritable Class Splash
    Private Const CLASSNAME As String = "Splash"

    ''' <summary>
    ''' Scans each row left to right and unites each horizontal run of non-background pixels as a
    ''' one-pixel-high rectangle. On any exception it logs and returns Nothing.
    ''' </summary>
    Private Function GetRegion(ByVal bm As Bitmap, ByVal bg_color As Color) As Region
        Try
            Dim result As Region = New Region()
            result.MakeEmpty()
            Dim rect As Rectangle = New Rectangle()
            Dim is_in_rect As Boolean = False
            Dim x As Integer, y As Integer
            For y = 0 To bm.Height() - 1
                For x = 0 To bm.Width() - 1
                    If (Not is_in_rect) Then
                        ' Not processing a rectangle yet.
                        If Not bm.GetPixel(x, y).Equals(bg_color) Then
                            ' This is not a background color pixel. Start a new rectangle.
                            is_in_rect = True
                            rect.X = x
                            rect.Y = y
                            rect.Height = 1
                        End If
                    Else
                        ' Processing a rectangle.
                        If (bm.GetPixel(x, y).Equals(bg_color)) Then
                            ' This is a background color pixel. End the rectangle.
                            is_in_rect = False
                            ' The run ends just before the first background pixel. For example, a
                            ' run starting at x=3 that meets background at x=7 gets width 4,
                            ' covering pixels 3 to 6.
                            rect.Width = x - rect.X
                            result.Union(rect)
                        End If
                    End If
                Next x

                ' If we are in a rectangle at the end of the row, end it.
                If (is_in_rect) Then
                    is_in_rect = False
                    ' A run still open at the row's end reaches the right edge. For example, with
                    ' bitmap width 10 and a start at x=6, the width is 4.
                    rect.Width = bm.Width - rect.X
                    result.Union(rect)
                End If

            Next y
            Return result
        Catch ex As Exception
            Utils.LogException(ex, "Splash.GetRegion")
            Return Nothing
        End Try
    End Function

    Private Sub Splash_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Try
            Dim bm_back As New Bitmap(picSplashImage.Image)
            Me.Region = GetRegion(bm_back, bm_back.GetPixel(0, 0))
            Me.BackgroundImage = bm_back
            Cursor.Current = Cursors.WaitCursor
            Me.StartPosition = FormStartPosition.CenterScreen
        Catch ex As Exception
            Utils.LogException(ex, "Splash.Splash_Load")
        End Try
        ' This sits outside the Try, so the label is set even when shaping fails. Its existing
        ' text serves as the format pattern for the major and minor version numbers.
        Version.Text = String.Format(Version.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
    End Sub

End Class
