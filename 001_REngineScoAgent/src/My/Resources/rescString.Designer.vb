Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class rescString
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("REngineScoAgent.rescString", GetType(rescString).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property Aicc_Compliance() As String
            Get
                Return ResourceManager.GetString("Aicc_Compliance", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AICC_Publish() As String
            Get
                Return ResourceManager.GetString("AICC_Publish", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AICCPublish() As String
            Get
                Return ResourceManager.GetString("AICCPublish", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BlankFolder_ErrorMessage() As String
            Get
                Return ResourceManager.GetString("BlankFolder_ErrorMessage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BlankSharedObject_ErrorMessage() As String
            Get
                Return ResourceManager.GetString("BlankSharedObject_ErrorMessage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Everest() As String
            Get
                Return ResourceManager.GetString("Everest", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FileName_ErrorMessage() As String
            Get
                Return ResourceManager.GetString("FileName_ErrorMessage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Flash_Shared_Object_Tracking() As String
            Get
                Return ResourceManager.GetString("Flash_Shared_Object_Tracking", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HTML() As String
            Get
                Return ResourceManager.GetString("HTML", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property JavaScript_Tracking() As String
            Get
                Return ResourceManager.GetString("JavaScript_Tracking", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OverWrite_Message_PartI() As String
            Get
                Return ResourceManager.GetString("OverWrite_Message_PartI", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OverWrite_Message_PartII() As String
            Get
                Return ResourceManager.GetString("OverWrite_Message_PartII", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Publish_complete_message() As String
            Get
                Return ResourceManager.GetString("Publish_complete_message", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Scorm_2004_Compliance() As String
            Get
                Return ResourceManager.GetString("Scorm_2004_Compliance", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SCORM_AICC_Tracking_Notes() As String
            Get
                Return ResourceManager.GetString("SCORM_AICC_Tracking_Notes", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Scorm_Compliance() As String
            Get
                Return ResourceManager.GetString("Scorm_Compliance", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SCORM1_2_Publish() As String
            Get
                Return ResourceManager.GetString("SCORM1_2_Publish", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SCORM1_2Publish() As String
            Get
                Return ResourceManager.GetString("SCORM1_2Publish", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SCORM2004_Publish() As String
            Get
                Return ResourceManager.GetString("SCORM2004_Publish", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SCORM2004Publish() As String
            Get
                Return ResourceManager.GetString("SCORM2004Publish", resourceCulture)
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
        
        Friend Shared ReadOnly Property Tracking_Notes() As String
            Get
                Return ResourceManager.GetString("Tracking_Notes", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Tracking_SO_Publish() As String
            Get
                Return ResourceManager.GetString("Tracking_SO_Publish", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
