' Stand-in for the report engine's document (GrapeCity ActiveReports): the pages a report's Run
' made, each able to draw itself on a Graphics for the viewer and the printer.
Imports System.Drawing.Drawing2D

Namespace Document.Section
    Public Enum PageOrientation
        [Default]
        Portrait
        Landscape
    End Enum
End Namespace

Namespace Document

    Public Class Printer
        Public Property PrinterName As String = ""
        Public ReadOnly Property PrinterSettings As New System.Drawing.Printing.PrinterSettings()
    End Class

    Public Class SectionDocument
        Public ReadOnly Property Pages As New List(Of Page)
        Public ReadOnly Property Printer As New Printer()
        ''' <summary>Raised when Run has finished the pages.</summary>
        Public Event PagesChanged As EventHandler

        Friend Sub OnPagesChanged()
            RaiseEvent PagesChanged(Me, EventArgs.Empty)
        End Sub
    End Class

    Public MustInherit Class PageItem
        Friend MustOverride Sub Draw(ByVal g As Graphics, ByVal scale As Single, ByVal origin As PointF, ByVal page As Page)
    End Class

    Public Class PageText
        Inherits PageItem
        Public ReadOnly Property Bounds As RectangleF
        Public ReadOnly Property Style As String
        Public ReadOnly Property MultiLine As Boolean
        Public Property PageCountKind As Integer
        Private ReadOnly _text As String

        Public Sub New(ByVal bounds As RectangleF, ByVal text As String, ByVal style As String, ByVal multiLine As Boolean)
            Me.Bounds = bounds
            _text = text
            Me.Style = style
            Me.MultiLine = multiLine
        End Sub

        ''' <summary>The text as printed on the given page.</summary>
        Public Function GetText(ByVal page As Page) As String
            If PageCountKind = 1 Then Return CStr(page.Number)
            If PageCountKind = 2 Then Return CStr(page.PageCount)
            Return _text
        End Function

        Private Function StyleValue(ByVal name As String, ByVal def As String) As String
            Dim result As String = def
            For Each part As String In Style.Split(";"c)
                Dim i As Integer = part.IndexOf(":"c)
                If i > 0 AndAlso part.Substring(0, i).Trim().ToLower() = name Then result = part.Substring(i + 1).Trim()
            Next
            Return result
        End Function

        ''' <summary>
        ''' Only font-size, a bold font-weight, font-family and text-align are read from the style,
        ''' and the text is always drawn in black. Other entries such as color have no effect here,
        ''' unlike the library, which applies them.
        ''' </summary>
        Friend Overrides Sub Draw(ByVal g As Graphics, ByVal scale As Single, ByVal origin As PointF, ByVal page As Page)
            Dim size As Single = CSng(Val(StyleValue("font-size", "10")))
            Dim fs As FontStyle = If(StyleValue("font-weight", "") = "bold", FontStyle.Bold, FontStyle.Regular)
            Using f As New Font(StyleValue("font-family", "Arial"), If(size > 0, size, 10), fs, GraphicsUnit.Point)
                Using sf As New StringFormat()
                    Select Case StyleValue("text-align", "left")
                        Case "right" : sf.Alignment = StringAlignment.Far
                        Case "center" : sf.Alignment = StringAlignment.Center
                    End Select
                    If Not MultiLine Then sf.FormatFlags = StringFormatFlags.NoWrap
                    Dim r As New RectangleF(origin.X + Bounds.X * scale, origin.Y + Bounds.Y * scale, Bounds.Width * scale, Bounds.Height * scale)
                    g.DrawString(GetText(page), f, Brushes.Black, r, sf)
                End Using
            End Using
        End Sub
    End Class

    Public Class PageLine
        Inherits PageItem
        Public ReadOnly Property Start As PointF
        Public ReadOnly Property [End] As PointF
        Private ReadOnly _weight As Single
        Private ReadOnly _dot As Boolean

        Public Sub New(ByVal start As PointF, ByVal [end] As PointF, ByVal weight As Single, ByVal dot As Boolean)
            Me.Start = start
            Me.End = [end]
            _weight = weight
            _dot = dot
        End Sub

        Friend Overrides Sub Draw(ByVal g As Graphics, ByVal scale As Single, ByVal origin As PointF, ByVal page As Page)
            Using p As New Pen(Color.Black, _weight * scale / 96)
                If _dot Then p.DashStyle = DashStyle.Dot
                g.DrawLine(p, origin.X + Start.X * scale, origin.Y + Start.Y * scale, origin.X + [End].X * scale, origin.Y + [End].Y * scale)
            End Using
        End Sub
    End Class

    ''' <summary>One page of the document; sizes in inches.</summary>
    Public Class Page
        Public ReadOnly Property Width As Single
        Public ReadOnly Property Height As Single
        Public ReadOnly Property Number As Integer
        Public Property PageCount As Integer
        Public ReadOnly Property Items As New List(Of PageItem)

        Public Sub New(ByVal width As Single, ByVal height As Single, ByVal number As Integer)
            Me.Width = width
            Me.Height = height
            Me.Number = number
        End Sub

        ''' <summary>The page drawn on a white picture of dpi pixels per inch, enlarged by zoom, for the viewer and the printer.</summary>
        Public Function ToBitmap(ByVal dpi As Single, ByVal zoom As Single) As Bitmap
            Dim bmp As New Bitmap(CInt(Width * dpi * zoom), CInt(Height * dpi * zoom))
            bmp.SetResolution(dpi, dpi)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                g.ScaleTransform(zoom, zoom)
                Draw(g, dpi, PointF.Empty)
            End Using
            Return bmp
        End Function

        ''' <summary>Draws the page at scale units per inch, its top-left corner at origin.</summary>
        Public Sub Draw(ByVal g As Graphics, ByVal scale As Single, ByVal origin As PointF)
            For Each item As PageItem In Items
                item.Draw(g, scale, origin, Me)
            Next
        End Sub
    End Class

End Namespace
