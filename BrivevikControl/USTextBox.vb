' Adds focus feedback and a required-field check to TextBox. Entering recolors the box and can
' select all its text; leaving restores the colors and flags an empty required box through an
' ErrorProvider; read-only mode gets its own back color. OnEnter, OnLeave and OnReadOnlyChanged
' share me_defaultBackColor as the color to return to, and each avoids overwriting it with the
' active or read-only color.
Imports System.ComponentModel

Imports Brivevik.Common

<Serializable(), ToolboxItem(False)> _
Public Class USTextBox
    Inherits System.Windows.Forms.TextBox

#Region " Windows フォーム デザイナーが生成したコード "

    Friend WithEvents erpShowError As System.Windows.Forms.ErrorProvider

    Public Sub New()
        MyBase.New()

        ' Keeps the base back color as the restore color before forcing the window color.
        me_defaultBackColor = MyBase.BackColor
        MyBase.BackColor = System.Drawing.SystemColors.Window

        erpShowError = New System.Windows.Forms.ErrorProvider()
    End Sub


#End Region

    Private me_ActiveBackColor As System.Drawing.Color = System.Drawing.Color.FromArgb(192, 255, 255)
    Private me_ActiveForeColor As System.Drawing.Color = System.Drawing.SystemColors.WindowText
    Private me_Highlighting As Boolean = True
    Private me_IsEssential As Boolean = False
    Private me_ReadOnlyBackColor As System.Drawing.Color = System.Drawing.Color.FromArgb(255, 255, 192)
    Private me_defaultBackColor As System.Drawing.Color = System.Drawing.SystemColors.Window

#Region " プロパティ "

    <Category("Custum"), Description("フォーカスがセットされている時の背景色を設定します。")> _
    Public Property ActiveBackColor() As System.Drawing.Color
        Get
            Return me_ActiveBackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            me_ActiveBackColor = Value
        End Set
    End Property
    <Category("Custum"), Description("フォーカスがセットされている時の文字色を設定します。")> _
    Public Property ActiveForeColor() As System.Drawing.Color
        Get
            Return me_ActiveForeColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            me_ActiveForeColor = Value
        End Set
    End Property

    <Category("Custum"), Description("EnterイベントでSelectAllを実行するかどうかを設定します。")> _
    Public Property Highlighting() As Boolean
        Get
            Return me_Highlighting
        End Get
        Set(ByVal Value As Boolean)
            me_Highlighting = Value
        End Set
    End Property

    <Category("Custum"), Description("必須入力項目かどうかを設定します。")> _
    Public Property IsEssential() As Boolean
        Get
            Return me_IsEssential
        End Get
        Set(ByVal Value As Boolean)
            me_IsEssential = Value
        End Set
    End Property
    <Category("Custum"), Description("ReadOnly=True時の背景色を設定します。")> _
    Public Property ReadOnlyBackColor() As System.Drawing.Color
        Get
            Return me_ReadOnlyBackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            me_ReadOnlyBackColor = Value
            ' Applied at once when the box is already read-only.
            If Me.ReadOnly Then Me.BackColor = Value
        End Set
    End Property

#End Region

#Region " イベント処理 "

    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        MyBase.OnEnter(e)

        Me.erpShowError.Clear()

        If Me.ReadOnly Then Exit Sub

        ' Skipping the save when the box already shows the active color stops that color from
        ' becoming the restore color.
        If Me.me_ActiveBackColor <> Me.BackColor Then Me.me_defaultBackColor = Me.BackColor

        Me.BackColor = Me.me_ActiveBackColor
        Me.ForeColor = Me.me_ActiveForeColor

        If Me.me_Highlighting Then
            ' Selection is queued with BeginInvoke so it runs after the current focus handling
            ' finishes rather than inside it.
            Me.BeginInvoke(New MethodInvokerForTextBox(AddressOf TextBoxSelectAll), New Object() {Me})
        End If
    End Sub

    Private Overloads Sub TextBoxSelectAll(ByVal txt As TextBox)
        txt.SelectAll()
    End Sub

    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        MyBase.OnLeave(e)

        If Me.ReadOnly Then Exit Sub

        Me.BackColor = Me.me_defaultBackColor
        ' Fore color goes back to WindowText rather than to a saved value, so a custom ForeColor
        ' is not restored.
        Me.ForeColor = System.Drawing.SystemColors.WindowText

        ' An empty required box shows the message on leave; the error is cleared again on the next
        ' enter.
        If Me.me_IsEssential And Me.Text = "" Then
            Me.erpShowError.SetError(Me, "この項目は必須入力項目です")
        Else
            Me.erpShowError.Clear()
        End If
    End Sub
    Protected Overrides Sub OnReadOnlyChanged(ByVal e As System.EventArgs)
        MyBase.OnReadOnlyChanged(e)

        If Me.ReadOnly Then
            ' The current color is saved only if it is neither the active nor the read-only color,
            ' so turning ReadOnly on while the box is focused keeps the color from before focus.
            If Me.me_ActiveBackColor <> Me.BackColor And Me.me_ReadOnlyBackColor <> Me.BackColor Then
                Me.me_defaultBackColor = Me.BackColor
            End If
            Me.BackColor = Me.me_ReadOnlyBackColor
        Else
            Me.BackColor = Me.me_defaultBackColor
        End If
    End Sub

#End Region

#Region " メソッド "
    ''' <summary>
    ''' Locking also drops the box from the tab order, and swText clears the text only when locking.
    ''' </summary>
    Public Sub LockText(ByVal swLock As Boolean, Optional ByVal swText As Boolean = False)
        Me.ReadOnly = swLock
        Me.TabStop = Not swLock
        If swLock And swText Then
            Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Signature used to pass TextBoxSelectAll to BeginInvoke.
    ''' </summary>
    Private Delegate Sub MethodInvokerForTextBox(ByVal txt As System.Windows.Forms.TextBox)
#End Region
End Class
