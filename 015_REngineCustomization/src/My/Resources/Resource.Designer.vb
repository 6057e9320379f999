' The strongly typed access to Resource.resx (strings and the editor's images), as the editor's
' forms read them through My.Resources.Resource.
Namespace My.Resources

    Friend Class Resource

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("REngineCustomization.Resource", GetType(Resource).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Shared ReadOnly Property CheckVersion_Xml_Path() As String
            Get
                Return ResourceManager.GetString("CheckVersion_Xml_Path")
            End Get
        End Property

        Friend Shared ReadOnly Property CustomizeTreeDefaultTree() As String
            Get
                Return ResourceManager.GetString("CustomizeTreeDefaultTree")
            End Get
        End Property

        Friend Shared ReadOnly Property FormBackColor() As String
            Get
                Return ResourceManager.GetString("FormBackColor")
            End Get
        End Property

        Friend Shared ReadOnly Property FormButtonColor() As String
            Get
                Return ResourceManager.GetString("FormButtonColor")
            End Get
        End Property

        Friend Shared ReadOnly Property FormButtonColorDisable() As String
            Get
                Return ResourceManager.GetString("FormButtonColorDisable")
            End Get
        End Property

        Friend Shared ReadOnly Property FormButtonMouseOverColor() As String
            Get
                Return ResourceManager.GetString("FormButtonMouseOverColor")
            End Get
        End Property

        Friend Shared ReadOnly Property FormGreyButtonColor() As String
            Get
                Return ResourceManager.GetString("FormGreyButtonColor")
            End Get
        End Property

        Friend Shared ReadOnly Property FormGreyButtonColorDisable() As String
            Get
                Return ResourceManager.GetString("FormGreyButtonColorDisable")
            End Get
        End Property

        Friend Shared ReadOnly Property FormTitleColor() As String
            Get
                Return ResourceManager.GetString("FormTitleColor")
            End Get
        End Property

        Friend Shared ReadOnly Property HyperlinkIdentifier() As String
            Get
                Return ResourceManager.GetString("HyperlinkIdentifier")
            End Get
        End Property

        Friend Shared ReadOnly Property IELinkUrl() As String
            Get
                Return ResourceManager.GetString("IELinkUrl")
            End Get
        End Property

        Friend Shared ReadOnly Property SaveMyTemplateError() As String
            Get
                Return ResourceManager.GetString("SaveMyTemplateError")
            End Get
        End Property

        Friend Shared ReadOnly Property SelectedNodeColor() As String
            Get
                Return ResourceManager.GetString("SelectedNodeColor")
            End Get
        End Property

        Friend Shared ReadOnly Property ServerPath() As String
            Get
                Return ResourceManager.GetString("ServerPath")
            End Get
        End Property

        Friend Shared ReadOnly Property TemplateSaveMsg() As String
            Get
                Return ResourceManager.GetString("TemplateSaveMsg")
            End Get
        End Property

        Friend Shared ReadOnly Property TemplateSaveMsg1() As String
            Get
                Return ResourceManager.GetString("TemplateSaveMsg1")
            End Get
        End Property

        Friend Shared ReadOnly Property str235() As String
            Get
                Return ResourceManager.GetString("str235")
            End Get
        End Property

        Friend Shared ReadOnly Property str236() As String
            Get
                Return ResourceManager.GetString("str236")
            End Get
        End Property

        Friend Shared ReadOnly Property str237() As String
            Get
                Return ResourceManager.GetString("str237")
            End Get
        End Property

        Friend Shared ReadOnly Property str238() As String
            Get
                Return ResourceManager.GetString("str238")
            End Get
        End Property

        Friend Shared ReadOnly Property str239() As String
            Get
                Return ResourceManager.GetString("str239")
            End Get
        End Property

        Friend Shared ReadOnly Property str240() As String
            Get
                Return ResourceManager.GetString("str240")
            End Get
        End Property

        Friend Shared ReadOnly Property str241() As String
            Get
                Return ResourceManager.GetString("str241")
            End Get
        End Property

        Friend Shared ReadOnly Property str242() As String
            Get
                Return ResourceManager.GetString("str242")
            End Get
        End Property

        Friend Shared ReadOnly Property str245() As String
            Get
                Return ResourceManager.GetString("str245")
            End Get
        End Property

        Friend Shared ReadOnly Property str246() As String
            Get
                Return ResourceManager.GetString("str246")
            End Get
        End Property

        Friend Shared ReadOnly Property str247() As String
            Get
                Return ResourceManager.GetString("str247")
            End Get
        End Property

        Friend Shared ReadOnly Property str248() As String
            Get
                Return ResourceManager.GetString("str248")
            End Get
        End Property

        Friend Shared ReadOnly Property str249() As String
            Get
                Return ResourceManager.GetString("str249")
            End Get
        End Property

        Friend Shared ReadOnly Property str250() As String
            Get
                Return ResourceManager.GetString("str250")
            End Get
        End Property

        Friend Shared ReadOnly Property str251() As String
            Get
                Return ResourceManager.GetString("str251")
            End Get
        End Property

        Friend Shared ReadOnly Property str252() As String
            Get
                Return ResourceManager.GetString("str252")
            End Get
        End Property

        Friend Shared ReadOnly Property str253() As String
            Get
                Return ResourceManager.GetString("str253")
            End Get
        End Property

        Friend Shared ReadOnly Property str254() As String
            Get
                Return ResourceManager.GetString("str254")
            End Get
        End Property

        Friend Shared ReadOnly Property str255() As String
            Get
                Return ResourceManager.GetString("str255")
            End Get
        End Property

        Friend Shared ReadOnly Property str256() As String
            Get
                Return ResourceManager.GetString("str256")
            End Get
        End Property

        Friend Shared ReadOnly Property str257() As String
            Get
                Return ResourceManager.GetString("str257")
            End Get
        End Property

        Friend Shared ReadOnly Property str258() As String
            Get
                Return ResourceManager.GetString("str258")
            End Get
        End Property

        Friend Shared ReadOnly Property str259() As String
            Get
                Return ResourceManager.GetString("str259")
            End Get
        End Property

        Friend Shared ReadOnly Property str260() As String
            Get
                Return ResourceManager.GetString("str260")
            End Get
        End Property

        Friend Shared ReadOnly Property str261() As String
            Get
                Return ResourceManager.GetString("str261")
            End Get
        End Property

        Friend Shared ReadOnly Property str262() As String
            Get
                Return ResourceManager.GetString("str262")
            End Get
        End Property

        Friend Shared ReadOnly Property str263() As String
            Get
                Return ResourceManager.GetString("str263")
            End Get
        End Property

        Friend Shared ReadOnly Property str264() As String
            Get
                Return ResourceManager.GetString("str264")
            End Get
        End Property

        Friend Shared ReadOnly Property str265() As String
            Get
                Return ResourceManager.GetString("str265")
            End Get
        End Property

        Friend Shared ReadOnly Property str266() As String
            Get
                Return ResourceManager.GetString("str266")
            End Get
        End Property

        Friend Shared ReadOnly Property str267() As String
            Get
                Return ResourceManager.GetString("str267")
            End Get
        End Property

        Friend Shared ReadOnly Property str268() As String
            Get
                Return ResourceManager.GetString("str268")
            End Get
        End Property

        Friend Shared ReadOnly Property str269() As String
            Get
                Return ResourceManager.GetString("str269")
            End Get
        End Property

        Friend Shared ReadOnly Property str270() As String
            Get
                Return ResourceManager.GetString("str270")
            End Get
        End Property

        Friend Shared ReadOnly Property str271() As String
            Get
                Return ResourceManager.GetString("str271")
            End Get
        End Property

        Friend Shared ReadOnly Property str272() As String
            Get
                Return ResourceManager.GetString("str272")
            End Get
        End Property

        Friend Shared ReadOnly Property str273() As String
            Get
                Return ResourceManager.GetString("str273")
            End Get
        End Property

        Friend Shared ReadOnly Property str274() As String
            Get
                Return ResourceManager.GetString("str274")
            End Get
        End Property

        Friend Shared ReadOnly Property str275() As String
            Get
                Return ResourceManager.GetString("str275")
            End Get
        End Property

        Friend Shared ReadOnly Property str276() As String
            Get
                Return ResourceManager.GetString("str276")
            End Get
        End Property

        Friend Shared ReadOnly Property str277() As String
            Get
                Return ResourceManager.GetString("str277")
            End Get
        End Property

        Friend Shared ReadOnly Property str278() As String
            Get
                Return ResourceManager.GetString("str278")
            End Get
        End Property

        Friend Shared ReadOnly Property str279() As String
            Get
                Return ResourceManager.GetString("str279")
            End Get
        End Property

        Friend Shared ReadOnly Property str282() As String
            Get
                Return ResourceManager.GetString("str282")
            End Get
        End Property

        Friend Shared ReadOnly Property str283() As String
            Get
                Return ResourceManager.GetString("str283")
            End Get
        End Property

        Friend Shared ReadOnly Property str284() As String
            Get
                Return ResourceManager.GetString("str284")
            End Get
        End Property

        Friend Shared ReadOnly Property str285() As String
            Get
                Return ResourceManager.GetString("str285")
            End Get
        End Property

        Friend Shared ReadOnly Property str286() As String
            Get
                Return ResourceManager.GetString("str286")
            End Get
        End Property

        Friend Shared ReadOnly Property str287() As String
            Get
                Return ResourceManager.GetString("str287")
            End Get
        End Property

        Friend Shared ReadOnly Property str289() As String
            Get
                Return ResourceManager.GetString("str289")
            End Get
        End Property

        Friend Shared ReadOnly Property str290() As String
            Get
                Return ResourceManager.GetString("str290")
            End Get
        End Property

        Friend Shared ReadOnly Property str291() As String
            Get
                Return ResourceManager.GetString("str291")
            End Get
        End Property

        Friend Shared ReadOnly Property str292() As String
            Get
                Return ResourceManager.GetString("str292")
            End Get
        End Property

        Friend Shared ReadOnly Property str293() As String
            Get
                Return ResourceManager.GetString("str293")
            End Get
        End Property

        Friend Shared ReadOnly Property str294() As String
            Get
                Return ResourceManager.GetString("str294")
            End Get
        End Property

        Friend Shared ReadOnly Property str296() As String
            Get
                Return ResourceManager.GetString("str296")
            End Get
        End Property

        Friend Shared ReadOnly Property Button_gradient() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Button_gradient"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property closebtn_2ndlevel() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("closebtn_2ndlevel"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property closebtn_2ndlevel1() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("closebtn_2ndlevel1"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property image_editor_paneltopbar() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("image_editor_paneltopbar"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property img_editor_crop() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("img_editor_crop"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property img_editor_crop_active() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("img_editor_crop_active"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property img_editor_fliphor() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("img_editor_fliphor"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property img_editor_fliphor_active() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("img_editor_fliphor_active"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property img_editor_flipver() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("img_editor_flipver"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property img_editor_flipver_active() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("img_editor_flipver_active"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property img_editor_help() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("img_editor_help"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property img_editor_help_active() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("img_editor_help_active"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property img_editor_redo() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("img_editor_redo"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property img_editor_redo_active() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("img_editor_redo_active"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property img_editor_rotateleft() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("img_editor_rotateleft"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property img_editor_rotateleft_active() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("img_editor_rotateleft_active"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property img_editor_rotateright() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("img_editor_rotateright"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property img_editor_rotateright_active() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("img_editor_rotateright_active"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property img_editor_size() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("img_editor_size"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property img_editor_size_active() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("img_editor_size_active"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property img_editor_undo() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("img_editor_undo"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property img_editor_undo_active() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("img_editor_undo_active"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property loader() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("loader"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property movetoleft_btn() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("movetoleft_btn"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property movetoright_btn() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("movetoright_btn"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property publish_screen_topbar() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("publish_screen_topbar"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property tooltip_icon() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tooltip_icon"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property Final_Button_gradient() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Final_Button_gradient"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend Shared ReadOnly Property pathfinder() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("pathfinder"), Global.System.Drawing.Bitmap)
            End Get
        End Property

    End Class

End Namespace
