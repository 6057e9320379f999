Imports System.IO
Imports REngineCustomization
Imports Xunit

''' <summary>
''' The interaction's data behind the editor: the parameter data types file and the deep copy of
''' an interaction.
''' </summary>
<Collection("Editor")>
Public Class InteractionDataTests

    ''' <summary>
    ''' The XML puts a comment node before the first DataType and gives Flag no type attribute; each
    ''' of the three entries must still be loaded with its display control.
    ''' </summary>
    <Fact>
    Public Sub DataTypesAfterACommentOrATypelessOneAreLoaded()
        Start()
        Dim strFile As String = WorkFolder & "\types.xml"
        File.WriteAllText(strFile, "<ParameterDataTypes><!-- the text types -->" &
            "<DataType name=""Text"" type=""simpleDataType"" help=""Text."" displayControl=""TextBox"" />" &
            "<DataType name=""Flag"" help=""Yes or no."" displayControl=""CheckBox"" />" &
            "<DataType name=""Color"" type=""simpleDataType"" help=""A colour."" displayControl=""ColorDialogBox"" /></ParameterDataTypes>")
        Dim objTypes As New ParameterDataTypes()
        objTypes.PopulateFromXML(strFile)
        Assert.Equal("TextBox", objTypes.GetDisplayControl("Text"))
        Assert.Equal("CheckBox", objTypes.GetDisplayControl("Flag"))
        Assert.Equal("ColorDialogBox", objTypes.GetDisplayControl("Color"))
        ' A count of three shows that the comment node is not read as a type and that the typeless
        ' Flag entry is not dropped.
        Assert.Equal(3, objTypes.GetParameterDataTypes().Length)
    End Sub

    <Fact>
    Public Sub AParameterPutInPlaceInADeepCopyLeavesTheOriginal()
        Dim objInteraction As Interaction = Load(WorkingCopy("QuizQuestion.xml"))
        ' Clone is non-public, so it is fetched by reflection with its exact Boolean signature,
        ' and True is passed to ask for the deep copy.
        Dim objCopy As Object = GetType(Interaction).GetMethod("Clone", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Boolean)}, Nothing).Invoke(objInteraction, New Object() {True})
        Dim objList As Reflection.MethodInfo = GetType(Interaction).GetMethod("GetInputParameterList", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim objFirst As InputParameter = CType(objList.Invoke(objInteraction, Nothing), InputParameter())(0)
        ' This writes into the array that GetInputParameterList returns for the copy, not into the
        ' original's.
        CType(objList.Invoke(objCopy, Nothing), InputParameter())(0) = New InputParameter With {.PName = "Other"}
        ' Assert.Same compares references: if the copy shared the original's parameter array, the
        ' write above would have replaced the original's first parameter too.
        Assert.Same(objFirst, CType(objList.Invoke(objInteraction, Nothing), InputParameter())(0))
    End Sub
End Class
