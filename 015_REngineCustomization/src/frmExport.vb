''' <summary>
''' Shows a progress form while an interaction is exported to an Excel file. The caller sets
''' ObjInteraction and Filename before showing the form. On load, the form takes its back color from
''' an HTML color string resource and names the interaction's file in the label. Once the form is
''' shown, it hands Filename to the interaction's StartExcelWorker. A load failure is logged rather
''' than raised, and the export is skipped only when no interaction was set.
''' </summary>
Public Class frmExport

#Region "Consts"
    Private Const CLASSNAME As String = "frmExport"
#End Region
    Private _interaction As Interaction
    Private _filename As String

    Public Property ObjInteraction() As Interaction
        Get
            Return _interaction
        End Get
        Set(ByVal value As Interaction)
            _interaction = value
        End Set
    End Property
    Public Property Filename() As String
        Get
            Return _filename
        End Get
        Set(ByVal value As String)
            _filename = value
        End Set
    End Property

#Region "Events"
    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
#End Region

#Region "Methods"
    Private Sub chkShowAgain_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

#End Region

#Region "Form Events"
    Private Sub frmExport_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            Dim col As Color = ColorTranslator.FromHtml(My.Resources.Resource.FormBackColor)
            Me.BackColor = col
            ' If ObjInteraction was never set, this throws, the catch logs it, and the label keeps
            ' its designer text.
            lblProcessing.Text = "Exporting interaction to " & _interaction.OnlyFilename
        Catch ex As Exception
            Utils.LogException(ex, CLASSNAME & ".frmExport_Load")
        End Try
    End Sub

    Private Sub frmExport_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' Runs pending window messages so the form and its label can paint before the export is
        ' started.
        System.Windows.Forms.Application.DoEvents()
        If IsNothing(_interaction) = False Then
            _interaction.StartExcelWorker(_filename)
        End If
    End Sub

#End Region

End Class
