' Declares only data for CSV handling and a simplified consumption-tax calculation: a table
' pairing two-letter file-type codes with Japanese file names, and integer codes for calculation
' categories and the column indexes of two statement layouts.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module ModuleCsv
    ''' <summary>
    ''' Dim fields in a Structure are Public, so callers read FileType and FileName directly.
    ''' </summary>
    Structure stCsvFileName
        Dim FileType As String
        Dim FileName As String

        Sub New(ByVal FileType As String, ByVal FileName As String)
            Me.FileType = FileType
            Me.FileName = FileName
        End Sub
    End Structure

    ''' <summary>
    ''' Eight entries, with "Zi" at index 0.
    ''' </summary>
    Public CsvFileName() As stCsvFileName = _
            New stCsvFileName() { _
            New stCsvFileName("Zi", "施設情報"), _
            New stCsvFileName("Zm", "月次残高情報"), _
            New stCsvFileName("Zy", "予算情報"), _
            New stCsvFileName("Zk", "科目情報"), _
            New stCsvFileName("Zz", "前年度残高情報"), _
            New stCsvFileName("Zs", "消費税収入情報"), _
            New stCsvFileName("Zt", "消費税支出情報"), _
            New stCsvFileName("Zu", "簡易課税収入情報") _
            }

    '簡易課税計算
    '計算区分定義
    Private Const 内部取引 As Integer = 0
    ''' <summary>
    ''' Categories 0 to 11 form one numbering, so each code here is distinct.
    ''' </summary>
    Private Const 課税支出に係る特定収入 As Integer = 1
    Private Const 使金不特定の特定収入 As Integer = 2
    Private Const 特定収入以外の収入 As Integer = 3

    Private Const 課税売上 As Integer = 4
    Private Const 非課税売上 As Integer = 5
    '課税売上 課税売上に係る税込額  非課税売上 課税売上に係わる非課税売上
    Private Const 課税_111 As Integer = 6
    Private Const 課税_112 As Integer = 7
    Private Const 課税_113 As Integer = 8
    Private Const 課税_114 As Integer = 9
    Private Const 課税_115 As Integer = 10
    Private Const 課税_116 As Integer = 11

    ''' <summary>
    ''' These purchase codes restart at 1 and overlap the values above, so compare them only with
    ''' purchase categories.
    ''' </summary>
    Private Const 課税売上に係る課税仕入 As Short = 1
    Private Const 非課税売上に係る課税仕入 As Short = 2
    Private Const 共通課税仕入 As Integer = 3
    Private Const 課税支出外 As Integer = 4
    '計算書定義

    ' 区分
    Private Const indexTB As Integer = 0                '決算書TB
    ''' <summary>
    ''' The first layout's columns run 0 to 8.
    ''' </summary>
    Private Const index内部取引等除去 As Integer = 1
    Private Const index内部取引等除去後TB As Integer = 2
    Private Const index課税 As Integer = 3              '課税
    Private Const index非課税 As Integer = 4            '非課税
    Private Const index不課税 As Integer = 5            '不課税

    Private Const index課税支出に係る特定収入 As Integer = 6
    Private Const index使途不特定の特定収入 As Integer = 7
    Private Const index特定収入以外の収入 As Integer = 8

    ''' <summary>
    ''' The second layout restarts at 0 and runs to 7, ending with the taxable-expenditure total.
    ''' </summary>
    Private Const Index2TB As Integer = 0                '決算書TB
    Private Const Index2内部取引等除去 As Integer = 1
    Private Const Index2内部取引等除去後TB As Integer = 2
    Private Const Index2課税支出以外 As Integer = 3

    Private Const Index2A課税収入にのみ要する支出 As Integer = 4
    Private Const Index2B非課税収入にのみ要する支出 As Integer = 5
    Private Const Index2Cいずれにも区分できない共通支出 As Integer = 6
    Private Const Index2課税支出合計 As Integer = 7

End Module
