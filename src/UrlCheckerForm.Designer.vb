<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class UrlCheckerForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.StatusStrip = New System.Windows.Forms.StatusStrip
        Me.StatusLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.ProgressBar = New System.Windows.Forms.ToolStripProgressBar
        Me.CountLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.TargetGroupBox = New System.Windows.Forms.GroupBox
        Me.UrlLabel = New System.Windows.Forms.Label
        Me.UrlTextBox = New System.Windows.Forms.TextBox
        Me.StartButton = New System.Windows.Forms.Button
        Me.MainSplitContainer = New System.Windows.Forms.SplitContainer
        Me.HiddenBrowser = New System.Windows.Forms.WebBrowser
        Me.SiteTree = New System.Windows.Forms.TreeView
        Me.TreeContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenInDownloaderItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.OpenInBrowserItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyUrlItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DetailSplitContainer = New System.Windows.Forms.SplitContainer
        Me.ResultSplitContainer = New System.Windows.Forms.SplitContainer
        Me.IframeGroupBox = New System.Windows.Forms.GroupBox
        Me.IframeListView = New System.Windows.Forms.ListView
        Me.IframeCountHeader = New System.Windows.Forms.ColumnHeader
        Me.IframeUrlHeader = New System.Windows.Forms.ColumnHeader
        Me.IframeContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DownloadAndShowItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyIframeUrlItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ScriptGroupBox = New System.Windows.Forms.GroupBox
        Me.ScriptListView = New System.Windows.Forms.ListView
        Me.ScriptCountHeader = New System.Windows.Forms.ColumnHeader
        Me.ScriptTextHeader = New System.Windows.Forms.ColumnHeader
        Me.ScriptContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AnalyzeScriptItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DetailTextBox = New System.Windows.Forms.RichTextBox
        Me.MainMenu = New System.Windows.Forms.MenuStrip
        Me.FileMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExitMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SettingsMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DangerPatternMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NoFollowUrlMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UserAgentMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SettingsSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.NoUpperDirMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.IntervalMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SettingsSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ResetSettingsItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DownloadMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RefererMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.StatusStrip.SuspendLayout()
        Me.TargetGroupBox.SuspendLayout()
        Me.MainSplitContainer.Panel1.SuspendLayout()
        Me.MainSplitContainer.Panel2.SuspendLayout()
        Me.MainSplitContainer.SuspendLayout()
        Me.TreeContextMenu.SuspendLayout()
        Me.DetailSplitContainer.Panel1.SuspendLayout()
        Me.DetailSplitContainer.Panel2.SuspendLayout()
        Me.DetailSplitContainer.SuspendLayout()
        Me.ResultSplitContainer.Panel1.SuspendLayout()
        Me.ResultSplitContainer.Panel2.SuspendLayout()
        Me.ResultSplitContainer.SuspendLayout()
        Me.IframeGroupBox.SuspendLayout()
        Me.IframeContextMenu.SuspendLayout()
        Me.ScriptGroupBox.SuspendLayout()
        Me.ScriptContextMenu.SuspendLayout()
        Me.MainMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel, Me.ProgressBar, Me.CountLabel})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 348)
        Me.StatusStrip.Name = "StatusStrip1"
        Me.StatusStrip.Size = New System.Drawing.Size(596, 23)
        Me.StatusStrip.TabIndex = 0
        Me.StatusStrip.Text = "StatusStrip1"
        '
        'StatusLabel
        '
        Me.StatusLabel.Name = "ToolStripStatusLabel1"
        Me.StatusLabel.Size = New System.Drawing.Size(452, 18)
        Me.StatusLabel.Spring = True
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ProgressBar
        '
        Me.ProgressBar.Name = "ToolStripProgressBar1"
        Me.ProgressBar.Size = New System.Drawing.Size(100, 17)
        Me.ProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'CountLabel
        '
        Me.CountLabel.Name = "ToolStripStatusLabel2"
        Me.CountLabel.Size = New System.Drawing.Size(27, 18)
        Me.CountLabel.Text = "0/0"
        '
        'TargetGroupBox
        '
        Me.TargetGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TargetGroupBox.Controls.Add(Me.UrlLabel)
        Me.TargetGroupBox.Controls.Add(Me.UrlTextBox)
        Me.TargetGroupBox.Location = New System.Drawing.Point(12, 29)
        Me.TargetGroupBox.Name = "GroupBox1"
        Me.TargetGroupBox.Size = New System.Drawing.Size(482, 49)
        Me.TargetGroupBox.TabIndex = 1
        Me.TargetGroupBox.TabStop = False
        Me.TargetGroupBox.Text = "チェック対象"
        '
        'UrlLabel
        '
        Me.UrlLabel.AutoSize = True
        Me.UrlLabel.Location = New System.Drawing.Point(6, 21)
        Me.UrlLabel.Name = "Label1"
        Me.UrlLabel.Size = New System.Drawing.Size(27, 12)
        Me.UrlLabel.TabIndex = 0
        Me.UrlLabel.Text = "URL"
        '
        'UrlTextBox
        '
        Me.UrlTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UrlTextBox.Location = New System.Drawing.Point(39, 18)
        Me.UrlTextBox.Name = "txtURL"
        Me.UrlTextBox.Size = New System.Drawing.Size(427, 19)
        Me.UrlTextBox.TabIndex = 2
        Me.UrlTextBox.Text = "http://"
        '
        'StartButton
        '
        Me.StartButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StartButton.Location = New System.Drawing.Point(509, 42)
        Me.StartButton.Name = "cmdStart"
        Me.StartButton.Size = New System.Drawing.Size(75, 29)
        Me.StartButton.TabIndex = 2
        Me.StartButton.Text = "チェック開始"
        Me.StartButton.UseVisualStyleBackColor = True
        '
        'MainSplitContainer
        '
        Me.MainSplitContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainSplitContainer.Location = New System.Drawing.Point(12, 84)
        Me.MainSplitContainer.Name = "SplitContainer1"
        Me.MainSplitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'MainSplitContainer.Panel1
        '
        Me.MainSplitContainer.Panel1.Controls.Add(Me.HiddenBrowser)
        Me.MainSplitContainer.Panel1.Controls.Add(Me.SiteTree)
        '
        'MainSplitContainer.Panel2
        '
        Me.MainSplitContainer.Panel2.Controls.Add(Me.DetailSplitContainer)
        Me.MainSplitContainer.Size = New System.Drawing.Size(572, 261)
        Me.MainSplitContainer.SplitterDistance = 79
        Me.MainSplitContainer.TabIndex = 3
        '
        'HiddenBrowser
        '
        Me.HiddenBrowser.AllowNavigation = False
        Me.HiddenBrowser.AllowWebBrowserDrop = False
        Me.HiddenBrowser.IsWebBrowserContextMenuEnabled = False
        Me.HiddenBrowser.Location = New System.Drawing.Point(351, 18)
        Me.HiddenBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.HiddenBrowser.Name = "WebBrowser1"
        Me.HiddenBrowser.ScriptErrorsSuppressed = True
        Me.HiddenBrowser.Size = New System.Drawing.Size(48, 35)
        Me.HiddenBrowser.TabIndex = 2
        Me.HiddenBrowser.Visible = False
        Me.HiddenBrowser.WebBrowserShortcutsEnabled = False
        '
        'SiteTree
        '
        Me.SiteTree.ContextMenuStrip = Me.TreeContextMenu
        Me.SiteTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SiteTree.Location = New System.Drawing.Point(0, 0)
        Me.SiteTree.Name = "TreeView1"
        Me.SiteTree.Size = New System.Drawing.Size(572, 79)
        Me.SiteTree.TabIndex = 0
        '
        'TreeContextMenu
        '
        Me.TreeContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenInDownloaderItem, Me.OpenSeparator, Me.OpenInBrowserItem, Me.CopyUrlItem})
        Me.TreeContextMenu.Name = "ContextMenuStrip1"
        Me.TreeContextMenu.Size = New System.Drawing.Size(269, 76)
        '
        'OpenInDownloaderItem
        '
        Me.OpenInDownloaderItem.Name = "ダウンロードツールで開くToolStripMenuItem"
        Me.OpenInDownloaderItem.Size = New System.Drawing.Size(268, 22)
        Me.OpenInDownloaderItem.Text = "ダウンロードツールで開く"
        '
        'OpenSeparator
        '
        Me.OpenSeparator.Name = "ToolStripMenuItem3"
        Me.OpenSeparator.Size = New System.Drawing.Size(265, 6)
        '
        'OpenInBrowserItem
        '
        Me.OpenInBrowserItem.Name = "ブラウザで開くToolStripMenuItem"
        Me.OpenInBrowserItem.Size = New System.Drawing.Size(268, 22)
        Me.OpenInBrowserItem.Text = "ブラウザで開く"
        '
        'CopyUrlItem
        '
        Me.CopyUrlItem.Name = "URLをクリップボードにコピーするToolStripMenuItem"
        Me.CopyUrlItem.Size = New System.Drawing.Size(268, 22)
        Me.CopyUrlItem.Text = "URLをクリップボードにコピーする"
        '
        'DetailSplitContainer
        '
        Me.DetailSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailSplitContainer.Location = New System.Drawing.Point(0, 0)
        Me.DetailSplitContainer.Name = "SplitContainer2"
        Me.DetailSplitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'DetailSplitContainer.Panel1
        '
        Me.DetailSplitContainer.Panel1.Controls.Add(Me.ResultSplitContainer)
        '
        'DetailSplitContainer.Panel2
        '
        Me.DetailSplitContainer.Panel2.Controls.Add(Me.DetailTextBox)
        Me.DetailSplitContainer.Size = New System.Drawing.Size(572, 178)
        Me.DetailSplitContainer.SplitterDistance = 109
        Me.DetailSplitContainer.TabIndex = 0
        '
        'ResultSplitContainer
        '
        Me.ResultSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultSplitContainer.Location = New System.Drawing.Point(0, 0)
        Me.ResultSplitContainer.Name = "SplitContainer3"
        '
        'ResultSplitContainer.Panel1
        '
        Me.ResultSplitContainer.Panel1.Controls.Add(Me.IframeGroupBox)
        '
        'ResultSplitContainer.Panel2
        '
        Me.ResultSplitContainer.Panel2.Controls.Add(Me.ScriptGroupBox)
        Me.ResultSplitContainer.Size = New System.Drawing.Size(572, 109)
        Me.ResultSplitContainer.SplitterDistance = 285
        Me.ResultSplitContainer.TabIndex = 0
        '
        'IframeGroupBox
        '
        Me.IframeGroupBox.Controls.Add(Me.IframeListView)
        Me.IframeGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IframeGroupBox.Location = New System.Drawing.Point(0, 0)
        Me.IframeGroupBox.Name = "GroupBox2"
        Me.IframeGroupBox.Size = New System.Drawing.Size(285, 109)
        Me.IframeGroupBox.TabIndex = 0
        Me.IframeGroupBox.TabStop = False
        Me.IframeGroupBox.Text = "IFRAME/SCRIPTのリンク先一覧"
        '
        'IframeListView
        '
        Me.IframeListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.IframeCountHeader, Me.IframeUrlHeader})
        Me.IframeListView.ContextMenuStrip = Me.IframeContextMenu
        Me.IframeListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IframeListView.FullRowSelect = True
        Me.IframeListView.GridLines = True
        Me.IframeListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.IframeListView.HideSelection = False
        Me.IframeListView.Location = New System.Drawing.Point(3, 15)
        Me.IframeListView.MultiSelect = False
        Me.IframeListView.Name = "ListView1"
        Me.IframeListView.Size = New System.Drawing.Size(279, 91)
        Me.IframeListView.Sorting = System.Windows.Forms.SortOrder.Descending
        Me.IframeListView.TabIndex = 0
        Me.IframeListView.UseCompatibleStateImageBehavior = False
        Me.IframeListView.View = System.Windows.Forms.View.Details
        '
        'IframeCountHeader
        '
        Me.IframeCountHeader.Text = "検出数"
        '
        'IframeUrlHeader
        '
        Me.IframeUrlHeader.Text = "リンク先URL"
        Me.IframeUrlHeader.Width = 196
        '
        'IframeContextMenu
        '
        Me.IframeContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DownloadAndShowItem, Me.CopyIframeUrlItem})
        Me.IframeContextMenu.Name = "ContextMenuStrip2"
        Me.IframeContextMenu.Size = New System.Drawing.Size(269, 48)
        '
        'DownloadAndShowItem
        '
        Me.DownloadAndShowItem.Name = "ダウンロードして表示するToolStripMenuItem"
        Me.DownloadAndShowItem.Size = New System.Drawing.Size(268, 22)
        Me.DownloadAndShowItem.Text = "ダウンロードして表示する"
        '
        'CopyIframeUrlItem
        '
        Me.CopyIframeUrlItem.Name = "URLをクリップボードにコピーするToolStripMenuItem1"
        Me.CopyIframeUrlItem.Size = New System.Drawing.Size(268, 22)
        Me.CopyIframeUrlItem.Text = "URLをクリップボードにコピーする"
        '
        'ScriptGroupBox
        '
        Me.ScriptGroupBox.Controls.Add(Me.ScriptListView)
        Me.ScriptGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScriptGroupBox.Location = New System.Drawing.Point(0, 0)
        Me.ScriptGroupBox.Name = "GroupBox3"
        Me.ScriptGroupBox.Size = New System.Drawing.Size(283, 109)
        Me.ScriptGroupBox.TabIndex = 0
        Me.ScriptGroupBox.TabStop = False
        Me.ScriptGroupBox.Text = "SCRIPTコード一覧"
        '
        'ScriptListView
        '
        Me.ScriptListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ScriptCountHeader, Me.ScriptTextHeader})
        Me.ScriptListView.ContextMenuStrip = Me.ScriptContextMenu
        Me.ScriptListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScriptListView.FullRowSelect = True
        Me.ScriptListView.GridLines = True
        Me.ScriptListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ScriptListView.HideSelection = False
        Me.ScriptListView.Location = New System.Drawing.Point(3, 15)
        Me.ScriptListView.MultiSelect = False
        Me.ScriptListView.Name = "ListView2"
        Me.ScriptListView.Size = New System.Drawing.Size(277, 91)
        Me.ScriptListView.Sorting = System.Windows.Forms.SortOrder.Descending
        Me.ScriptListView.TabIndex = 1
        Me.ScriptListView.UseCompatibleStateImageBehavior = False
        Me.ScriptListView.View = System.Windows.Forms.View.Details
        '
        'ScriptCountHeader
        '
        Me.ScriptCountHeader.Text = "検出数"
        '
        'ScriptTextHeader
        '
        Me.ScriptTextHeader.Text = "スクリプト"
        Me.ScriptTextHeader.Width = 196
        '
        'ScriptContextMenu
        '
        Me.ScriptContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AnalyzeScriptItem})
        Me.ScriptContextMenu.Name = "ContextMenuStrip3"
        Me.ScriptContextMenu.Size = New System.Drawing.Size(269, 26)
        '
        'AnalyzeScriptItem
        '
        Me.AnalyzeScriptItem.Name = "スクリプトをダメ元で解析してみるToolStripMenuItem"
        Me.AnalyzeScriptItem.Size = New System.Drawing.Size(268, 22)
        Me.AnalyzeScriptItem.Text = "スクリプトをダメ元で解析してみる"
        '
        'DetailTextBox
        '
        Me.DetailTextBox.BackColor = System.Drawing.SystemColors.Control
        Me.DetailTextBox.DetectUrls = False
        Me.DetailTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailTextBox.Location = New System.Drawing.Point(0, 0)
        Me.DetailTextBox.Name = "RichTextBox1"
        Me.DetailTextBox.ReadOnly = True
        Me.DetailTextBox.Size = New System.Drawing.Size(572, 65)
        Me.DetailTextBox.TabIndex = 0
        Me.DetailTextBox.Text = ""
        '
        'MainMenu
        '
        Me.MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenuItem, Me.SettingsMenuItem, Me.ToolsMenuItem})
        Me.MainMenu.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu.Name = "MenuStrip1"
        Me.MainMenu.Size = New System.Drawing.Size(596, 26)
        Me.MainMenu.TabIndex = 4
        Me.MainMenu.Text = "MenuStrip1"
        '
        'FileMenuItem
        '
        Me.FileMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitMenuItem})
        Me.FileMenuItem.Name = "ファイルFToolStripMenuItem"
        Me.FileMenuItem.Size = New System.Drawing.Size(85, 22)
        Me.FileMenuItem.Text = "ファイル(&F)"
        '
        'ExitMenuItem
        '
        Me.ExitMenuItem.Name = "終了XToolStripMenuItem"
        Me.ExitMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.ExitMenuItem.Text = "終了(&X)"
        '
        'SettingsMenuItem
        '
        Me.SettingsMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DangerPatternMenuItem, Me.NoFollowUrlMenuItem, Me.ToolsSeparator, Me.UserAgentMenuItem, Me.RefererMenuItem, Me.SettingsSeparator1, Me.NoUpperDirMenuItem, Me.IntervalMenuItem, Me.SettingsSeparator2, Me.ResetSettingsItem})
        Me.SettingsMenuItem.Name = "設定SToolStripMenuItem"
        Me.SettingsMenuItem.Size = New System.Drawing.Size(62, 22)
        Me.SettingsMenuItem.Text = "設定(&S)"
        '
        'DangerPatternMenuItem
        '
        Me.DangerPatternMenuItem.Name = "危険スクリプトの正規表現を指定ToolStripMenuItem"
        Me.DangerPatternMenuItem.Size = New System.Drawing.Size(376, 22)
        Me.DangerPatternMenuItem.Text = "危険スクリプトの正規表現を指定(&R)"
        '
        'NoFollowUrlMenuItem
        '
        Me.NoFollowUrlMenuItem.Name = "たどらないURLを正規表現で指定するNToolStripMenuItem"
        Me.NoFollowUrlMenuItem.Size = New System.Drawing.Size(376, 22)
        Me.NoFollowUrlMenuItem.Text = "たどらないURLを正規表現で指定(&N)"
        '
        'UserAgentMenuItem
        '
        Me.UserAgentMenuItem.Name = "UserAgentヘッダの指定AToolStripMenuItem"
        Me.UserAgentMenuItem.Size = New System.Drawing.Size(376, 22)
        Me.UserAgentMenuItem.Text = "User-Agent:ヘッダの指定(&A)"
        '
        'SettingsSeparator1
        '
        Me.SettingsSeparator1.Name = "ToolStripMenuItem1"
        Me.SettingsSeparator1.Size = New System.Drawing.Size(373, 6)
        '
        'NoUpperDirMenuItem
        '
        Me.NoUpperDirMenuItem.Name = "チェック対象よりも上のディレクトリはたどらないUToolStripMenuItem"
        Me.NoUpperDirMenuItem.Size = New System.Drawing.Size(376, 22)
        Me.NoUpperDirMenuItem.Text = "チェック対象よりも上のディレクトリはたどらない(&U)"
        '
        'IntervalMenuItem
        '
        Me.IntervalMenuItem.Name = "インターバルをあけてゆっくりたどるIToolStripMenuItem"
        Me.IntervalMenuItem.Size = New System.Drawing.Size(376, 22)
        Me.IntervalMenuItem.Text = "間隔をあけてゆっくりたどる(&I)"
        '
        'SettingsSeparator2
        '
        Me.SettingsSeparator2.Name = "ToolStripMenuItem2"
        Me.SettingsSeparator2.Size = New System.Drawing.Size(373, 6)
        '
        'ResetSettingsItem
        '
        Me.ResetSettingsItem.Name = "すべての設定をリセット手動で再起動してくださいToolStripMenuItem"
        Me.ResetSettingsItem.Size = New System.Drawing.Size(376, 22)
        Me.ResetSettingsItem.Text = "すべての設定をリセット（手動で再起動してください）"
        '
        'ToolsMenuItem
        '
        Me.ToolsMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DownloadMenuItem})
        Me.ToolsMenuItem.Name = "ツールTToolStripMenuItem"
        Me.ToolsMenuItem.Size = New System.Drawing.Size(74, 22)
        Me.ToolsMenuItem.Text = "ツール(&T)"
        '
        'DownloadMenuItem
        '
        Me.DownloadMenuItem.Name = "ダウンロードDToolStripMenuItem"
        Me.DownloadMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.DownloadMenuItem.Text = "ダウンロード(&D)"
        '
        'RefererMenuItem
        '
        Me.RefererMenuItem.Name = "Refererヘッダの指定EToolStripMenuItem"
        Me.RefererMenuItem.Size = New System.Drawing.Size(376, 22)
        Me.RefererMenuItem.Text = "Referer:ヘッダの指定(&E)"
        '
        'ToolsSeparator
        '
        Me.ToolsSeparator.Name = "ToolStripMenuItem4"
        Me.ToolsSeparator.Size = New System.Drawing.Size(373, 6)
        '
        'UrlCheckerForm
        '
        Me.AcceptButton = Me.StartButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(596, 371)
        Me.Controls.Add(Me.MainSplitContainer)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.MainMenu)
        Me.Controls.Add(Me.TargetGroupBox)
        Me.Controls.Add(Me.StartButton)
        Me.MainMenuStrip = Me.MainMenu
        Me.Name = "frmMain"
        Me.Text = "ガンブラーのチェックがんばるー"
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.TargetGroupBox.ResumeLayout(False)
        Me.TargetGroupBox.PerformLayout()
        Me.MainSplitContainer.Panel1.ResumeLayout(False)
        Me.MainSplitContainer.Panel2.ResumeLayout(False)
        Me.MainSplitContainer.ResumeLayout(False)
        Me.TreeContextMenu.ResumeLayout(False)
        Me.DetailSplitContainer.Panel1.ResumeLayout(False)
        Me.DetailSplitContainer.Panel2.ResumeLayout(False)
        Me.DetailSplitContainer.ResumeLayout(False)
        Me.ResultSplitContainer.Panel1.ResumeLayout(False)
        Me.ResultSplitContainer.Panel2.ResumeLayout(False)
        Me.ResultSplitContainer.ResumeLayout(False)
        Me.IframeGroupBox.ResumeLayout(False)
        Me.IframeContextMenu.ResumeLayout(False)
        Me.ScriptGroupBox.ResumeLayout(False)
        Me.ScriptContextMenu.ResumeLayout(False)
        Me.MainMenu.ResumeLayout(False)
        Me.MainMenu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents CountLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TargetGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents UrlLabel As System.Windows.Forms.Label
    Friend WithEvents UrlTextBox As System.Windows.Forms.TextBox
    Friend WithEvents StartButton As System.Windows.Forms.Button
    Friend WithEvents MainSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents SiteTree As System.Windows.Forms.TreeView
    Friend WithEvents DetailSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents ResultSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents IframeGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ScriptGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents DetailTextBox As System.Windows.Forms.RichTextBox
    Friend WithEvents IframeListView As System.Windows.Forms.ListView
    Friend WithEvents IframeCountHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents IframeUrlHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents ScriptListView As System.Windows.Forms.ListView
    Friend WithEvents ScriptCountHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents ScriptTextHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents TreeContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OpenInBrowserItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyUrlItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IframeContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DownloadAndShowItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents FileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SettingsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DangerPatternMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SettingsSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NoUpperDirMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NoFollowUrlMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HiddenBrowser As System.Windows.Forms.WebBrowser
    Friend WithEvents CopyIframeUrlItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScriptContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AnalyzeScriptItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IntervalMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UserAgentMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SettingsSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ResetSettingsItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenInDownloaderItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolsSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RefererMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
