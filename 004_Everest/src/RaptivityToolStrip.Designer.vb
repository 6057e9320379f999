Option Strict On
Option Explicit On


<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0")> _
Friend Class RaptivityToolStrip

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Private Shared resourceCulture As Global.System.Globalization.CultureInfo

    Friend Sub New()
    End Sub

    '<summary>
    '  Returns the cached ResourceManager instance used by this class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Everest.RaptivityToolStrip", GetType(RaptivityToolStrip).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property

    '<summary>
    '  Overrides the current thread's CurrentUICulture property for all
    '  resource lookups using this strongly typed resource class.
    '</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(ByVal value As Global.System.Globalization.CultureInfo)
            resourceCulture = value
        End Set
    End Property

    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend Shared ReadOnly Property new_top_active() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("new_top_active", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    Friend Shared ReadOnly Property NewToolTip() As String
        Get
            Return ResourceManager.GetString("NewToolTip", resourceCulture)
        End Get
    End Property

    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend Shared ReadOnly Property TS_glossary_builder() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TS_glossary_builder", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend Shared ReadOnly Property TS_help() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TS_help", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend Shared ReadOnly Property TS_new() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TS_new", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend Shared ReadOnly Property TS_New_file() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TS_New_file", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend Shared ReadOnly Property TS_open() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TS_open", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend Shared ReadOnly Property TS_Open_file() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TS_Open_file", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend Shared ReadOnly Property TS_Publish() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TS_Publish", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend Shared ReadOnly Property TS_QuestionBank_editor() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TS_QuestionBank_editor", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend Shared ReadOnly Property TS_redo() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TS_redo", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend Shared ReadOnly Property TS_Save() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TS_Save", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend Shared ReadOnly Property TS_saveas() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TS_saveas", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend Shared ReadOnly Property TS_saveasexample() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TS_saveasexample", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend Shared ReadOnly Property TS_setattributes() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TS_setattributes", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend Shared ReadOnly Property Ts_setting() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Ts_setting", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend Shared ReadOnly Property TS_spellcheck() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TS_spellcheck", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend Shared ReadOnly Property TS_undo() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TS_undo", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend Shared ReadOnly Property TS_upgrade() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TS_upgrade", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend Shared ReadOnly Property TS_view() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TS_view", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property

    '<summary>
    '  Looks up a localized resource of type System.Drawing.Bitmap.
    '</summary>
    Friend Shared ReadOnly Property TS_writetosupport() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TS_writetosupport", resourceCulture)
            Return CType(obj, System.Drawing.Bitmap)
        End Get
    End Property
End Class
