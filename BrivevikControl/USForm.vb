''' <summary>
''' Base form that can remember its bounds and window state between runs, and can make Enter move
''' focus to the next control. When IsAutoAdjustForm is set, Load reads a
''' "Top,Left,Height,Width,State" entry from section Form, keyed by the form's Name. That entry
''' lives in an INI file named after the entry assembly and placed beside the executing assembly,
''' and FormClosing writes it back. Move and Resize keep strOldSize holding the last normal-state
''' bounds, so a maximized or minimized form still saves bounds it can restore to. When
''' MoveNextByEnter is set before Load, OnLoad uses reflection to wire the KeyDown, KeyPress and
''' KeyUp events of the controls to the Control* handlers.
''' </summary>
Public Class USForm

    <System.Runtime.InteropServices.DllImportAttribute("KERNEL32.DLL", EntryPoint:="GetPrivateProfileString", CharSet:=System.Runtime.InteropServices.CharSet.Unicode)> _
    Private Shared Function GetPrivateProfileString( _
    ByVal lpAppName As String, _
    ByVal lpKeyName As String, _
    ByVal lpDefault As String, _
    ByVal lpReturnedString As String, _
    ByVal nSize As Integer, _
    ByVal lpFilename As String) As Integer
    End Function

    <System.Runtime.InteropServices.DllImportAttribute("KERNEL32.DLL", EntryPoint:="WritePrivateProfileString", CharSet:=System.Runtime.InteropServices.CharSet.Unicode)> _
    Private Shared Function WritePrivateProfileString( _
    ByVal lpAppName As String, _
    ByVal lpKeyName As String, _
    ByVal lpString As String, _
    ByVal lpFileName As String) As Integer
    End Function

    ''' <summary>
    ''' Reads one value through a 1024-character buffer. The API returns the number of characters
    ''' copied, and SJISMidB uses that count to cut off the unused padding. A missing key yields
    ''' strDefault, and a count of zero yields an empty string.
    ''' </summary>
    Private Function ReadIni(ByVal strFileName As String, _
    ByVal strSection As String, _
    ByVal strKey As String, _
    Optional ByVal strDefault As String = "") As String

        'Declare String Space

        Dim strValue As String = Space(1024)
        Dim length As Integer = 0

        'Read INI File

        length = GetPrivateProfileString(strSection, strKey, _
        strDefault, strValue, Len(strValue), strFileName)
        'Response
        Return Trim(SJISMidB(strValue, 1, length))
    End Function

    ''' <summary>
    ''' Returns the text covering units intStartPos up to, but not including, intStartPos + intLen.
    ''' A character whose Asc code fits in the low byte counts as one unit, and any other counts as
    ''' two. Example: start 1, length 3, source "ab" followed by a two-unit character. Here a and b
    ''' fill units 1 and 2, and the third character ends at unit 4, which equals intFinish, so the
    ''' result is "ab" plus a space.
    ''' </summary>
    Private Function SJISMidB(ByVal strSource As String, _
    ByVal intStartPos As Integer, _
    ByVal intLen As Integer) As String

        Dim strMid As String = ""
        Dim strTmp As String
        Dim i As Integer
        Dim intFinish As Integer
        Dim intByteCount As Integer

        intByteCount = Len(strSource)

        i = 0
        ' A length of zero or less returns an empty string at once.
        If intLen > 0 Then
            intFinish = intStartPos + intLen
        Else
            Return ""
        End If
        For j As Integer = 1 To intByteCount
            strTmp = Mid(strSource, j, 1)
            If (Asc(strTmp) And &HFF00) = &H0 Then
                i = i + 1
                ' i is the last unit this character occupies; reaching intFinish means it lies
                ' past the range.
                If (i >= intFinish) Then Exit For
                If i >= intStartPos Then strMid = strMid.Insert(strMid.Length, strTmp)
            Else
                i = i + 2
                If i > intFinish Then Exit For
                ' A two-unit character that only half fits at either edge of the range is kept as
                ' a single space.
                If i = intFinish Then
                    'space
                    strMid = strMid.Insert(strMid.Length, " ")
                    Exit For
                ElseIf i > intStartPos Then
                    strMid = strMid.Insert(strMid.Length, strTmp)
                ElseIf i = intStartPos Then
                    strMid = strMid.Insert(strMid.Length, " ")
                End If
            End If
        Next

        Return strMid
    End Function

    ''' <summary>
    ''' Must be set before Load for the bounds to be restored; it is checked again at closing to
    ''' decide whether to save.
    ''' </summary>
    Private boolIsAutoAdjustForm As Boolean = False

    Public Property IsAutoAdjustForm() As Boolean

        Get
            Return boolIsAutoAdjustForm
        End Get
        Set(ByVal value As Boolean)
            boolIsAutoAdjustForm = value
        End Set

    End Property

    ''' <summary>
    ''' Saves the form's geometry under section Form with key Me.Name, so forms sharing a Name also
    ''' share one entry.
    ''' </summary>
    Public Sub WriteFormSize()

        Dim iniFileName As String
        Dim wPath As String

        '実行しているアセンブリのパス
        wPath = System.Reflection.Assembly.GetExecutingAssembly().Location
        ' Keeps the directory including its trailing backslash.
        wPath = Mid(wPath, 1, InStrRev(wPath, "\"))

        Dim wFile As String
        ' FullName looks like "App, Version=..., Culture=...", so the text before the first comma
        ' gives "App" and the file becomes "<dir>\App.INI". With no comma, or a comma in first
        ' position, nothing is written.
        wFile = System.Reflection.Assembly.GetEntryAssembly().FullName
        If InStr(wFile, ",") - 1 <= 0 Then Exit Sub
        wFile = Mid(wFile, 1, InStr(wFile, ",") - 1)
        iniFileName = wPath & wFile & ".INI"

        Dim strKey As String
        Dim strValue As String

        strKey = Me.Name

        If Me.WindowState = FormWindowState.Maximized Then
            ' A maximized form saves its last normal bounds plus state 1, so it reopens maximized
            ' with a sensible restore size. A minimized form saves them with 0, so it reopens
            ' normal.
            strValue = strOldSize & "1"
        ElseIf Me.WindowState = FormWindowState.Minimized Then
            strValue = strOldSize & "0"
        Else
            ' In Normal state, CInt(WindowState) is 0.
            strValue = Me.Top & "," & Me.Left & "," & Me.Height & "," & Me.Width & "," & CInt(Me.WindowState)
        End If

        WritePrivateProfileString("Form", strKey, strValue, iniFileName)

    End Sub

    ''' <summary>
    ''' Builds the same path and key as WriteFormSize, then applies five comma-separated fields in
    ''' the order Top, Left, Height, Width, state.
    ''' </summary>
    Public Sub AdjustFormSizeAsLast()

        Dim iniFileName As String
        Dim wPath As String

        '実行しているアセンブリのパス
        wPath = System.Reflection.Assembly.GetExecutingAssembly().Location
        wPath = Mid(wPath, 1, InStrRev(wPath, "\"))
        Dim wFile As String
        wFile = System.Reflection.Assembly.GetEntryAssembly().FullName
        If InStr(wFile, ",") - 1 <= 0 Then Exit Sub
        wFile = Mid(wFile, 1, InStr(wFile, ",") - 1)
        iniFileName = wPath & wFile & ".INI"

        Dim strKey As String
        Dim strValue As String

        strKey = Me.Name

        strValue = ReadIni(iniFileName, "Form", strKey, "")
        ' With no entry, the designer's bounds stay untouched.
        If Trim(strValue) = "" Then Exit Sub

        Dim wSize As String
        wSize = Trim(strValue)

        Dim wCount As Integer = 0
        Dim i As Integer = 1
        Dim wTmpStr As String
        Dim wVal As Integer

        Do
            wTmpStr = ParseStringX(i, wSize, ",")
            ' CInt throws on an empty or non-numeric field, so a hand-edited entry must keep five
            ' numbers.
            wVal = CInt(wTmpStr)
            Select Case wCount
                Case 0
                    Me.Top = wVal
                Case 1
                    Me.Left = wVal
                Case 2
                    Me.Height = wVal
                Case 3
                    Me.Width = wVal
                Case 4
                    ' Bounds are assigned before the state, so a maximized form keeps the saved
                    ' bounds as its restore size; any value other than 1 gives Normal.
                    If wVal = 1 Then
                        Me.WindowState = FormWindowState.Maximized
                    Else
                        Me.WindowState = FormWindowState.Normal
                    End If
            End Select
            wCount += 1
            If wCount = 5 Then
                Exit Do
            End If
        Loop

    End Sub

    ''' <summary>
    ''' Returns the field that starts at curPos and runs up to the nearest delimit character, with
    ''' every double quote removed. It then moves curPos past the delimiter, or sets it to 0 after
    ''' the last field. When a field begins with a quote, the delimiter is searched for only after
    ''' the next quote. Example with "10,20,300" and curPos 1: "10" and curPos 4, then "20" and 7,
    ''' then "300" and 0.
    ''' </summary>
    Private Function ParseStringX(ByRef curPos As Integer, ByVal Work As String, ByVal delimit As String) As String
        Dim bSts As Boolean
        Dim buff As String
        Dim fPos As Integer
        Dim dlmLen As Integer
        Dim index As Short
        Dim work_len As Integer
        Dim idx As Integer
        Dim Str As String = Work
        Dim spos As Integer
        Dim retVal As String
        Dim i As Integer
        Const conQuotation As String = """"
        dlmLen = Len(delimit)

        ' A cursor below 1, including the 0 left after the last field, starts at the first
        ' character.
        If curPos < 1 Then
            spos = 1
        Else
            spos = curPos
        End If

        i = 0
        For index = 1 To dlmLen
            If Mid(Str, spos, 1) = conQuotation Then
                bSts = True
            Else
                bSts = False
            End If
            If bSts = False Then
                fPos = InStr(spos, Str, Mid(delimit, index, 1), CompareMethod.Binary)
            Else
                'OKの場合は、二つめのカーソルがくるのでスタートは２つ目から。
                fPos = InStr(spos + 1, Str, conQuotation, CompareMethod.Binary)
                '２つめの "以降を検索
                If fPos <> 0 Then
                    fPos = InStr(fPos, Str, Mid(delimit, index, 1), CompareMethod.Binary)
                End If
            End If

            ' Cutting Str short means a later delimiter character can only be found earlier, so i
            ' ends at the nearest one.
            If fPos <> 0 Then
                Str = Mid(Str, 1, fPos - 1)
                i = fPos
            End If
        Next

        If i <> 0 Then
            buff = Mid(Work, spos, i - spos)
            work_len = Len(buff)
            retVal = ""
            For idx = 1 To work_len
                Dim mc = Mid(buff, idx, 1)
                Select Case mc
                Case conQuotation
                    '二つあるというのは、一番最初のものが来るわけだからその1つを飛ばす
                Case Else
                    retVal = retVal & mc
                End Select
            Next
            curPos = i + 1
        Else
            buff = Mid(Work, spos)
            work_len = Len(buff)
            retVal = ""
            For idx = 1 To work_len
                Dim mc = Mid(buff, idx, 1)
                Select Case mc
                Case conQuotation
                Case Else
                    retVal = retVal & mc
                End Select
            Next
            curPos = 0
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Saves only if auto-adjust is on at closing time.
    ''' </summary>
    Private Sub USForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If boolIsAutoAdjustForm = False Then Exit Sub
        WriteFormSize()
    End Sub

    Private Sub USForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If boolIsAutoAdjustForm = True Then
            AdjustFormSizeAsLast()
        End If
        ' Taken after any restore so strOldSize starts from the bounds actually applied; the
        ' trailing comma lets WriteFormSize append the state digit.
        strOldSize = Me.Top & "," & Me.Left & "," & Me.Height & "," & Me.Width & ","
    End Sub

    ''' <summary>
    ''' Last Top, Left, Height and Width seen in Normal state, ending with a comma.
    ''' </summary>
    Private strOldSize As String = ""

    Private Sub USForm_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        ' Skipping the minimized and maximized states keeps the last normal bounds for
        ' WriteFormSize.
        If Me.WindowState = FormWindowState.Minimized Or Me.WindowState = FormWindowState.Maximized Then Exit Sub
        strOldSize = Me.Top & "," & Me.Left & "," & Me.Height & "," & Me.Width & ","
    End Sub

    Private Sub USForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Me.WindowState = FormWindowState.Minimized Or Me.WindowState = FormWindowState.Maximized Then Exit Sub
        strOldSize = Me.Top & "," & Me.Left & "," & Me.Height & "," & Me.Width & ","
    End Sub

    Private isMoveNextByEnter As Boolean = False

    Public Property MoveNextByEnter() As Boolean

        Get
            Return isMoveNextByEnter
        End Get
        Set(ByVal value As Boolean)
            isMoveNextByEnter = value
        End Set

    End Property

    ''' <summary>
    ''' Clears only the TextBoxes placed directly on the form.
    ''' </summary>
    Public Sub ClearTextBox()

        ClearTextBox(False)

    End Sub

    Public Sub ClearTextBox(ByVal isRecursive As Boolean)

        ClearTextBox(Me.Controls, isRecursive)

    End Sub

    ''' <summary>
    ''' With isRecursive, descends into the children of any non-TextBox control, such as panels.
    ''' </summary>
    Private Sub ClearTextBox(ByRef ctrls As System.Windows.Forms.Control.ControlCollection, ByVal isRecursive As Boolean)

        For Each oCtrl As System.Windows.Forms.Control In ctrls
            If TypeOf (oCtrl) Is TextBox Then

                oCtrl.Text = ""

            ElseIf isRecursive = True AndAlso oCtrl.Controls.Count > 0 Then

                ClearTextBox(oCtrl.Controls, True)

            End If
        Next

    End Sub

    ''' <summary>
    ''' MyBase.OnLoad raises Load first, so the bounds are restored before the key handlers are
    ''' wired. MoveNextByEnter must be set before this point, because later changes add no handlers.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        MyBase.OnLoad(e)

        If isMoveNextByEnter = False Then Exit Sub

        AddKeyEventHandler(Me.Controls)

    End Sub

    Private Sub AddKeyEventHandler(ByRef controls As System.Windows.Forms.Control.ControlCollection)

        ' フォーム上の全コントロールを再帰的に取得

        For Each wControl As System.Windows.Forms.Control In controls

            For i As Integer = 0 To _KeyEventNames.Length - 1

                ' Events and handler names are paired by index across _KeyEventNames and
                ' _KeyMethodNames.
                Dim wEvent As Reflection.EventInfo = wControl.GetType().GetEvent(_KeyEventNames(i))

                If wEvent IsNot DBNull.Value Then

                    ' delegate の実体を作る Method を取得

                    Dim wMethod As Reflection.MethodInfo = Me.GetType().GetMethod(_KeyMethodNames(i), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)

                    ' Delegate オブジェクトを生成

                    Dim wDelegate As [Delegate] = [Delegate].CreateDelegate(wEvent.EventHandlerType, Me, wMethod)

                    ' デリゲートをイベントに追加

                    Try

                        ' Exceptions are swallowed, so one control rejecting a handler does not
                        ' stop the rest from being wired.
                        wEvent.AddEventHandler(wControl, wDelegate)

                    Catch ex As Reflection.TargetInvocationException

                    Catch ex As Exception

                    End Try

                End If

                AddKeyEventHandler(wControl.Controls)

            Next

        Next

    End Sub

    ''' <summary>
    ''' Parallel to _KeyMethodNames; both arrays must keep the same length and order.
    ''' </summary>
    Private _KeyEventNames() As String = New String() {"KeyDown", "KeyPress", "KeyUp"}    ' イベント名

    ''' <summary>
    ''' Looked up with the NonPublic and Instance flags, which finds the Protected handlers below.
    ''' Each handler must match its event's delegate type, or CreateDelegate throws.
    ''' </summary>
    Private _KeyMethodNames() As String = New String() {"ControlKeyDown", "ControlKeyPress", "ControlKeyUp"}    ' 追加するイベントメソッド名

    ''' <summary>
    ''' Set by KeyDown and consumed by the KeyPress that follows.
    ''' </summary>
    Private _IsKeyEnter As Boolean = False

    Protected Sub ControlKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        If e.KeyCode = Keys.Enter Then
            _IsKeyEnter = True
        Else
            _IsKeyEnter = False
        End If

    End Sub

    ''' <summary>
    ''' Enter raises a KeyPress after its KeyDown, so the flag turns that press into a forward step
    ''' through the tab order. The flag is then cleared, so each press moves focus only once.
    ''' </summary>
    Protected Sub ControlKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If _IsKeyEnter Then
            Me.ProcessTabKey(True)
            _IsKeyEnter = False
        End If

    End Sub

    ''' <summary>
    ''' Empty, but it must exist because its name is listed in _KeyMethodNames. Without it,
    ''' GetMethod finds nothing and delegate creation fails.
    ''' </summary>
    Protected Sub ControlKeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

    End Sub

End Class
