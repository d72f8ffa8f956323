<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class 人員薪資_實際
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even if disposing the components throws, so the
        ' form's own handle is still released.
        Try
            ' When disposing is False the call comes from the finalizer, so the managed component
            ' list is left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.清單1_dgv = New DataGridView()
        Me.合計_dgv = New DataGridView()
        Me.總清單_dgv = New DataGridView()
        Me.虛擬表_dgv = New DataGridView()
        Me.Panel2 = New Panel()
        Me.年份2_cb = New ComboBox()
        Me.Label5 = New Label()
        Me.月份2_cb = New ComboBox()
        Me.Label4 = New Label()
        Me.地區_cb = New ComboBox()
        Me.級別_cb = New ComboBox()
        Me.部門_cb = New ComboBox()
        Me.群組_cb = New ComboBox()
        Me.群組1_cb = New ComboBox()
        Me.工人_ch = New CheckBox()
        Me.群組輸入_ch = New CheckBox()
        Me.群組選擇_ch = New CheckBox()
        Me.開始日期_dtp = New DateTimePicker()
        Me.Label2 = New Label()
        Me.結束日期_dtp = New DateTimePicker()
        Me.DA1_bt = New Button()
        Me.DA2_bt = New Button()
        Me.DA3_bt = New Button()
        Me.重新讀取_bt = New Button()
        Me.設定_bt = New Button()
        Me.縮放2_bt = New Button()
        Me.語轉扭_bt = New Button()
        Me.考勤表_bt = New Button()
        Me.薪資表_bt = New Button()
        Me.存檔_bt = New Button()
        Me.列印_bt = New Button()
        Me.系統說明_bt = New Button()
        Me.星1_bt = New TextBox()
        Me.星2_bt = New TextBox()
        Me.星3_bt = New TextBox()
        Me.星4_bt = New TextBox()
        Me.星5_bt = New TextBox()
        Me.星6_bt = New TextBox()
        Me.星7_bt = New TextBox()
        Me.視窗3_pl = New Panel()
        Me.Panel4 = New Panel()
        Me.Label11 = New Label()
        Me.CanceL3_bt = New Button()
        Me.Label1 = New Label()
        Me.總數_nud = New NumericUpDown()
        Me.Label6 = New Label()
        Me.平均每天_nud = New NumericUpDown()
        Me.Label3 = New Label()
        Me.可沖天數_nud = New NumericUpDown()
        Me.Label7 = New Label()
        Me.加班_nud = New NumericUpDown()
        Me.Label8 = New Label()
        Me.沖帳金額_nud = New NumericUpDown()
        Me.Label9 = New Label()
        Me.休假比例_nud = New NumericUpDown()
        Me.Label10 = New Label()
        Me.休假天數_nud = New NumericUpDown()
        Me.考勤調整_bt = New Button()
        Me.清除_bt = New Button()
        Me.虛擬存檔_bt = New Button()
        Me.SuspendLayout()
        '
        '上方兩列：年月、篩選與週次按鈕
        '
        Me.Panel2.Location = New Point(0, 0)
        Me.Panel2.Size = New Size(1400, 70)
        Me.Panel2.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        Me.年份2_cb.Location = New Point(10, 8)
        Me.年份2_cb.Size = New Size(70, 24)
        Me.Label5.Location = New Point(82, 11)
        Me.Label5.Size = New Size(24, 20)
        Me.Label5.Text = "年"
        Me.月份2_cb.Location = New Point(108, 8)
        Me.月份2_cb.Size = New Size(50, 24)
        Me.月份2_cb.Items.AddRange(New Object() {"01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12"})
        Me.Label4.Location = New Point(160, 11)
        Me.Label4.Size = New Size(24, 20)
        Me.Label4.Text = "月"
        Me.地區_cb.Location = New Point(190, 8)
        Me.地區_cb.Size = New Size(90, 24)
        Me.級別_cb.Location = New Point(286, 8)
        Me.級別_cb.Size = New Size(70, 24)
        Me.部門_cb.Location = New Point(362, 8)
        Me.部門_cb.Size = New Size(90, 24)
        Me.群組_cb.Location = New Point(458, 8)
        Me.群組_cb.Size = New Size(140, 24)
        Me.群組1_cb.Location = New Point(604, 8)
        Me.群組1_cb.Size = New Size(140, 24)
        Me.工人_ch.Location = New Point(752, 8)
        Me.工人_ch.Size = New Size(80, 24)
        Me.群組輸入_ch.Location = New Point(836, 8)
        Me.群組輸入_ch.Size = New Size(100, 24)
        Me.群組選擇_ch.Location = New Point(940, 8)
        Me.群組選擇_ch.Size = New Size(100, 24)
        Me.開始日期_dtp.Location = New Point(10, 40)
        Me.開始日期_dtp.Size = New Size(130, 24)
        Me.Label2.Location = New Point(144, 43)
        Me.Label2.Size = New Size(16, 20)
        Me.Label2.Text = "~"
        Me.結束日期_dtp.Location = New Point(162, 40)
        Me.結束日期_dtp.Size = New Size(130, 24)
        Me.DA1_bt.Location = New Point(300, 38)
        Me.DA1_bt.Size = New Size(80, 28)
        Me.DA2_bt.Location = New Point(384, 38)
        Me.DA2_bt.Size = New Size(80, 28)
        Me.DA3_bt.Location = New Point(468, 38)
        Me.DA3_bt.Size = New Size(80, 28)
        Me.重新讀取_bt.Location = New Point(552, 38)
        Me.重新讀取_bt.Size = New Size(80, 28)
        Me.重新讀取_bt.Text = "重新讀取"
        Me.設定_bt.Location = New Point(636, 38)
        Me.設定_bt.Size = New Size(80, 28)
        Me.設定_bt.Text = "設定"
        Me.縮放2_bt.Location = New Point(720, 38)
        Me.縮放2_bt.Size = New Size(80, 28)
        Me.縮放2_bt.Text = "總清單"
        Me.語轉扭_bt.Location = New Point(804, 38)
        Me.語轉扭_bt.Size = New Size(60, 28)
        Me.語轉扭_bt.Text = "語言"
        Me.考勤表_bt.Location = New Point(868, 38)
        Me.考勤表_bt.Size = New Size(80, 28)
        Me.薪資表_bt.Location = New Point(952, 38)
        Me.薪資表_bt.Size = New Size(80, 28)
        Me.存檔_bt.Location = New Point(1036, 38)
        Me.存檔_bt.Size = New Size(70, 28)
        Me.存檔_bt.Text = "存檔"
        Me.列印_bt.Location = New Point(1110, 38)
        Me.列印_bt.Size = New Size(70, 28)
        Me.列印_bt.Text = "列印"
        Me.系統說明_bt.Location = New Point(1184, 38)
        Me.系統說明_bt.Size = New Size(70, 28)
        Me.系統說明_bt.Text = "說明"
        '
        '星1_bt … 星7_bt：清單1_dgv 上方的七天日期，表頭變形1 依欄寬重排
        '
        Me.星1_bt.Location = New Point(300, 76)
        Me.星1_bt.Size = New Size(90, 24)
        Me.星1_bt.ReadOnly = True
        Me.星2_bt.Location = New Point(394, 76)
        Me.星2_bt.Size = New Size(90, 24)
        Me.星2_bt.ReadOnly = True
        Me.星3_bt.Location = New Point(488, 76)
        Me.星3_bt.Size = New Size(90, 24)
        Me.星3_bt.ReadOnly = True
        Me.星4_bt.Location = New Point(582, 76)
        Me.星4_bt.Size = New Size(90, 24)
        Me.星4_bt.ReadOnly = True
        Me.星5_bt.Location = New Point(676, 76)
        Me.星5_bt.Size = New Size(90, 24)
        Me.星5_bt.ReadOnly = True
        Me.星6_bt.Location = New Point(770, 76)
        Me.星6_bt.Size = New Size(90, 24)
        Me.星6_bt.ReadOnly = True
        Me.星7_bt.Location = New Point(864, 76)
        Me.星7_bt.Size = New Size(90, 24)
        Me.星7_bt.ReadOnly = True
        '
        '清單1_dgv、合計_dgv：週清單與其合計列；總清單_dgv：當月考勤；虛擬表_dgv：手動考勤
        '
        Me.清單1_dgv.Location = New Point(10, 104)
        Me.清單1_dgv.Size = New Size(1380, 560)
        Me.清單1_dgv.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.清單1_dgv.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        Me.清單1_dgv.RowHeadersVisible = False
        Me.合計_dgv.Location = New Point(10, 668)
        Me.合計_dgv.Size = New Size(1380, 40)
        Me.合計_dgv.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.合計_dgv.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        Me.合計_dgv.RowHeadersVisible = False
        Me.合計_dgv.ScrollBars = ScrollBars.None
        Me.總清單_dgv.Location = New Point(10, 104)
        Me.總清單_dgv.Size = New Size(1380, 560)
        Me.總清單_dgv.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.總清單_dgv.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        Me.虛擬表_dgv.Location = New Point(10, 712)
        Me.虛擬表_dgv.Size = New Size(400, 80)
        Me.虛擬表_dgv.Visible = False
        '
        '視窗3_pl：沖帳設定視窗
        '
        Me.視窗3_pl.BorderStyle = BorderStyle.FixedSingle
        Me.視窗3_pl.Location = New Point(500, 200)
        Me.視窗3_pl.Size = New Size(320, 330)
        Me.視窗3_pl.Controls.Add(Me.Panel4)
        Me.視窗3_pl.Controls.Add(Me.Label1)
        Me.視窗3_pl.Controls.Add(Me.總數_nud)
        Me.視窗3_pl.Controls.Add(Me.Label6)
        Me.視窗3_pl.Controls.Add(Me.平均每天_nud)
        Me.視窗3_pl.Controls.Add(Me.Label3)
        Me.視窗3_pl.Controls.Add(Me.可沖天數_nud)
        Me.視窗3_pl.Controls.Add(Me.Label7)
        Me.視窗3_pl.Controls.Add(Me.加班_nud)
        Me.視窗3_pl.Controls.Add(Me.Label8)
        Me.視窗3_pl.Controls.Add(Me.沖帳金額_nud)
        Me.視窗3_pl.Controls.Add(Me.Label9)
        Me.視窗3_pl.Controls.Add(Me.休假比例_nud)
        Me.視窗3_pl.Controls.Add(Me.Label10)
        Me.視窗3_pl.Controls.Add(Me.休假天數_nud)
        Me.視窗3_pl.Controls.Add(Me.考勤調整_bt)
        Me.視窗3_pl.Controls.Add(Me.清除_bt)
        Me.視窗3_pl.Controls.Add(Me.虛擬存檔_bt)
        Me.Panel4.Dock = DockStyle.Top
        Me.Panel4.Size = New Size(320, 30)
        Me.Panel4.Controls.Add(Me.Label11)
        Me.Panel4.Controls.Add(Me.CanceL3_bt)
        Me.Label11.Location = New Point(6, 6)
        Me.Label11.Size = New Size(240, 20)
        Me.CanceL3_bt.Location = New Point(286, 2)
        Me.CanceL3_bt.Size = New Size(28, 26)
        Me.CanceL3_bt.Text = "X"
        Me.Label1.Location = New Point(10, 42)
        Me.Label1.Size = New Size(140, 20)
        Me.總數_nud.Location = New Point(160, 40)
        Me.總數_nud.Size = New Size(140, 24)
        Me.總數_nud.Maximum = 999999999
        Me.Label6.Location = New Point(10, 72)
        Me.Label6.Size = New Size(140, 20)
        Me.Label6.Text = "平均每天"
        Me.平均每天_nud.Location = New Point(160, 70)
        Me.平均每天_nud.Size = New Size(140, 24)
        Me.平均每天_nud.Maximum = 999999999
        Me.Label3.Location = New Point(10, 102)
        Me.Label3.Size = New Size(140, 20)
        Me.Label3.Text = "可沖天數"
        Me.可沖天數_nud.Location = New Point(160, 100)
        Me.可沖天數_nud.Size = New Size(140, 24)
        Me.可沖天數_nud.Maximum = 7
        Me.Label7.Location = New Point(10, 132)
        Me.Label7.Size = New Size(140, 20)
        Me.加班_nud.Location = New Point(160, 130)
        Me.加班_nud.Size = New Size(140, 24)
        Me.加班_nud.Minimum = 1
        Me.加班_nud.Maximum = 3
        Me.Label8.Location = New Point(10, 162)
        Me.Label8.Size = New Size(140, 20)
        Me.沖帳金額_nud.Location = New Point(160, 160)
        Me.沖帳金額_nud.Size = New Size(140, 24)
        Me.沖帳金額_nud.Maximum = 999999999
        Me.Label9.Location = New Point(10, 192)
        Me.Label9.Size = New Size(140, 20)
        Me.Label9.Text = "休假比例 %"
        Me.休假比例_nud.Location = New Point(160, 190)
        Me.休假比例_nud.Size = New Size(140, 24)
        Me.休假比例_nud.DecimalPlaces = 2
        Me.Label10.Location = New Point(10, 222)
        Me.Label10.Size = New Size(140, 20)
        Me.Label10.Text = "休假天數"
        Me.休假天數_nud.Location = New Point(160, 220)
        Me.休假天數_nud.Size = New Size(140, 24)
        Me.休假天數_nud.DecimalPlaces = 2
        Me.休假天數_nud.Minimum = -7
        Me.休假天數_nud.Maximum = 7
        Me.考勤調整_bt.Location = New Point(10, 286)
        Me.考勤調整_bt.Size = New Size(96, 30)
        Me.考勤調整_bt.Text = "考勤調整"
        Me.清除_bt.Location = New Point(112, 286)
        Me.清除_bt.Size = New Size(96, 30)
        Me.清除_bt.Text = "清除"
        Me.虛擬存檔_bt.Location = New Point(214, 286)
        Me.虛擬存檔_bt.Size = New Size(96, 30)
        Me.虛擬存檔_bt.Text = "虛擬存檔"
        '
        '人員薪資_實際
        '
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(1400, 800)
        Me.Controls.Add(Me.視窗3_pl)
        Me.Controls.Add(Me.年份2_cb)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.月份2_cb)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.地區_cb)
        Me.Controls.Add(Me.級別_cb)
        Me.Controls.Add(Me.部門_cb)
        Me.Controls.Add(Me.群組_cb)
        Me.Controls.Add(Me.群組1_cb)
        Me.Controls.Add(Me.工人_ch)
        Me.Controls.Add(Me.群組輸入_ch)
        Me.Controls.Add(Me.群組選擇_ch)
        Me.Controls.Add(Me.開始日期_dtp)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.結束日期_dtp)
        Me.Controls.Add(Me.DA1_bt)
        Me.Controls.Add(Me.DA2_bt)
        Me.Controls.Add(Me.DA3_bt)
        Me.Controls.Add(Me.重新讀取_bt)
        Me.Controls.Add(Me.設定_bt)
        Me.Controls.Add(Me.縮放2_bt)
        Me.Controls.Add(Me.語轉扭_bt)
        Me.Controls.Add(Me.考勤表_bt)
        Me.Controls.Add(Me.薪資表_bt)
        Me.Controls.Add(Me.存檔_bt)
        Me.Controls.Add(Me.列印_bt)
        Me.Controls.Add(Me.系統說明_bt)
        Me.Controls.Add(Me.星1_bt)
        Me.Controls.Add(Me.星2_bt)
        Me.Controls.Add(Me.星3_bt)
        Me.Controls.Add(Me.星4_bt)
        Me.Controls.Add(Me.星5_bt)
        Me.Controls.Add(Me.星6_bt)
        Me.Controls.Add(Me.星7_bt)
        Me.Controls.Add(Me.總清單_dgv)
        Me.Controls.Add(Me.清單1_dgv)
        Me.Controls.Add(Me.合計_dgv)
        Me.Controls.Add(Me.虛擬表_dgv)
        Me.Controls.Add(Me.Panel2)
        Me.Text = "人員薪資_實際"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' These are WithEvents fields, so assigning a different control to one moves its
    ''' Handles-clause handlers to the new control.
    ''' </summary>
    Friend WithEvents 清單1_dgv As DataGridView
    Friend WithEvents 工人_ch As CheckBox
    Friend WithEvents 地區_cb As ComboBox
    Friend WithEvents 級別_cb As ComboBox
    Friend WithEvents 語轉扭_bt As Button
    Friend WithEvents 部門_cb As ComboBox
    Friend WithEvents 總清單_dgv As DataGridView
    Friend WithEvents Label4 As Label
    Friend WithEvents 月份2_cb As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents 年份2_cb As ComboBox
    Friend WithEvents 系統說明_bt As Button
    Friend WithEvents 存檔_bt As Button
    Friend WithEvents 列印_bt As Button
    Friend WithEvents 群組輸入_ch As CheckBox
    Friend WithEvents 群組選擇_ch As CheckBox
    Friend WithEvents Label2 As Label
    Friend WithEvents 結束日期_dtp As DateTimePicker
    Friend WithEvents 開始日期_dtp As DateTimePicker
    Friend WithEvents DA3_bt As Button
    Friend WithEvents DA2_bt As Button
    Friend WithEvents DA1_bt As Button
    Friend WithEvents Panel2 As Panel
    Friend WithEvents 設定_bt As Button
    Friend WithEvents 縮放2_bt As Button
    Friend WithEvents 星7_bt As TextBox
    Friend WithEvents 星6_bt As TextBox
    Friend WithEvents 星5_bt As TextBox
    Friend WithEvents 星4_bt As TextBox
    Friend WithEvents 星3_bt As TextBox
    Friend WithEvents 星2_bt As TextBox
    Friend WithEvents 星1_bt As TextBox
    Friend WithEvents 薪資表_bt As Button
    Friend WithEvents 考勤表_bt As Button
    Friend WithEvents 群組_cb As ComboBox
    Friend WithEvents 群組1_cb As ComboBox
    Friend WithEvents 視窗3_pl As Panel
    Friend WithEvents Panel4 As Panel
    Friend WithEvents 考勤調整_bt As Button
    Friend WithEvents Label11 As Label
    Friend WithEvents CanceL3_bt As Button
    Friend WithEvents 總數_nud As NumericUpDown
    Friend WithEvents Label1 As Label
    Friend WithEvents 平均每天_nud As NumericUpDown
    Friend WithEvents Label6 As Label
    Friend WithEvents 可沖天數_nud As NumericUpDown
    Friend WithEvents Label3 As Label
    Friend WithEvents 加班_nud As NumericUpDown
    Friend WithEvents Label7 As Label
    Friend WithEvents 沖帳金額_nud As NumericUpDown
    Friend WithEvents Label8 As Label
    Friend WithEvents 休假比例_nud As NumericUpDown
    Friend WithEvents Label9 As Label
    Friend WithEvents 休假天數_nud As NumericUpDown
    Friend WithEvents Label10 As Label
    Friend WithEvents 清除_bt As Button
    Friend WithEvents 虛擬存檔_bt As Button
    Friend WithEvents 虛擬表_dgv As DataGridView
    Friend WithEvents 重新讀取_bt As Button
    Friend WithEvents 合計_dgv As DataGridView

    ''' <summary>
    ''' VB array bounds are upper indices, so this holds 18 entries, indexes 0 to 17.
    ''' </summary>
    Dim 對話框(17) As String

    Dim 間隔1 As Integer
    Dim 時長 As Integer
    Dim 總時 As Integer
    Dim VBN As Integer
    Dim CBN As Integer
    Dim GN1 As Integer
    Dim 之前選擇 As Integer

    ''' <summary>
    ''' Both arrays hold 7 entries, indexes 0 to 6.
    ''' </summary>
    Dim 時段(6) As String
    Dim 計算(6) As String
    Dim AUTO時 As String
    Dim AUTO舊1 As String
    Dim AUTO舊2 As String
    Dim 本周周一 As Date

    Dim xlApp As Application
    Dim OldX As Long ' Declare variable to store old x location.
    Dim OldY As Long ' Declare variable to store old y location.
    Dim drag As Boolean ' Declare variable to store drag state.

    ''' <summary>
    ''' The control fields stay Nothing until InitializeComponent runs, so any setup that touches
    ''' them must come after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
