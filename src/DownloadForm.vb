''' <summary>
''' Downloads the page at the entered URL with the configured User-Agent and optional Referer, then
''' passes the text to UrlCheckerForm, which shows it in SourceTextBox with danger keywords
''' highlighted.
''' </summary>
Public Class DownloadForm
    ' ダウンロードして表示
    Friend Sub StartButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartButton.Click
        If InStr(Me.UrlTextBox.Text, "://") <= 0 Then Me.UrlTextBox.Text = "http://" + Me.UrlTextBox.Text
        Try
            Dim client As New System.Net.WebClient
            client.Headers.Add("User-Agent: " + My.Settings.UserAgent)
            If My.Settings.Referer <> "" Then client.Headers.Add("Referer: " + My.Settings.Referer)
            My.Forms.UrlCheckerForm.HighlightDangerousScripts(Me.SourceTextBox, client.DownloadString(Me.UrlTextBox.Text)) ' 危険キーワードを色付けして表示
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
            Me.UrlTextBox.Focus()
        End Try
    End Sub
End Class
