''' <summary>
''' Loads the main section report into the viewer, runs it, applies a viewer zoom setting, and
''' maximizes the window.
''' </summary>
Public Class frmPreview

    Private Sub frmPreview_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim Report As GrapeCity.ActiveReports.SectionReport = New arMain1()

        arPreview.Document = Report.Document
        Report.Run(False)

        arPreview.ReportViewer.Zoom = -1
        Me.WindowState = FormWindowState.Maximized

    End Sub

End Class
