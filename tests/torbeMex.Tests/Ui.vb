Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Drives the program's forms as a user would, answering its message boxes.</summary>
Module Ui
    ''' <summary>The texts of the message boxes that Answering closed.</summary>
    Public Messages As New List(Of String)

    ''' <summary>Runs action; each message box that opens meanwhile is answered with the next result.</summary>
    Public Sub Answering(ByVal action As Action, ByVal ParamArray results() As DialogResult)
        Messages.Clear()
        Dim t As New Timer With {.Interval = 20}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   If f.GetType().Name.Contains("MessageBox") AndAlso f.Visible Then
                                       Messages.Add(MessageText(f))
                                       f.DialogResult = results(Math.Min(Messages.Count, results.Length) - 1)
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
            t.Dispose()
        End Try
    End Sub

    Private Function MessageText(ByVal f As Form) As String
        For Each fi As FieldInfo In f.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance)
            If fi.FieldType Is GetType(String) Then
                Dim s As String = CStr(fi.GetValue(f))
                If s <> "" AndAlso s <> f.Text Then Return s
            End If
        Next
        Return f.Text
    End Function

    ''' <summary>Calls a handler or check of the form by name, as its events do.</summary>
    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Dim m As MethodInfo = target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance)
        Return m.Invoke(target, args)
    End Function
End Module
