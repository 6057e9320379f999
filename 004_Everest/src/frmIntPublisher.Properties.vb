' Holds the publisher form's settings state and its close behaviour. The WithEvents controls are
' the fields that event handlers attach to. The properties read and write fields of this same
' class, so other code sees the values set through them. Both close handlers shut this form first
' and then the shared publish form kept in GlobalVars.
#Region " Imports declaration "
Imports REverest

#End Region
Partial Public Class frmIntPublisher
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets methods bind to these controls' events with a Handles clause.
    ''' </summary>
    Public WithEvents txtSendtopathDisplay As System.Windows.Forms.TextBox
    Public WithEvents rbtSharedObject As System.Windows.Forms.RadioButton
    Public WithEvents lnklbSettings0 As System.Windows.Forms.LinkLabel '05072013
    Public WithEvents lnklbMoodle As System.Windows.Forms.LinkLabel '21062013
    Public WithEvents pnlTracking As System.Windows.Forms.Panel '23072013
    Public WithEvents txtSharedObjName As System.Windows.Forms.TextBox '25092012
    Public WithEvents lblShredObjName As System.Windows.Forms.Label '25092012
    Public WithEvents lblPublishLocation As System.Windows.Forms.Label 'SCO 1238, 12/09/09
    Public WithEvents btnSelectSedtopath As System.Windows.Forms.PictureBox
    Public WithEvents lnklbSettings1 As System.Windows.Forms.LinkLabel '23/06/13
    Public WithEvents picTrackingTip As System.Windows.Forms.PictureBox '02072013
    Public WithEvents lblTackingData As System.Windows.Forms.Label '02072013
    Public WithEvents lblTrackingTitle As System.Windows.Forms.Label '02072013
    Public WithEvents lnklbClickHere As System.Windows.Forms.LinkLabel '01082013

#Region " Publisher settings "
    '[10 may 2012][Code moved here from Form1 which was earlier part of the same class]
#Region "Global Data"

#Region " Load  "


#End Region

#Region "Properties"

    ''' <summary>
    ''' Backed by _SettingFlag, not by a field named after the property. It stores any value without
    ''' checking it.
    ''' </summary>
    Public Property IsSendToPathOptionSelected() As Boolean
        Get
            Return Me._SettingFlag
        End Get
        Set(ByVal value As Boolean)
            Me._SettingFlag = value
        End Set
    End Property
    ''' <summary>
    ''' Height and width are kept as strings here, unlike the Integer size properties below. Callers
    ''' must convert them before doing arithmetic.
    ''' </summary>
    Public Property ViewHeight() As String
        Get
            Return Me._ViewHeight
        End Get
        Set(ByVal value As String)
            Me._ViewHeight = value
        End Set
    End Property
    Public Property ViewWidth() As String
        Get
            Return Me._ViewWidth
        End Get
        Set(ByVal value As String)
            Me._ViewWidth = value
        End Set
    End Property

    ''' <summary>
    ''' These Integer sizes are stored as given. Nothing here clamps or checks them against each
    ''' other.
    ''' </summary>
    Public Property MaxHeight() As Integer
        Get
            Return Me._MaxHeight
        End Get
        Set(ByVal value As Integer)
            Me._MaxHeight = value
        End Set
    End Property
    Public Property MaxWidth() As Integer
        Get
            Return Me._MaxWidth
        End Get
        Set(ByVal value As Integer)
            Me._MaxWidth = value
        End Set
    End Property
    Public Property swfWidth() As Integer
        Get
            Return Me._swfWidth
        End Get
        Set(ByVal value As Integer)
            Me._swfWidth = value
        End Set
    End Property
    Public Property swfHeight() As Integer
        Get
            Return Me._swfHeight
        End Get
        Set(ByVal value As Integer)
            Me._swfHeight = value
        End Set
    End Property
    ''' <summary>
    ''' This is a plain flag. Nothing in this class sets it when a setting changes, so whoever edits
    ''' a setting must raise it.
    ''' </summary>
    Public Property SettingsChanged() As Boolean
        Get
            Return Me._SettingsChanged
        End Get
        Set(ByVal value As Boolean)
            Me._SettingsChanged = value
        End Set
    End Property

#End Region

#End Region


    ''' <summary>
    ''' Closes this form, then the shared publish form if one exists. Any exception from closing
    ''' that form is discarded, so the click always ends quietly.
    ''' </summary>
    Private Sub picCloseButtonFlash_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picCloseButtonFlash.Click
        Me.Close()

        If (Not (GlobalVars.frmPublishInst Is Nothing)) Then
            Try
                GlobalVars.frmPublishInst.Close()
            Catch ex As Exception

            End Try
        End If


    End Sub

    ''' <summary>
    ''' Cancel does the same as the close picture. A change to one handler should be made to both.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()

        If (Not (GlobalVars.frmPublishInst Is Nothing)) Then
            Try
                GlobalVars.frmPublishInst.Close()
            Catch ex As Exception

            End Try
        End If
    End Sub



#End Region


End Class
