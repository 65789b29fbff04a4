' リダイレクトをたどらないWebClient（404ページの転送先をResponseHeadersに残す）
Public Class HttpWebDown
    Inherits System.Net.WebClient
    Protected Overrides Function GetWebRequest(ByVal address As Uri) As System.Net.WebRequest
        ' Only http or https addresses yield an HttpWebRequest, so an ftp address would make this
        ' conversion throw.
        Dim request As System.Net.HttpWebRequest = MyBase.GetWebRequest(address)
        request.AllowAutoRedirect = False
        Return request
    End Function
End Class
