' A text box control that first shows a placeholder string from GetString("DefaultOptionText"),
' which is also kept in defaultString for comparison. A click or key press while the trimmed text
' still equals that string empties the box and resets its font, so the user types into a clean
' field. Any key down sets frmQuestionLibrary.lclQuestionModified.
Imports System.Windows.Forms

Public Class OptionControl
    Public defaultString As String = String.Empty
    Private m_text As String

    Public Property TextValue() As String
        Get
            Return OptionText.Text
        End Get
        Set(ByVal value As String)
            OptionText.Text = value
        End Set
    End Property

    Public ReadOnly Property OptionTextControl() As TextBox
        Get
            Return OptionText
        End Get
    End Property

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        OptionText.Text = GetString("DefaultOptionText")
        defaultString = GetString("DefaultOptionText")

    End Sub
    ''' <summary>
    ''' Rebuilding the font with only Regular drops whatever style the placeholder was drawn in.
    ''' </summary>
    Private Sub ChangeTextView()
        OptionText.Text = String.Empty
        OptionText.Font = New System.Drawing.Font(OptionText.Font, System.Drawing.FontStyle.Regular)
    End Sub
    Private Sub OptionText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles OptionText.KeyPress
        If defaultString.Equals(OptionText.Text.Trim()) Then
            ChangeTextView()

        End If
    End Sub

    Private Sub OptionText_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OptionText.MouseClick
        If defaultString.Equals(OptionText.Text.Trim()) Then
            ChangeTextView()

        End If
    End Sub

    Private Sub OptionText_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles OptionText.KeyDown
        ' KeyDown fires before KeyPress, so even the key that clears the placeholder sets the
        ' flag.
        frmQuestionLibrary.lclQuestionModified = True
    End Sub
End Class
