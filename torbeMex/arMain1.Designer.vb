<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class arMain1
    Inherits GrapeCity.ActiveReports.SectionReport

    'セクション レポートは、コンポーネント一覧をクリーンアップするために Dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private WithEvents Detail1 As GrapeCity.ActiveReports.SectionReportModel.Detail
    Private WithEvents GroupHeader1 As GrapeCity.ActiveReports.SectionReportModel.GroupHeader
    Private WithEvents GroupFooter1 As GrapeCity.ActiveReports.SectionReportModel.GroupFooter
    Private WithEvents KENSU As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents ReportHeader1 As GrapeCity.ActiveReports.SectionReportModel.ReportHeader
    Private WithEvents ReportFooter1 As GrapeCity.ActiveReports.SectionReportModel.ReportFooter
    Private WithEvents PageHeader1 As GrapeCity.ActiveReports.SectionReportModel.PageHeader
    Private WithEvents PageFooter1 As GrapeCity.ActiveReports.SectionReportModel.PageFooter
    Private WithEvents HINNMA As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents HACHUNO As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents KENTAN As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents KENKIN As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents Label6 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents TORIKNNM As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents Label9 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents TextBox6 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents Label11 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label13 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label14 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label15 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label16 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label1 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label2 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label3 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label4 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents TextBox1 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents Label19 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents SIMEGO As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents SYSTIME As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents Line10 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private WithEvents Line11 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private WithEvents Line1 As GrapeCity.ActiveReports.SectionReportModel.Line
    Private WithEvents TextBox2 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents Label5 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents Label7 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents TextBox3 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox4 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents Label8 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents TextBox5 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents Label10 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents TextBox7 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents Label12 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents TextBox8 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents Label17 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents TextBox9 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents Label18 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents TextBox10 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents Label20 As GrapeCity.ActiveReports.SectionReportModel.Label
    Private WithEvents TextBox11 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox12 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox13 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox14 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox15 As GrapeCity.ActiveReports.SectionReportModel.TextBox
    Private WithEvents TextBox16 As GrapeCity.ActiveReports.SectionReportModel.TextBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(arMain1))
        Me.Detail1 = New GrapeCity.ActiveReports.SectionReportModel.Detail()
        Me.HINNMA = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.HACHUNO = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.KENSU = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.KENKIN = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.KENTAN = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.TORIKNNM = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.SIMEGO = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Line10 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.TextBox6 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.GroupHeader1 = New GrapeCity.ActiveReports.SectionReportModel.GroupHeader()
        Me.Line1 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.Label6 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label9 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label11 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label13 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label14 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label15 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label16 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Line11 = New GrapeCity.ActiveReports.SectionReportModel.Line()
        Me.SYSTIME = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.GroupFooter1 = New GrapeCity.ActiveReports.SectionReportModel.GroupFooter()
        Me.Label19 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.TextBox1 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.TextBox16 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.ReportHeader1 = New GrapeCity.ActiveReports.SectionReportModel.ReportHeader()
        Me.ReportFooter1 = New GrapeCity.ActiveReports.SectionReportModel.ReportFooter()
        Me.PageHeader1 = New GrapeCity.ActiveReports.SectionReportModel.PageHeader()
        Me.Label4 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label1 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label2 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label3 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.TextBox2 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Label5 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.Label7 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.TextBox3 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.TextBox4 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Label8 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.TextBox5 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Label10 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.TextBox7 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Label12 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.TextBox8 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Label17 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.TextBox9 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Label18 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.TextBox10 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.Label20 = New GrapeCity.ActiveReports.SectionReportModel.Label()
        Me.TextBox11 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.TextBox12 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.TextBox13 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.TextBox14 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.TextBox15 = New GrapeCity.ActiveReports.SectionReportModel.TextBox()
        Me.PageFooter1 = New GrapeCity.ActiveReports.SectionReportModel.PageFooter()
        CType(Me.HINNMA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HACHUNO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KENSU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KENKIN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KENTAN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TORIKNNM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SIMEGO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SYSTIME, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextBox16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextBox11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextBox12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextBox13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextBox14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextBox15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail1
        '
        Me.Detail1.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.HINNMA, Me.HACHUNO, Me.KENSU, Me.KENKIN, Me.KENTAN, Me.TORIKNNM, Me.SIMEGO})
        Me.Detail1.Height = 0.4051511!
        Me.Detail1.KeepTogether = True
        Me.Detail1.Name = "Detail1"
        '
        'HINNMA
        '
        Me.HINNMA.DataField = "HINMEI"
        Me.HINNMA.Height = 0.1354331!
        Me.HINNMA.Left = 2.248!
        Me.HINNMA.MultiLine = False
        Me.HINNMA.Name = "HINNMA"
        Me.HINNMA.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; ddo-char-set: 128"
        Me.HINNMA.Text = "XXXXXXXXX1XXXXXXXXXX2XXXXXXXXX3XXXXXXXXX4"
        Me.HINNMA.Top = 0.115!
        Me.HINNMA.Width = 3.248!
        '
        'HACHUNO
        '
        Me.HACHUNO.DataField = "LINENO"
        Me.HACHUNO.Height = 0.1354331!
        Me.HACHUNO.Left = 0.338!
        Me.HACHUNO.MultiLine = False
        Me.HACHUNO.Name = "HACHUNO"
        Me.HACHUNO.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; text-align: center; ddo-char-set: 128"
        Me.HACHUNO.Text = "XXXXXXXXXXXX" & vbCrLf
        Me.HACHUNO.Top = 0.115!
        Me.HACHUNO.Width = 0.427!
        '
        'KENSU
        '
        Me.KENSU.DataField = "SURYO"
        Me.KENSU.Height = 0.1354331!
        Me.KENSU.Left = 5.496!
        Me.KENSU.MultiLine = False
        Me.KENSU.Name = "KENSU"
        Me.KENSU.OutputFormat = resources.GetString("KENSU.OutputFormat")
        Me.KENSU.Style = "font-family: ＭＳ 明朝; font-size: 10pt; text-align: right; ddo-char-set: 1"
        Me.KENSU.Text = "-,---,---,--9"
        Me.KENSU.Top = 0.115!
        Me.KENSU.Width = 0.9547248!
        '
        'KENKIN
        '
        Me.KENKIN.DataField = "KINGAKU"
        Me.KENKIN.Height = 0.1354331!
        Me.KENKIN.Left = 9.315001!
        Me.KENKIN.MultiLine = False
        Me.KENKIN.Name = "KENKIN"
        Me.KENKIN.OutputFormat = resources.GetString("KENKIN.OutputFormat")
        Me.KENKIN.Style = "font-family: ＭＳ 明朝; font-size: 10pt; text-align: right; ddo-char-set: 1"
        Me.KENKIN.Text = "-,---,---,--9"
        Me.KENKIN.Top = 0.115!
        Me.KENKIN.Width = 1.239245!
        '
        'KENTAN
        '
        Me.KENTAN.DataField = "TANKA"
        Me.KENTAN.Height = 0.1354331!
        Me.KENTAN.Left = 7.808002!
        Me.KENTAN.MultiLine = False
        Me.KENTAN.Name = "KENTAN"
        Me.KENTAN.OutputFormat = resources.GetString("KENTAN.OutputFormat")
        Me.KENTAN.Style = "font-family: ＭＳ 明朝; font-size: 10pt; text-align: right; ddo-char-set: 1"
        Me.KENTAN.Text = "-,---,---,--9"
        Me.KENTAN.Top = 0.115!
        Me.KENTAN.Width = 1.146457!
        '
        'TORIKNNM
        '
        Me.TORIKNNM.DataField = "SYOHINCD"
        Me.TORIKNNM.Height = 0.1354331!
        Me.TORIKNNM.Left = 1.098!
        Me.TORIKNNM.MultiLine = False
        Me.TORIKNNM.Name = "TORIKNNM"
        Me.TORIKNNM.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; ddo-char-set: 128"
        Me.TORIKNNM.Text = "XXXXXXXX"
        Me.TORIKNNM.Top = 0.115!
        Me.TORIKNNM.Width = 1.087!
        '
        'SIMEGO
        '
        Me.SIMEGO.DataField = "TANNI"
        Me.SIMEGO.Height = 0.1354331!
        Me.SIMEGO.Left = 6.894001!
        Me.SIMEGO.MultiLine = False
        Me.SIMEGO.Name = "SIMEGO"
        Me.SIMEGO.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; text-align: left; ddo-char-set: 128"
        Me.SIMEGO.Text = "XXXX"
        Me.SIMEGO.Top = 0.115!
        Me.SIMEGO.Width = 0.4839991!
        '
        'Line10
        '
        Me.Line10.Height = 0!
        Me.Line10.Left = 0.126!
        Me.Line10.LineWeight = 1.0!
        Me.Line10.Name = "Line10"
        Me.Line10.Top = 0!
        Me.Line10.Width = 10.92913!
        Me.Line10.X1 = 0.126!
        Me.Line10.X2 = 11.05513!
        Me.Line10.Y1 = 0!
        Me.Line10.Y2 = 0!
        '
        'TextBox6
        '
        Me.TextBox6.DataField = "KBN"
        Me.TextBox6.Height = 0.16!
        Me.TextBox6.Left = 1.328!
        Me.TextBox6.MultiLine = False
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; ddo-char-set: 128"
        Me.TextBox6.Text = "XXXXXX"
        Me.TextBox6.Top = 1.018!
        Me.TextBox6.Width = 0.76!
        '
        'GroupHeader1
        '
        Me.GroupHeader1.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.Line1, Me.Label6, Me.Label9, Me.Label11, Me.Label13, Me.Label14, Me.Label15, Me.Label16, Me.Line11})
        Me.GroupHeader1.DataField = "NOUHINDENNO"
        Me.GroupHeader1.Height = 0.4538386!
        Me.GroupHeader1.KeepTogether = True
        Me.GroupHeader1.Name = "GroupHeader1"
        Me.GroupHeader1.RepeatStyle = GrapeCity.ActiveReports.SectionReportModel.RepeatStyle.OnPageIncludeNoDetail
        '
        'Line1
        '
        Me.Line1.Height = 0!
        Me.Line1.Left = 0.1236221!
        Me.Line1.LineWeight = 1.0!
        Me.Line1.Name = "Line1"
        Me.Line1.Top = 0.3307087!
        Me.Line1.Width = 10.93111!
        Me.Line1.X1 = 0.1236221!
        Me.Line1.X2 = 11.05473!
        Me.Line1.Y1 = 0.3307087!
        Me.Line1.Y2 = 0.3307087!
        '
        'Label6
        '
        Me.Label6.Height = 0.1771653!
        Me.Label6.HyperLink = Nothing
        Me.Label6.Left = 0.338!
        Me.Label6.Name = "Label6"
        Me.Label6.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; text-align: left; ddo-char-set: 128"
        Me.Label6.Text = "行No."
        Me.Label6.Top = 0.112!
        Me.Label6.Width = 0.488!
        '
        'Label9
        '
        Me.Label9.Height = 0.1771653!
        Me.Label9.HyperLink = Nothing
        Me.Label9.Left = 1.098!
        Me.Label9.Name = "Label9"
        Me.Label9.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; text-align: left; ddo-char-set: 128"
        Me.Label9.Text = "商品コード"
        Me.Label9.Top = 0.112!
        Me.Label9.Width = 0.7599999!
        '
        'Label11
        '
        Me.Label11.Height = 0.1771653!
        Me.Label11.HyperLink = Nothing
        Me.Label11.Left = 2.248!
        Me.Label11.Name = "Label11"
        Me.Label11.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; text-align: left; ddo-char-set: 128"
        Me.Label11.Text = "商品名"
        Me.Label11.Top = 0.112!
        Me.Label11.Width = 0.7511813!
        '
        'Label13
        '
        Me.Label13.Height = 0.1771653!
        Me.Label13.HyperLink = Nothing
        Me.Label13.Left = 6.894001!
        Me.Label13.Name = "Label13"
        Me.Label13.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; text-align: left; ddo-char-set: 128"
        Me.Label13.Text = "単位"
        Me.Label13.Top = 0.112!
        Me.Label13.Width = 0.4839994!
        '
        'Label14
        '
        Me.Label14.Height = 0.1771653!
        Me.Label14.HyperLink = Nothing
        Me.Label14.Left = 5.866!
        Me.Label14.Name = "Label14"
        Me.Label14.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; text-align: right; ddo-char-set: 128"
        Me.Label14.Text = "数量"
        Me.Label14.Top = 0.112!
        Me.Label14.Width = 0.5846459!
        '
        'Label15
        '
        Me.Label15.Height = 0.1771653!
        Me.Label15.HyperLink = Nothing
        Me.Label15.Left = 8.453!
        Me.Label15.Name = "Label15"
        Me.Label15.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; text-align: right; ddo-char-set: 128"
        Me.Label15.Text = "単価"
        Me.Label15.Top = 0.112!
        Me.Label15.Width = 0.5011808!
        '
        'Label16
        '
        Me.Label16.Height = 0.1771653!
        Me.Label16.HyperLink = Nothing
        Me.Label16.Left = 10.011!
        Me.Label16.Name = "Label16"
        Me.Label16.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; text-align: right; ddo-char-set: 128"
        Me.Label16.Text = "金額"
        Me.Label16.Top = 0.112!
        Me.Label16.Width = 0.5429131!
        '
        'Line11
        '
        Me.Line11.Height = 0!
        Me.Line11.Left = 0.1255906!
        Me.Line11.LineWeight = 1.0!
        Me.Line11.Name = "Line11"
        Me.Line11.Top = 0.07047245!
        Me.Line11.Width = 10.92914!
        Me.Line11.X1 = 0.1255906!
        Me.Line11.X2 = 11.05473!
        Me.Line11.Y1 = 0.07047245!
        Me.Line11.Y2 = 0.07047245!
        '
        'SYSTIME
        '
        Me.SYSTIME.DataField = "SYSTIME"
        Me.SYSTIME.Height = 0.1456693!
        Me.SYSTIME.Left = 9.168!
        Me.SYSTIME.Name = "SYSTIME"
        Me.SYSTIME.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; text-align: left; ddo-char-set: 128"
        Me.SYSTIME.Text = "YYYY/MM/DD HH:mm:ss"
        Me.SYSTIME.Top = 0.632!
        Me.SYSTIME.Width = 1.385732!
        '
        'GroupFooter1
        '
        Me.GroupFooter1.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.Label19, Me.TextBox1, Me.TextBox16, Me.Line10})
        Me.GroupFooter1.Height = 0.2952865!
        Me.GroupFooter1.KeepTogether = True
        Me.GroupFooter1.Name = "GroupFooter1"
        '
        'Label19
        '
        Me.Label19.Height = 0.1874016!
        Me.Label19.HyperLink = Nothing
        Me.Label19.Left = 4.91!
        Me.Label19.Name = "Label19"
        Me.Label19.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; text-align: right; ddo-char-set: 128"
        Me.Label19.Text = "合計"
        Me.Label19.Top = 0.08400001!
        Me.Label19.Width = 0.4781809!
        '
        'TextBox1
        '
        Me.TextBox1.DataField = "SUMKINGAKU"
        Me.TextBox1.Height = 0.1354331!
        Me.TextBox1.Left = 9.315001!
        Me.TextBox1.MultiLine = False
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.OutputFormat = resources.GetString("TextBox1.OutputFormat")
        Me.TextBox1.Style = "font-family: ＭＳ 明朝; font-size: 10pt; text-align: right; ddo-char-set: 1"
        Me.TextBox1.Text = "-,---,---,--9"
        Me.TextBox1.Top = 0.08400001!
        Me.TextBox1.Width = 1.239245!
        '
        'TextBox16
        '
        Me.TextBox16.DataField = "SUMSURYO"
        Me.TextBox16.Height = 0.1354331!
        Me.TextBox16.Left = 5.496!
        Me.TextBox16.MultiLine = False
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.OutputFormat = resources.GetString("TextBox16.OutputFormat")
        Me.TextBox16.Style = "font-family: ＭＳ 明朝; font-size: 10pt; text-align: right; ddo-char-set: 1"
        Me.TextBox16.Text = "999,999"
        Me.TextBox16.Top = 0.08400001!
        Me.TextBox16.Width = 0.9544573!
        '
        'ReportHeader1
        '
        Me.ReportHeader1.Height = 0!
        Me.ReportHeader1.Name = "ReportHeader1"
        '
        'ReportFooter1
        '
        Me.ReportFooter1.Height = 0!
        Me.ReportFooter1.Name = "ReportFooter1"
        '
        'PageHeader1
        '
        Me.PageHeader1.Controls.AddRange(New GrapeCity.ActiveReports.SectionReportModel.ARControl() {Me.Label4, Me.Label1, Me.Label2, Me.Label3, Me.SYSTIME, Me.TextBox6, Me.TextBox2, Me.Label5, Me.Label7, Me.TextBox3, Me.TextBox4, Me.Label8, Me.TextBox5, Me.Label10, Me.TextBox7, Me.Label12, Me.TextBox8, Me.Label17, Me.TextBox9, Me.Label18, Me.TextBox10, Me.Label20, Me.TextBox11, Me.TextBox12, Me.TextBox13, Me.TextBox14, Me.TextBox15})
        Me.PageHeader1.Height = 3.291683!
        Me.PageHeader1.Name = "PageHeader1"
        '
        'Label4
        '
        Me.Label4.Height = 0.16!
        Me.Label4.HyperLink = Nothing
        Me.Label4.Left = 3.765!
        Me.Label4.Name = "Label4"
        Me.Label4.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; ddo-char-set: 128"
        Me.Label4.Text = "参照元受注No."
        Me.Label4.Top = 1.018!
        Me.Label4.Width = 0.9270003!
        '
        'Label1
        '
        Me.Label1.Height = 0.2291339!
        Me.Label1.HyperLink = Nothing
        Me.Label1.Left = 3.765!
        Me.Label1.Name = "Label1"
        Me.Label1.Style = "font-family: ＭＳ 明朝; font-size: 15pt; text-align: center; ddo-char-set: 128"
        Me.Label1.Text = "＊＊＊　受注入力　＊＊＊"
        Me.Label1.Top = 0.549!
        Me.Label1.Width = 2.926!
        '
        'Label2
        '
        Me.Label2.Height = 0.16!
        Me.Label2.HyperLink = Nothing
        Me.Label2.Left = 0.338!
        Me.Label2.Name = "Label2"
        Me.Label2.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; ddo-char-set: 128"
        Me.Label2.Text = "入力区分"
        Me.Label2.Top = 1.018!
        Me.Label2.Width = 0.76!
        '
        'Label3
        '
        Me.Label3.Height = 0.157!
        Me.Label3.HyperLink = Nothing
        Me.Label3.Left = 8.448!
        Me.Label3.Name = "Label3"
        Me.Label3.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; ddo-char-set: 128"
        Me.Label3.Text = "出力日時"
        Me.Label3.Top = 0.632!
        Me.Label3.Width = 0.6141734!
        '
        'TextBox2
        '
        Me.TextBox2.DataField = "JUCHUNO"
        Me.TextBox2.Height = 0.16!
        Me.TextBox2.Left = 4.91!
        Me.TextBox2.MultiLine = False
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; ddo-char-set: 128"
        Me.TextBox2.Text = "XXXXXX"
        Me.TextBox2.Top = 1.018!
        Me.TextBox2.Width = 0.76!
        '
        'Label5
        '
        Me.Label5.Height = 0.16!
        Me.Label5.HyperLink = Nothing
        Me.Label5.Left = 0.338!
        Me.Label5.Name = "Label5"
        Me.Label5.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; ddo-char-set: 128"
        Me.Label5.Text = "受注日"
        Me.Label5.Top = 1.381!
        Me.Label5.Width = 0.552!
        '
        'Label7
        '
        Me.Label7.Height = 0.16!
        Me.Label7.HyperLink = Nothing
        Me.Label7.Left = 0.338!
        Me.Label7.Name = "Label7"
        Me.Label7.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; ddo-char-set: 128"
        Me.Label7.Text = "地区"
        Me.Label7.Top = 1.541!
        Me.Label7.Width = 0.4270001!
        '
        'TextBox3
        '
        Me.TextBox3.DataField = "JUCHUD"
        Me.TextBox3.Height = 0.16!
        Me.TextBox3.Left = 1.098!
        Me.TextBox3.MultiLine = False
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; ddo-char-set: 128"
        Me.TextBox3.Text = "XXXXXX"
        Me.TextBox3.Top = 1.381!
        Me.TextBox3.Width = 1.087!
        '
        'TextBox4
        '
        Me.TextBox4.DataField = "CHIKU"
        Me.TextBox4.Height = 0.16!
        Me.TextBox4.Left = 1.098!
        Me.TextBox4.MultiLine = False
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; ddo-char-set: 128"
        Me.TextBox4.Text = "XXXXXX"
        Me.TextBox4.Top = 1.541!
        Me.TextBox4.Width = 1.087!
        '
        'Label8
        '
        Me.Label8.Height = 0.16!
        Me.Label8.HyperLink = Nothing
        Me.Label8.Left = 0.338!
        Me.Label8.Name = "Label8"
        Me.Label8.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; ddo-char-set: 128"
        Me.Label8.Text = "受注担当"
        Me.Label8.Top = 1.87!
        Me.Label8.Width = 0.663!
        '
        'TextBox5
        '
        Me.TextBox5.DataField = "TANTOCD"
        Me.TextBox5.Height = 0.16!
        Me.TextBox5.Left = 1.098!
        Me.TextBox5.MultiLine = False
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; ddo-char-set: 128"
        Me.TextBox5.Text = "XXXXXX"
        Me.TextBox5.Top = 1.87!
        Me.TextBox5.Width = 1.087!
        '
        'Label10
        '
        Me.Label10.Height = 0.16!
        Me.Label10.HyperLink = Nothing
        Me.Label10.Left = 0.338!
        Me.Label10.Name = "Label10"
        Me.Label10.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; ddo-char-set: 128"
        Me.Label10.Text = "受注先"
        Me.Label10.Top = 2.03!
        Me.Label10.Width = 0.663!
        '
        'TextBox7
        '
        Me.TextBox7.DataField = "JUCHUCD"
        Me.TextBox7.Height = 0.16!
        Me.TextBox7.Left = 1.098!
        Me.TextBox7.MultiLine = False
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; ddo-char-set: 128"
        Me.TextBox7.Text = "XXXXXX"
        Me.TextBox7.Top = 2.03!
        Me.TextBox7.Width = 1.087!
        '
        'Label12
        '
        Me.Label12.Height = 0.16!
        Me.Label12.HyperLink = Nothing
        Me.Label12.Left = 0.338!
        Me.Label12.Name = "Label12"
        Me.Label12.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; ddo-char-set: 128"
        Me.Label12.Text = "件名"
        Me.Label12.Top = 2.19!
        Me.Label12.Width = 0.663!
        '
        'TextBox8
        '
        Me.TextBox8.DataField = "KENMEI"
        Me.TextBox8.Height = 0.16!
        Me.TextBox8.Left = 1.098!
        Me.TextBox8.MultiLine = False
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; ddo-char-set: 128"
        Me.TextBox8.Text = "XXXXXX"
        Me.TextBox8.Top = 2.19!
        Me.TextBox8.Width = 7.004!
        '
        'Label17
        '
        Me.Label17.Height = 0.16!
        Me.Label17.HyperLink = Nothing
        Me.Label17.Left = 0.3379998!
        Me.Label17.Name = "Label17"
        Me.Label17.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; ddo-char-set: 128"
        Me.Label17.Text = "納期"
        Me.Label17.Top = 2.568!
        Me.Label17.Width = 0.663!
        '
        'TextBox9
        '
        Me.TextBox9.DataField = "NOKI"
        Me.TextBox9.Height = 0.16!
        Me.TextBox9.Left = 1.098!
        Me.TextBox9.MultiLine = False
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; ddo-char-set: 128"
        Me.TextBox9.Text = "XXXXXX"
        Me.TextBox9.Top = 2.568!
        Me.TextBox9.Width = 1.087!
        '
        'Label18
        '
        Me.Label18.Height = 0.16!
        Me.Label18.HyperLink = Nothing
        Me.Label18.Left = 2.843!
        Me.Label18.Name = "Label18"
        Me.Label18.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; ddo-char-set: 128"
        Me.Label18.Text = "土日納品"
        Me.Label18.Top = 2.568!
        Me.Label18.Width = 0.663!
        '
        'TextBox10
        '
        Me.TextBox10.DataField = "DONICHIFLG"
        Me.TextBox10.Height = 0.16!
        Me.TextBox10.Left = 3.506!
        Me.TextBox10.MultiLine = False
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; ddo-char-set: 128"
        Me.TextBox10.Text = "XXXXXX"
        Me.TextBox10.Top = 2.568!
        Me.TextBox10.Width = 0.4719998!
        '
        'Label20
        '
        Me.Label20.Height = 0.16!
        Me.Label20.HyperLink = Nothing
        Me.Label20.Left = 0.3379998!
        Me.Label20.Name = "Label20"
        Me.Label20.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; ddo-char-set: 128"
        Me.Label20.Text = "備考"
        Me.Label20.Top = 2.728!
        Me.Label20.Width = 0.663!
        '
        'TextBox11
        '
        Me.TextBox11.DataField = "BIKO1"
        Me.TextBox11.Height = 0.16!
        Me.TextBox11.Left = 1.098!
        Me.TextBox11.MultiLine = False
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; ddo-char-set: 128"
        Me.TextBox11.Text = "XXXXXX"
        Me.TextBox11.Top = 2.728!
        Me.TextBox11.Width = 5.431!
        '
        'TextBox12
        '
        Me.TextBox12.DataField = "BIKO2"
        Me.TextBox12.Height = 0.16!
        Me.TextBox12.Left = 1.098!
        Me.TextBox12.MultiLine = False
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; ddo-char-set: 128"
        Me.TextBox12.Text = "XXXXXX"
        Me.TextBox12.Top = 2.888!
        Me.TextBox12.Width = 5.431!
        '
        'TextBox13
        '
        Me.TextBox13.DataField = "BIKO3"
        Me.TextBox13.Height = 0.16!
        Me.TextBox13.Left = 1.098!
        Me.TextBox13.MultiLine = False
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; ddo-char-set: 128"
        Me.TextBox13.Text = "XXXXXX"
        Me.TextBox13.Top = 3.048!
        Me.TextBox13.Width = 5.431!
        '
        'TextBox14
        '
        Me.TextBox14.DataField = "TANTONM"
        Me.TextBox14.Height = 0.16!
        Me.TextBox14.Left = 1.624!
        Me.TextBox14.MultiLine = False
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; ddo-char-set: 128"
        Me.TextBox14.Text = "XXXXXX"
        Me.TextBox14.Top = 1.87!
        Me.TextBox14.Width = 5.14!
        '
        'TextBox15
        '
        Me.TextBox15.DataField = "JUCHUNM"
        Me.TextBox15.Height = 0.16!
        Me.TextBox15.Left = 1.624!
        Me.TextBox15.MultiLine = False
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Style = "font-family: ＭＳ 明朝; font-size: 9.75pt; ddo-char-set: 128"
        Me.TextBox15.Text = "XXXXXX"
        Me.TextBox15.Top = 2.03!
        Me.TextBox15.Width = 5.14!
        '
        'PageFooter1
        '
        Me.PageFooter1.Height = 0.1145833!
        Me.PageFooter1.Name = "PageFooter1"
        '
        'arMain1
        '
        Me.MasterReport = False
        Me.PageSettings.Margins.Bottom = 0!
        Me.PageSettings.Margins.Left = 0!
        Me.PageSettings.Margins.Right = 0!
        Me.PageSettings.Margins.Top = 0!
        Me.PageSettings.Orientation = GrapeCity.ActiveReports.Document.Section.PageOrientation.Landscape
        Me.PageSettings.PaperHeight = 11.0!
        Me.PageSettings.PaperWidth = 8.5!
        Me.PrintWidth = 11.28179!
        Me.Sections.Add(Me.ReportHeader1)
        Me.Sections.Add(Me.PageHeader1)
        Me.Sections.Add(Me.GroupHeader1)
        Me.Sections.Add(Me.Detail1)
        Me.Sections.Add(Me.GroupFooter1)
        Me.Sections.Add(Me.PageFooter1)
        Me.Sections.Add(Me.ReportFooter1)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Arial; font-style: normal; text-decoration: none; font-weight: normal; font-size: 10pt; color: Black", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 16pt; font-weight: bold", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: Times New Roman; font-size: 14pt; font-weight: bold; font-style: italic", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-size: 13pt; font-weight: bold", "Heading3", "Normal"))
        CType(Me.HINNMA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HACHUNO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KENSU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KENKIN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KENTAN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TORIKNNM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SIMEGO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SYSTIME, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextBox16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextBox8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextBox9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextBox10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextBox11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextBox12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextBox13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextBox14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextBox15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
End Class
