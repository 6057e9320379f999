' Holds the descriptive data for one interaction. LoadFromIDXML fills part of it from the
' root-element attributes of the interaction's IDXML file, and callers set the rest through the
' properties. Customize and CustomizeWizard both pass this same instance to a new
' InteractionManager, which opens detailed or wizard-based customization on it. Errors are logged
' through Utils.LogException and come back to the caller as a False result, not as an exception.
' XMLSource must be set before LoadFromIDXML is called, because the file name and the file path
' both come from it.
Option Strict On
Option Explicit On

Imports System.Xml

Public Class InteractionInfo

    Private Const CLASSNAME As String = "InteractionInfo"

#Region " Members "

    Private mstrName As String
    Private mstrHelp As String
    Private mstrType As String
    Private mstrCategory As String
    Private mstrCodebase As String
    Private mstrXmlSource As String
    Private mstrXmlDestination As String
    ''' <summary>
    ''' Receives the raw text of the root "mandatory" attribute. Nothing in this class converts it
    ''' to a Boolean.
    ''' </summary>
    Private mstrShowWizard As String
    Private mstrVersion As String
    Private mstrPack As String
    ''' <summary>
    ''' LoadFromIDXML never fills Height, Width or the path, output type, swf size, default-view and
    ''' font fields below. They keep whatever callers set, or 0, Nothing or False by default.
    ''' </summary>
    Private mintHeight As Integer
    Private mintWidth As Integer
    Private mstrInteractivityDestinationPath As String
    Private mstrOutputtype As String
    Private mstrPackPath As String
    Private mintSwfHeight As Integer
    Private mintSwfWidth As Integer
    Private mblnIsDefaultView As Boolean
    Private mstrTextFontName As String
    Private mstrTextFontSize As String


#End Region

    ' provides information about this interaction

#Region " public Properties "

    Public Property Name() As String
        Get
            Return mstrName
        End Get
        Set(ByVal Value As String)
            mstrName = Value
        End Set
    End Property

    Public Property Help() As String
        Get
            Return mstrHelp
        End Get
        Set(ByVal Value As String)
            mstrHelp = Value
        End Set
    End Property

    Public Property Type() As String
        Get
            Return mstrType
        End Get
        Set(ByVal Value As String)
            mstrType = Value
        End Set
    End Property

    Public Property CategoryName() As String
        Get
            Return mstrCategory
        End Get
        Set(ByVal Value As String)
            mstrCategory = Value
        End Set
    End Property

    Public Property Codebase() As String
        Get
            Return mstrCodebase
        End Get
        Set(ByVal Value As String)
            mstrCodebase = Value
        End Set
    End Property

    Public Property XMLSource() As String
        Get
            Return mstrXmlSource
        End Get
        Set(ByVal Value As String)
            mstrXmlSource = Value
        End Set
    End Property

    Public Property XMLDestination() As String
        Get
            Return mstrXmlDestination
        End Get
        Set(ByVal Value As String)
            mstrXmlDestination = Value
        End Set
    End Property

    Public Property ShowWizard() As String
        Get
            Return mstrShowWizard
        End Get
        Set(ByVal Value As String)
            mstrShowWizard = Value
        End Set
    End Property

    Public Property Version() As String
        Get
            Return mstrVersion
        End Get
        Set(ByVal Value As String)
            mstrVersion = Value
        End Set
    End Property

    Public Property Pack() As String
        Get
            Return mstrPack
        End Get
        Set(ByVal Value As String)
            mstrPack = Value
        End Set
    End Property

    Public Property Height() As Integer
        Get
            Return mintHeight
        End Get
        Set(ByVal Value As Integer)
            mintHeight = Value
        End Set
    End Property

    Public Property Width() As Integer
        Get
            Return mintWidth
        End Get
        Set(ByVal Value As Integer)
            mintWidth = Value
        End Set
    End Property

    Public Property InteractivityDestinationPath() As String
        Get
            Return mstrInteractivityDestinationPath
        End Get
        Set(ByVal Value As String)
            mstrInteractivityDestinationPath = Value
        End Set
    End Property

    Public Property OutputType() As String
        Get
            Return mstrOutputtype
        End Get
        Set(ByVal Value As String)
            mstrOutputtype = Value
        End Set
    End Property

    Public Property PackPath() As String
        Get
            Return mstrPackPath
        End Get
        Set(ByVal Value As String)
            mstrPackPath = Value
        End Set
    End Property

    ''' <summary>
    ''' The movie's own size, and the view size and default-view choice in Height, Width and
    ''' IsDefaultView, that customization starts from and gives back.
    ''' </summary>
    Public Property SwfHeight() As Integer
        Get
            Return mintSwfHeight
        End Get
        Set(ByVal Value As Integer)
            mintSwfHeight = Value
        End Set
    End Property

    Public Property SwfWidth() As Integer
        Get
            Return mintSwfWidth
        End Get
        Set(ByVal Value As Integer)
            mintSwfWidth = Value
        End Set
    End Property

    Public Property IsDefaultView() As Boolean
        Get
            Return mblnIsDefaultView
        End Get
        Set(ByVal Value As Boolean)
            mblnIsDefaultView = Value
        End Set
    End Property

    ''' <summary>
    ''' The text font of the main window's font settings, for the customization editor.
    ''' </summary>
    Public Property TextFontName() As String
        Get
            Return mstrTextFontName
        End Get
        Set(ByVal Value As String)
            mstrTextFontName = Value
        End Set
    End Property

    Public Property TextFontSize() As String
        Get
            Return mstrTextFontSize
        End Get
        Set(ByVal Value As String)
            mstrTextFontSize = Value
        End Set
    End Property

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Returns True only after the file has been parsed and the four required root attributes have
    ''' been read. A listed catalog file, a parse error or any other exception gives False.
    ''' </summary>
    Public Function LoadFromIDXML(ByVal pbComplete As Boolean) As Boolean
        ' load information from the interaction's IDXML

        Dim blnReturn As Boolean
        Dim strFileName As String
        Dim objdoc As XmlDocument

        Try
            blnReturn = False

            ' Takes the text after the first "IDX\" in the source path. For "C:\App\IDX\Foo.xml",
            ' Len is 18 and InStr is 8, so 18 - 8 - 3 = 7 and Right gives "Foo.xml". If "IDX\" is
            ' absent, InStr is 0 and only the first three characters are dropped. A source shorter
            ' than three characters gives a negative length, which makes Right throw.
            strFileName = Right(mstrXmlSource, Len(mstrXmlSource) - InStr(mstrXmlSource, "IDX\") - 3)


            ' The names are compared case-insensitively, so "test.DLL" also returns False. In that
            ' case the method opens no file and changes no field.
            If StrComp(strFileName, "ActivitiesCatagories.dll", CompareMethod.Text) = 0 Or _
                StrComp(strFileName, "ParameterDataTypes.dll", CompareMethod.Text) = 0 Or _
                StrComp(strFileName, "ElicitusParameters.dll", CompareMethod.Text) = 0 Or _
                StrComp(strFileName, "Test.dll", CompareMethod.Text) = 0 Or _
                StrComp(strFileName, "MyFavorites.dll", CompareMethod.Text) = 0 Or _
                StrComp(strFileName, "MyExamples.dll", CompareMethod.Text) = 0 Then
                Return blnReturn
            End If

            objdoc = New XmlDocument

            If Not IsNothing(objdoc) Then

                blnReturn = True

                If (StrComp(mstrXmlSource, "", CompareMethod.Text) <> 0) Then

                    ' With no resolver, the loader does not fetch external references such as a
                    ' DTD or external entities.
                    objdoc.XmlResolver = Nothing
                    ' A missing file or malformed XML throws here, and the Catch below handles it.
                    objdoc.Load(mstrXmlSource)

                    If Not IsNothing(objdoc) Then

                        ' Attributes returns Nothing for an absent attribute, so a missing name,
                        ' category, type or codebase throws NullReferenceException on .Value. The
                        ' error is logged and the method gives False, but any of these four fields
                        ' already assigned stay overwritten.
                        mstrName = objdoc.DocumentElement.Attributes("name").Value
                        mstrCategory = objdoc.DocumentElement.Attributes("category").Value
                        mstrType = objdoc.DocumentElement.Attributes("type").Value
                        mstrCodebase = objdoc.DocumentElement.Attributes("codebase").Value


                        ' Each optional attribute (help, version, pack, mandatory) is copied only
                        ' when present. An absent one leaves its field unchanged rather than
                        ' cleared, so loading a second file on the same instance can keep text
                        ' from the first.
                        If Not IsNothing(objdoc.DocumentElement.Attributes("help")) Then
                            mstrHelp = objdoc.DocumentElement.Attributes("help").Value
                        End If

                        If Not IsNothing(objdoc.DocumentElement.Attributes("version")) Then
                            mstrVersion = objdoc.DocumentElement.Attributes("version").Value
                        End If

                        If Not IsNothing(objdoc.DocumentElement.Attributes("pack")) Then
                            mstrPack = objdoc.DocumentElement.Attributes("pack").Value
                        End If


                        If Not IsNothing(objdoc.DocumentElement.Attributes("mandatory")) Then
                            mstrShowWizard = objdoc.DocumentElement.Attributes("mandatory").Value
                        End If
                    Else
                        blnReturn = False
                    End If
                Else
                    blnReturn = False
                End If
            Else
                blnReturn = False
            End If

            Return blnReturn

        Catch ex As Exception
            ' The Catch has no Return, so after logging, the function ends and yields the Boolean
            ' default, False.
            Utils.LogException("InteractionInfo.LoadFromIDXML, " & ex.Source, ex.Message, False)
        Finally
            objdoc = Nothing
        End Try
    End Function


    ''' <summary>
    ''' Passes this instance itself to the manager. Because the class is a reference type, any
    ''' changes the manager makes through InteractionInfoInst land on this object and are visible to
    ''' the caller afterwards.
    ''' </summary>
    Public Function Customize() As Boolean
        ' launch the customization window from the InteractivityExplorer project
        Dim blnReturn As Boolean
        Dim objCustomize As InteractionManager

        Try

            blnReturn = False

            objCustomize = New InteractionManager

            If Not IsNothing(objCustomize) Then
                ' InteractionInfoInst has to be assigned before Customize runs, so the manager
                ' works on this interaction's data.
                objCustomize.InteractionInfoInst = Me
                objCustomize.Customize(InteractionManager.CustomizationOptions.enumDetailedCustomization)
                ' Set only after Customize returns, so True means the manager call finished
                ' without throwing. It says nothing about what the user chose in the window.
                blnReturn = True
            End If

            Return blnReturn

        Catch ex As Exception
            ' An exception from the manager or its window is logged here, and the method returns
            ' False through the Boolean default.
            Utils.LogException("InteractionInfo.Customize, " & ex.Source, ex.Message, False)
        Finally
            objCustomize = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Follows the same steps as Customize and differs only in asking the manager for wizard-based
    ''' customization.
    ''' </summary>
    Public Function CustomizeWizard() As Boolean
        ' launch the customization window from the InteractivityExplorer project
        Dim blnReturn As Boolean
        Dim objCustomize As InteractionManager

        Try

            blnReturn = False

            objCustomize = New InteractionManager

            If Not IsNothing(objCustomize) Then
                objCustomize.InteractionInfoInst = Me
                ' Uses the wizard-based option. The instance is assigned first, as in Customize.
                objCustomize.Customize(InteractionManager.CustomizationOptions.enumWizardBasedCustomization)
                blnReturn = True
            End If

            Return blnReturn

        Catch ex As Exception
            ' An exception here is logged and reported as False, as in Customize.
            Utils.LogException("InteractionInfo.CustomizeWizard, " & ex.Source, ex.Message, False)
        Finally
            objCustomize = Nothing
        End Try
    End Function

#End Region

End Class
