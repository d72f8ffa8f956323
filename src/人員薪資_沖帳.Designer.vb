Imports System.Data.OleDb
Imports System.Security.AccessControl

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class 人員薪資_沖帳
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even if disposing the components throws, so the
        ' form's own handle is still released.
        Try
            ' When disposing is False the call comes from the finalizer, and the managed
            ' components must not be touched then.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind here, and assigning a new control to the field moves
    ''' those handlers to it.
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
    ''' VB arrays take the upper bound, so this holds 18 entries, indexes 0 to 17.
    ''' </summary>
    Dim 對話框(17) As String
    ''' <summary>
    ''' One As clause types every name in this Dim, so all five are Integer and start at 0.
    ''' </summary>
    Dim 間隔1, 時長, 總時, GN1, 之前選擇 As Integer '=======================================時段
    ''' <summary>
    ''' Seven entries, indexes 0 to 6, matching 計算 below.
    ''' </summary>
    Dim 時段(6) As String '================================================================時段
    Dim 計算(6) As String '================================================================計算
    Dim X1 As String
    Dim AUTO時, AUTO舊1, AUTO舊2 As String
    ''' <summary>
    ''' This stays Date.MinValue until it is assigned.
    ''' </summary>
    Dim 本周周一 As Date

    ''===================================================================================Focus
    Dim OldX As Long
    Dim OldY As Long
    Dim drag As Boolean

End Class
