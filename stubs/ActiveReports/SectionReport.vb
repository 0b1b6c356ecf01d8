' Stand-in for the report engine's SectionReport (GrapeCity ActiveReports), which no registry
' serves: Run lays the report's sections out on pages with the data its FetchData handler gives.
Imports GrapeCity.ActiveReports.SectionReportModel

Public Class SectionReport
    Inherits System.ComponentModel.Component
    Implements System.ComponentModel.ISupportInitialize

    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
    End Sub

    Public Class FetchEventArgs
        Inherits EventArgs
        Public Property EOF As Boolean = True
    End Class

    Public Event ReportStart As EventHandler
    Public Event DataInitialize As EventHandler
    Public Event FetchData(ByVal sender As Object, ByVal eArgs As FetchEventArgs)

    Public ReadOnly Property Fields As New FieldCollection()
    Public ReadOnly Property Sections As New List(Of Section)
    Public ReadOnly Property StyleSheet As New List(Of DDCssLib.StyleSheetRule)
    Public ReadOnly Property PageSettings As New PageSettings()
    Public ReadOnly Property Document As New Document.SectionDocument()
    Public Property MasterReport As Boolean
    Public Property PrintWidth As Single

    Private _page As Document.Page
    Private _y As Single
    Private _bottom As Single
    Private _inGroup As Boolean
    Private _baseStyle As String

    Private Function Find(Of T As Section)() As T
        For Each s As Section In Sections
            If TypeOf s Is T Then Return DirectCast(s, T)
        Next
        Return Nothing
    End Function

    ''' <summary>Raises ReportStart and DataInitialize, then lays out each record FetchData gives.</summary>
    Public Sub Run(ByVal syncDocument As Boolean)
        RaiseEvent ReportStart(Me, EventArgs.Empty)
        RaiseEvent DataInitialize(Me, EventArgs.Empty)
        Document.Pages.Clear()
        _page = Nothing
        _inGroup = False
        _baseStyle = ""
        For Each rule As DDCssLib.StyleSheetRule In StyleSheet
            If rule.Name = "Normal" Then _baseStyle = rule.Text
        Next
        Dim gh As GroupHeader = Find(Of GroupHeader)()
        Dim gf As GroupFooter = Find(Of GroupFooter)()
        Dim values As Dictionary(Of String, Object) = Nothing
        Dim groupValue As Object = Nothing
        Do
            Dim e As New FetchEventArgs()
            RaiseEvent FetchData(Me, e)
            If e.EOF Then Exit Do
            Dim previous As Dictionary(Of String, Object) = values
            values = Fields.Snapshot()
            If previous Is Nothing Then
                NewPage(values)
                Place(Find(Of ReportHeader)(), values)
            End If
            If gh IsNot Nothing Then
                Dim v As Object = Nothing
                values.TryGetValue(gh.DataField, v)
                If previous Is Nothing OrElse Not Object.Equals(v, groupValue) Then
                    If previous IsNot Nothing Then
                        _inGroup = False
                        Place(gf, previous)
                    End If
                    groupValue = v
                    Place(gh, values)
                    _inGroup = True
                End If
            End If
            Place(Find(Of Detail)(), values)
        Loop
        If values IsNot Nothing Then
            _inGroup = False
            If gh IsNot Nothing Then Place(gf, values)
            Place(Find(Of ReportFooter)(), values)
            EndPage(values)
        End If
        For Each p As Document.Page In Document.Pages
            p.PageCount = Document.Pages.Count
        Next
        Document.OnPagesChanged()
    End Sub

    Private Function PaperSize() As SizeF
        Dim w As Single = PageSettings.PaperWidth
        Dim h As Single = PageSettings.PaperHeight
        If PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Landscape Then
            Return New SizeF(Math.Max(w, h), Math.Min(w, h))
        End If
        Return New SizeF(Math.Min(w, h), Math.Max(w, h))
    End Function

    Private Sub NewPage(ByVal values As Dictionary(Of String, Object))
        Dim size As SizeF = PaperSize()
        _page = New Document.Page(size.Width, size.Height, Document.Pages.Count + 1)
        Document.Pages.Add(_page)
        _y = PageSettings.Margins.Top
        Dim pf As PageFooter = Find(Of PageFooter)()
        _bottom = size.Height - PageSettings.Margins.Bottom - If(pf Is Nothing, 0, pf.Height)
        Draw(Find(Of PageHeader)(), values)
        If _inGroup Then
            Dim gh As GroupHeader = Find(Of GroupHeader)()
            If gh.RepeatStyle = RepeatStyle.OnPageIncludeNoDetail Then Draw(gh, values)
        End If
    End Sub

    Private Sub EndPage(ByVal values As Dictionary(Of String, Object))
        _y = _bottom
        Draw(Find(Of PageFooter)(), values)
    End Sub

    Private Sub Place(ByVal section As Section, ByVal values As Dictionary(Of String, Object))
        If section Is Nothing Then Return
        If _y + section.Height > _bottom AndAlso _y > PageSettings.Margins.Top Then
            EndPage(values)
            NewPage(values)
        End If
        Draw(section, values)
    End Sub

    Private Sub Draw(ByVal section As Section, ByVal values As Dictionary(Of String, Object))
        If section Is Nothing Then Return
        For Each ctl As ARControl In section.Controls
            ctl.Render(_page, PageSettings.Margins.Left, _y, values, _baseStyle)
        Next
        _y += section.Height
    End Sub
End Class

Public Class Field
    Public Property Value As Object
End Class

Public Class FieldCollection
    Private ReadOnly _fields As New Dictionary(Of String, Field)(StringComparer.OrdinalIgnoreCase)

    Public Sub Add(ByVal name As String)
        If Not _fields.ContainsKey(name) Then _fields.Add(name, New Field())
    End Sub

    Default Public ReadOnly Property Item(ByVal name As String) As Field
        Get
            Return _fields(name)
        End Get
    End Property

    Friend Function Snapshot() As Dictionary(Of String, Object)
        Dim d As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        For Each kv As KeyValuePair(Of String, Field) In _fields
            d(kv.Key) = kv.Value.Value
        Next
        Return d
    End Function
End Class

Public Class Margins
    Public Property Top As Single
    Public Property Left As Single
    Public Property Right As Single
    Public Property Bottom As Single
End Class

Public Class PageSettings
    Public ReadOnly Property Margins As New Margins()
    Public Property Orientation As GrapeCity.ActiveReports.Document.Section.PageOrientation
    Public Property PaperWidth As Single = 8.5F
    Public Property PaperHeight As Single = 11.0F
    Private _paperKind As System.Drawing.Printing.PaperKind

    ''' <summary>Setting a paper kind sets the paper's size in inches.</summary>
    Public Property PaperKind As System.Drawing.Printing.PaperKind
        Get
            Return _paperKind
        End Get
        Set(ByVal value As System.Drawing.Printing.PaperKind)
            _paperKind = value
            If value = System.Drawing.Printing.PaperKind.A4 Then
                PaperWidth = 210 / 25.4F
                PaperHeight = 297 / 25.4F
            End If
        End Set
    End Property
End Class

''' <summary>Prints a report's pages on Document.Printer.PrinterName.</summary>
Public Module PrintExtension
    ''' <summary>
    ''' The three flags are ignored: no print dialog or progress dialog is shown, and printing runs
    ''' on the calling thread. The library shows these dialogs when asked.
    ''' </summary>
    Public Function Print(ByVal document As Document.SectionDocument, ByVal showPrintDialog As Boolean, ByVal showProgressDialog As Boolean, ByVal usePrintingThread As Boolean) As Boolean
        If document.Pages.Count = 0 Then Return False
        Using pd As New System.Drawing.Printing.PrintDocument()
            If document.Printer.PrinterName <> "" Then pd.PrinterSettings.PrinterName = document.Printer.PrinterName
            Dim first As Document.Page = document.Pages(0)
            pd.DefaultPageSettings.Landscape = first.Width > first.Height
            pd.DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(0, 0, 0, 0)
            ' A page range prints the pages from FromPage to ToPage of the document's printer settings.
            Dim settings As System.Drawing.Printing.PrinterSettings = document.Printer.PrinterSettings
            Dim index As Integer = 0
            Dim last As Integer = document.Pages.Count - 1
            If settings.PrintRange = System.Drawing.Printing.PrintRange.SomePages Then
                index = settings.FromPage - 1
                last = Math.Min(settings.ToPage, document.Pages.Count) - 1
            End If
            If index < 0 OrElse index > last Then Return False
            AddHandler pd.PrintPage, Sub(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs)
                                         ' The page is drawn as the viewer draws it, then put on the paper.
                                         Dim page As Document.Page = document.Pages(index)
                                         Using bmp As Bitmap = page.ToBitmap(150, 1)
                                             e.Graphics.PageUnit = GraphicsUnit.Display
                                             e.Graphics.DrawImage(bmp, 0, 0, page.Width * 100, page.Height * 100)
                                         End Using
                                         index += 1
                                         e.HasMorePages = index <= last
                                     End Sub
            pd.Print()
        End Using
        Return True
    End Function
End Module
