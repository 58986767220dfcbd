Option Strict Off
Option Explicit On

Partial Module ModuleZandaka
    '消費税区分別の項目（SetZandaka の値の並び順）
    Private Const TaxFields As String = "課税支出に係る特定収入_01,使金不特定の特定収入_02,特定収入以外の収入_03,課税売上_11,非課税売上_31," & _
        "課税売上に係る課税仕入_51,非課税売上に係る課税仕入_61,共通課税仕入_71,課税支出外_81,課税区分が未確定取引_90," & _
        "内部取引_99,内部取引_98,内部取引_97,内部取引_91,課税収入_111,課税収入_112,課税収入_113,課税収入_114,課税収入_115,課税収入_116,不課税_05"

    'H_残高の内訳
    Private SyukeiFieldList() As Object = TaxFields.Split(","c)

    'M_科目金額の月次更新
    Private EditZandakaFieldList() As Object = ("残高,借方計,貸方計,借方累計,貸方累計," & TaxFields).Split(","c)

    'M_科目金額の新規レコード
    Private NewZandakaFieldList() As Object = ("固定コード,事業区分,残高,借方計,貸方計,借方累計,貸方累計," & TaxFields).Split(","c)
End Module
