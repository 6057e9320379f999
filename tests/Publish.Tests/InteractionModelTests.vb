Imports System.IO
Imports REnginePublisher
Imports Xunit

Public Class InteractionModelTests

    ''' <summary>
    ''' The licence rule the publish carries into the output: an interaction of a pack that is not
    ''' activated is marked trial, an activated one is not.
    ''' </summary>
    <Fact>
    Public Sub AnInteractionOfANonActivatedPackIsPublishedAsTrial()
        Using objSample As New SampleInteraction
            Dim objModel As New InteractionModel
            objModel.SetINIManager(SampleInteraction.Settings())
            objModel.InteractivityPath = objSample.IntPath
            Assert.True(objModel.GetDetails())

            objModel.isPackActivated = False
            objModel.ChangeTypeInSmallXml()
            Assert.Contains("type=""trial""", File.ReadAllText(objSample.FolderPath & "\Activities\Quiz.xml"))

            objModel.isPackActivated = True
            objModel.ChangeTypeInSmallXml()
            Assert.Contains("type=""Regular""", File.ReadAllText(objSample.FolderPath & "\Activities\Quiz.xml"))
        End Using
    End Sub

    ''' <summary>The publish form offers Tin Can only for interactions of version 7.4 or later.</summary>
    <Fact>
    Public Sub TinCanIsOfferedFromInteractionVersion74()
        Using objSample As New SampleInteraction
            Dim objModel As New InteractionModel
            objModel.InteractivityPath = objSample.IntPath
            objModel.GetDetails()
            Assert.True(objModel.checkIfTincanEnabled())

            Dim strDefinition As String = objSample.FolderPath & "\Activities\Quiz.idx"
            File.WriteAllText(strDefinition, File.ReadAllText(strDefinition).Replace("version=""7.5""", "version=""7.0"""))
            Assert.False(objModel.checkIfTincanEnabled())
        End Using
    End Sub

End Class
