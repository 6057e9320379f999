Imports System.IO
Imports System.Xml
Imports FusionExceptionHandler

''' <summary>
''' Applies a skin to a form or control. The skin is an XML file (SkinXmlPath) of Control elements:
'''   &lt;Skin&gt;&lt;Control Name="btnOK" BackColor="#006741" ForeColor="White" BackgroundImage="ok.png" Image="ok.png"/&gt;&lt;/Skin&gt;
''' Each names a control (the form itself or any control on it) and the colours and images (files of
''' SkinFolder) it takes. With no skin file the controls keep their designer look.
''' </summary>
Public Class SkinManager

#Region " Private Variables "
    Private mstrApplicationName As String
    Private mstrSkinFolder As String = ""
    Private mstrSkinXmlPath As String = ""
    Private Shared mobjExceptionLogger As New ExceptionHandler
#End Region

    Public Sub New(ByVal pstrApplicationName As String)
        mstrApplicationName = pstrApplicationName
    End Sub

#Region " Properties "
    Public Property SkinFolder() As String
        Get
            Return mstrSkinFolder
        End Get
        Set(ByVal value As String)
            mstrSkinFolder = value
        End Set
    End Property

    Public Property SkinXmlPath() As String
        Get
            Return mstrSkinXmlPath
        End Get
        Set(ByVal value As String)
            mstrSkinXmlPath = value
        End Set
    End Property
#End Region

    Public Sub applySkin(ByVal pobjControl As Control)
        Try
            If String.IsNullOrEmpty(mstrSkinXmlPath) OrElse Not File.Exists(mstrSkinXmlPath) Then Exit Sub
            Dim objXml As New XmlDocument()
            objXml.Load(mstrSkinXmlPath)
            For Each objNode As XmlElement In objXml.SelectNodes("//Control")
                Dim objTarget As Control = FindControl(pobjControl, objNode.GetAttribute("Name"))
                If objTarget IsNot Nothing Then ApplyNode(objTarget, objNode)
            Next
        Catch ex As Exception
            mobjExceptionLogger.LogException(ex, "IB_ErrorLog.txt", mstrApplicationName & " SkinManager.applySkin", "")
        End Try
    End Sub

    Private Function FindControl(ByVal pobjParent As Control, ByVal pstrName As String) As Control
        If String.Equals(pobjParent.Name, pstrName, StringComparison.OrdinalIgnoreCase) Then Return pobjParent
        Dim objFound() As Control = pobjParent.Controls.Find(pstrName, True)
        If objFound.Length > 0 Then Return objFound(0)
        Return Nothing
    End Function

    Private Sub ApplyNode(ByVal pobjControl As Control, ByVal pobjNode As XmlElement)
        Dim objConverter As New ColorConverter()
        If pobjNode.HasAttribute("BackColor") Then pobjControl.BackColor = CType(objConverter.ConvertFromInvariantString(pobjNode.GetAttribute("BackColor")), Color)
        If pobjNode.HasAttribute("ForeColor") Then pobjControl.ForeColor = CType(objConverter.ConvertFromInvariantString(pobjNode.GetAttribute("ForeColor")), Color)
        If pobjNode.HasAttribute("BackgroundImage") Then pobjControl.BackgroundImage = LoadImage(pobjNode.GetAttribute("BackgroundImage"))
        If pobjNode.HasAttribute("Image") Then
            If TypeOf pobjControl Is ButtonBase Then CType(pobjControl, ButtonBase).Image = LoadImage(pobjNode.GetAttribute("Image"))
            If TypeOf pobjControl Is PictureBox Then CType(pobjControl, PictureBox).Image = LoadImage(pobjNode.GetAttribute("Image"))
        End If
    End Sub

    ' Read through a stream: the skin folder may be given with backslashes.
    Private Function LoadImage(ByVal pstrFile As String) As Image
        Dim bytImage() As Byte = File.ReadAllBytes(Path.Combine(mstrSkinFolder, pstrFile))
        Return Image.FromStream(New MemoryStream(bytImage))
    End Function

End Class
