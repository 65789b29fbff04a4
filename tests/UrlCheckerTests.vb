''' <summary>
''' Drives the UrlChecker main form end to end against a local TestSite, or a TestFtp in one case,
''' checking its result lists, detail box, report file, dialogs and saved settings. Each test gets a
''' new class instance, so the constructor resets settings and a fresh site starts, while Dispose
''' closes every open form and stops the site. Form returns the My.Forms default instance, which is
''' recreated once closed, so tests do not share a window. Checks are awaited through Check and
''' dialogs answered through Answer.
''' </summary>
Public Class UrlCheckerTests
    Implements IDisposable
    Private ReadOnly site As New TestSite

    Sub New()
        ' Reset restores default settings, so values saved by one test, for example through the
        ' settings menus, do not carry into the next.
        UrlChecker.My.Settings.Reset()
    End Sub

    Private ReadOnly Property Form As UrlCheckerForm
        Get
            Return UrlChecker.My.Forms.UrlCheckerForm
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing a form removes it from OpenForms, so the loop walks a copy.
        For Each openForm In Application.OpenForms.Cast(Of Form).ToList
            openForm.Close()
        Next
        site.Dispose()
    End Sub

    <Fact> Sub StartRestoresLastUrlAndSettings()
        ' The settings are set before Show so that the form displays them when it opens.
        UrlChecker.My.Settings.URL = "http://example.test/dir/" : UrlChecker.My.Settings.IntervalSec = 2 : UrlChecker.My.Settings.DoNotFollowUpperDir = True
        Form.Show()
        Assert.Equal("http://example.test/dir/", Form.UrlTextBox.Text)
        Assert.EndsWith("(ver1.00) by example-author", Form.Text)
        Assert.True(Form.IntervalMenuItem.Checked)
        Assert.EndsWith("[2秒]", Form.IntervalMenuItem.Text)
        Assert.True(Form.NoUpperDirMenuItem.Checked)
        Assert.False(Form.NoFollowUrlMenuItem.Checked)
    End Sub

    <Fact> Sub CheckListsLinkTargetsAndScriptsOfTheSite()
        ' The index page holds a relative link, an off-site iframe, one inline script twice, an
        ' external script, a document.write call and an HTML comment.
        site.Pages("/dir/index.html") = "<a href=""page2.html"">2</a><iframe src=""http://localhost/evil.html""></iframe>" & vbLf &
            "<script>var shared=1;</script><script src='lib.js'></script><script>var shared=1;</script>" & vbLf &
            "<script>document.write('x')</script>" & vbLf & "<!--0123456789abcdef0123456789abcdef-->"
        site.Pages("/dir/page2.html") = "<script>var shared=1;</script><a href=""index.html#top"">1</a>"
        site.Pages("/dir/lib.js") = "eval('1')"
        Form.Show()
        ' The URL is given without a scheme and with its dots replaced by "●"; the next assertion
        ' expects the form to restore it to site.Root plus the path.
        Check(Form, site.Root.Replace("http://", "").Replace(".", "●") & "/dir/index.html")

        Assert.Equal(site.Root & "/dir/index.html", Form.UrlTextBox.Text)
        For Each page In {"index.html", "page2.html", "lib.js"}
            ' Tree node keys are "/" followed by the full URL, and Find searches every level.
            Assert.NotEmpty(Form.SiteTree.Nodes.Find("/" & site.Root & "/dir/" & page, True))
        Next
        ' ToDictionary throws on a duplicate key, so each link target must appear in exactly one
        ' row.
        Dim links = Form.IframeListView.Items.Cast(Of ListViewItem).ToDictionary(Function(i) i.SubItems(1).Text)
        ' The list holds the script src and iframe targets but not the a href to page2.html.
        Assert.Equal({site.Root & "/dir/lib.js", "http://localhost/evil.html"}, links.Keys.OrderBy(Function(k) k))
        Assert.Equal(site.Root & "/dir/index.html" & vbCrLf, links("http://localhost/evil.html").Tag)
        Dim scripts = Form.ScriptListView.Items.Cast(Of ListViewItem).ToList
        Assert.Equal("var shared=1;", scripts(0).SubItems(1).Text)
        ' "var shared=1;" occurs twice in index.html and once in page2.html, so the count reads
        ' "3", while Tag names each page once.
        Assert.Equal("3", scripts(0).Text)
        Assert.Equal(site.Root & "/dir/index.html" & vbCrLf & site.Root & "/dir/page2.html" & vbCrLf, scripts(0).Tag)
        ' document.write matches the default DangerKeyword checked in
        ' SettingsMenusSaveTheirValues, and its row is coloured NavajoWhite.
        Assert.Equal(Color.NavajoWhite, scripts.Single(Function(i) i.SubItems(1).Text = "document.write('x')").BackColor)
        ' The code of an external script file is listed with the .js URL as its place.
        Assert.Equal(site.Root & "/dir/lib.js" & vbCrLf, scripts.Single(Function(i) i.SubItems(1).Text = "eval('1')").Tag)

        ' The report is written to the TMP folder; quotes appear as &#39;, and a danger row's
        ' count cell is orange.
        Dim report = File.ReadAllText(Path.Combine(Environ("TMP"), "GumblarChk-Result.html"))
        Assert.Contains("<tr><td>3</td><td>var shared=1;</td>", report)
        Assert.Contains("<td bgcolor=orange>1</td><td>document.write(&#39;x&#39;)</td>", report)
    End Sub

    <Fact> Sub TraceWritesIntoTheMainWindowDetailBox()
        Form.Show()
        ' Tag "123" identifies the shown script; trace only writes when its second argument equals
        ' it.
        Form.DetailTextBox.Text = "script" : Form.DetailTextBox.Tag = "123"
        Dim tracer As New UrlCheckerForm.scriptingObject
        ' The id "999" does not match, so the text stays unchanged.
        tracer.trace("alert", "999", "other", Nothing, Nothing, Nothing, Nothing)
        Assert.Equal("script", Form.DetailTextBox.Text)
        tracer.trace("document.write", "123", "<iframe>", 2, Nothing, Nothing, Nothing)
        ' A matching call puts "[name] text", a tab and the number on a line above the existing
        ' text; removing CR lets either line ending pass.
        Assert.Equal("[document.write] <iframe>" & vbTab & "2" & vbLf & "script", Form.DetailTextBox.Text.Replace(vbCr, ""))
    End Sub

    <Fact> Sub InvalidUrlGivesTheErrorMessage()
        Form.Show()
        ' An unsupported scheme and an empty host each produce exactly one "エラー" dialog.
        Assert.Equal({"エラー"}, Answer("", Sub() Check(Form, "gopher://127.0.0.1/")))
        Assert.Equal({"エラー"}, Answer("", Sub() Check(Form, "http://")))
        Assert.Empty(site.Requests)
    End Sub

    <Fact> Sub CheckOfAnFtpSiteReadsEveryFile()
        Using ftp As New TestFtp
            Directory.CreateDirectory(Path.Combine(ftp.Folder, "sub"))
            File.WriteAllText(Path.Combine(ftp.Folder, "index.html"), "<iframe src=""http://localhost/evil.html""></iframe>")
            File.WriteAllText(Path.Combine(ftp.Folder, "sub", "page.html"), "<script>var inSub=1;</script>")
            Form.Show()
            ' The root is given without a trailing slash, which the form adds; sub/page.html is
            ' linked from no page, so it has to be found by reading the folders.
            Check(Form, ftp.Root.TrimEnd("/"c))
            Assert.Equal(ftp.Root, Form.UrlTextBox.Text)
            Assert.Equal(ftp.Root & "index.html" & vbCrLf, Form.IframeListView.Items.Cast(Of ListViewItem).Single(Function(i) i.SubItems(1).Text = "http://localhost/evil.html").Tag)
            Assert.Equal(ftp.Root & "sub/page.html" & vbCrLf, Form.ScriptListView.Items.Cast(Of ListViewItem).Single(Function(i) i.SubItems(1).Text = "var inSub=1;").Tag)
        End Using
    End Sub

    <Fact> Sub WarnsWhenTheNotFoundPageRedirects()
        site.Pages("/index.html") = ""
        Form.Show()
        ' index.html has no links, so a 404 for unknown paths passes without any dialog.
        Assert.Empty(Answer("", Sub() Check(Form, site.Root & "/index.html")))
        site.Redirect = "http://localhost/top.html"
        ' With unknown paths redirecting, the same check raises a "リダイレクト" warning.
        Assert.Equal({"リダイレクト"}, Answer("", Sub() Check(Form, site.Root & "/index.html")))
    End Sub

    <Fact> Sub SelectedRowShowsItsTextAndPlaces()
        site.Pages("/index.html") = "<script>var a=1;</script>"
        Form.Show()
        Check(Form, site.Root & "/index.html")
        ' Selecting a row fills DetailTextBox with a script section followed by a places section.
        Form.ScriptListView.Items(0).Selected = True
        Assert.Equal("■スクリプト" & vbLf & "var a=1;" & vbLf & vbLf & "■検出箇所" & vbLf & site.Root & "/index.html" & vbLf, Form.DetailTextBox.Text.Replace(vbCr, ""))
    End Sub

    <Fact> Sub CheckFollowsTheSettings()
        ' URLs matching "skip" and pages above /dir/ must not be requested, while page2.html must
        ' be requested with the configured User-Agent and Referer.
        UrlChecker.My.Settings.DoNotFollowURL = "skip" : UrlChecker.My.Settings.DoNotFollowUpperDir = True
        UrlChecker.My.Settings.UserAgent = "TestAgent/1" : UrlChecker.My.Settings.Referer = "http://ref.test/"
        site.Pages("/dir/index.html") = "<a href=""page2.html""></a><a href=""skip.html""></a><a href=""../up.html""></a>"
        For Each page In {"/dir/page2.html", "/dir/skip.html", "/up.html"}
            site.Pages(page) = ""
        Next
        Form.Show()
        Check(Form, site.Root & "/dir/index.html")
        Assert.Contains("/dir/page2.html TestAgent/1 http://ref.test/", site.Requests)
        Assert.DoesNotContain(site.Requests, Function(r) r.StartsWith("/dir/skip.html") OrElse r.StartsWith("/up.html"))
    End Sub

    <Fact> Sub SettingsMenusSaveTheirValues()
        Form.Show()
        ' "(" is not a valid regular expression, so the input prompt is followed by an error and
        ' the stored keyword stays at its default.
        Assert.Equal({"正規表現の指定", "エラー"}, Answer("(", Sub() Form.DangerPatternMenuItem.PerformClick()))
        ' Reload rereads the saved values and drops unsaved ones, so the assertion only passes if
        ' the menu saved the setting.
        UrlChecker.My.Settings.Reload()
        Assert.Equal("eval|unescape|fromCharCode|document\.write|iframe", UrlChecker.My.Settings.DangerKeyword)
        Answer("evil", Sub() Form.DangerPatternMenuItem.PerformClick())
        Answer("skip", Sub() Form.NoFollowUrlMenuItem.PerformClick())
        Answer("TestAgent/2", Sub() Form.UserAgentMenuItem.PerformClick())
        Answer("http://ref.test/", Sub() Form.RefererMenuItem.PerformClick())
        Answer("3", Sub() Form.IntervalMenuItem.PerformClick())
        ' This item toggles without a dialog, turning the default False into True.
        Form.NoUpperDirMenuItem.PerformClick()
        UrlChecker.My.Settings.Reload()
        Assert.Equal({"evil", "skip", "TestAgent/2", "http://ref.test/", "3", "True"},
                     {UrlChecker.My.Settings.DangerKeyword, UrlChecker.My.Settings.DoNotFollowURL, UrlChecker.My.Settings.UserAgent, UrlChecker.My.Settings.Referer, UrlChecker.My.Settings.IntervalSec.ToString, UrlChecker.My.Settings.DoNotFollowUpperDir.ToString})
        Assert.True(Form.NoFollowUrlMenuItem.Checked And Form.IntervalMenuItem.Checked And Form.NoUpperDirMenuItem.Checked)
    End Sub

    <Fact> Sub ExitClosesTheWindow()
        Form.Show()
        ' The reference is kept because after disposal Form would return a new instance.
        Dim window = Form
        window.ExitMenuItem.PerformClick()
        Assert.True(window.IsDisposed)
    End Sub

    <Fact> Sub TreeAndLinkTargetMenusOpenTheDownloadTool()
        site.Pages("/index.html") = "<iframe src=""frame.html""></iframe>"
        site.Pages("/frame.html") = "<script>unescape('%41')</script>"
        Form.Show()
        Check(Form, site.Root & "/index.html")
        ' The copy and open items act on the selected tree node.
        Form.SiteTree.SelectedNode = Form.SiteTree.Nodes.Find("/" & site.Root & "/index.html", True)(0)
        Form.CopyUrlItem.PerformClick()
        Assert.Equal(site.Root & "/index.html", Clipboard.GetText())
        Form.OpenInDownloaderItem.PerformClick()
        ' The downloader must show the served body unchanged.
        Assert.Equal(site.Pages("/index.html"), UrlChecker.My.Forms.DownloadForm.SourceTextBox.Text)
        ' The only row is the iframe target, resolved to an absolute URL.
        Form.IframeListView.Items(0).Selected = True
        Form.CopyIframeUrlItem.PerformClick()
        Assert.Equal(site.Root & "/frame.html", Clipboard.GetText())
        Form.DownloadAndShowItem.PerformClick()
        Assert.Equal(site.Pages("/frame.html"), UrlChecker.My.Forms.DownloadForm.SourceTextBox.Text)
    End Sub

    <Fact> Sub DownloadToolShowsThePageWithDangerHighlighted()
        UrlChecker.My.Settings.UserAgent = "TestAgent/1" : UrlChecker.My.Settings.Referer = "http://ref.test/"
        site.Pages("/p.html") = "<p>hello</p><script>eval(x)</script>"
        Form.Show()
        Form.DownloadMenuItem.PerformClick()
        Dim tool = UrlChecker.My.Forms.DownloadForm, box = tool.SourceTextBox
        tool.UrlTextBox.Text = site.Root.Replace("http://", "") & "/p.html"
        tool.StartButton.PerformClick()
        ' The download runs synchronously inside the click, so the box is filled as soon as
        ' PerformClick returns.
        Assert.Equal(site.Pages("/p.html"), box.Text)
        ' With a single match, the selection is left at the position of "eval".
        Assert.Equal(box.Text.IndexOf("eval"), box.SelectionStart) ' 最後に見つかった危険キーワード
        Assert.Contains("/p.html TestAgent/1 http://ref.test/", site.Requests)
        tool.UrlTextBox.Text = site.Root & "/missing.html"
        ' The 404 makes the download throw, which shows the "エラー" message box.
        Assert.Equal({"エラー"}, Answer("", Sub() tool.StartButton.PerformClick()))
    End Sub
End Class
