' Accepts a URL only after an HTTP request to it gets a response, then sets DialogResult to OK so
' the caller can read the text box, while Cancel just closes the dialog.
Imports System.Net
Public Class frmHyperLink
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim URL As String = txtURL.Text.Trim
            ' The check makes a network request, so the OK click waits until that request succeeds
            ' or fails.
            If UrlIsValid(URL) Then
                DialogResult = Windows.Forms.DialogResult.OK

            Else
                MsgBox("Please enter valid URL", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Utils.GetString(101))
            End If
        Catch ex As Exception
            Utils.ErrLog(0, 0, ex.ToString, False, "btnOK_Click", "frmHyperLink")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub
    Public Function UrlIsValid(ByVal url As String) As Boolean
        Try
            If url.ToLower().StartsWith("www.") = True Then
                url = "http://" & url
            End If
            Dim HttpWResp As HttpWebResponse = Nothing
            Try
                Dim HttpWReq As HttpWebRequest
                HttpWReq = CType(WebRequest.Create(url), HttpWebRequest)
                HttpWResp = CType(HttpWReq.GetResponse(), HttpWebResponse)
                Return True
            Catch

                ' A malformed URL, an unreachable host or an error status thrown by GetResponse
                ' all return False here.
                Return False
            Finally
                ' This also runs after Return True, so a successful response is always closed.
                If (Not HttpWResp Is Nothing) Then
                    HttpWResp.Close()
                End If
            End Try
        Catch ex As Exception
            ' The function returns its default False after logging.
            Utils.ErrLog(0, 0, ex.ToString, False, "UrlIsValid", "frmHyperLink")
        End Try
    End Function
End Class
