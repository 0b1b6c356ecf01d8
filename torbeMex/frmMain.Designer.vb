<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits Brivevik.Control.USForm

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtSumKingaku = New Brivevik.Control.USNumberTextBox()
        Me.txtBiko1 = New Brivevik.Control.USStringTextBox()
        Me.txtBiko2 = New Brivevik.Control.USStringTextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtBiko3 = New Brivevik.Control.USStringTextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.radCreate = New System.Windows.Forms.RadioButton()
        Me.radUpdate = New System.Windows.Forms.RadioButton()
        Me.radReference = New System.Windows.Forms.RadioButton()
        Me.txtJuchuNo = New Brivevik.Control.USNumberTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSumSuryo = New Brivevik.Control.USNumberTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkDonichiFlg = New System.Windows.Forms.CheckBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Grid = New Brivevik.Control.USGrid()
        Me.txtJuchuD = New Brivevik.Control.USDateTextBox()
        Me.txtNoki = New Brivevik.Control.USDateTextBox()
        Me.txtTantoName = New Brivevik.Control.USStringTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtJuchuName = New Brivevik.Control.USStringTextBox()
        Me.txtKenmei = New Brivevik.Control.USStringTextBox()
        Me.txtJuchuCD = New Brivevik.Control.USNumberTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbChiku = New System.Windows.Forms.ComboBox()
        Me.txtTantoCD = New Brivevik.Control.USNumberTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuInsert = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.MenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnUpdate
        '
        Me.btnUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUpdate.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnUpdate.Location = New System.Drawing.Point(470, 478)
        Me.btnUpdate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(160, 41)
        Me.btnUpdate.TabIndex = 33
        Me.btnUpdate.Text = "登録(&S)"
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Font = New System.Drawing.Font("ＭＳ 明朝", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(9, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(845, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPrint, Me.mnuPreview, Me.mnuExit})
        Me.mnuFile.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(84, 20)
        Me.mnuFile.Text = "ファイル(&F)"
        '
        'mnuPrint
        '
        Me.mnuPrint.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Size = New System.Drawing.Size(161, 22)
        Me.mnuPrint.Text = "印刷(&P)"
        '
        'mnuPreview
        '
        Me.mnuPreview.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.mnuPreview.Name = "mnuPreview"
        Me.mnuPreview.Size = New System.Drawing.Size(161, 22)
        Me.mnuPreview.Text = "プレビュー(&V)"
        '
        'mnuExit
        '
        Me.mnuExit.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.mnuExit.Size = New System.Drawing.Size(161, 22)
        Me.mnuExit.Text = "終了(&X)"
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnExit.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnExit.Location = New System.Drawing.Point(664, 478)
        Me.btnExit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(160, 41)
        Me.btnExit.TabIndex = 35
        Me.btnExit.Text = "終了(&X)"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(37, 37)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 16)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "入力区分"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(69, 168)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 16)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "件名"
        '
        'txtSumKingaku
        '
        Me.txtSumKingaku.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtSumKingaku.ActiveForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSumKingaku.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtSumKingaku.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtSumKingaku.DisplayFormat = "#,##0"
        Me.txtSumKingaku.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSumKingaku.Highlighting = True
        Me.txtSumKingaku.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSumKingaku.IsEssential = False
        Me.txtSumKingaku.Location = New System.Drawing.Point(703, 320)
        Me.txtSumKingaku.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSumKingaku.MaxLength = 0
        Me.txtSumKingaku.MaxValue = New Decimal(New Integer() {-1530494977, 232830, 0, 0})
        Me.txtSumKingaku.MinusForeColor = False
        Me.txtSumKingaku.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtSumKingaku.Name = "txtSumKingaku"
        Me.txtSumKingaku.ReadOnly = True
        Me.txtSumKingaku.ReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtSumKingaku.Size = New System.Drawing.Size(121, 23)
        Me.txtSumKingaku.TabIndex = 22
        Me.txtSumKingaku.TabStop = False
        Me.txtSumKingaku.Text = "0"
        Me.txtSumKingaku.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSumKingaku.Value = New Decimal(0)
        '
        'txtBiko1
        '
        Me.txtBiko1.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtBiko1.ActiveForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBiko1.AllowFormat = ""
        Me.txtBiko1.AllowSpace = True
        Me.txtBiko1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtBiko1.BackColor = System.Drawing.SystemColors.Window
        Me.txtBiko1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtBiko1.Highlighting = True
        Me.txtBiko1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBiko1.IsEssential = False
        Me.txtBiko1.LengthAsByte = False
        Me.txtBiko1.Location = New System.Drawing.Point(133, 397)
        Me.txtBiko1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtBiko1.MaxLength = 35
        Me.txtBiko1.Name = "txtBiko1"
        Me.txtBiko1.ReadOnlyBackColor = System.Drawing.SystemColors.Info
        Me.txtBiko1.Size = New System.Drawing.Size(691, 23)
        Me.txtBiko1.TabIndex = 28
        Me.txtBiko1.Text = "ＸＸＸＸＸＸＸＸＸ・ＸＸＸＸＸＸＸＸＸ・ＸＸＸＸＸＸＸＸＸ・ＸＸＸＸ★"
        '
        'txtBiko2
        '
        Me.txtBiko2.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtBiko2.ActiveForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBiko2.AllowFormat = ""
        Me.txtBiko2.AllowSpace = True
        Me.txtBiko2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtBiko2.BackColor = System.Drawing.SystemColors.Window
        Me.txtBiko2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtBiko2.Highlighting = True
        Me.txtBiko2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBiko2.IsEssential = False
        Me.txtBiko2.LengthAsByte = False
        Me.txtBiko2.Location = New System.Drawing.Point(133, 419)
        Me.txtBiko2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtBiko2.MaxLength = 35
        Me.txtBiko2.Name = "txtBiko2"
        Me.txtBiko2.ReadOnlyBackColor = System.Drawing.SystemColors.Info
        Me.txtBiko2.Size = New System.Drawing.Size(691, 23)
        Me.txtBiko2.TabIndex = 30
        Me.txtBiko2.Text = "ＸＸＸＸＸＸＸＸＸ・ＸＸＸＸＸＸＸＸＸ・ＸＸＸＸＸＸＸＸＸ・ＸＸＸＸ★"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label24.Location = New System.Drawing.Point(497, 37)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(61, 16)
        Me.Label24.TabIndex = 3
        Me.Label24.Text = "受注No."
        '
        'Label27
        '
        Me.Label27.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label27.Location = New System.Drawing.Point(69, 373)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(40, 16)
        Me.Label27.TabIndex = 25
        Me.Label27.Text = "納期"
        '
        'txtBiko3
        '
        Me.txtBiko3.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtBiko3.ActiveForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBiko3.AllowFormat = ""
        Me.txtBiko3.AllowSpace = True
        Me.txtBiko3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtBiko3.BackColor = System.Drawing.SystemColors.Window
        Me.txtBiko3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtBiko3.Highlighting = True
        Me.txtBiko3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBiko3.IsEssential = False
        Me.txtBiko3.LengthAsByte = False
        Me.txtBiko3.Location = New System.Drawing.Point(133, 441)
        Me.txtBiko3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtBiko3.MaxLength = 35
        Me.txtBiko3.Name = "txtBiko3"
        Me.txtBiko3.ReadOnlyBackColor = System.Drawing.SystemColors.Info
        Me.txtBiko3.Size = New System.Drawing.Size(691, 23)
        Me.txtBiko3.TabIndex = 32
        Me.txtBiko3.Text = "ＸＸＸＸＸＸＸＸＸ・ＸＸＸＸＸＸＸＸＸ・ＸＸＸＸＸＸＸＸＸ・ＸＸＸＸ★"
        '
        'Label40
        '
        Me.Label40.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label40.Location = New System.Drawing.Point(69, 422)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(40, 16)
        Me.Label40.TabIndex = 36
        Me.Label40.Text = "備考"
        '
        'radCreate
        '
        Me.radCreate.AutoSize = True
        Me.radCreate.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.radCreate.Location = New System.Drawing.Point(9, 2)
        Me.radCreate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.radCreate.Name = "radCreate"
        Me.radCreate.Size = New System.Drawing.Size(58, 20)
        Me.radCreate.TabIndex = 0
        Me.radCreate.TabStop = True
        Me.radCreate.Text = "新規"
        Me.radCreate.UseVisualStyleBackColor = True
        '
        'radUpdate
        '
        Me.radUpdate.AutoSize = True
        Me.radUpdate.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.radUpdate.Location = New System.Drawing.Point(118, 2)
        Me.radUpdate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.radUpdate.Name = "radUpdate"
        Me.radUpdate.Size = New System.Drawing.Size(58, 20)
        Me.radUpdate.TabIndex = 1
        Me.radUpdate.TabStop = True
        Me.radUpdate.Text = "修正"
        Me.radUpdate.UseVisualStyleBackColor = True
        '
        'radReference
        '
        Me.radReference.AutoSize = True
        Me.radReference.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.radReference.Location = New System.Drawing.Point(227, 2)
        Me.radReference.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.radReference.Name = "radReference"
        Me.radReference.Size = New System.Drawing.Size(90, 20)
        Me.radReference.TabIndex = 2
        Me.radReference.TabStop = True
        Me.radReference.Text = "参照作成"
        Me.radReference.UseVisualStyleBackColor = True
        '
        'txtJuchuNo
        '
        Me.txtJuchuNo.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtJuchuNo.ActiveForeColor = System.Drawing.SystemColors.WindowText
        Me.txtJuchuNo.BackColor = System.Drawing.SystemColors.Window
        Me.txtJuchuNo.DisplayFormat = ""
        Me.txtJuchuNo.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtJuchuNo.Highlighting = True
        Me.txtJuchuNo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtJuchuNo.IsEssential = False
        Me.txtJuchuNo.Location = New System.Drawing.Point(573, 34)
        Me.txtJuchuNo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtJuchuNo.MaxLength = 0
        Me.txtJuchuNo.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.txtJuchuNo.MinusForeColor = False
        Me.txtJuchuNo.MinValue = New Decimal(New Integer() {99999, 0, 0, -2147483648})
        Me.txtJuchuNo.Name = "txtJuchuNo"
        Me.txtJuchuNo.ReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtJuchuNo.Size = New System.Drawing.Size(117, 23)
        Me.txtJuchuNo.TabIndex = 4
        Me.txtJuchuNo.Text = "99999"
        Me.txtJuchuNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtJuchuNo.Value = New Decimal(New Integer() {99999, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(53, 66)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "受注日"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(434, 323)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 16)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "合計"
        '
        'txtSumSuryo
        '
        Me.txtSumSuryo.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtSumSuryo.ActiveForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSumSuryo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtSumSuryo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtSumSuryo.DisplayFormat = "#,##0"
        Me.txtSumSuryo.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSumSuryo.Highlighting = True
        Me.txtSumSuryo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSumSuryo.IsEssential = False
        Me.txtSumSuryo.Location = New System.Drawing.Point(488, 320)
        Me.txtSumSuryo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSumSuryo.MaxLength = 0
        Me.txtSumSuryo.MaxValue = New Decimal(New Integer() {-1530494977, 232830, 0, 0})
        Me.txtSumSuryo.MinusForeColor = False
        Me.txtSumSuryo.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtSumSuryo.Name = "txtSumSuryo"
        Me.txtSumSuryo.ReadOnly = True
        Me.txtSumSuryo.ReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtSumSuryo.Size = New System.Drawing.Size(66, 23)
        Me.txtSumSuryo.TabIndex = 21
        Me.txtSumSuryo.TabStop = False
        Me.txtSumSuryo.Text = "0"
        Me.txtSumSuryo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSumSuryo.Value = New Decimal(0)
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(37, 348)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 16)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "土日納品"
        '
        'chkDonichiFlg
        '
        Me.chkDonichiFlg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkDonichiFlg.AutoSize = True
        Me.chkDonichiFlg.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkDonichiFlg.Location = New System.Drawing.Point(133, 346)
        Me.chkDonichiFlg.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkDonichiFlg.Name = "chkDonichiFlg"
        Me.chkDonichiFlg.Size = New System.Drawing.Size(43, 20)
        Me.chkDonichiFlg.TabIndex = 24
        Me.chkDonichiFlg.Text = "可"
        Me.chkDonichiFlg.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(15, 478)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(165, 41)
        Me.btnCancel.TabIndex = 34
        Me.btnCancel.Text = "キャンセル(&U)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.radReference)
        Me.Panel1.Controls.Add(Me.radUpdate)
        Me.Panel1.Controls.Add(Me.radCreate)
        Me.Panel1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Panel1.Location = New System.Drawing.Point(126, 32)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(338, 26)
        Me.Panel1.TabIndex = 2
        '
        'Grid
        '
        Me.Grid.AllowUserToAddRows = False
        Me.Grid.AllowUserToResizeColumns = False
        Me.Grid.AllowUserToResizeRows = False
        Me.Grid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Grid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Grid.DefaultCellStyle = DataGridViewCellStyle1
        Me.Grid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.Grid.Location = New System.Drawing.Point(14, 196)
        Me.Grid.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Grid.MaxRows = 0
        Me.Grid.Name = "Grid"
        Me.Grid.RowHeadersVisible = False
        Me.Grid.RowHeadersWidth = 30
        Me.Grid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.Grid.RowTemplate.Height = 21
        Me.Grid.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.Grid.Size = New System.Drawing.Size(810, 126)
        Me.Grid.TabIndex = 19
        '
        'txtJuchuD
        '
        Me.txtJuchuD.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtJuchuD.ActiveForeColor = System.Drawing.SystemColors.WindowText
        Me.txtJuchuD.BackColor = System.Drawing.SystemColors.Window
        Me.txtJuchuD.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtJuchuD.DefYear = 0
        Me.txtJuchuD.DisplayFormat = "yyyy/MM/dd"
        Me.txtJuchuD.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtJuchuD.Highlighting = True
        Me.txtJuchuD.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtJuchuD.IsEssential = False
        Me.txtJuchuD.Location = New System.Drawing.Point(133, 63)
        Me.txtJuchuD.Masked = False
        Me.txtJuchuD.MaxDate = ""
        Me.txtJuchuD.MaxLength = 10
        Me.txtJuchuD.MinDate = ""
        Me.txtJuchuD.Name = "txtJuchuD"
        Me.txtJuchuD.ReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtJuchuD.Size = New System.Drawing.Size(130, 23)
        Me.txtJuchuD.TabIndex = 6
        Me.txtJuchuD.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtNoki
        '
        Me.txtNoki.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtNoki.ActiveForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNoki.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtNoki.BackColor = System.Drawing.SystemColors.Window
        Me.txtNoki.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNoki.DefYear = 0
        Me.txtNoki.DisplayFormat = "yyyy/MM/dd"
        Me.txtNoki.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtNoki.Highlighting = True
        Me.txtNoki.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtNoki.IsEssential = False
        Me.txtNoki.Location = New System.Drawing.Point(133, 370)
        Me.txtNoki.Masked = False
        Me.txtNoki.MaxDate = ""
        Me.txtNoki.MaxLength = 10
        Me.txtNoki.MinDate = ""
        Me.txtNoki.Name = "txtNoki"
        Me.txtNoki.ReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtNoki.Size = New System.Drawing.Size(130, 23)
        Me.txtNoki.TabIndex = 26
        Me.txtNoki.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtTantoName
        '
        Me.txtTantoName.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtTantoName.ActiveForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTantoName.AllowFormat = ""
        Me.txtTantoName.AllowSpace = True
        Me.txtTantoName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtTantoName.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTantoName.Highlighting = True
        Me.txtTantoName.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTantoName.IsEssential = False
        Me.txtTantoName.LengthAsByte = False
        Me.txtTantoName.Location = New System.Drawing.Point(224, 121)
        Me.txtTantoName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTantoName.MaxLength = 10
        Me.txtTantoName.Name = "txtTantoName"
        Me.txtTantoName.ReadOnly = True
        Me.txtTantoName.ReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtTantoName.Size = New System.Drawing.Size(193, 23)
        Me.txtTantoName.TabIndex = 12
        Me.txtTantoName.TabStop = False
        Me.txtTantoName.Text = "ＸＸＸＸＸＸＸＸＸ★"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(53, 146)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 16)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "受注先"
        '
        'txtJuchuName
        '
        Me.txtJuchuName.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtJuchuName.ActiveForeColor = System.Drawing.SystemColors.WindowText
        Me.txtJuchuName.AllowFormat = ""
        Me.txtJuchuName.AllowSpace = True
        Me.txtJuchuName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtJuchuName.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtJuchuName.Highlighting = True
        Me.txtJuchuName.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtJuchuName.IsEssential = False
        Me.txtJuchuName.LengthAsByte = False
        Me.txtJuchuName.Location = New System.Drawing.Point(224, 143)
        Me.txtJuchuName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtJuchuName.MaxLength = 30
        Me.txtJuchuName.Name = "txtJuchuName"
        Me.txtJuchuName.ReadOnly = True
        Me.txtJuchuName.ReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtJuchuName.Size = New System.Drawing.Size(600, 23)
        Me.txtJuchuName.TabIndex = 16
        Me.txtJuchuName.TabStop = False
        Me.txtJuchuName.Text = "ＸＸＸＸＸＸＸＸＸ・ＸＸＸＸＸＸＸＸＸ・ＸＸＸＸＸＸＸＸＸ★"
        '
        'txtKenmei
        '
        Me.txtKenmei.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtKenmei.ActiveForeColor = System.Drawing.SystemColors.WindowText
        Me.txtKenmei.AllowFormat = ""
        Me.txtKenmei.AllowSpace = True
        Me.txtKenmei.BackColor = System.Drawing.SystemColors.Window
        Me.txtKenmei.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtKenmei.Highlighting = True
        Me.txtKenmei.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKenmei.IsEssential = False
        Me.txtKenmei.LengthAsByte = False
        Me.txtKenmei.Location = New System.Drawing.Point(133, 165)
        Me.txtKenmei.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtKenmei.MaxLength = 35
        Me.txtKenmei.Name = "txtKenmei"
        Me.txtKenmei.ReadOnlyBackColor = System.Drawing.SystemColors.Info
        Me.txtKenmei.Size = New System.Drawing.Size(691, 23)
        Me.txtKenmei.TabIndex = 18
        Me.txtKenmei.Text = "ＸＸＸＸＸＸＸＸＸ・ＸＸＸＸＸＸＸＸＸ・ＸＸＸＸＸＸＸＸＸ・ＸＸＸＸ★"
        '
        'txtJuchuCD
        '
        Me.txtJuchuCD.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtJuchuCD.ActiveForeColor = System.Drawing.SystemColors.WindowText
        Me.txtJuchuCD.BackColor = System.Drawing.SystemColors.Window
        Me.txtJuchuCD.DisplayFormat = ""
        Me.txtJuchuCD.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtJuchuCD.Highlighting = True
        Me.txtJuchuCD.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtJuchuCD.IsEssential = False
        Me.txtJuchuCD.Location = New System.Drawing.Point(133, 143)
        Me.txtJuchuCD.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtJuchuCD.MaxLength = 0
        Me.txtJuchuCD.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.txtJuchuCD.MinusForeColor = False
        Me.txtJuchuCD.MinValue = New Decimal(New Integer() {99999, 0, 0, -2147483648})
        Me.txtJuchuCD.Name = "txtJuchuCD"
        Me.txtJuchuCD.ReadOnlyBackColor = System.Drawing.SystemColors.Info
        Me.txtJuchuCD.Size = New System.Drawing.Size(92, 23)
        Me.txtJuchuCD.TabIndex = 14
        Me.txtJuchuCD.Text = "99999"
        Me.txtJuchuCD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtJuchuCD.Value = New Decimal(New Integer() {99999, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(69, 95)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 16)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "地区"
        '
        'cmbChiku
        '
        Me.cmbChiku.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbChiku.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbChiku.FormattingEnabled = True
        Me.cmbChiku.Location = New System.Drawing.Point(133, 91)
        Me.cmbChiku.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbChiku.Name = "cmbChiku"
        Me.cmbChiku.Size = New System.Drawing.Size(130, 24)
        Me.cmbChiku.TabIndex = 8
        '
        'txtTantoCD
        '
        Me.txtTantoCD.ActiveBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtTantoCD.ActiveForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTantoCD.BackColor = System.Drawing.SystemColors.Window
        Me.txtTantoCD.DisplayFormat = ""
        Me.txtTantoCD.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTantoCD.Highlighting = True
        Me.txtTantoCD.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTantoCD.IsEssential = False
        Me.txtTantoCD.Location = New System.Drawing.Point(133, 121)
        Me.txtTantoCD.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTantoCD.MaxLength = 0
        Me.txtTantoCD.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.txtTantoCD.MinusForeColor = False
        Me.txtTantoCD.MinValue = New Decimal(New Integer() {99999, 0, 0, -2147483648})
        Me.txtTantoCD.Name = "txtTantoCD"
        Me.txtTantoCD.ReadOnlyBackColor = System.Drawing.SystemColors.Info
        Me.txtTantoCD.Size = New System.Drawing.Size(92, 23)
        Me.txtTantoCD.TabIndex = 10
        Me.txtTantoCD.Text = "99999"
        Me.txtTantoCD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTantoCD.Value = New Decimal(New Integer() {99999, 0, 0, 0})
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(37, 124)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 16)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "受注担当"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.AccessibleRole = System.Windows.Forms.AccessibleRole.MenuItem
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuInsert, Me.cmnuDelete, Me.cmnuCopy, Me.cmnuPaste})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.ShowItemToolTips = False
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(168, 92)
        '
        'cmnuInsert
        '
        Me.cmnuInsert.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmnuInsert.Name = "cmnuInsert"
        Me.cmnuInsert.Size = New System.Drawing.Size(167, 22)
        Me.cmnuInsert.Text = "行挿入(&I)"
        '
        'cmnuDelete
        '
        Me.cmnuDelete.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmnuDelete.Name = "cmnuDelete"
        Me.cmnuDelete.Size = New System.Drawing.Size(167, 22)
        Me.cmnuDelete.Text = "行削除(&D)"
        '
        'cmnuCopy
        '
        Me.cmnuCopy.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmnuCopy.Name = "cmnuCopy"
        Me.cmnuCopy.Size = New System.Drawing.Size(167, 22)
        Me.cmnuCopy.Text = "行コピー(&C)"
        '
        'cmnuPaste
        '
        Me.cmnuPaste.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmnuPaste.Name = "cmnuPaste"
        Me.cmnuPaste.Size = New System.Drawing.Size(167, 22)
        Me.cmnuPaste.Text = "行貼り付け(&V)"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(307, 95)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 16)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "担当者名"
        Me.Label8.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(398, 94)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 16)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "受注先名"
        Me.Label9.Visible = False
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.Location = New System.Drawing.Point(69, 400)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(51, 16)
        Me.Label11.TabIndex = 27
        Me.Label11.Text = "備考１"
        Me.Label11.Visible = False
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.Location = New System.Drawing.Point(11, 422)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(51, 16)
        Me.Label12.TabIndex = 29
        Me.Label12.Text = "備考２"
        Me.Label12.Visible = False
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.Location = New System.Drawing.Point(69, 444)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(51, 16)
        Me.Label13.TabIndex = 31
        Me.Label13.Text = "備考３"
        Me.Label13.Visible = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(845, 541)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtNoki)
        Me.Controls.Add(Me.txtJuchuD)
        Me.Controls.Add(Me.Grid)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.chkDonichiFlg)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtSumSuryo)
        Me.Controls.Add(Me.txtTantoCD)
        Me.Controls.Add(Me.cmbChiku)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.txtBiko3)
        Me.Controls.Add(Me.txtJuchuNo)
        Me.Controls.Add(Me.txtJuchuCD)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.txtBiko2)
        Me.Controls.Add(Me.txtBiko1)
        Me.Controls.Add(Me.txtSumKingaku)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtKenmei)
        Me.Controls.Add(Me.txtJuchuName)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtTantoName)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(7, 4, 7, 4)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(853, 568)
        Me.MinimumSize = New System.Drawing.Size(853, 568)
        Me.MoveNextByEnter = True
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "受注入力"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnUpdate As Button
    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents btnExit As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents txtSumKingaku As Brivevik.Control.USNumberTextBox
    Friend WithEvents txtBiko1 As Brivevik.Control.USStringTextBox
    Friend WithEvents txtBiko2 As Brivevik.Control.USStringTextBox
    Friend WithEvents Label24 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents txtBiko3 As Brivevik.Control.USStringTextBox
    Friend WithEvents Label40 As Label
    Friend WithEvents mnuFile As ToolStripMenuItem
    Friend WithEvents mnuPrint As ToolStripMenuItem
    Friend WithEvents mnuPreview As ToolStripMenuItem
    Friend WithEvents mnuExit As ToolStripMenuItem
    Friend WithEvents radCreate As RadioButton
    Friend WithEvents radUpdate As RadioButton
    Friend WithEvents radReference As RadioButton
    Friend WithEvents txtJuchuNo As Brivevik.Control.USNumberTextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtSumSuryo As Brivevik.Control.USNumberTextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents chkDonichiFlg As CheckBox
    Friend WithEvents btnCancel As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Grid As Brivevik.Control.USGrid
    Friend WithEvents txtJuchuD As Brivevik.Control.USDateTextBox
    Friend WithEvents txtNoki As Brivevik.Control.USDateTextBox
    Friend WithEvents txtTantoName As Brivevik.Control.USStringTextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtJuchuName As Brivevik.Control.USStringTextBox
    Friend WithEvents txtKenmei As Brivevik.Control.USStringTextBox
    Friend WithEvents txtJuchuCD As Brivevik.Control.USNumberTextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cmbChiku As ComboBox
    Friend WithEvents txtTantoCD As Brivevik.Control.USNumberTextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents cmnuInsert As ToolStripMenuItem
    Friend WithEvents cmnuDelete As ToolStripMenuItem
    Friend WithEvents cmnuCopy As ToolStripMenuItem
    Friend WithEvents cmnuPaste As ToolStripMenuItem
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
End Class
