' Stand-in for the report engine's section model (GrapeCity ActiveReports): sections, the
' controls placed on them, and how each control puts itself on a page. Sizes are in inches.
Imports System.ComponentModel

Namespace SectionReportModel

    Public Enum LineStyle
        Solid
        Dot
    End Enum

    Public Enum RepeatStyle
        None
        OnPageIncludeNoDetail
    End Enum

    Public Enum GroupKeepTogether
        None
        All
    End Enum

    Public Enum SummaryType
        None
        PageCount
    End Enum

    Public Enum SummaryRunning
        None
        All
    End Enum

    Public Enum SummaryFunc
        Sum
        Count
    End Enum

    Public Class Section
        Public Property Name As String
        Public Property Height As Single
        Public Property KeepTogether As Boolean
        Public ReadOnly Property Controls As New List(Of ARControl)
    End Class

    Public Class ReportHeader
        Inherits Section
    End Class

    Public Class PageHeader
        Inherits Section
    End Class

    Public Class GroupHeader
        Inherits Section
        Public Property DataField As String = ""
        Public Property RepeatStyle As RepeatStyle
        Public Property GroupKeepTogether As GroupKeepTogether
    End Class

    Public Class Detail
        Inherits Section
    End Class

    Public Class GroupFooter
        Inherits Section
    End Class

    Public Class PageFooter
        Inherits Section
    End Class

    Public Class ReportFooter
        Inherits Section
    End Class

    Public MustInherit Class ARControl
        Implements ISupportInitialize

        Public Property Name As String
        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single
        Public Property Height As Single

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Friend MustOverride Sub Render(ByVal page As GrapeCity.ActiveReports.Document.Page, ByVal x As Single, ByVal y As Single, ByVal values As Dictionary(Of String, Object), ByVal baseStyle As String)
    End Class

    Public Class Label
        Inherits ARControl
        Public Property Text As String = ""
        Public Property Style As String = ""
        Public Property HyperLink As String
        Public Property MultiLine As Boolean = True

        ''' <summary>0: plain text, 1: the page number, 2: the number of pages.</summary>
        Protected Overridable Function PageCountKind() As Integer
            Return 0
        End Function

        Protected Overridable Function GetText(ByVal values As Dictionary(Of String, Object)) As String
            Return Text
        End Function

        Friend Overrides Sub Render(ByVal page As GrapeCity.ActiveReports.Document.Page, ByVal x As Single, ByVal y As Single, ByVal values As Dictionary(Of String, Object), ByVal baseStyle As String)
            Dim item As New GrapeCity.ActiveReports.Document.PageText(New RectangleF(x + Left, y + Top, Width, Height), GetText(values), baseStyle & ";" & Style, MultiLine)
            item.PageCountKind = PageCountKind()
            page.Items.Add(item)
        End Sub
    End Class

    ''' <summary>Shows the value of its DataField, or its Text when it has none.</summary>
    Public Class TextBox
        Inherits Label
        Public Property DataField As String = ""
        Public Property OutputFormat As String = ""
        Public Property SummaryType As SummaryType
        Public Property SummaryRunning As SummaryRunning
        Public Property SummaryFunc As SummaryFunc

        Protected Overrides Function PageCountKind() As Integer
            If SummaryType <> SummaryType.PageCount Then Return 0
            Return If(SummaryFunc = SummaryFunc.Count, 2, 1)
        End Function

        ''' <summary>
        ''' OutputFormat is applied only when the value's text is numeric, so a date value is shown
        ''' by its ToString. The library also formats dates with OutputFormat.
        ''' </summary>
        Protected Overrides Function GetText(ByVal values As Dictionary(Of String, Object)) As String
            If DataField = "" Then Return Text
            Dim value As Object = Nothing
            values.TryGetValue(DataField, value)
            Dim s As String = If(value Is Nothing, "", value.ToString())
            If OutputFormat <> "" AndAlso IsNumeric(s) Then s = Format(CDbl(s), OutputFormat)
            Return s
        End Function
    End Class

    Public Class Line
        Inherits ARControl
        Public Property X1 As Single
        Public Property Y1 As Single
        Public Property X2 As Single
        Public Property Y2 As Single
        Public Property LineWeight As Single = 1
        Public Property LineStyle As LineStyle

        Friend Overrides Sub Render(ByVal page As GrapeCity.ActiveReports.Document.Page, ByVal x As Single, ByVal y As Single, ByVal values As Dictionary(Of String, Object), ByVal baseStyle As String)
            page.Items.Add(New GrapeCity.ActiveReports.Document.PageLine(New PointF(x + X1, y + Y1), New PointF(x + X2, y + Y2), LineWeight, LineStyle = LineStyle.Dot))
        End Sub
    End Class

End Namespace

Namespace Global.DDCssLib
    ''' <summary>A named style of the report's style sheet.</summary>
    Public Class StyleSheetRule
        Public ReadOnly Property Text As String
        Public ReadOnly Property Name As String

        Public Sub New(ByVal text As String, ByVal name As String, Optional ByVal parent As String = "")
            Me.Text = text
            Me.Name = name
        End Sub
    End Class
End Namespace
