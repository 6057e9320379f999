Imports System.Windows.Forms
Imports REnginePermitManager

''' <summary>
''' Runs a publish plug-in as frmIntPublisher does: the control sits on the publish form, the
''' licence holds the sample pack, the publisher has the program's settings, and the publish
''' button is clicked. The message boxes it shows are answered as given and returned.
''' </summary>
Public Module PluginHost

    Public Function Publish(ByVal pobjPlugin As Control, ByVal pobjClick As Action, Optional ByVal penmAnswer As DialogResult = DialogResult.Yes) As List(Of String)
        REnginePermitManager.REnginePermitManager.License.getInstance().PackList = New List(Of Pack) From {New Pack("Essential Pack", "7.5", True, False, 0)}
        Call New REnginePublisher.InteractionModel().SetINIManager(SampleInteraction.Settings())
        Using objForm As New Form, objAnswerer As New DialogAnswerer(penmAnswer)
            objForm.Controls.Add(pobjPlugin)
            pobjClick()
            Return objAnswerer.Texts
        End Using
    End Function

End Module
