' Styles the capture button when the control loads. Fill, border and highlight colors come from
' HTML-style color strings in the resource set, and the gradient image comes from the same
' resources.
Imports System.Resources

Public Class SnapControl

    Private Sub SnapControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'retrieve colors from resources
            Dim welcomeFrmMouseOverColor As System.Drawing.Color = System.Drawing.ColorTranslator.FromHtml(My.Resources.Resource.FormButtonMouseOverColor)
            Dim welcomeFrmButtonColor As System.Drawing.Color = System.Drawing.ColorTranslator.FromHtml(My.Resources.Resource.FormButtonColor)

            'set button colors
            cmdCapture.BackColor = welcomeFrmButtonColor
            cmdCapture.FlatAppearance.BorderColor = welcomeFrmButtonColor
            ' Pressed and hovered states share one color, so the same highlight shows whether the
            ' mouse is over the button or held down.
            cmdCapture.FlatAppearance.MouseDownBackColor = welcomeFrmMouseOverColor
            cmdCapture.FlatAppearance.MouseOverBackColor = welcomeFrmMouseOverColor

            'set gradient back color
            cmdCapture.BackgroundImage = My.Resources.Resource.Button_gradient
            ' Stretch scales the gradient to the button's size rather than tiling it.
            cmdCapture.BackgroundImageLayout = ImageLayout.Stretch

        Catch ex As Exception
        End Try
    End Sub
End Class
