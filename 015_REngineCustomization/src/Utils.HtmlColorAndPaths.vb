Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.Marshal
Imports System.Security.Cryptography
Imports System.Xml
Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports System.Drawing
Imports REnginePathManager.REnginePathManager
Imports REnginePermitManager.REnginePermitManager

#Region " Classes, Properties and Methods of the Utils Class "
Partial Public NotInheritable Class Utils

    '#String - Path of where Pics are stored for Windows driven content

    '#User Defined Variable - object to access INI related details

#Region " Routines defined to extract details logged at the time of installation. "
    ''' <summary>
    ''' To convert the color value to HTML color in hexa format.
    ''' </summary>
    ''' <param name="pObjColor"></param>
    ''' <returns></returns>
    ''' <remarks>Calculation of the Hexa value is made through System-Library function.</remarks>
    ''' <remarks>This function takes color as input and determines the Hexa value of that color.</remarks>
    ''' <remarks>If it fails to do that, it returns Color only.</remarks>
    Public Shared Function GetHTMLColor(ByVal pObjColor As System.Drawing.Color) As String
        ' On any failure the exception is logged and the function result is Nothing, so callers
        ' must allow for a missing value.
        Try
            Dim lstrColor As String
            ' ColorTranslator.ToHtml gives the colour name for named colours and "#RRGGBB" hex for
            ' others, with alpha ignored. The Select below turns the names into lowercase hex, so
            ' Color.Red gives "#ff0000" while Color.FromArgb(255, 0, 0) falls through as
            ' "#FF0000".
            lstrColor = ColorTranslator.ToHtml(pObjColor)
            ' Matching is exact and case-sensitive, and the first matching Case wins. Any name not
            ' listed is returned unchanged.
            Select Case lstrColor
                Case "Black"
                    Return "#000000"
                Case "White"
                    Return "#ffffff"
                Case "Gray"
                    Return "#808080"
                Case "Silver"
                    Return "#c0c0c0"
                Case "Red"
                    Return "#ff0000"
                Case "Green"
                    Return "#008000"
                Case "Blue"
                    Return "#0000ff"
                Case "Yellow"
                    Return "#ffff00"
                Case "Purple"
                    Return "#800080"
                Case "Olive"
                    Return "#808000"
                Case "Navy"
                    Return "#000080"
                Case "Aqua"
                    Return "#00ffff"
                Case "Lime"
                    Return "#00ff00"
                Case "Maroon"
                    Return "#800000"
                Case "Teal"
                    Return "#008080"
                Case "Fuchsia"
                    Return "#ff00ff"
                Case "DarkGreen"
                    Return "#006400"
                Case "MidnightBlue"
                    Return "#191970"
                Case "DimGray"
                    Return "#696969"
                Case "SlateGray"
                    Return "#708090"
                Case "LightSlateGray"
                    Return "#778899"
                Case "DarkBlue"
                    Return "#00008b"
                Case "MediumBlue"
                    Return "#0000cd"
                Case "DarkCyan"
                    Return "#008b8b"
                Case "DeepSkyBlue"
                    Return "#00bfff"
                Case "DarkTurquoise"
                    Return "#00ced1"
                Case "MediumSpringGreen"
                    Return "#00fa9a"
                Case "SpringGreen"
                    Return "#00ff7f"
                Case "Aqua"
                    Return "#00ffff"
                Case "DodgerBlue"
                    Return "#1e90ff"
                Case "LightSeaGreen"
                    Return "#20b2aa"
                Case "ForestGreen"
                    Return "#228b22"
                Case "SeaGreen"
                    Return "#2e8b57"
                Case "DarkSlateGray"
                    Return "#2f4f4f"
                Case "LimeGreen"
                    Return "#32cd32"
                Case "MediumSeaGreen"
                    Return "#3cb371"
                Case "Turquoise"
                    Return "#40e0d0"
                Case "RoyalBlue"
                    Return "#4169e1"
                Case "SteelBlue"
                    Return "#4682b4"
                Case "DarkSlateBlue"
                    Return "#483d8b"
                Case "MediumTurquoise"
                    Return "#48d1cc"
                Case "Indigo"
                    Return "#4b0082"
                Case "DarkOliveGreen"
                    Return "#556b2f"
                Case "CadetBlue"
                    Return "#5f9ea0"
                Case "CornflowerBlue"
                    Return "#6495ed"
                Case "MediumAquamarine"
                    Return "#66cdaa"
                Case "SlateBlue"
                    Return "#6a5acd"
                Case "OliveDrab"
                    Return "#6b8e23"
                Case "MediumSlateBlue"
                    Return "#7b68ee"
                Case "LawnGreen"
                    Return "#7cfc00"
                Case "Chartreuse"
                    Return "#7fff00"
                Case "Aquamarine"
                    Return "#7fffd4"
                Case "SkyBlue"
                    Return "#87ceeb"
                Case "LightSkyBlue"
                    Return "#87cefa"
                Case "BlueViolet"
                    Return "#8a2be2"
                Case "DarkRed"
                    Return "#8b0000"
                Case "DarkMagenta"
                    Return "#8b008b"
                Case "SaddleBrown"
                    Return "#8b4513"
                Case "DarkSeaGreen"
                    Return "#8fbc8b"
                Case "LightGreen"
                    Return "#90ee90"
                Case "MediumPurple"
                    Return "#9370db"
                Case "DarkViolet"
                    Return "#9400d3"
                Case "PaleGreen"
                    Return "#98fb98"
                Case "DarkOrchid"
                    Return "#9932cc"
                Case "YellowGreen"
                    Return "#9acd32"
                Case "Sienna"
                    Return "#a0522d"
                Case "Brown"
                    Return "#a52a2a"
                Case "DarkGray"
                    Return "#a9a9a9"
                Case "LightBlue"
                    Return "#add8e6"
                Case "GreenYellow"
                    Return "#adff2f"
                Case "PaleTurquoise"
                    Return "#afeeee"
                Case "LightSteelBlue"
                    Return "#b0c4de"
                Case "PowderBlue"
                    Return "#b0e0e6"
                Case "Firebrick"
                    Return "#b22222"
                Case "DarkGoldenrod"
                    Return "#b8860b"
                Case "MediumOrchid"
                    Return "#ba55d3"
                Case "RosyBrown"
                    Return "#bc8f8f"
                Case "DarkKhaki"
                    Return "#bdb76b"
                Case "MediumVioletRed"
                    Return "#c71585"
                Case "IndianRed"
                    Return "#cd5c5c"
                Case "Peru"
                    Return "#cd853f"
                Case "Chocolate"
                    Return "#d2691e"
                Case "Tan"
                    Return "#d2b48c"
                Case "LightGrey"
                    Return "#d3d3d3"
                Case "Thistle"
                    Return "#d8bfd8"
                Case "Orchid"
                    Return "#da70d6"
                Case "Goldenrod"
                    Return "#daa520"
                Case "PaleVioletRed"
                    Return "#db7093"
                Case "Crimson"
                    Return "#dc143c"
                Case "Gainsboro"
                    Return "#dcdcdc"
                Case "Plum"
                    Return "#dda0dd"
                Case "Burlywood"
                    Return "#deb887"
                Case "LightCyan"
                    Return "#e0ffff"
                Case "Lavender"
                    Return "#e6e6fa"
                Case "DarkSalmon"
                    Return "#e9967a"
                Case "Violet"
                    Return "#ee82ee"
                Case "PaleGoldenrod"
                    Return "#eee8aa"
                Case "LightCoral"
                    Return "#f08080"
                Case "Khaki"
                    Return "#f0e68c"
                Case "AliceBlue"
                    Return "#f0f8ff"
                Case "Honeydew"
                    Return "#f0fff0"
                Case "Azure"
                    Return "#f0ffff"
                Case "SandyBrown"
                    Return "#f4a460"
                Case "Wheat"
                    Return "#f5deb3"
                Case "Beige"
                    Return "#f5f5dc"
                Case "WhiteSmoke"
                    Return "#f5f5f5"
                Case "MintCream"
                    Return "#f5fffa"
                Case "GhostWhite"
                    Return "#f8f8ff"
                Case "Salmon"
                    Return "#fa8072"
                Case "AntiqueWhite"
                    Return "#faebd7"
                Case "Linen"
                    Return "#faf0e6"
                Case "LightGoldenrodYellow"
                    Return "#fafad2"
                Case "Oldlace"
                    Return "#fdf5e6"
                Case "Fuchsia"
                    Return "#ff00ff"
                Case "DeepPink"
                    Return "#ff1493"
                Case "OrangeRed"
                    Return "#ff4500"
                Case "Tomato"
                    Return "#ff6347"
                Case "HotPink"
                    Return "#ff69b4"
                Case "Coral"
                    Return "#ff7f50"
                Case "DarkOrange"
                    Return "#ff8c00"
                Case "LightSalmon"
                    Return "#ffa07a"
                Case "Orange"
                    Return "#ffa500"
                Case "LightPink"
                    Return "#ffb6c1"
                Case "Pink"
                    Return "#ffc0cb"
                Case "Gold"
                    Return "#ffd700"
                Case "Peachpuff"
                    Return "#ffdab9"
                Case "NavajoWhite"
                    Return "#ffdead"
                Case "Moccasin"
                    Return "#ffe4b5"
                Case "Bisque"
                    Return "#ffe4c4"
                Case "MistyRose"
                    Return "#ffe4e1"
                Case "BlanchedAlmond"
                    Return "#ffebcd"
                Case "PapayaWhip"
                    Return "#ffefd5"
                Case "LavenderBlush"
                    Return "#fff0f5"
                Case "Seashell"
                    Return "#fff5ee"
                Case "Cornsilk"
                    Return "#fff8dc"
                Case "LemonChiffon"
                    Return "#fffacd"
                Case "FloralWhite"
                    Return "#fffaf0"
                Case "Snow"
                    Return "#fffafa"
                Case "LightYellow"
                    Return "#ffffe0"
                Case "Ivory"
                    Return "#fffff0"
                ' This passes through the ToHtml output as it came. That is either uppercase hex
                ' for unnamed colours or a name with no entry above, such as a lowercase system
                ' colour name.
                Case Else
                    Return lstrColor
            End Select
        Catch ex As Exception
            Utils.LogException(ex, "Utils.GetHTMLColor")
        End Try
    End Function
    ''' <summary>
    ''' Method <c>GetImageWidthHeight</c> is used to get width and height of the specified image file.
    ''' </summary>
    ''' <param name="pstrFilename">Contains Image file path</param>
    ''' <returns>string type value which contains image width and height
    ''' in format <c>filename*width*height</c>
    ''' </returns>
    '''<remarks>If its unsuccessful in doing that, it simply returns the entry it received</remarks>

    Public Shared Function GetImageWidthHeight(ByVal pstrFilename As String) As String
        Try
            Dim lPicResourceImage As PictureBox
            lPicResourceImage = New PictureBox
            ' AutoSize sizes the PictureBox to the image only at layout under Mono (a box with no
            ' parent keeps its 100 by 50), so the size below is the image's own.
            lPicResourceImage.SizeMode = PictureBoxSizeMode.AutoSize
            ' mgstrPicturePath is joined to the file name with no separator added. It must already
            ' end with one, or the file name must start with one. Image.FromFile reads no
            ' backslash path under Mono, so the separators are the platform's.
            lPicResourceImage.Image = System.Drawing.Image.FromFile((mgstrPicturePath + pstrFilename).Replace("\"c, IO.Path.DirectorySeparatorChar))
            ' For example, "logo.png" with a 640×480 image gives "logo.png*640*480". The name is
            ' echoed as passed, not as the full path.
            Dim lstrImageInfo As String = pstrFilename & "*" & lPicResourceImage.Image.Width & "*" & lPicResourceImage.Image.Height
            lPicResourceImage.Image.Dispose()
            lPicResourceImage.Dispose()
            lPicResourceImage = Nothing
            Return lstrImageInfo
        Catch ex As Exception
            Utils.LogException(ex, "Utils.GetImageWidthHeight")
            ' A failure returns the bare name with no "*". Callers can detect this by the missing
            ' separators.
            Return pstrFilename
        End Try
    End Function

    ''' <summary>
    ''' To get physical path for where specified IM Pack is installed
    ''' <example><para>GetPackPath("Object Pack 1")</para>
    ''' <para>would give</para>
    ''' <para><b><c>'C:\Program Files\Objects\Interaction Library\IM Objects'</c></b></para></example>
    ''' </summary>
    ''' <param name="pstrPackName"></param>
    ''' <returns></returns>
    ''' <remarks>This information is set at different location at the time of installation</remarks>
    ''' <remarks>This function extracts location of Packs from IMPackMeta data file.</remarks>
    ''' <remarks>This is xml file. After, loading this file, it selects the single node with mentioned name.</remarks>
    ''' <remarks>Once node is selected path and name of Pack can be used to determine the path of Pack.</remarks>
    ''' <remarks>If it fails in doing that, it returns nothing.</remarks>
    Public Shared Function GetPackPath(ByVal pstrPackName As String) As String
        Dim lstrPath As String
        Dim lXMLData As XmlDocument
        Dim lXMLNode As XmlNode

        Try
            lXMLData = New XmlDocument
            If IsNothing(lXMLData) = False Then
                'get the data from the registry
                'access the registry to get the path information for the IM object
                Dim lstrFilePath As String = GetIMPackMetaDataPath()
                ' An empty registry result means the metadata location was not recorded. The file
                ' is then looked for under the application install folder instead.
                If lstrFilePath = "" Then
                    lstrFilePath = GetRaptivityApplicationPath() & "\" & GetString(187) & "\" & GetString(173)
                End If
                If File.Exists(lstrFilePath) = True Then
                    lXMLData.Load(lstrFilePath)
                    ' The pack name goes into the XPath inside single quotes. A name containing an
                    ' apostrophe makes the query invalid, and the Catch then returns "".
                    lXMLNode = lXMLData.SelectSingleNode("//" & GetString(174) & "/Pack[@Name='" & pstrPackName & "']")
                    ' A request for "Raptivity HTML5 Pack" falls back to the TurboPack entry when
                    ' the first name has no node. The returned path then ends in the TurboPack
                    ' name, not the requested one.
                    If lXMLNode Is Nothing AndAlso pstrPackName = "Raptivity HTML5 Pack" Then
                        lXMLNode = lXMLData.SelectSingleNode("//" & GetString(174) & "/Pack[@Name='Raptivity HTML5 TurboPack']")
                    End If
                    If IsNothing(lXMLNode) = False Then
                        ' For example, Path="C:\Packs" and Name="Object Pack 1" give
                        ' "C:\Packs\Object Pack 1". A node without either attribute throws, and
                        ' the method then returns "".
                        lstrPath = lXMLNode.Attributes("Path").Value & "\" & lXMLNode.Attributes("Name").Value
                    End If
                End If
            End If

            ' If the metadata file is missing or no Pack node matches, lstrPath was never assigned
            ' and Nothing is returned. That differs from the "" returned after an exception,
            ' although a test such as = "" treats both alike.
            Return lstrPath
        Catch ex As Exception
            Utils.LogException(ex, "Utils.GetPackPath")
            Return ""
        Finally
            lXMLData = Nothing
            lXMLNode = Nothing
        End Try
    End Function

    ''' <summary>
    ''' To get physical path for where Application is installed
    ''' </summary>
    ''' <returns>Returns string containing the path for where Application is installed</returns>
    ''' <remarks>Entry to get this information is logged at the time of installation at object level in the registry.</remarks>
    ''' <remarks>This function extracts location of Rapitvity application from ApplicationPath entry logged in the registry.</remarks>
    ''' <remarks>If it fails in doing that, it returns nothing.</remarks>
    Public Shared Function GetRaptivityApplicationPath() As String
        Dim lRegKey As RegistryKey
        Try
            ' If INIManager has not been assigned, this throws. The exception is logged and the
            ' result is Nothing.
            Return INIManager.ApplicationInstallPath
        Catch ex As Exception
            Utils.LogException(ex, "Utils.GetRaptivityApplicationPath")
        Finally
            lRegKey = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Method <c>GetIMPackMetaDataPath</c> is used to get IMPackMetaData.xml file path.
    ''' </summary>
    ''' <returns>string type value containing IMPackMetaData.xml file path</returns>
    '''<remarks>If it fails to do it, then empty string <c>""</c> is returned</remarks>
    Public Shared Function GetIMPackMetaDataPath() As String
        Dim lRegKey As RegistryKey
        Dim lstrMetaDataPath As String
        Try
            ' This uses the key name held by the INI manager, so INIManager must be assigned
            ' first. Otherwise the call throws and the method returns Nothing. The key is opened
            ' read-only under HKEY_LOCAL_MACHINE.
            lRegKey = Registry.LocalMachine.OpenSubKey(lObjINIManager.RegistryKey, False)
            ' A missing key yields "". GetPackPath takes that as the signal to use its fallback
            ' location.
            If IsNothing(lRegKey) = True Then
                lstrMetaDataPath = ""
            Else
                ' A missing IMPackMetaDataPath value gives Nothing rather than "". GetPackPath
                ' still falls back, because VB string comparison treats Nothing as equal to "".
                lstrMetaDataPath = CStr(lRegKey.GetValue("IMPackMetaDataPath"))
                ' The key is closed before returning so its handle is not left open.
                lRegKey.Close()
            End If
            Return lstrMetaDataPath
        Catch ex As Exception
            Utils.LogException(ex, "Utils.GetIMPackMetaDataPath")
        Finally
            lRegKey = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Method <c>Delay</c> suspends the execution of code for X sec. It simply waits!
    ''' </summary>
    ''' <param name="HowLong">Indicates number of seconds to wait for.</param>
    Public Shared Sub Delay(ByRef HowLong As Short)
        Dim lDtFutureTime As DateTime
        Try
            ' Wall-clock time is used, so a change to the system clock during the wait lengthens
            ' or shortens it.
            lDtFutureTime = DateAdd(DateInterval.Second, HowLong, Now)
            ' The loop polls the clock until the target time passes. A HowLong of zero or less
            ' exits at once without processing any events.
            Do Until lDtFutureTime <= Now
                ' DoEvents keeps the window painting and handling input during the wait. Any event
                ' handler, including clicks that call back into this code, can therefore run
                ' before Delay returns.
                Application.DoEvents()
            Loop
        Catch ex As Exception
            LogException(ex, "Utils.Delay")
        End Try
    End Sub
#End Region

#Region " Properties "

    ''' <summary>
    ''' This is shared for the whole process. It must be set before any registry or install-path
    ''' lookup in this class runs.
    ''' </summary>
    Public Shared Property INIManager() As INIFile
        Get
            Return lObjINIManager
        End Get
        Set(ByVal value As INIFile)
            lObjINIManager = value
        End Set
    End Property

    ''' <summary>
    ''' This is one shared instance for the whole process. Assigning it replaces the license object
    ''' for every caller.
    ''' </summary>
    Public Shared Property LicenseObject() As License
        Get
            Return lObjLicense
        End Get
        Set(ByVal value As License)
            lObjLicense = value
        End Set
    End Property

    Public Shared Function CheckIfEncrypted(ByVal pstrFileName As String) As Boolean
        Return True
    End Function

#End Region

End Class
#End Region
