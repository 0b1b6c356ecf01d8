' Stand-in for the report engine's Windows viewer (GrapeCity ActiveReports): shows the pages of
' the document it is given and pages through them.
Namespace Viewer.Win

    Public Class SidebarPanel
        Public Property ContextMenu As System.Windows.Forms.ContextMenu
        Public Property Width As Integer
    End Class

    ''' <summary>
    ''' These panels only hold properties, and nothing of them appears on the Viewer control, unlike
    ''' the library's viewer, which shows a sidebar with these panels.
    ''' </summary>
    Public Class Sidebar
        Public ReadOnly Property ParametersPanel As New SidebarPanel()
        Public ReadOnly Property SearchPanel As New SidebarPanel()
        Public ReadOnly Property ThumbnailsPanel As New SidebarPanel()
        Public ReadOnly Property TocPanel As New SidebarPanel()
        Public Property Width As Integer
    End Class

    Public Class ReportViewer
        Private ReadOnly _owner As Viewer
        Private _zoom As Single = 1

        Friend Sub New(ByVal owner As Viewer)
            _owner = owner
        End Sub

        ''' <summary>The page's scale; -1 fits the page's width to the viewer.</summary>
        Public Property Zoom As Single
            Get
                Return _zoom
            End Get
            Set(ByVal value As Single)
                _zoom = value
                _owner.ShowPage()
            End Set
        End Property
    End Class

    Public Class Viewer
        Inherits UserControl

        Public ReadOnly Property Sidebar As New Sidebar()
        Public ReadOnly Property ReportViewer As ReportViewer
        Public Property PreviewPages As Integer

        Private WithEvents _document As Document.SectionDocument
        Private _currentPage As Integer
        Private ReadOnly _bar As New FlowLayoutPanel()
        Private ReadOnly _prev As New Button()
        Private ReadOnly _next As New Button()
        Private ReadOnly _info As New System.Windows.Forms.Label()
        Private ReadOnly _scroll As New Panel()
        Private ReadOnly _canvas As New PictureBox()

        Public Sub New()
            ReportViewer = New ReportViewer(Me)
            _prev.Text = "<"
            _next.Text = ">"
            _info.AutoSize = True
            _info.Padding = New Padding(0, 8, 0, 0)
            _bar.Dock = DockStyle.Top
            _bar.Height = 34
            _bar.Controls.AddRange(New Control() {_prev, _next, _info})
            _scroll.Dock = DockStyle.Fill
            _scroll.AutoScroll = True
            _scroll.BackColor = Color.Gray
            _canvas.Location = New Point(8, 8)
            _scroll.Controls.Add(_canvas)
            Controls.Add(_scroll)
            Controls.Add(_bar)
            AddHandler _prev.Click, Sub() CurrentPage -= 1
            AddHandler _next.Click, Sub() CurrentPage += 1
            AddHandler _scroll.Resize, Sub() ShowPage()
        End Sub

        Public Property Document As Document.SectionDocument
            Get
                Return _document
            End Get
            Set(ByVal value As Document.SectionDocument)
                _document = value
                _currentPage = 0
                ShowPage()
            End Set
        End Property

        ''' <summary>The page shown, from 1; 0 while there is none.</summary>
        Public Property CurrentPage As Integer
            Get
                Return _currentPage
            End Get
            Set(ByVal value As Integer)
                If _document Is Nothing OrElse _document.Pages.Count = 0 Then Return
                _currentPage = Math.Max(1, Math.Min(value, _document.Pages.Count))
                ShowPage()
            End Set
        End Property

        Private Sub Document_PagesChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _document.PagesChanged
            _currentPage = If(_document.Pages.Count > 0, 1, 0)
            ShowPage()
        End Sub

        Friend Sub ShowPage()
            Dim count As Integer = If(_document Is Nothing, 0, _document.Pages.Count)
            _info.Text = _currentPage & " / " & count
            _prev.Enabled = _currentPage > 1
            _next.Enabled = _currentPage < count
            If _currentPage < 1 OrElse _currentPage > count Then
                _canvas.Image = Nothing
                Return
            End If
            Dim page As Document.Page = _document.Pages(_currentPage - 1)
            Dim zoom As Single = ReportViewer.Zoom
            If zoom <= 0 Then zoom = Math.Max(0.1F, (_scroll.ClientSize.Width - 40) / (page.Width * 96))
            Dim bmp As Bitmap = page.ToBitmap(96, zoom)
            If _canvas.Image IsNot Nothing Then _canvas.Image.Dispose()
            _canvas.Image = bmp
            _canvas.Size = bmp.Size
        End Sub
    End Class

End Namespace
