Imports System.Threading
Imports System.Net
Imports System.Text.RegularExpressions
Imports System.Web

''' <summary>
''' Crawls a site from a start URL over HTTP, HTTPS or FTP, records every IFRAME or SCRIPT source
''' and every inline script found on its pages, and then writes these lists to an HTML report.
''' StartButton_Click checks the address, seeds urlQueue and launches worker delegates that run
''' CrawlThread. Each worker takes URLs under syncObject and hands them to CheckUrl. CheckUrl
''' fetches each page, sends tree and list updates to the UI thread through Invoke with AddNode and
''' AddResult, and queues links on the same host. When the last worker exits, FinishCrawl restores
''' the controls and builds the report. The menu handlers change crawl settings, save them in
''' My.Settings and refresh the menu check marks through SettingsMenuItem_Click.
''' </summary>
Public Class UrlCheckerForm
    ''' <summary>
    ''' Worker threads pass the three callbacks below to Invoke so that AddNode, AddResult and
    ''' FinishCrawl run on the UI thread; CrawlWorker is started with BeginInvoke, which runs
    ''' CrawlThread on a pool thread.
    ''' </summary>
    Private Delegate Sub CrawlWorker()
    Private Delegate Sub FinishCallback()
    Private Delegate Sub AddNodeCallback(ByVal url As String)
    Private Delegate Sub AddResultCallback(ByVal no As Integer, ByVal msg As String, ByVal url As String, ByVal marked As Boolean)
    ''' <summary>
    ''' URLs waiting to be fetched; workers read and change it only inside SyncLock syncObject, and
    ''' each start replaces it with a new queue.
    ''' </summary>
    Dim urlQueue As New Queue(Of String) ' キュー
    ''' <summary>
    ''' URLs a worker has already taken; with urlQueue it stops a link from being queued twice, and
    ''' AddNode uses its count as the number done.
    ''' </summary>
    Dim visitedQueue As New Queue(Of String) ' キュー(参照済)
    Dim syncObject As New Object ' 共有オブジェクト
    ''' <summary>
    ''' True while idle. Start sets it False; the stop button or the worker that finds nothing
    ''' pending sets it True, which makes every worker loop exit.
    ''' </summary>
    Dim searchDone As Boolean = True ' サーチ完了フラグ
    ''' <summary>
    ''' Number of live workers, changed only through Interlocked so that the last one out knows it
    ''' must call FinishCrawl.
    ''' </summary>
    Dim threadCount As Integer = 0 ' マルチスレッド用カウンタ
    Dim startHost As String = "" ' チェック開始ドメイン
    ''' <summary>
    ''' URLs taken from the queue whose check has not finished; the crawl ends only when this is
    ''' zero and the queue is empty, because a page still in flight may add links.
    ''' </summary>
    Dim checkingCount As Integer = 0 ' アドレスチェック中カウンタ
    Dim doNotFollowUpperDir As Boolean = My.Settings.DoNotFollowUpperDir ' ディレクトリ捜査対象
    ''' <summary>
    ''' The start URL from "://" up to its last "/", set by StartButton_Click; when
    ''' doNotFollowUpperDir is on, only links containing it are queued.
    ''' </summary>
    Dim targetDirectory As String = "" ' 捜査対象ディレクトリ
    ''' <summary>
    ''' Links that match this are not queued; SetDoNotFollowUrl rebuilds it from the saved pattern
    ''' on load.
    ''' </summary>
    Dim doNotFollowRegex As Regex = New Regex("!!doNotFollow!!", RegexOptions.Compiled) ' 捜査対象外ディレクトリ
    Dim intervalSec As Integer = My.Settings.IntervalSec ' 捜査のインターバル
    Dim doNotFollowPattern As String = "" ' 捜査対象外正規表現
    ''' <summary>
    ''' Maps "kind&lt;Tab&gt;text" to the ListViewItem already showing it, so a repeated finding
    ''' raises a count instead of adding a row; it is used only on the UI thread.
    ''' </summary>
    Dim linkTable As New Hashtable ' リンク先URL一覧格納
    ''' <summary>
    ''' Captures the src value of an IFRAME or SCRIPT tag up to the first space or "&gt;", quotes
    ''' included; CheckUrl strips the quotes.
    ''' </summary>
    Dim srcRegex As New Regex("<(?:script|iframe)[^>]*src=([^> \r\n]+)", RegexOptions.IgnoreCase Or RegexOptions.Singleline Or RegexOptions.Compiled) ' IFRAME/SCRIPTのsrc
    ''' <summary>
    ''' Group 1 is the inline script text. Group 2 is filled only when the closing tag is followed
    ''' by line breaks and an HTML comment of exactly 32 hex digits, and such a match marks the row.
    ''' </summary>
    Dim scriptRegex As New Regex("<script[^>]*>(.*?)</script[^>]*>([\r\n]+<!--[a-f0-9]{32,32}-->)?", RegexOptions.IgnoreCase Or RegexOptions.Singleline Or RegexOptions.Compiled) ' <script></script>
    ''' <summary>
    ''' The lookbehind needs a non-alphanumeric character before the attribute name, so a name such
    ''' as xsrc= is not read as src=.
    ''' </summary>
    Dim linkRegex As New Regex("(?<=[^a-z0-9])(?:src|href|action)=([^> \r\n]+)", RegexOptions.IgnoreCase Or RegexOptions.Singleline Or RegexOptions.Compiled)
    Dim jsRegex As New Regex("\.js$", RegexOptions.IgnoreCase Or RegexOptions.Compiled) ' *.js
    ''' <summary>
    ''' Has the same closing-tag-plus-32-hex-comment shape as group 2 of scriptRegex;
    ''' HighlightDangerousScripts uses it for its second pass.
    ''' </summary>
    Dim scriptTailRegex As New Regex("</script>[\r\n]+<!--[a-f0-9]{32,32}-->", RegexOptions.IgnoreCase Or RegexOptions.Singleline Or RegexOptions.Compiled) ' </script> <!--ランダム文字列32-->
    Dim dangerKeyword As String = My.Settings.DangerKeyword ' 危険キーワード正規表現保存
    ''' <summary>
    ''' Built from the saved keyword; DangerPatternMenuItem_Click replaces it only after a new
    ''' pattern compiles.
    ''' </summary>
    Dim dangerRegex As Regex = New Regex(dangerKeyword, RegexOptions.IgnoreCase Or RegexOptions.Singleline Or RegexOptions.Compiled) ' 危険キーワード正規表現
    ''' <summary>
    ''' The same button starts and stops. While a crawl runs, a click only sets searchDone and
    ''' disables the button until FinishCrawl enables it again.
    ''' </summary>
    Private Sub StartButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartButton.Click
        If Me.searchDone = False Then ' 中止処理中
            Me.StartButton.Enabled = False ' 中止処理が長引いたときのためにボタンを再度押せないようにする。
            Me.searchDone = True ' サーチ完了フラグON
            Exit Sub
        End If
        If InStr(Me.UrlTextBox.Text, "://") <= 0 Then Me.UrlTextBox.Text = "http://" + Me.UrlTextBox.Text
        Me.UrlTextBox.Text = Replace(Me.UrlTextBox.Text, "●", ".")
        Dim startUri As Uri ' 起点URL
        Try
            startUri = New Uri(Me.UrlTextBox.Text) ' 起点URL
            ' A Uri that fails to parse, has no host or uses any other scheme falls to the Catch,
            ' shows a message and aborts.
            If startUri.Host = "" Then Throw New Exception
            If startUri.Scheme <> "http" AndAlso startUri.Scheme <> "https" AndAlso startUri.Scheme <> "ftp" Then Throw New Exception
            Me.startHost = startUri.Host
            ' Example: for a start URL ending in /a/b/page.html, the lazy group stops at the last
            ' slash and gives "://host/a/b/"; the group cannot contain "?" or ";".
            Me.targetDirectory = Regex.Match(Me.UrlTextBox.Text, "(://[^\?;]+?)[^/]*$").Groups(1).Value
        Catch ex As Exception
            MsgBox("URLの指定が正しくありません。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
            Me.UrlTextBox.Focus()
            Exit Sub
        End Try
        ' The requests below must succeed before any state is reset. An error shows the exception
        ' message, aborts, and leaves the previous results on screen.
        Try ' 起点がFTPの場合はディレクトリの最後に"/"を補う
            ' A successful LIST shows that the start URL is a directory, so a single trailing
            ' slash is forced; CheckUrl chooses between LIST and RETR only by that slash.
            If InStr(Me.UrlTextBox.Text, "ftp://") Then
                Dim request As FtpWebRequest = WebRequest.Create(Me.UrlTextBox.Text)
                request.UseBinary = False
                request.UsePassive = False
                request.KeepAlive = False
                request.Method = "LIST"
                Dim response As FtpWebResponse = request.GetResponse
                response.Close()
                Me.UrlTextBox.Text = Me.UrlTextBox.Text.TrimEnd("/"c) + "/"
            Else
                Dim client As New WebClient
                client.Headers.Add("User-Agent: " + My.Settings.UserAgent)
                If My.Settings.Referer <> "" Then client.Headers.Add("Referer: " + My.Settings.Referer)
                ' The start page is downloaded once only to show it can be reached; the body is
                ' thrown away.
                client.DownloadString(Me.UrlTextBox.Text)
                Try
                    Dim httpWeb As New HttpWebDown
                    ' Requests a path made unique by the tick count. If the reply carries a
                    ' Location header, the user is warned that missing pages are redirected. Any
                    ' failure of this probe is ignored.
                    httpWeb.DownloadString(startUri.Scheme + "://" + startUri.Host + ":" + startUri.Port.ToString + "/GumblarCheck-notFound-" + Now.Ticks.ToString)
                    If httpWeb.ResponseHeaders.Item(HttpResponseHeader.Location) <> "" Then
                        MsgBox("404ページのリダイレクトを確認しました：" + vbCrLf + "転送先：" + httpWeb.ResponseHeaders.Item(HttpResponseHeader.Location), MsgBoxStyle.Exclamation, "リダイレクト")
                    End If
                Catch ex2 As Exception
                End Try
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
            Me.UrlTextBox.Focus()
            Exit Sub
        End Try
        Me.StartButton.Enabled = False ' ボタンを押せないようにする。（中止とスタートを兼用）
        Me.UrlTextBox.Enabled = False ' URL入力欄を操作できないようにする
        Me.SettingsMenuItem.Enabled = False ' 設定メニュー入力不可
        ' New collections are created rather than cleared, so every table starts empty for this
        ' run.
        Me.urlQueue = New Queue(Of String) : Me.visitedQueue = New Queue(Of String) ' キューをリセット
        Me.linkTable = New Hashtable ' リンク先の重複を除く
        Me.IframeListView.Items.Clear() ' リストビュー消す
        Me.ScriptListView.Items.Clear()
        Me.SiteTree.Nodes.Clear() ' ツリー消す
        My.Settings.URL = Me.UrlTextBox.Text ' URL保存
        My.Settings.Save()
        ' Only the start URL is seeded; the workers find the rest.
        Me.urlQueue.Enqueue(Me.UrlTextBox.Text) ' キューに起点URL入れる
        ' Must be cleared before the workers start, or each would see the flag set and exit at
        ' once.
        Me.searchDone = False ' サーチ開始フラグON
        ' Nine workers normally, or three when an interval is set, because then every fetch also
        ' sleeps intervalSec seconds.
        Dim workers As Integer = 9
        If Me.intervalSec > 0 Then workers = 3 ' 間隔をあけるなら同時スレッド数を減らす
        For i As Integer = 1 To workers
            ' No EndInvoke is called; each worker reports back only through Invoke calls on the
            ' form.
            Dim worker As CrawlWorker : worker = AddressOf Me.CrawlThread : worker.BeginInvoke(Nothing, Nothing) ' メインスレッド起動
        Next i
        Me.StartButton.Text = "中 止" : Me.StartButton.Enabled = True ' 中止ボタン可能にする
    End Sub
    ''' <summary>
    ''' Takes one URL at a time under the lock and moves it to visitedQueue before fetching, so
    ''' CheckUrl in other workers will not queue it again. When the queue is empty but pages are
    ''' still being checked, it sleeps 500 ms and tries again.
    ''' </summary>
    Private Sub CrawlThread()
        Dim url As String ' 開始URL

        Interlocked.Increment(Me.threadCount) ' マルチスレッド用カウンタ加算
        Try ' スレッド中エラーを拾って、途中で止まらないようにする。
            Do Until Me.searchDone
                url = "" ' 変数空ッポ
                SyncLock Me.syncObject
                    If Me.urlQueue.Count > 0 Then
                        url = Me.urlQueue.Dequeue ' キュー取り出し
                        Me.visitedQueue.Enqueue(url) ' キュー(参照済み)にエンキュー
                        Me.checkingCount += 1 ' チェック中加算
                    End If
                End SyncLock
                If url = "" Then ' キュー空ラなら待機
                    Thread.Sleep(500)
                Else ' キューあるならチェック開始
                    Me.CheckUrl(url) ' チェック
                    SyncLock Me.syncObject
                        Me.checkingCount -= 1 ' チェック中減算
                        ' Completion is decided after each check. With two workers busy, the first
                        ' to finish sees checkingCount 1 and the crawl goes on.
                        If Me.checkingCount <= 0 AndAlso Me.urlQueue.Count <= 0 Then Me.searchDone = True ' チェック中が0、かつキューに要素なし場合は完了。
                    End SyncLock
                End If
            Loop
        Catch ex As Exception
        End Try
        ' The last worker to leave, whether the crawl finished or was stopped, invokes FinishCrawl
        ' on the UI thread; the earlier workers just exit.
        If Interlocked.Decrement(Me.threadCount) <= 0 Then Me.Invoke(New FinishCallback(AddressOf Me.FinishCrawl)) ' 終了カウントが0ならスレッド完全停止とみなす。
    End Sub
    '終了
    Private Sub FinishCrawl()
        ' Runs on the UI thread once all workers have stopped. It sorts both lists by count,
        ' writes them as HTML tables to a fixed file in the TMP folder and opens that file with
        ' its default handler; any failure while building the report is ignored.
        Me.StartButton.Text = "チェック開始" : Me.StartButton.Enabled = True : Me.UrlTextBox.Enabled = True ' 中止ボタンをスタートボタンに戻す。
        Me.SettingsMenuItem.Enabled = True ' 設定メニュー使用可能
        Me.StatusLabel.Text = "チェックを終了しました。" ' 進行状況
        Me.ProgressBar.Value = 0 ' プログレスバー
        Me.IframeListView.Sort()
        Me.ScriptListView.Sort()
        Try
            ' The name is fixed, so each run overwrites the previous report.
            Dim fileName As String = Environ("TMP").TrimEnd("\"c) + "\GumblarChk-Result.html"
            Dim writerMain As New IO.StringWriter
            writerMain.Write("<html><body>" + Me.Text + "<p><hr>■IFRAME/SCRIPTのリンク先一覧<hr><table border=1><tr bgcolor=silver><th>検出数</th><th>リンク先URL</th><th>リンク元URL</th></tr>")
            For i As Integer = 0 To Me.IframeListView.Items.Count - 1 ' iframesのリンク先一覧
                Dim placeWriter As New IO.StringWriter
                ' Tag holds the source URLs separated by CRLF. They are HTML-encoded before
                ' splitting, and the empty piece after the final CRLF is skipped.
                For Each item As String In Split(HttpUtility.HtmlEncode(CType(Me.IframeListView.Items(i).Tag, String)), vbCrLf) ' 検出箇所
                    If item = "" Then Continue For
                    placeWriter.Write("<a href=""" + item + """ target=_blank>" + item + "</a><br>")
                Next
                writerMain.Write("<tr><td>" + Me.IframeListView.Items(i).Text + "</td><td>" + HttpUtility.HtmlEncode(Me.IframeListView.Items(i).SubItems(1).Text) + "</td><td>" + placeWriter.ToString + "</td></tr>")
            Next
            writerMain.Write("</table><p><hr>■SCRIPTコード一覧<hr><table border=1><tr bgcolor=silver><th>検出数</th><th>スクリプト</th><th>記述URL</th></tr>")
            For i As Integer = 0 To Me.ScriptListView.Items.Count - 1 ' スクリプト一覧
                Dim placeWriter As New IO.StringWriter
                For Each item As String In Split(HttpUtility.HtmlEncode(CType(Me.ScriptListView.Items(i).Tag, String)), vbCrLf) ' 検出箇所
                    If item = "" Then Continue For
                    placeWriter.Write("<a href=""" + item + """ target=_blank>" + item + "</a><br>")
                Next
                ' Rows that AddResult marked NavajoWhite get an orange count cell in the report.
                writerMain.Write("<tr><td" + IIf(Me.ScriptListView.Items(i).BackColor = Color.NavajoWhite, " bgcolor=orange", "") + ">" + Me.ScriptListView.Items(i).Text + "</td><td>" + HttpUtility.HtmlEncode(Me.ScriptListView.Items(i).SubItems(1).Text) + "</td><td>" + placeWriter.ToString + "</td></tr>")
            Next
            writerMain.Write("</table></body></html>")
            My.Computer.FileSystem.WriteAllText(fileName, writerMain.ToString, False)
            System.Diagnostics.Process.Start(fileName)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Runs on the UI thread for each fetched URL. It updates the status text and progress, then
    ''' adds the URL to SiteTree as a chain of nodes, one per path segment.
    ''' </summary>
    Private Sub AddNode(ByVal url As String)
        Me.StatusLabel.Text = url ' 現在のURLをステータスバーに表示
        Try
            Me.CountLabel.Text = Me.visitedQueue.Count.ToString + " / " + CType(Me.urlQueue.Count + Me.visitedQueue.Count, String) ' 状況
            ' Example: 3 visited and 1 queued shows "3 / 4" and sets the bar to 75.
            Me.ProgressBar.Value = CInt(Me.visitedQueue.Count / (Me.urlQueue.Count + Me.visitedQueue.Count) * 100) ' プログレスバー
        Catch ex As Exception
        End Try
        Try ' TreeViewに追加
            Dim keyName As String = "", node As Object = Me.SiteTree
            For Each item As String In Split(url.Replace("//", "／／"), "/") ' URL分解
                If item = "" Then Continue For
                keyName = keyName + "/" + item.Replace("／／", "//")
                ' Each key is the whole path down to its node, so handlers that drop the leading
                ' "/" with Mid(Name, 2) get the URL back.
                If node.Nodes.ContainsKey(keyName) = False Then node.Nodes.Add(keyName, item.Replace("／／", "//"))
                node = node.Nodes(keyName)
            Next
            Me.SiteTree.ExpandAll()
            ' DoEvents keeps the menus responsive while the workers keep invoking.
            Application.DoEvents() ' メニュー操作可能にする
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' no = 1 sends the finding to IframeListView and any other number to ScriptListView; the key
    ''' merges equal texts of the same kind across pages.
    ''' </summary>
    Private Sub AddResult(ByVal no As Integer, ByVal msg As String, ByVal url As String, ByVal marked As Boolean)
        Dim key As String = no.ToString + vbTab + msg
        Dim item As ListViewItem = Me.linkTable(key)
        If item Is Nothing Then ' 新規の検出
            item = CType(IIf(no = 1, Me.IframeListView, Me.ScriptListView), ListView).Items.Add("1") ' 検出数
            item.SubItems.Add(msg)
            item.Tag = url + vbCrLf ' 検出箇所
            Me.linkTable(key) = item
        Else ' 検出済み
            item.Text = (Val(item.Text) + 1).ToString
            ' Wrapping both sides in CRLF matches whole lines only. With Tag "p1<CRLF>p2<CRLF>",
            ' url p2 is found and not added again, while url p does not match p1.
            If InStr(vbCrLf + item.Tag, vbCrLf + url + vbCrLf) <= 0 Then item.Tag = item.Tag + url + vbCrLf
        End If
        ' A mark is never removed: once any occurrence is marked, the row stays highlighted.
        If marked Then item.BackColor = Color.NavajoWhite ' </script> <!--ランダム文字列32-->
    End Sub
    ''' <summary>
    ''' Fetches one URL and feeds the findings back. Every error, network failures included, is
    ''' swallowed so that the worker moves on; a URL whose fetch fails gets no tree node.
    ''' </summary>
    Private Sub CheckUrl(ByVal surl As String)
        Dim matched As Boolean
        Dim srcMatch As Match, scriptMatch As Match, linkMatch As Match
        Try
            ' The sleep comes before each fetch, in every worker.
            If Me.intervalSec > 0 Then Thread.Sleep(Me.intervalSec * 1000) ' インターバルあけるなら待つ
            Dim body As String = "" ' HTML解析用
            If Mid(surl, 1, 3) = "ftp" Then ' FTPの場合
                Dim request As FtpWebRequest = WebRequest.Create(surl)
                request.UseBinary = False
                request.UsePassive = False
                request.KeepAlive = False
                ' A trailing slash means a directory. Its listing is parsed and queued, and the
                ' method returns without any HTML scan.
                If Mid(surl, Len(surl), 1) = "/" Then ' ディレクトリの場合
                    request.Method = "LIST"
                    Dim response As FtpWebResponse = request.GetResponse
                    Dim reader As New IO.StreamReader(response.GetResponseStream)
                    Do
                        Dim lineRecord As String = reader.ReadLine ' ディレクトリリスト
                        If lineRecord Is Nothing Then Exit Do
                        Dim urlLine As Uri = Nothing
                        ' Listing lines that start with "d" are directories and get a trailing
                        ' slash, so they are listed in turn. The entry name is everything after
                        ' the last space in the line.
                        If Mid(lineRecord, 1, 1) = "d" Then ' ディレクトリの場合
                            urlLine = New Uri(surl + Mid(lineRecord, InStrRev(lineRecord, " ") + 1).TrimEnd("/"c).TrimEnd("\"c) + "/")
                        Else
                            urlLine = New Uri(surl + Mid(lineRecord, InStrRev(lineRecord, " ") + 1).TrimEnd("/"c).TrimEnd("\"c))
                        End If
                        SyncLock Me.syncObject
                            Dim entryUrl As String = urlLine.AbsoluteUri
                            If Me.urlQueue.Contains(entryUrl) = False AndAlso Me.visitedQueue.Contains(entryUrl) = False Then ' FTPディレクトリをチェック対象にする
                                ' InStr returns 0 when targetDirectory is absent, which fails this
                                ' test; with the option off, every entry passes.
                                If Me.doNotFollowUpperDir = False OrElse InStr(entryUrl, Me.targetDirectory) Then ' 初期アドレスより上のディレクトリはたどらない
                                    If Me.doNotFollowRegex.Match(entryUrl).Success = False Then ' 捜査対象外にマッチしない
                                        entryUrl = Regex.Replace(entryUrl, "//+", "/") ' 重複する"/"を正規化
                                        If entryUrl.Length < 500 Then Me.urlQueue.Enqueue(entryUrl.Replace(":/", "://")) ' ディレクトリリストをキューにエンキュー
                                    End If
                                End If
                            End If
                        End SyncLock
                    Loop
                    reader.Close() : response.Close()
                    Me.Invoke(New AddNodeCallback(AddressOf Me.AddNode), surl)
                    Return
                Else
                    ' Files are fetched as text with RETR and then scanned like a page.
                    request.Method = "RETR"
                    Dim response As FtpWebResponse = request.GetResponse
                    Dim reader As New IO.StreamReader(response.GetResponseStream)
                    body = reader.ReadToEnd
                    reader.Close() : response.Close()
                End If
            Else ' HTTPの場合
                Dim client As New WebClient
                client.Headers.Add("User-Agent: " + My.Settings.UserAgent)
                If My.Settings.Referer <> "" Then client.Headers.Add("Referer: " + My.Settings.Referer)
                body = client.DownloadString(surl)
            End If
            ' The node is added only after a successful fetch.
            Me.Invoke(New AddNodeCallback(AddressOf Me.AddNode), surl)
            srcMatch = Me.srcRegex.Match(body)
            Do While srcMatch.Success ' IFRAME/SCRIPT SRC=を調べる。
                Try
                    ' A relative src is resolved against the page URL once quotes and backticks
                    ' are trimmed. Only http and https results are recorded, and a parse error
                    ' skips just that match.
                    Dim baseUri As Uri = New Uri(surl) ' 基準となるURL
                    Dim src As String = srcMatch.Groups(1).Value.Trim(""""c).Trim("'"c) ' SRC
                    Dim srcUri As Uri = New Uri(baseUri, src.Trim("`"c)) ' SRCのURI
                    If srcUri.Scheme = "http" OrElse srcUri.Scheme = "https" Then ' HTTPまたはHTTPSならリンク先として登録
                        Me.Invoke(New AddResultCallback(AddressOf Me.AddResult), 1, srcUri.AbsoluteUri, surl, False) ' リンク先登録
                    End If
                Catch ex2 As Exception
                    ' 解析不能URL....
                End Try
                srcMatch = srcMatch.NextMatch()
            Loop
            matched = False
            scriptMatch = Me.scriptRegex.Match(body)
            Do While scriptMatch.Success ' SCRIPT
                matched = False
                ' matched is reset for every match, so only scripts followed by the 32-hex comment
                ' are marked.
                If scriptMatch.Groups(2).Value <> "" Then matched = True ' </script> <!--ランダム文字列32-->がある場合
                Me.Invoke(New AddResultCallback(AddressOf Me.AddResult), 2, scriptMatch.Groups(1).Value, surl, matched)
                scriptMatch = scriptMatch.NextMatch()
            Loop
            ' A URL ending in .js is recorded as a single script finding holding its whole body.
            If Me.jsRegex.Match(surl).Success = True Then Me.Invoke(New AddResultCallback(AddressOf Me.AddResult), 2, body, surl, False) ' JSの場合
            linkMatch = Me.linkRegex.Match(body)
            Do While linkMatch.Success ' SRC、HREF、ACTIONを調べる。
                Try
                    Dim baseUri As Uri = New Uri(surl) ' 基準となるURL
                    Dim src As String = linkMatch.Groups(1).Value.Trim(""""c).Trim("'"c) ' SRC
                    Dim srcUri As Uri = New Uri(baseUri, src.Trim("`"c)) ' SRCのURI
                    If srcUri.Scheme = "http" OrElse srcUri.Scheme = "https" Then ' HTTPまたはHTTPSなら
                        ' The host must equal the start host exactly, so a subdomain counts as a
                        ' different host. Links to other hosts are neither followed nor recorded
                        ' here.
                        If Me.startHost = srcUri.Host Then ' チェック域内のときキューに入れる
                            SyncLock Me.syncObject
                                Dim linkUrl As String = srcUri.AbsoluteUri
                                ' The fragment is cut, so page#a and page#b count as one URL.
                                If InStr(linkUrl, "#") Then linkUrl = Mid(linkUrl, 1, InStr(linkUrl, "#") - 1)
                                If Me.urlQueue.Contains(linkUrl) = False AndAlso Me.visitedQueue.Contains(linkUrl) = False Then ' チェック済み、キュー内に存在しないURLを
                                    If Me.doNotFollowUpperDir = False OrElse InStr(linkUrl, Me.targetDirectory) Then ' ディレクトリがチェック域の場合
                                        If Me.doNotFollowRegex.Match(linkUrl).Success = False Then ' 捜査対象外にマッチしない
                                            linkUrl = Regex.Replace(linkUrl, "//+", "/") ' 重複する"/"を正規化
                                            If linkUrl.Length < 500 Then Me.urlQueue.Enqueue(linkUrl.Replace(":/", "://")) ' キューにエンキュー
                                        End If
                                    End If
                                End If
                            End SyncLock
                        End If
                    End If
                Catch ex2 As Exception
                    ' 解析不能URL....
                End Try
                linkMatch = linkMatch.NextMatch()
            Loop
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Shows source in rtb and shades orange every dangerRegex match, then every scriptTailRegex
    ''' match, leaving the caret at the last match shaded. Because source is ByRef, the caller gets
    ''' the text back with line breaks normalized.
    ''' </summary>
    Public Sub HighlightDangerousScripts(ByRef rtb As RichTextBox, ByRef source As String)
        Try
            ' Each line break becomes a single CR, so it is one character in both the string and
            ' the box, and match indexes line up with selection positions.
            source = source.Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)
            rtb.Text = source
            rtb.SelectAll() : rtb.SelectionBackColor = rtb.BackColor ' 全選択して色クリア
            Dim posMin As Integer = 0
            ' Pass 1 uses dangerRegex and pass 2 uses scriptTailRegex.
            For i As Integer = 1 To 2 ' two loop
                Dim found As Match = CType(IIf(i = 1, Me.dangerRegex.Match(source), Me.scriptTailRegex.Match(source)), Match) ' 危険キーワード検索
                Do While found.Success
                    rtb.SelectionStart = found.Index : rtb.SelectionLength = found.Length : rtb.SelectionBackColor = Color.Orange : posMin = found.Index
                    found = found.NextMatch()
                Loop
            Next
            ' posMin holds the index of the last match shaded, or 0 when nothing matched.
            rtb.SelectionStart = posMin : rtb.SelectionLength = 0 : rtb.Focus()
        Catch ex As Exception
        End Try
    End Sub
    ' ファイル
    Private Sub OpenInBrowserItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenInBrowserItem.Click
        ' A node Name is "/" plus the URL (see AddNode), so Mid from 2 gives the URL passed to the
        ' shell.
        If Me.SiteTree.SelectedNode Is Nothing Then Exit Sub
        Try
            System.Diagnostics.Process.Start(Mid(Me.SiteTree.SelectedNode.Name, 2))
        Catch ex As Exception
        End Try
    End Sub
    Private Sub CopyUrlItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyUrlItem.Click
        If Me.SiteTree.SelectedNode Is Nothing Then Exit Sub
        Try
            System.Windows.Forms.Clipboard.Clear()
            System.Windows.Forms.Clipboard.SetText(Mid(Me.SiteTree.SelectedNode.Name, 2))
        Catch ex As Exception
        End Try
    End Sub
    Private Sub SiteTree_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SiteTree.DoubleClick
        Me.OpenInBrowserItem_Click(Nothing, Nothing)
    End Sub
    ' Formイベント
    Private Sub UrlCheckerForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.UrlTextBox.Text = My.Settings.URL
        Me.UrlTextBox.SelectionStart = InStr(Me.UrlTextBox.Text, "://") + 2 : Me.UrlTextBox.SelectionLength = Me.UrlTextBox.Text.Length
        ' Both lists sort by count, highest first.
        Me.IframeListView.ListViewItemSorter = New ListViewItemComparer() : Me.ScriptListView.ListViewItemSorter = New ListViewItemComparer()
        Me.Text = Me.Text + "(ver" + My.Application.Info.Version.Major.ToString + "." + Format(My.Application.Info.Version.Minor, "00") + ") by example-author"
        ' HiddenBrowser gets a document now, so AnalyzeScriptItem can later call Document.OpenNew
        ' on it.
        Me.HiddenBrowser.Navigate("about:blank")
        ' The argument is not Nothing, so the saved pattern is applied without prompting.
        Me.SetDoNotFollowUrl(My.Settings.DoNotFollowURL)
        Me.SettingsMenuItem_Click(Nothing, Nothing)
    End Sub
    ' リストビューをダブルクリック
    Private Sub IframeListView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles IframeListView.DoubleClick
        Me.DownloadAndShowItem_Click(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Shows the selected row's text under its column title, followed by the pages where it was
    ''' found.
    ''' </summary>
    Private Sub ListView_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles IframeListView.SelectedIndexChanged, ScriptListView.SelectedIndexChanged
        Dim view As System.Windows.Forms.ListView = sender
        If view.SelectedItems.Count <> 1 Then Exit Sub
        Me.DetailTextBox.Text = "■" + view.Columns.Item(1).Text + vbCrLf + view.SelectedItems.Item(0).SubItems(1).Text + vbCrLf + vbCrLf + "■検出箇所" + vbCrLf + view.SelectedItems.Item(0).Tag
        Me.DetailTextBox.SelectionStart = 0 : Me.DetailTextBox.Focus() ' リッチテキストボックスの先頭にカーソルを合わせる。
    End Sub

    ' リンク先全文表示
    Private Sub DownloadAndShowItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadAndShowItem.Click
        ' Opens the selected IFRAME target in DownloadForm and starts a fetch there.
        If Me.IframeListView.SelectedItems.Count <> 1 Then Exit Sub
        Try
            My.Forms.DownloadForm.Show() : My.Forms.DownloadForm.UrlTextBox.Text = Me.IframeListView.SelectedItems.Item(0).SubItems(1).Text : My.Forms.DownloadForm.Focus() : My.Forms.DownloadForm.StartButton_Click(Nothing, Nothing)
        Catch ex As Exception
        End Try
    End Sub
    ' 終了 
    Private Sub ExitMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitMenuItem.Click
        Me.Close()
    End Sub
    Private Sub NoUpperDirMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoUpperDirMenuItem.Click
        Me.NoUpperDirMenuItem.Checked = Not Me.NoUpperDirMenuItem.Checked
        ' Saved at once; CheckUrl reads doNotFollowUpperDir for every link it considers.
        Me.doNotFollowUpperDir = Me.NoUpperDirMenuItem.Checked : My.Settings.DoNotFollowUpperDir = Me.doNotFollowUpperDir : My.Settings.Save()
        Me.SettingsMenuItem_Click(Nothing, Nothing)
    End Sub
    ' 危険キーワード
    Private Sub DangerPatternMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DangerPatternMenuItem.Click
        Dim str As String
        ' An empty answer keeps the old pattern; an invalid pattern also keeps it and shows a
        ' message.
        str = InputBox("危険スクリプトを探すための正規表現を入れてください。", "正規表現の指定", Me.dangerKeyword)
        If str <> "" Then
            Try
                Me.dangerRegex = New Regex(str, RegexOptions.IgnoreCase Or RegexOptions.Singleline Or RegexOptions.Compiled) : Me.dangerKeyword = str : My.Settings.DangerKeyword = str : My.Settings.Save()
            Catch ex As Exception
                MsgBox("正規表現が誤っています。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
            End Try
        End If
    End Sub
    ' 捜査対象外URL
    Private Sub SetDoNotFollowUrl(ByVal input As Object)
        ' Nothing means prompt the user; any other value, as passed on load, is applied directly.
        ' An empty pattern installs "!!doNotFollow!!" and clears doNotFollowPattern, which
        ' unchecks the menu item.
        If input Is Nothing Then
            input = InputBox("たどらないURLを正規表現で指定してください。（例：「\.(pdf|doc|xls|jpg|png|gif)」）（空欄で解除）", "たどらないURL", Me.doNotFollowPattern)
            If input Is "" Then Exit Sub
        End If
        Try
            Me.doNotFollowRegex = New Regex(IIf(input = "", "!!doNotFollow!!", input), RegexOptions.IgnoreCase Or RegexOptions.Compiled) : Me.doNotFollowPattern = input : My.Settings.DoNotFollowURL = input : My.Settings.Save()
        Catch ex As Exception
            MsgBox("正規表現が誤っています。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "エラー")
        End Try
    End Sub
    Private Sub NoFollowUrlMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoFollowUrlMenuItem.Click
        Me.SetDoNotFollowUrl(Nothing)
        Me.SettingsMenuItem_Click(Nothing, Nothing)
    End Sub

    ' リンク先URLをコピー
    Private Sub CopyIframeUrlItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyIframeUrlItem.Click
        If Me.IframeListView.SelectedItems.Count <> 1 Then Exit Sub
        Try
            System.Windows.Forms.Clipboard.Clear()
            System.Windows.Forms.Clipboard.SetText(Me.IframeListView.SelectedItems.Item(0).SubItems(1).Text)
        Catch ex As Exception
        End Try
    End Sub

    ' スクリプト解析
    Private Sub AnalyzeScriptItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnalyzeScriptItem.Click
        ' Runs the selected script in HiddenBrowser. Dialog, window, output, appendChild and eval
        ' functions are replaced by wrappers that pass each call and its first five arguments to
        ' scriptingObject.trace, so the calls appear in DetailTextBox and the original functions
        ' do not run.
        If Me.ScriptListView.SelectedItems.Count <> 1 Then Exit Sub
        Me.ListView_SelectedIndexChanged(Me.ScriptListView, Nothing)
        Me.DetailTextBox.Text = vbCrLf + Me.DetailTextBox.Text
        ' The tick string differs on every run, and trace drops calls carrying any other tag, so
        ' output from an earlier script is not mixed in.
        Dim traceTag As String = Now.Ticks.ToString.Replace(".", "") ' TAG
        Me.DetailTextBox.Tag = traceTag
        ' OpenNew(True) replaces the current document with a new one.
        Me.HiddenBrowser.Document.OpenNew(True)
        Me.HiddenBrowser.ObjectForScripting = New scriptingObject
        ' HTML comment markers are removed from the script text before it is inserted, and
        ' window.onload() is called at the end to run any handler the script assigned.
        Me.HiddenBrowser.Document.Write( _
        "<html><body><script>" + _
            "window.alert=function(){window.external.trace('alert','" + traceTag + "',arguments[0],arguments[1],arguments[2],arguments[3],arguments[4]);return '';};" + _
            "window.confirm=function(){window.external.trace('confirm','" + traceTag + "',arguments[0],arguments[1],arguments[2],arguments[3],arguments[4]);return '';};" + _
            "window.prompt=function(){window.external.trace('prompt','" + traceTag + "',arguments[0],arguments[1],arguments[2],arguments[3],arguments[4]);return '';};" + _
            "window.open=function(){window.external.trace('window.open','" + traceTag + "',arguments[0],arguments[1],arguments[2],arguments[3],arguments[4]);return '';};" + _
            "window.close=function(){window.external.trace('window.close','" + traceTag + "',arguments[0],arguments[1],arguments[2],arguments[3],arguments[4]);return '';};" + _
            "document.open=function(){window.external.trace('document.open','" + traceTag + "',arguments[0],arguments[1],arguments[2],arguments[3],arguments[4]);return '';};" + _
            "document.close=function(){window.external.trace('document.close','" + traceTag + "',arguments[0],arguments[1],arguments[2],arguments[3],arguments[4]);return '';};" + _
            "document.write=function(){window.external.trace('document.write','" + traceTag + "',arguments[0],arguments[1],arguments[2],arguments[3],arguments[4]);return '';};" + _
            "document.writeln=function(){window.external.trace('document.writeln','" + traceTag + "',arguments[0],arguments[1],arguments[2],arguments[3],arguments[4]);return '';};" + _
            "document.body.appendChild=function(){window.external.trace('appendChild','" + traceTag + "',arguments[0].outerHTML,arguments[1],arguments[2],arguments[3],arguments[4]);return '';};" + _
            "document.documentElement.appendChild=function(){window.external.trace('appendChild','" + traceTag + "',arguments[0].outerHTML,arguments[1],arguments[2],arguments[3],arguments[4]);return '';};" + _
            "Object.prototype.eval=function(){window.external.trace('eval','" + traceTag + "',arguments[0],arguments[1],arguments[2],arguments[3],arguments[4]);return '';};" + _
            Me.ScriptListView.SelectedItems.Item(0).SubItems(1).Text.Replace("<!--", "").Replace("-->", "") + vbCrLf + "window.onload();" + _
        "</script></body></html>")
    End Sub
    Private Sub IntervalMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IntervalMenuItem.Click
        Dim str As String = InputBox("何秒の間隔をあけるか指定してください。（0秒で解除）", "インターバル(秒)の設定", Me.intervalSec.ToString)
        If str Is "" Then Exit Sub
        ' Val reads the leading number, so "5s" gives 5 and plain text gives 0, which turns the
        ' interval off; negative values are ignored.
        Dim seconds As Integer = CType(Val(Trim(str)), Integer)
        If seconds >= 0 Then
            Me.intervalSec = seconds : My.Settings.IntervalSec = seconds : My.Settings.Save()
        End If
        Me.SettingsMenuItem_Click(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Copies the interval, pattern and upper-directory state from the fields into the menu check
    ''' marks and the interval label. It is called after every setting change and on load.
    ''' </summary>
    Private Sub SettingsMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingsMenuItem.Click
        If Me.intervalSec > 0 Then
            Me.IntervalMenuItem.Checked = True
            Me.IntervalMenuItem.Text = "間隔をあけてゆっくりたどる(&I) [" & Me.intervalSec.ToString & "秒]"
        Else
            Me.IntervalMenuItem.Checked = False
            Me.IntervalMenuItem.Text = "間隔をあけてゆっくりたどる(&I)"
        End If
        If Me.doNotFollowPattern = "" Then
            Me.NoFollowUrlMenuItem.Checked = False
        Else
            Me.NoFollowUrlMenuItem.Checked = True
        End If
        If Me.doNotFollowUpperDir Then
            Me.NoUpperDirMenuItem.Checked = True
        Else
            Me.NoUpperDirMenuItem.Checked = False
        End If
    End Sub
    ' UserAgent
    Private Sub UserAgentMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserAgentMenuItem.Click
        Dim str As String = InputBox("User-Agent:ヘッダの値を指定してください。", "User-Agent:の設定", My.Settings.UserAgent)
        If str <> "" Then
            My.Settings.UserAgent = str : My.Settings.Save()
        End If
    End Sub
    ' reset
    Private Sub ResetSettingsItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetSettingsItem.Click
        ' Restores the defaults, saves them and ends the application at once with End.
        My.Settings.Reset() : My.Settings.Save() : End
    End Sub

    Private Sub DownloadMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadMenuItem.Click
        Try
            My.Forms.DownloadForm.Show() : My.Forms.DownloadForm.Focus()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OpenInDownloaderItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenInDownloaderItem.Click
        If Me.SiteTree.SelectedNode Is Nothing Then Exit Sub
        Try
            ' Same as OpenInBrowserItem_Click, but loads the node's URL into DownloadForm and
            ' starts its fetch.
            My.Forms.DownloadForm.Show() : My.Forms.DownloadForm.UrlTextBox.Text = Mid(Me.SiteTree.SelectedNode.Name, 2) : My.Forms.DownloadForm.Focus() : My.Forms.DownloadForm.StartButton_Click(Nothing, Nothing)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub RefererMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefererMenuItem.Click
        Dim str As String = InputBox("Referer:ヘッダの値を指定してください。", "Referer:の設定", My.Settings.Referer)
        If str IsNot "" Then
            My.Settings.Referer = str : My.Settings.Save()
        End If
    End Sub

    ''' <summary>
    ''' Sorts rows by their count text, highest first: for x = 5 and y = 3, Compare returns 3 - 5 =
    ''' -2, which puts x first.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements IComparer
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim itemX As ListViewItem = x
            Dim itemY As ListViewItem = y
            Return CInt(Val(itemY.Text) - Val(itemX.Text))
        End Function
    End Class

    ''' <summary>
    ''' ComVisible is needed for an instance to act as a WebBrowser ObjectForScripting, which script
    ''' reaches as window.external.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(True)> Public Class scriptingObject ' JavaScript
        Public Function trace(ByVal cmd, ByVal tag, ByVal a1, ByVal a2, ByVal a3, ByVal a4, ByVal a5)
            ' Calls whose tag differs from the current DetailTextBox.Tag are ignored.
            If My.Forms.UrlCheckerForm.DetailTextBox.Tag <> tag Then Return ""
            ' JavaScript arguments that are missing arrive as Nothing and become empty strings.
            If cmd Is Nothing Then cmd = ""
            If a1 Is Nothing Then a1 = ""
            If a2 Is Nothing Then a2 = ""
            If a3 Is Nothing Then a3 = ""
            If a4 Is Nothing Then a4 = ""
            If a5 Is Nothing Then a5 = ""
            ' The newest call goes on top as "[cmd] a1<Tab>a2…", with trailing tabs from empty
            ' arguments trimmed.
            My.Forms.UrlCheckerForm.DetailTextBox.Text = ("[" + cmd.ToString + "] " + a1.ToString + vbTab + a2.ToString + vbTab + a3.ToString + vbTab + a4.ToString + vbTab + a5.ToString()).TrimEnd(ControlChars.Tab) + vbCrLf + My.Forms.UrlCheckerForm.DetailTextBox.Text
            Return ""
        End Function
    End Class

End Class
