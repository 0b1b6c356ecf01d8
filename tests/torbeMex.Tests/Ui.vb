Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Drives the program's forms as a user would, answering its message boxes and dialogs.</summary>
Module Ui
    ''' <summary>The texts of the modal forms that Answering closed.</summary>
    Public Messages As New List(Of String)
    ''' <summary>The modal forms that Answering closed.</summary>
    Public Dialogs As New List(Of Form)

    ''' <summary>Runs action; each modal form that opens meanwhile is answered with the next result.</summary>
    Public Sub Answering(ByVal action As Action, ByVal ParamArray results() As DialogResult)
        Messages.Clear()
        Dialogs.Clear()
        Dim t As New Timer With {.Interval = 20}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   If f.Modal AndAlso f.Visible AndAlso Not Dialogs.Contains(f) Then
                                       Messages.Add(MessageText(f))
                                       Dialogs.Add(f)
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

    ''' <summary>Calls a handler or check of a form or control by name, as its events do.</summary>
    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Dim m As MethodInfo = target.GetType().GetMethods(BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).
            First(Function(x) x.Name = name AndAlso x.GetParameters().Length = args.Length)
        Try
            Return m.Invoke(target, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    ''' <summary>Types text into a box of frmMain and presses Enter; False when the box keeps focus.</summary>
    Public Function EnterText(ByVal frm As Form, ByVal tb As TextBox, ByVal text As String) As Boolean
        tb.Text = text
        tb.Modified = True
        CallPrivate(frm, "Text_KeyPress", tb, New KeyPressEventArgs(ChrW(13)))
        Dim e As New System.ComponentModel.CancelEventArgs()
        CallPrivate(frm, "Text_Validating", tb, e)
        Return Not e.Cancel
    End Function

    ''' <summary>Types a value into a grid cell of frmMain and presses Enter, as GridText_PreviewKeyDown checks it.</summary>
    Public Function EnterCell(ByVal frm As torbeMex.frmMain, ByVal col As Integer, ByVal row As Integer, ByVal value As String) As Boolean
        frm.Grid(col, row).Value = value
        frm.Grid.CurrentCell = frm.Grid(col, row)
        frm.GetType().GetField("SwEnter", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(frm, 1)
        Dim ok As Boolean = CBool(CallPrivate(frm, "CheckGridText", col, row, value, True))
        If ok AndAlso (col = 0 OrElse col = 2 OrElse col = 4) Then CallPrivate(frm, "CompKingaku")
        Return ok
    End Function

    ''' <summary>Types text (Nothing: no keys) into the cell that frmMain's grid is editing and presses Enter.</summary>
    Public Sub TypeInCell(ByVal frm As torbeMex.frmMain, ByVal text As String)
        Dim ctl As TextBox = CType(frm.Grid.EditingControl, TextBox)
        If text IsNot Nothing Then
            ctl.Text = text
            ctl.Modified = True
        End If
        CallPrivate(frm, "GridText_PreviewKeyDown", ctl, New PreviewKeyDownEventArgs(Keys.Enter))
    End Sub

    ''' <summary>Opens frmMain as the program starts it.</summary>
    Public Function StartMain() As torbeMex.frmMain
        Dim frm As New torbeMex.frmMain()
        frm.Show()
        Return frm
    End Function

    ''' <summary>Closes frmMain, confirming its exit prompt.</summary>
    Public Sub CloseMain(ByVal frm As Form)
        Answering(Sub() frm.Close(), DialogResult.OK)
        frm.Dispose()
    End Sub
End Module
