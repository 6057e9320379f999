Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "8.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property
    End Class
End Namespace

Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Class rescString
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("REnginePublisher.rescString", GetType(rescString).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property AICC_Publish() As String
            Get
                Return ResourceManager.GetString("AICC_Publish", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ApplicationName() As String
            Get
                Return ResourceManager.GetString("ApplicationName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HTML() As String
            Get
                Return ResourceManager.GetString("HTML", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HTML5BackwordCheck() As String
            Get
                Return ResourceManager.GetString("HTML5BackwordCheck", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property INTERACTION_NODE() As String
            Get
                Return ResourceManager.GetString("INTERACTION_NODE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MFO_Publish() As String
            Get
                Return ResourceManager.GetString("MFO_Publish", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NFR_Publish_Onload() As String
            Get
                Return ResourceManager.GetString("NFR_Publish_Onload", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SCORM1_2_Publish() As String
            Get
                Return ResourceManager.GetString("SCORM1_2_Publish", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SCORM2004_Publish() As String
            Get
                Return ResourceManager.GetString("SCORM2004_Publish", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SFO_Publish() As String
            Get
                Return ResourceManager.GetString("SFO_Publish", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SFOError() As String
            Get
                Return ResourceManager.GetString("SFOError", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Shared_Object_Tracking() As String
            Get
                Return ResourceManager.GetString("Shared_Object_Tracking", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Tracking_HTML() As String
            Get
                Return ResourceManager.GetString("Tracking_HTML", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Tracking_HTML_Publish() As String
            Get
                Return ResourceManager.GetString("Tracking_HTML_Publish", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Tracking_SO_Publish() As String
            Get
                Return ResourceManager.GetString("Tracking_SO_Publish", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
