<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class DownloadForm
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
        Me.UrlLabel = New System.Windows.Forms.Label
        Me.UrlTextBox = New System.Windows.Forms.TextBox
        Me.StartButton = New System.Windows.Forms.Button
        Me.SourceTextBox = New System.Windows.Forms.RichTextBox
        Me.SuspendLayout()
        '
        'UrlLabel
        '
        Me.UrlLabel.AutoSize = True
        Me.UrlLabel.Location = New System.Drawing.Point(12, 15)
        Me.UrlLabel.Name = "UrlLabel"
        Me.UrlLabel.Size = New System.Drawing.Size(27, 12)
        Me.UrlLabel.TabIndex = 0
        Me.UrlLabel.Text = "URL"
        '
        'UrlTextBox
        '
        Me.UrlTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UrlTextBox.Location = New System.Drawing.Point(45, 12)
        Me.UrlTextBox.Name = "UrlTextBox"
        Me.UrlTextBox.Size = New System.Drawing.Size(458, 19)
        Me.UrlTextBox.TabIndex = 1
        Me.UrlTextBox.Text = "http://"
        '
        'StartButton
        '
        Me.StartButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StartButton.Location = New System.Drawing.Point(509, 8)
        Me.StartButton.Name = "StartButton"
        Me.StartButton.Size = New System.Drawing.Size(75, 27)
        Me.StartButton.TabIndex = 2
        Me.StartButton.Text = "ダウンロード"
        Me.StartButton.UseVisualStyleBackColor = True
        '
        'SourceTextBox
        '
        Me.SourceTextBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SourceTextBox.DetectUrls = False
        Me.SourceTextBox.Location = New System.Drawing.Point(12, 41)
        Me.SourceTextBox.Name = "SourceTextBox"
        Me.SourceTextBox.ReadOnly = True
        Me.SourceTextBox.Size = New System.Drawing.Size(572, 318)
        Me.SourceTextBox.TabIndex = 3
        Me.SourceTextBox.Text = ""
        '
        'DownloadForm
        '
        Me.AcceptButton = Me.StartButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(596, 371)
        Me.Controls.Add(Me.SourceTextBox)
        Me.Controls.Add(Me.StartButton)
        Me.Controls.Add(Me.UrlTextBox)
        Me.Controls.Add(Me.UrlLabel)
        Me.Name = "DownloadForm"
        Me.Text = "ダウンロード"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UrlLabel As System.Windows.Forms.Label
    Friend WithEvents UrlTextBox As System.Windows.Forms.TextBox
    Friend WithEvents StartButton As System.Windows.Forms.Button
    Friend WithEvents SourceTextBox As System.Windows.Forms.RichTextBox

End Class
