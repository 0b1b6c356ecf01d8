<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPreview
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPreview))
        Me.arPreview = New GrapeCity.ActiveReports.Viewer.Win.Viewer()
        Me.SuspendLayout()
        '
        'arPreview
        '
        Me.arPreview.BackColor = System.Drawing.SystemColors.Control
        Me.arPreview.CurrentPage = 0
        Me.arPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.arPreview.Location = New System.Drawing.Point(0, 0)
        Me.arPreview.Name = "arPreview"
        Me.arPreview.PreviewPages = 0
        Me.arPreview.Sidebar.ParametersPanel.ContextMenu = Nothing
        Me.arPreview.Sidebar.ParametersPanel.Width = 233
        Me.arPreview.Sidebar.SearchPanel.ContextMenu = Nothing
        Me.arPreview.Sidebar.SearchPanel.Width = 233
        Me.arPreview.Sidebar.ThumbnailsPanel.ContextMenu = Nothing
        Me.arPreview.Sidebar.ThumbnailsPanel.Width = 233
        Me.arPreview.Sidebar.TocPanel.ContextMenu = Nothing
        Me.arPreview.Sidebar.TocPanel.Width = 233
        Me.arPreview.Sidebar.Width = 233
        Me.arPreview.Size = New System.Drawing.Size(341, 296)
        Me.arPreview.TabIndex = 1
        '
        'frmPreview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(341, 296)
        Me.Controls.Add(Me.arPreview)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPreview"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "受注入力"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents arPreview As GrapeCity.ActiveReports.Viewer.Win.Viewer
End Class
