Imports Brivevik.Control

''' <summary>
''' A caller of USForm and USGrid for the tests: "write" closes a form at known bounds after
''' writing its grid's widths; "read" opens it again and prints its bounds and widths.
''' </summary>
Module Program
    Sub Main(ByVal args() As String)
        Dim frm As New USForm With {.Name = "frmCaller", .IsAutoAdjustForm = True, .StartPosition = FormStartPosition.Manual}
        Dim grid As New USGrid With {.Name = "gridCaller"}
        grid.Columns.Add("a", "a")
        grid.Columns.Add("b", "b")
        frm.Controls.Add(grid)
        frm.Show()
        If args(0) = "write" Then
            frm.Bounds = New Rectangle(40, 60, 500, 300)
            grid.Columns(0).Width = 120
            grid.Columns(1).Width = 45
            grid.WriteColWidth()
            frm.Close()
        Else
            grid.AdjustColWidth()
            Console.WriteLine(frm.Bounds.ToString() & " " & grid.Columns(0).Width & "," & grid.Columns(1).Width)
            frm.Dispose()
        End If
    End Sub
End Module
