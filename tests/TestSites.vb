<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' テスト用のWebサーバ（127.0.0.1）：Pagesのパスに答え、ほかは404かRedirectへの302
Friend Class TestSite
    Implements IDisposable
    ''' <summary>
    ''' Keys are absolute paths such as "/dir/index.html", and each value is served as a UTF-8 body;
    ''' tests fill this before starting a check.
    ''' </summary>
    Friend ReadOnly Pages As New Dictionary(Of String, String)
    Friend ReadOnly Requests As New List(Of String) ' "パス User-Agent Referer"
    ''' <summary>
    ''' Nothing keeps unknown paths at 404; once set, they get a 302 to this URL instead.
    ''' </summary>
    Friend Redirect As String
    Friend ReadOnly Root As String = "http://127.0.0.1:" & FreePort()
    Private ReadOnly listener As New HttpListener

    Sub New()
        listener.Prefixes.Add(Root & "/")
        listener.Start()
        ' Starts the accept loop, which each Serve call keeps going by re-arming it.
        listener.BeginGetContext(AddressOf Serve, Nothing)
    End Sub

    Private Sub Serve(ByVal result As IAsyncResult)
        Dim context As HttpListenerContext
        Try
            ' Once Dispose closes the listener, EndGetContext throws, and returning here ends the
            ' loop.
            context = listener.EndGetContext(result)
        Catch ex As Exception
            Return
        End Try
        ' Re-arming before the response is written lets the next request be accepted meanwhile.
        listener.BeginGetContext(AddressOf Serve, Nothing)
        Dim request = context.Request, response = context.Response, body As String = Nothing
        ' Serve runs on pool threads, so concurrent requests add entries under this lock.
        SyncLock Requests
            ' A missing Referer concatenates as empty, so an entry looks like "/up.html
            ' TestAgent/1 ".
            Requests.Add(request.Url.AbsolutePath & " " & request.UserAgent & " " & request.Headers("Referer"))
        End SyncLock
        ' The lookup uses AbsolutePath, so a query string does not change which page is served.
        If Pages.TryGetValue(request.Url.AbsolutePath, body) Then
            Dim bytes = Text.Encoding.UTF8.GetBytes(body)
            response.OutputStream.Write(bytes, 0, bytes.Length)
        ElseIf Redirect IsNot Nothing Then
            response.Redirect(Redirect)
        Else
            response.StatusCode = 404
        End If
        ' Found pages keep the default status 200; Close sends the response.
        response.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        listener.Close()
    End Sub
End Class

' テスト用のFTPサーバ：Debianのpyftpdlibが一時フォルダを127.0.0.1で公開する
Friend Class TestFtp
    Implements IDisposable
    Friend ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, Path.GetRandomFileName)).FullName
    Private ReadOnly port As Integer = FreePort()
    Friend ReadOnly Root As String = "ftp://127.0.0.1:" & port & "/"
    ''' <summary>
    ''' Field initializers run in declaration order, so Folder and port already exist when the
    ''' server process starts.
    ''' </summary>
    Private ReadOnly server As Process = Process.Start("/usr/bin/python3", "-m pyftpdlib -i 127.0.0.1 -p " & port & " -d " & Folder)

    Sub New()
        ' Polls up to 100 times at 100 ms, about 10 seconds, until a TCP connect succeeds; if none
        ' does, construction still completes.
        For i As Integer = 1 To 100
            Try
                Using client As New Sockets.TcpClient("127.0.0.1", port)
                End Using
                Exit For
            Catch ex As Sockets.SocketException
                Thread.Sleep(100)
            End Try
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The process is stopped before the folder it serves is deleted.
        server.Kill()
        Directory.Delete(Folder, True)
    End Sub
End Class

Friend Module TestHelpers
    Function FreePort() As Integer
        ' Port 0 lets the OS pick an unused port, and stopping the probe frees it for the test
        ' server.
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        FreePort = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
    End Function

    ' URLを入れてチェック開始を押し、チェックが終わるまでメッセージを処理する
    Sub Check(ByVal form As UrlCheckerForm, ByVal url As String)
        form.UrlTextBox.Text = url
        form.StartButton.PerformClick()
        Dim limit As Date = Now.AddSeconds(60)
        ' The loop ends when the button caption returns or after 60 seconds; the 10 ms sleep keeps
        ' it from spinning.
        Do Until form.StartButton.Text = "チェック開始" OrElse Now > limit
            Application.DoEvents() : Thread.Sleep(10)
        Loop
        Assert.Equal("チェック開始", form.StartButton.Text) ' チェックが終わった
    End Sub

    ' actionが開くダイアログ（MsgBox、InputBox）に answer で答え、その見出しを返す
    Function Answer(ByVal answerText As String, ByVal action As Action) As List(Of String)
        Dim captions As New List(Of String)
        ' A Forms timer ticks on the UI thread whenever messages are pumped, including inside a
        ' dialog's modal loop, so it fires while action is blocked.
        Using timer As New Windows.Forms.Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       ' ToList takes a snapshot because answering closes forms
                                       ' and changes OpenForms.
                                       For Each dialog In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToList
                                           captions.Add(dialog.Text)
                                           For Each box In dialog.Controls.OfType(Of TextBox) : box.Text = answerText : Next
                                           dialog.DialogResult = DialogResult.OK
                                       Next
                                   End Sub
            timer.Start()
            ' Runs synchronously; the timer is disposed afterwards, so later dialogs go
            ' unanswered.
            action()
        End Using
        ' Captions come in the order seen, and an empty list means no dialog opened.
        Return captions
    End Function
End Module
