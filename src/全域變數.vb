''' <summary>
''' Holds program-wide state shared across forms: connection strings, the UI language and its lookup
''' dictionary, numbered parameter slots, flags and numeric values. It also provides two helpers
''' that pass a ComboBox's items to a pick-list dialog through the shared PPBB array and read the
''' choice back from PPAA, with NN1 holding the last filled index.
''' </summary>
Module 全域變數
    Public ConString_T As String '正式DB
    Public ConString1_T As String 'Test
    Public ConString2_T As String 'Test2
    Public ConString3_T As String 'Test3

    Public ConString As String '當前DB
    Public ConString1 As String '主DB
    Public ConString2 As String '程式銷售DB
    Public ConString3 As String '完工比例銷售DB
    Public ConString4 As String '員工培訓系統DB

    Public 登入人IP1 As String

    Public 登入人IP2 As String = "203.0.113.10,4567"

    ''' <summary>
    ''' This is appended to message keys such as "H611-110-" before lookup in 系統語言字典, so it selects
    ''' the language variant of each text.
    ''' </summary>
    Public 語言 As String = "CH"
    Public 系統語言 As String = "系統語言"
    ''' <summary>
    ''' The dictionary starts empty, and its indexer raises KeyNotFoundException for any key that
    ''' has not been loaded into it.
    ''' </summary>
    Public 系統語言字典 As Dictionary(Of String, String) = New Dictionary(Of String, String)

    Public Line通訊IP As String
    Public Line伺服器名稱 As String

    Public DTP As String
    Public 介面 As String
    ''' <summary>
    ''' VB array bounds are inclusive, so 表頭 has 201 slots and 合約試算表頭 has 41.
    ''' </summary>
    Public 表頭(200) As String
    Public 合約試算表頭(40) As String

    Public PPAA As String
    ''' <summary>
    ''' Indexes run from 0 to 3000, giving 3001 slots. The pick-list helpers copy ComboBox items in,
    ''' so a list of more than 3001 items overflows the array.
    ''' </summary>
    Public PPBB(3000) As String

    Public PA As String
    Public PA1 As String
    Public PA2 As String
    Public PA3 As String
    Public PA4 As String
    Public PA5 As String
    Public PA6 As String
    Public PA7 As String
    Public PA8 As String
    Public PA9 As String
    Public PA10 As String
    Public PA11 As String
    Public PA12 As String
    Public PA13 As String
    Public PA14 As String
    Public PA15 As String
    Public PA16 As String
    Public PA17 As String
    Public PA18 As String
    Public PA19 As String
    Public PA20 As String
    Public PA21 As String
    Public PA22 As String
    Public PA23 As String
    Public PA24 As String
    Public PA25 As String
    Public PA26 As String
    Public PA27 As String
    Public PA28 As String
    Public PA29 As String
    Public PA30 As String
    Public PA31 As String
    Public PA32 As String
    Public PA33 As String
    Public PA34 As String
    Public PA35 As String
    Public PA36 As String
    Public PA37 As String
    Public PA38 As String
    Public PA39 As String
    Public PA40 As String
    Public PA41 As String
    Public PA42 As String
    Public PA43 As String
    Public PA44 As String
    ''' <summary>
    ''' The virtual attendance save sets this from 星1_bt.Text just before its delete call.
    ''' </summary>
    Public PA45 As String
    Public PA46 As String
    Public PA47 As String
    Public PA48 As String
    Public PA49 As String
    Public PA50 As String

    Public 判斷重登 As Boolean
    Public 重登確認 As Boolean
    Public 主頁開啟 As Boolean
    Public 首次開啟 As Boolean
    Public 物料查詢 As Boolean

    Public 深色風格 As Boolean
    Public 不刪除檔案 As Boolean
    Public 跨部門開啟 As Boolean
    Public 指定會科 As String

    Public 分段1 As Double
    Public 分段2 As Double
    Public 分段3 As Double
    Public 分段4 As Double
    Public NU1 As Double
    Public NU2 As Double
    Public NU3 As Double
    Public NU4 As Double
    Public NU5 As Double
    Public NN1 As Double
    Public 登入人級別 As String
    Public 在職 As Boolean
    Public 工人 As Boolean
    Public BL As Boolean
    Public 實際工資計算完成 As Double
    Public 沖帳工資計算完成 As Double
    Public 工作狀態計算完成 As Double

    ''' <summary>
    ''' Copies the ComboBox items into PPBB, shows a pick list modally, and writes PPAA back as the
    ''' text; an empty PPAA puts 原來值 back instead.
    ''' </summary>
    Public Sub CB選擇清單(ByVal 輸入cb As ComboBox, Optional 原來值 As String = "")
        Dim K1 As String = 原來值
        ' Clears every slot first, so entries from a longer earlier list do not linger past the
        ' new items.
        For i = 0 To 3000
            PPBB(i) = ""
        Next
        For i = 0 To 輸入cb.Items.Count - 1
            PPBB(i) = 輸入cb.Items(i).ToString
            ' NN1 ends as Count − 1, so 5 items leave NN1 = 4. An empty ComboBox leaves NN1 at its
            ' earlier value.
            NN1 = i
        Next
        ' Lists with fewer than 23 items use 下拉清單_2 and lists with 23 or more use 下拉清單_1.
        ' ShowDialog blocks until the form closes, so PPAA is read only after that.
        If 輸入cb.Items.Count < 23 Then
            下拉清單_2.ShowDialog()
        Else
            下拉清單_1.ShowDialog()
        End If
        If PPAA = "" Then
            輸入cb.Text = K1
        Else
            輸入cb.Text = PPAA
        End If
    End Sub

    ''' <summary>
    ''' Follows the same flow as CB選擇清單 but copies PPAA unconditionally, so an empty PPAA leaves the
    ''' ComboBox text blank.
    ''' </summary>
    Public Sub CB選擇清單_可選空白(ByVal 輸入cb As ComboBox)
        For i = 0 To 3000
            PPBB(i) = ""
        Next
        For i = 0 To 輸入cb.Items.Count - 1
            PPBB(i) = 輸入cb.Items(i).ToString
            NN1 = i
        Next
        If 輸入cb.Items.Count < 23 Then
            下拉清單_2.ShowDialog()
        Else
            下拉清單_1.ShowDialog()
        End If
        輸入cb.Text = PPAA
    End Sub
End Module
