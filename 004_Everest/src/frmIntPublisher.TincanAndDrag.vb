' Lets the user pick the rbtTincan publishing option and drag the form by its title area. When
' rbtTincan is checked, the handler shows the send-to path controls and the help link, hides the
' shared-object fields, and copies the choice into ScormOptions(0). The link then opens a URL that
' depends on whether rbtTincan or rbtJavascript is checked. Dragging uses _xDifference,
' _yDifference and _mouseDown, which the MouseDown, MouseMove and MouseUp handlers share.
Partial Public Class frmIntPublisher
    Inherits System.Windows.Forms.Form

    Private Sub rbtTincan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtTincan.CheckedChanged
        Try
            If rbtTincan.Checked Then

                ' The tracking tip and data label change only when chkTracking is checked.
                ' Otherwise they keep whatever visibility they already had.
                If chkTracking.Checked Then
                    picTrackingTip.Visible = True
                    lblTrackingTitle.Visible = False
                    lblTackingData.Visible = True
                End If

                txtSendtopathDisplay.Visible = True
                lblPublishLocation.Visible = True
                btnSelectSedtopath.Visible = True
                lblShredObjName.Visible = False
                txtSharedObjName.Visible = False


                lnklbClickHere.Visible = True
                lnklbClickHere.Location = New Point(286, 90)
                lnklbClickHere.BringToFront()

                ' Any failure here is swallowed, for example when ScormOptions has no first item.
                ' This lets the tracking label text below still be set. The copy's handler is
                ' called directly with this handler's sender and event args.
                Try
                    ScormOptions(0).rbtTincan.Checked = True
                    ScormOptions(0).rbtTincan_CheckedChanged(sender, e)

                Catch ex As Exception
                End Try

                lblTackingData.Text = Utils.GetString("Tracking_Data_Tincan")
            End If
        Catch ex As Exception
            Utils.LogException(ex, "frmIntPublisher.rbtTincan_CheckedChanged")
        End Try
    End Sub

    Private Sub lnklbClickHere_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnklbClickHere.LinkClicked
        Try
            If rbtTincan.Checked Then
                ' If neither option is checked, clicking the link does nothing.
                System.Diagnostics.Process.Start(Utils.GetString("TinCanUrl"))
            ElseIf rbtJavascript.Checked Then
                System.Diagnostics.Process.Start(Utils.GetString("JavaScriptUrl"))
            End If
        Catch ex As Exception
            Utils.LogException(ex, "frmIntPublisher.lnklbClickHere_LinkClicked")
        End Try
    End Sub

    Private Sub frmIntPublisher_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseDown, pnlTitle.MouseDown, Me.MouseDown
        Try
            ' This stores the cursor's offset from the form's corner. For example, with the cursor
            ' at (500,300) and the form at (400,250), the offset is (100,50). Moving the cursor to
            ' (600,320) then places the form at (500,270).
            _xDifference = MousePosition.X - Location.X
            _yDifference = MousePosition.Y - Location.Y
            _mouseDown = True
        Catch ex As Exception
            Utils.LogException(ex, "frmIntPublisher.frmIntPublisher_MouseDown")
        End Try
    End Sub

    Private Sub frmIntPublisher_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseMove, pnlTitle.MouseMove, Me.MouseMove
        Try
            If _mouseDown Then
                Dim temp_point As New System.Drawing.Point(MousePosition.X - _xDifference, MousePosition.Y - _yDifference)
                Me.Location = temp_point
            End If
        Catch ex As Exception
            Utils.LogException(ex, "frmIntPublisher.frmIntPublisher_MouseMove")
        End Try
    End Sub

    Private Sub frmIntPublisher_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblTitle.MouseUp, pnlTitle.MouseUp, Me.MouseUp
        ' Clearing the flag stops MouseMove from moving the form.
        _mouseDown = False
    End Sub
End Class
