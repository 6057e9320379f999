''' <summary>
''' Shows a license-expiry notice whose text depends on the extended-days count of the license's
''' essential pack. The constructor reads that count, shows either an expired message or an
''' about-to-expire message with the number of days, and moves the support labels into place. After
''' construction, StartTimerToHideScreen can start a timer that hides the form after 30 seconds. The
''' close picture hides the form at once. The link label opens a web page, and any failure to do so
''' is ignored.
''' </summary>
Public Class ExpiryNotification
    Private _licenseObj As REnginePermitManager.REnginePermitManager.License
    Private _timer As System.Timers.Timer
    Private _extendedDays As Integer = 0

    ''' <summary>
    ''' The property is typed Object, and the setter converts the value with CInt. A value of "12"
    ''' is stored as 12, and a value that cannot be converted throws InvalidCastException.
    ''' </summary>
    Public Property ExtendedDays() As Object
        Get
            Return _extendedDays
        End Get
        Set(ByVal value As Object)
            _extendedDays = CInt(value)
        End Set
    End Property

    Private Sub picClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picClose.Click
        ' Hide keeps the form instance alive, so the caller can show it again later.
        Me.Hide()
    End Sub
#Region "Sub-New"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Handle New
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Sub New()
        Dim expindex As Integer = 0
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Try
            'showing the Close Image
            picClose.BringToFront()
            'setting fonts
            lblContactSupport.Font = New Font("Arial", 10)
            lblcontactSupport1.Font = New Font("Arial", 10)
            lnlRapSite.Font = New Font("Arial", 10)

            _licenseObj = GetSingletonLicenseObject()
            ' The index returned here picks the pack in PackList whose ExtendedDays decides which
            ' message is shown.
            expindex = _licenseObj.GetEssentialPackIndex()
            _extendedDays = _licenseObj.PackList(expindex).ExtendedDays
            ' Zero or a negative count counts as expired. For example, 0 shows the expired text,
            ' while 5 shows the about-to-expire text followed by " 5 day(s).".
            If _extendedDays <= 0 Then
                lblNotifyText.Text = GetString("ExpiryNotificationExpired")
                ' In the expired case, the first support label is hidden and the renew label and
                ' link are moved up into its row.
                lblContactSupport.Visible = False
                lblcontactSupport1.Top = lblContactSupport.Top
                lblcontactSupport1.Left = 80
                lnlRapSite.Top = lblContactSupport.Top
                lnlRapSite.Left = 9
            Else
                'Setting Notify Text for Trial Version
                lblNotifyText.Text = GetString("AboutToExpire") & " " & _licenseObj.PackList(expindex).ExtendedDays & " day(s)."
                lblContactSupport.Visible = True
                lblContactSupport.Text = GetString("AboutToExpire1")
            End If
            ' Both branches get the same renew text.
            lblcontactSupport1.Text = GetString("ExpiryRenew")
            'showing the Close Image
            picClose.Image = My.Resources.rescString.NotifyClose
            picNotifyIcon.Image = My.Resources.rescString.NotifyAlertIcon
        Catch ex As Exception
            ' Any failure, such as in the license lookup, is logged, and the form keeps whatever
            ' the designer and the earlier steps had set.
            LogException(ex, "ExpiryNotification:New")
        End Try
    End Sub
#End Region

#Region "StartTimer"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Handle StartTimerToHideScreen
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------

    Public Sub StartTimerToHideScreen()
        Try
            'Time with Interval of 30/secs
            _timer = New System.Timers.Timer(30000)

            'Associate a HideNotificationScreen event with Timer
            AddHandler _timer.Elapsed, AddressOf HideNotificationScreen
            _timer.Enabled = True
        Catch ex As Exception
            LogException(ex, "StartTimerToHideScreen")
        End Try
    End Sub

#End Region

#Region "Hide Notify Screen "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Handle HideNotificationScreen
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Sub HideNotificationScreen(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
        Try
            'Closing Timer
            Me.Hide()
            ' Disabling the timer stops any further Elapsed events, so the hide happens only once
            ' for each started timer.
            _timer.Enabled = False
        Catch ex As Exception

        End Try
    End Sub

#End Region

    Private Sub lnlRapSite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lnlRapSite.Click
        Try
            ' The page is opened through the shell's default handler, and exceptions are
            ' swallowed.
            System.Diagnostics.Process.Start("http://www.product-store.example/store")
        Catch ex As Exception

        End Try
    End Sub


End Class
