' Builds a compact XML description of the current interaction and brings the full instance XML up
' to date with it. When a compact document is supplied, it may get a header comment (export only),
' then one root element whose attributes come from musrInteraction and the licensing state. That
' markup is copied into targetSizeSmallXMLDoc, and both compact documents go with the first
' InputParameters node to UpdateParameterList. Outside export, the root attributes of xmlDocument
' are synced with the interaction, with fixed defaults for missing ones and a selectedtheme rule
' driven by a pack file. Errors are logged, not rethrown.
Imports REngineCodeLibrary
Imports System.IO
Imports System.Xml
Imports Microsoft.VisualBasic.Compatibility
Imports REngineInteractionManager
Imports System.Data.OleDb
Imports System.Resources
Imports Microsoft.Office.Interop

Partial Public Class InteractionInterface


#Region "Update Small XMl"

#Region "Flash"
    ''' <summary>
    ''' No value is ever assigned to the result, so callers get Nothing; all work happens as side
    ''' effects on the documents and on musrInteraction. pstrCategory is only forwarded to
    ''' UpdateParameterList, and targetSizeSmallXMLDoc has its content replaced, not its reference.
    ''' </summary>
    Private Function UpdateInteractionInstanceXML(ByVal xmlDocument As XmlDocument, ByRef targetSizeSmallXMLDoc As XmlDocument, _
                                                                Optional ByVal pstrCategory As String = "", Optional ByVal lobjSmallXMLDoc As XmlDocument = Nothing)
        Try
            Dim lobjComment As XmlNode
            Dim lobjfilestream As StreamReader
            ' When lobjSmallXMLDoc is Nothing, the whole block is skipped. The fragment copy below
            ' then throws, and its empty Catch absorbs that, so targetSizeSmallXMLDoc keeps its
            ' previous content.
            If Not IsNothing(lobjSmallXMLDoc) Then
                ' In export mode the comment is appended before the root element, so it comes
                ' first in document order.
                If isExport = True Then
                    Dim lstrComments As String
                    Dim regyearcount As Microsoft.Win32.RegistryKey
                    Dim lstrVersion As String
                    regyearcount = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Daldania Knowledge Products\Raptivity", False)
                    ' If the key or value is absent, the default 0.0 is used, so the header shows "0" as
                    ' the version.
                    If regyearcount IsNot Nothing Then
                        lstrVersion = regyearcount.GetValue("Version", 0.0).ToString
                        regyearcount.Close()
                    Else
                        lstrVersion = (0.0).ToString
                    End If
                    Dim lstrCommentsPath As String

                    Try
                        lobjComment = lobjSmallXMLDoc.CreateNode(XmlNodeType.Comment, "", "")
                        lstrCommentsPath = Utils.LicenseObject.INIManager.ApplicationInstallPath & "\ExportComment.txt"

                        ' The version string is inserted three times among the resource texts, and
                        ' lines of spaces act as visual separators inside the comment.
                        lstrComments = My.Resources.Resource.str263 & lstrVersion & Environment.NewLine & My.Resources.Resource.str264 & Environment.NewLine & My.Resources.Resource.str265 & lstrVersion & My.Resources.Resource.str276 & lstrVersion & My.Resources.Resource.str277 & Environment.NewLine & _
                                            "                                                                                                                    " & _
                                            Environment.NewLine & My.Resources.Resource.str266 & Environment.NewLine & My.Resources.Resource.str267 & _
                                            Environment.NewLine & My.Resources.Resource.str268 & Environment.NewLine & My.Resources.Resource.str269 & Environment.NewLine & My.Resources.Resource.str270 & _
                                            Environment.NewLine & My.Resources.Resource.str271 & Environment.NewLine & My.Resources.Resource.str272 & Environment.NewLine & _
                                            "                                                                                                                    " & _
                                            Environment.NewLine & My.Resources.Resource.str273 & Environment.NewLine & _
                                            "                                                                                                                    " & _
                                            Environment.NewLine & My.Resources.Resource.str274 & _
                                            Environment.NewLine & My.Resources.Resource.str275 & Environment.NewLine & Environment.NewLine
                        lobjComment.Value = lstrComments
                        lobjSmallXMLDoc.AppendChild(lobjComment)
                    Catch ex As Exception
                        ' A failure while building the header is only logged; the root element is
                        ' still created after it.
                        LogException(ex, "InteractionInterface.UpdateInteracrionInstanceXML")
                    Finally
                        If Not (lobjfilestream Is Nothing) Then
                            lobjfilestream.Close()
                        End If
                    End Try

                End If
                Dim ldcFlash As XmlNode
                ' The root element's name comes from GetString and it has no namespace; name and
                ' version are written in both modes.
                ldcFlash = lobjSmallXMLDoc.CreateNode(XmlNodeType.Element, "", GetString(192), "")
                Dim lattName As XmlAttribute
                lattName = lobjSmallXMLDoc.CreateAttribute("name")
                lattName.Value = musrInteraction.InteractionName
                ldcFlash.Attributes.Append(lattName)

                Dim lattVersion As XmlAttribute
                lattVersion = lobjSmallXMLDoc.CreateAttribute("version")
                lattVersion.Value = musrInteraction.InteractionVersion
                ldcFlash.Attributes.Append(lattVersion)

                ' RightLeftAlign overrides the interaction's right-to-left flag in both
                ' directions, changing musrInteraction itself before the flag is written here and
                ' into xmlDocument.
                If RightLeftAlign = True And musrInteraction.RtoLflag = False Then
                    musrInteraction.RtoLflag = True
                ElseIf RightLeftAlign = False And musrInteraction.RtoLflag = True Then
                    musrInteraction.RtoLflag = False
                End If

                ' ShowProperty can only switch ShowPropFlagInt on; when ShowProperty is False, an
                ' existing True is left as it is.
                If ShowProperty = True And musrInteraction.ShowPropFlagInt = False Then
                    musrInteraction.ShowPropFlagInt = True
                End If

                ' Outside export, size, licensing and flag attributes are written; in export, only
                ' name, version and help appear.
                If isExport = False Then
                    Dim iscompliancerequired As XmlAttribute
                    iscompliancerequired = lobjSmallXMLDoc.CreateAttribute("iscompliancerequired")
                    iscompliancerequired.Value = musrInteraction.IsCompliantRequired
                    ldcFlash.Attributes.Append(iscompliancerequired)

                    Dim lattLicMode As XmlAttribute
                    lattLicMode = lobjSmallXMLDoc.CreateAttribute("type")
                    ' The license object is filled from the interaction manager only when it is
                    ' unset, so later calls reuse it.
                    If Interaction.LicenseObject Is Nothing Then
                        Interaction.LicenseObject = musrInteraction.interactionMgr.LicenseObject
                    End If
                    ' The pack named by "powerpackname" (compared case-insensitively) is marked
                    ' trial only when listed in NonActivatedPacks, otherwise "Regular". Any other
                    ' pack is trial when isPackActivated returns False, otherwise it takes the
                    ' license Mode; for example, an unactivated pack yields type="trial".
                    If musrInteraction.InteractionPack.ToLower.Equals(GetString("powerpackname").ToLower) Then
                        If Interaction.LicenseObject.NonActivatedPacks.Contains(musrInteraction.InteractionPack) Then
                            lattLicMode.Value = "trial"
                        Else
                            lattLicMode.Value = "Regular"
                        End If
                    Else
                        If (Not Interaction.LicenseObject.isPackActivated(musrInteraction.InteractionPack, False)) Then
                            lattLicMode.Value = "trial"
                        Else
                            lattLicMode.Value = Interaction.LicenseObject.Mode
                        End If
                    End If

                    ldcFlash.Attributes.Append(lattLicMode)

                    Dim lattheight As XmlAttribute
                    lattheight = lobjSmallXMLDoc.CreateAttribute("height")

                    lattheight.Value = musrInteraction.Height
                    ldcFlash.Attributes.Append(lattheight)


                    Dim lattwidth As XmlAttribute
                    lattwidth = lobjSmallXMLDoc.CreateAttribute("width")
                    lattwidth.Value = musrInteraction.Width
                    ldcFlash.Attributes.Append(lattwidth)

                    Dim lattswfheight As XmlAttribute
                    lattswfheight = lobjSmallXMLDoc.CreateAttribute("swfHeight")
                    lattswfheight.Value = musrInteraction.swfHeight
                    ldcFlash.Attributes.Append(lattswfheight)


                    Dim lattswfwidth As XmlAttribute
                    lattswfwidth = lobjSmallXMLDoc.CreateAttribute("swfWidth")
                    lattswfwidth.Value = musrInteraction.swfWidth
                    ldcFlash.Attributes.Append(lattswfwidth)

                    Dim lattTrackingThrough As XmlAttribute
                    lattTrackingThrough = lobjSmallXMLDoc.CreateAttribute("trackingThrough")
                    ' trackingThrough and SharedObjectName are always written with empty values.
                    lattTrackingThrough.Value = ""
                    ldcFlash.Attributes.Append(lattTrackingThrough)


                    Dim lattSharedObjectName As XmlAttribute
                    lattSharedObjectName = lobjSmallXMLDoc.CreateAttribute("SharedObjectName")
                    lattSharedObjectName.Value = ""
                    ldcFlash.Attributes.Append(lattSharedObjectName)

                    Dim lattRtoLflag As XmlAttribute
                    lattRtoLflag = lobjSmallXMLDoc.CreateAttribute("RtoLflag")
                    ' The Boolean flags are converted implicitly to "True" or "False", the same
                    ' spellings used as defaults further down.
                    lattRtoLflag.Value = musrInteraction.RtoLflag
                    ldcFlash.Attributes.Append(lattRtoLflag)

                    Dim lattShowPropFlag As XmlAttribute
                    lattShowPropFlag = lobjSmallXMLDoc.CreateAttribute("ShowPropFlag")
                    lattShowPropFlag.Value = musrInteraction.ShowPropFlagInt
                    ldcFlash.Attributes.Append(lattShowPropFlag)
                End If
                ' The help text is added only in export mode.
                If isExport = True Then
                    Dim lattHelp As XmlAttribute
                    lattHelp = lobjSmallXMLDoc.CreateAttribute("help")
                    lattHelp.Value = musrInteraction.InteractionHelp
                    ldcFlash.Attributes.Append(lattHelp)
                End If
                ' If lobjSmallXMLDoc already has a root element, this second one makes AppendChild
                ' throw. The outer Catch then logs it and skips everything below, including the
                ' parameter update.
                lobjSmallXMLDoc.AppendChild(ldcFlash)
            End If


            Try
                Dim frag As XmlDocumentFragment = Nothing
                frag = lobjSmallXMLDoc.CreateDocumentFragment
                ' Reparsing the markup through a fragment gives the target its own copies of the
                ' header comment and root element, replacing whatever it held before.
                frag.InnerXml = lobjSmallXMLDoc.OuterXml
                targetSizeSmallXMLDoc.InnerXml = frag.InnerXml
            Catch ex As Exception

            End Try

            ' The XPath searches the whole document and takes the first match; if there is none,
            ' Nothing is passed on to UpdateParameterList.
            Dim parameterList As XmlNode = xmlDocument.DocumentElement.SelectSingleNode("//InputParameters")

            FactorForTargetViewSize()
            ' This runs after the copy, so targetSizeSmallXMLDoc already holds the freshly built
            ' root element when the parameters are written into both compact documents.
            UpdateParameterList(parameterList, musrInteraction.GetInputParameterList(),
                                pstrCategory, lobjSmallXMLDoc, targetSizeSmallXMLDoc)

            If isExport = False Then
                ' type, category and codebase are assigned without a presence check, so
                ' xmlDocument's root must already carry them. Otherwise the NullReferenceException
                ' goes to the outer Catch and the remaining updates are skipped.
                xmlDocument.DocumentElement.Attributes("type").Value = musrInteraction.InteractionType
                xmlDocument.DocumentElement.Attributes("category").Value = musrInteraction.InteractionCategory
                xmlDocument.DocumentElement.Attributes("codebase").Value = musrInteraction.InteractionCodebase
                ' iscompliancerequired is only updated when present; it is never added.
                If Not xmlDocument.DocumentElement.Attributes("iscompliancerequired") Is Nothing Then
                    xmlDocument.DocumentElement.Attributes("iscompliancerequired").Value = musrInteraction.IsCompliantRequired
                End If

                ' An existing height or width is overwritten from the interaction, but a missing
                ' one is added with a fixed default rather than the interaction's value. For
                ' example, a root without width gets width="780" whatever musrInteraction.Width
                ' holds.
                If Not xmlDocument.DocumentElement.Attributes("height") Is Nothing Then
                    xmlDocument.DocumentElement.Attributes("height").Value = musrInteraction.Height
                Else
                    Dim lattheight As XmlAttribute
                    lattheight = xmlDocument.CreateAttribute("height")
                    lattheight.Value = "500"
                    xmlDocument.DocumentElement.Attributes.Append(lattheight)
                End If
                If Not xmlDocument.DocumentElement.Attributes("width") Is Nothing Then
                    xmlDocument.DocumentElement.Attributes("width").Value = musrInteraction.Width
                Else
                    Dim lattheight As XmlAttribute
                    lattheight = xmlDocument.CreateAttribute("width")
                    lattheight.Value = "780"
                    xmlDocument.DocumentElement.Attributes.Append(lattheight)
                End If
                ' The same rule applies to the flags: a missing RtoLflag defaults to "False" and a
                ' missing ShowPropFlag to "True".
                If Not xmlDocument.DocumentElement.Attributes("RtoLflag") Is Nothing Then
                    xmlDocument.DocumentElement.Attributes("RtoLflag").Value = musrInteraction.RtoLflag
                Else
                    Dim lattheight As XmlAttribute
                    lattheight = xmlDocument.CreateAttribute("RtoLflag")
                    lattheight.Value = "False"
                    xmlDocument.DocumentElement.Attributes.Append(lattheight)
                End If
                If Not xmlDocument.DocumentElement.Attributes("ShowPropFlag") Is Nothing Then
                    xmlDocument.DocumentElement.Attributes("ShowPropFlag").Value = musrInteraction.ShowPropFlagInt
                Else
                    Dim lattheight As XmlAttribute
                    lattheight = xmlDocument.CreateAttribute("ShowPropFlag")
                    lattheight.Value = "True"
                    xmlDocument.DocumentElement.Attributes.Append(lattheight)
                End If

                Dim lstrPath As String = String.Empty
                ' The path is joined directly to "IM_Packs\", so ApplicationInstallPath must
                ' already end with a backslash for the file to be found.
                lstrPath = INIManager.ApplicationInstallPath & "IM_Packs\" & INIManager.EssentialPackName & "\IDX\Test.dll"

                If File.Exists(lstrPath) Then
                    Dim lobjXD As New XmlDocument
                    ' With no resolver, loading does not fetch external DTDs or entities
                    ' referenced by the file.
                    lobjXD.XmlResolver = Nothing
                    lobjXD.Load(lstrPath)
                    Dim lstr As String = lobjXD.DocumentElement.InnerXml

                    ' This is a plain substring test on the inner markup, so "selectedtheme"
                    ' anywhere in it counts, whether in a name, an attribute or text.
                    If lstr.Contains("selectedtheme") Then
                        ' If the attribute is missing or empty, it becomes "Default". If it is
                        ' non-empty, it is replaced by Utils.gstrCurrentColorTheme only when that
                        ' is non-empty; for example, selectedtheme="Blue" with an empty current
                        ' theme stays "Blue".
                        If xmlDocument.DocumentElement.HasAttribute("selectedtheme") Then
                            If String.IsNullOrEmpty(xmlDocument.DocumentElement.Attributes("selectedtheme").Value) Then
                                xmlDocument.DocumentElement.Attributes("selectedtheme").Value = "Default"
                            Else
                                If Not String.IsNullOrEmpty(Utils.gstrCurrentColorTheme) Then
                                    xmlDocument.DocumentElement.Attributes("selectedtheme").Value = Utils.gstrCurrentColorTheme
                                End If
                            End If
                        Else
                            Dim ltempAtt As XmlAttribute
                            ltempAtt = xmlDocument.CreateAttribute("selectedtheme")
                            ltempAtt.Value = "Default"
                            xmlDocument.DocumentElement.Attributes.Append(ltempAtt)
                        End If
                    End If
                    lobjXD = Nothing
                End If

            End If
            parameterList = Nothing
            Dim parameterList1 As XmlNode = Nothing
        Catch ex As Exception
            ' Any exception from the steps above is logged under this method's name, and the
            ' method still returns Nothing.
            LogException(ex, "InteractionInterface.UpdateInteracrionInstanceXML")
        End Try
    End Function
#End Region


#End Region



End Class
