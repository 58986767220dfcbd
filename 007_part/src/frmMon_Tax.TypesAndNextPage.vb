' Holds the row structures and page-setup routines for printing monthly tax classification reports
' through the XlsReport report object. The income and expense structures carry one account's
' amounts split by tax category, and each taxable amount is paired with a stSyouhizei of three tax
' values. Each NextPage function starts a page from its own template sheet. It then fills the
' title, facility name, service-category name and closing mark, sets the footer, and returns the
' report's error number for the caller to check. PrintKamokuName indents account names by level,
' and the month combo box helpers delegate to ClassComboMonth.
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmMon_Tax
    Inherits System.Windows.Forms.Form

#Region "列挙体"
    ''' <summary>
    ''' Selects which report is printed; UTIWAKE_PRINT has no explicit value, so it takes 2, one
    ''' after SHISYUTU_PRINT.
    ''' </summary>
    Private Enum enumPrintSelect
        SYUUNYUU_PRINT = 0
        SHISYUTU_PRINT = 1
        UTIWAKE_PRINT
    End Enum
#End Region


    ''' <summary>
    ''' Three Decimal tax amounts kept together, so that each taxable amount in the income and
    ''' expense rows can carry its own set.
    ''' </summary>
    Private Structure stSyouhizei
        Dim Zei_8 As Decimal
        Dim Zei_10 As Decimal
        Dim Zei_K8 As Decimal
    End Structure

    ''' <summary>
    ''' One income account row: its codes and name, its base amounts, the amount split over taxable
    ''' categories (each with its own stSyouhizei), the non-taxable and out-of-scope parts, and a
    ''' display flag.
    ''' </summary>
    Private Structure stSyuunyuu
        Dim KoteiCode As Integer
        Dim KamokuCode As Integer
        Dim KamokuName As String
        Dim KamokuType As Integer
        Dim TB As Decimal
        Dim NaibuTorihiki As Decimal
        Dim SagakuTB As Decimal
        Dim Kazei As Decimal '課税収入
        Dim Kazei_10 As stSyouhizei
        Dim kazei111 As Decimal '助成金等
        Dim kazei111_10 As stSyouhizei
        Dim kazei112 As Decimal '入所者負担軽減
        Dim kazei112_10 As stSyouhizei
        Dim kazei113 As Decimal '社会福祉 & 老人福祉事業収益
        Dim kazei113_10 As stSyouhizei
        Dim kazei114 As Decimal 'その他の事業収益
        Dim kazei114_10 As stSyouhizei
        Dim kazei115 As Decimal 'その他の収入
        Dim kazei115_10 As stSyouhizei
        Dim kazei116 As Decimal 'その他の活動による収益
        Dim kazei116_10 As stSyouhizei
        Dim Hikazei1 As Decimal '非課税収入
        Dim Fukazei As Decimal '不課税収入
        Dim Fukazei1 As Decimal   ' 受取寄付金収入（その他の活動による収益）
        Dim Fukazei2 As Decimal   ' その他の収入
        Dim Fukazei3 As Decimal  '受取利息配当金などの消費税計算しない収入
        Dim KaniFukazei As Decimal  '簡易課税のみ計算しない不課税
        Dim PrintFlag As Boolean '表示フラグ
    End Structure

    ''' <summary>
    ''' One expense account row in the same shape: an out-of-scope part, taxable categories each
    ''' with a stSyouhizei, and a total that has its own stSyouhizei.
    ''' </summary>
    Private Structure stShisyutu
        Dim KoteiCode As Integer
        Dim KamokuCode As Integer
        Dim KamokuName As String
        Dim KamokuType As Integer
        Dim TB As Decimal
        Dim NaibuTorihiki As Decimal
        Dim SagakuTB As Decimal
        Dim KazeiIgai As Decimal '課税対象外
        Dim Kazei1 As Decimal  '業務所費
        Dim Kazei1_10 As stSyouhizei
        Dim kazei2 As Decimal  '事業管理費等
        Dim Kazei2_10 As stSyouhizei
        Dim kazei3 As Decimal  '内部取り引き科目
        Dim Kazei3_10 As stSyouhizei
        Dim kazeiTotal As Decimal '課税対象外(8%)+計
        Dim KazeiTotal_10 As stSyouhizei
        Dim PrintFlag As Boolean '表示フラグ
    End Structure

#Region "次頁処理"

    ''' <summary>
    ''' Starts a page of the six-category simplified income table and fills its header; yyyymm is
    ''' only read for its month digits, although it is passed ByRef.
    ''' </summary>
    Private Function KaniNextPage(ByRef yyyymm As Integer) As AdvanceSoftware.VBReport7.ErrorNo
        '簡易収入分類表（６種類入力）
        Dim strKoteiName As String '工程名
        Dim reportnendo As Integer
        strKoteiName = ""

        ' Begins the page from the template sheet named in the first argument; the cells written
        ' below go onto this page.
        XlsReport.Page.Start("簡易収入分類表(6種)", "1")
        ' Renames the output sheet; the _Keigen variant sets this same name.
        XlsReport.SheetName = "簡易収入分類表"
        '2013以降で表示年月変更するためここで年度を求める
        If OperateMonth < VB.Month(FirstDay) Then
            reportnendo = OperateYear - 1
        Else
            reportnendo = OperateYear
        End If
        ' yyyymm Mod 100 keeps the month, PadLeft(2) pads a one-digit month with a space, and
        ' StrConv turns the year and month text full-width. So yyyymm 202403 gives DispReportYear,
        ' then a full-width space and a full-width 3, then the fixed text.
        XlsReport.Cell("**タイトル").Value = StrConv(DispReportYear & (yyyymm Mod 100).ToString.PadLeft(2), VbStrConv.Wide) & "月　月次明細（収入分類表）"
        XlsReport.Cell("**施設名").Value = "施　設　名 ：" & GetShisetuName()
        XlsReport.Cell("**経理区分名").Value = "ｻｰﾋﾞｽ区分名：" & GetKeiriName() ''施設区分取得
        Call PrintKessaiMark(XlsReport)

        ' Excel footer codes: the centre part shows page number over total pages (&P / &N) and the
        ' right part shows the print date (&D), both in ＭＳ ゴシック at size 9; the left part is empty.
        XlsReport.Page.Attr.Footer("", "&""ＭＳ ゴシック""&09&P / &N", "&""ＭＳ ゴシック""&09&D")

        ' Hands back the report object's error number after the setup calls, so the caller can
        ' check them in one place.
        Return XlsReport.ErrorNo
    End Function

    ''' <summary>
    ''' Same page setup as KaniNextPage, but on the 簡易収入分類表_軽減 template.
    ''' </summary>
    Private Function KaniNextPage_Keigen(ByRef yyyymm As Integer) As AdvanceSoftware.VBReport7.ErrorNo
        '簡易収入分類表（６種類入力）
        Dim strKoteiName As String '工程名
        Dim reportnendo As Integer
        strKoteiName = ""

        XlsReport.Page.Start("簡易収入分類表_軽減", "1")
        XlsReport.SheetName = "簡易収入分類表"
        '2013以降で表示年月変更するためここで年度を求める
        If OperateMonth < VB.Month(FirstDay) Then
            reportnendo = OperateYear - 1
        Else
            reportnendo = OperateYear
        End If
        XlsReport.Cell("**タイトル").Value = StrConv(DispReportYear & (yyyymm Mod 100).ToString.PadLeft(2), VbStrConv.Wide) & "月　月次明細（収入分類表）"
        XlsReport.Cell("**施設名").Value = "施　設　名 ：" & GetShisetuName()
        XlsReport.Cell("**経理区分名").Value = "ｻｰﾋﾞｽ区分名：" & GetKeiriName() ''施設区分取得
        Call PrintKessaiMark(XlsReport)

        XlsReport.Page.Attr.Footer("", "&""ＭＳ ゴシック""&09&P / &N", "&""ＭＳ ゴシック""&09&D")

        Return XlsReport.ErrorNo
    End Function

    ''' <summary>
    ''' Same page setup for the standard-method income table; unlike the simplified table, it does
    ''' not set SheetName.
    ''' </summary>
    Private Function HonsokuNextPage(ByRef yyyymm As Integer) As AdvanceSoftware.VBReport7.ErrorNo
        '本則課税収入分類表
        Dim strKoteiName As String '工程名
        Dim reportnendo As Integer
        strKoteiName = ""

        XlsReport.Page.Start("本則_課税収入分類表", "1")
        '2013以降で表示年月変更するためここで年度を求める
        If OperateMonth < VB.Month(FirstDay) Then
            reportnendo = OperateYear - 1
        Else
            reportnendo = OperateYear
        End If
        XlsReport.Cell("**タイトル").Value = StrConv(DispReportYear & (yyyymm Mod 100).ToString.PadLeft(2), VbStrConv.Wide) & "月　月次明細（収入分類表）"
        XlsReport.Cell("**施設名").Value = "施　設　名 ：" & GetShisetuName()
        XlsReport.Cell("**経理区分名").Value = "ｻｰﾋﾞｽ区分名：" & GetKeiriName() ''施設区分取得
        Call PrintKessaiMark(XlsReport)

        XlsReport.Page.Attr.Footer("", "&""ＭＳ ゴシック""&09&P / &N", "&""ＭＳ ゴシック""&09&D")

        Return XlsReport.ErrorNo
    End Function

    ''' <summary>
    ''' Variant of HonsokuNextPage on the 本則_課税収入分類表_軽減 template, also without setting SheetName.
    ''' </summary>
    Private Function HonsokuNextPage_Keigen(ByRef yyyymm As Integer) As AdvanceSoftware.VBReport7.ErrorNo
        '本則課税収入分類表_軽減
        Dim strKoteiName As String '工程名
        Dim reportnendo As Integer
        strKoteiName = ""

        XlsReport.Page.Start("本則_課税収入分類表_軽減", "1")
        '2013以降で表示年月変更するためここで年度を求める
        If OperateMonth < VB.Month(FirstDay) Then
            reportnendo = OperateYear - 1
        Else
            reportnendo = OperateYear
        End If
        XlsReport.Cell("**タイトル").Value = StrConv(DispReportYear & (yyyymm Mod 100).ToString.PadLeft(2), VbStrConv.Wide) & "月　月次明細（収入分類表）"
        XlsReport.Cell("**施設名").Value = "施　設　名 ：" & GetShisetuName()
        XlsReport.Cell("**経理区分名").Value = "ｻｰﾋﾞｽ区分名：" & GetKeiriName() ''施設区分取得
        Call PrintKessaiMark(XlsReport)

        XlsReport.Page.Attr.Footer("", "&""ＭＳ ゴシック""&09&P / &N", "&""ＭＳ ゴシック""&09&D")

        Return XlsReport.ErrorNo
    End Function

    ''' <summary>
    ''' Page setup for the expense table; its title differs from the income tables only in the
    ''' closing text.
    ''' </summary>
    Private Function ShisyutuNextPage(ByRef yyyymm As Integer) As AdvanceSoftware.VBReport7.ErrorNo
        '支出分類表
        Dim strKoteiName As String '工程名
        Dim reportnendo As Integer
        strKoteiName = ""

        XlsReport.Page.Start("支出分類表", "1")
        '2013以降で表示年月変更するためここで年度を求める
        If OperateMonth < VB.Month(FirstDay) Then
            reportnendo = OperateYear - 1
        Else
            reportnendo = OperateYear
        End If
        XlsReport.Cell("**タイトル").Value = StrConv(DispReportYear & (yyyymm Mod 100).ToString.PadLeft(2), VbStrConv.Wide) & "月　月次明細（支出分類表）"
        XlsReport.Cell("**施設名").Value = "施　設　名 ：" & GetShisetuName()
        XlsReport.Cell("**経理区分名").Value = "ｻｰﾋﾞｽ区分名：" & GetKeiriName() ''施設区分取得
        Call PrintKessaiMark(XlsReport)

        XlsReport.Page.Attr.Footer("", "&""ＭＳ ゴシック""&09&P / &N", "&""ＭＳ ゴシック""&09&D")

        Return XlsReport.ErrorNo
    End Function

    ''' <summary>
    ''' Same as ShisyutuNextPage, on the 支出分類表_軽減 template.
    ''' </summary>
    Private Function ShisyutuNextPage_Keigen(ByRef yyyymm As Integer) As AdvanceSoftware.VBReport7.ErrorNo
        '支出分類表
        Dim strKoteiName As String '工程名
        Dim reportnendo As Integer
        strKoteiName = ""

        XlsReport.Page.Start("支出分類表_軽減", "1")
        '2013以降で表示年月変更するためここで年度を求める
        If OperateMonth < VB.Month(FirstDay) Then
            reportnendo = OperateYear - 1
        Else
            reportnendo = OperateYear
        End If
        XlsReport.Cell("**タイトル").Value = StrConv(DispReportYear & (yyyymm Mod 100).ToString.PadLeft(2), VbStrConv.Wide) & "月　月次明細（支出分類表）"
        XlsReport.Cell("**施設名").Value = "施　設　名 ：" & GetShisetuName()
        XlsReport.Cell("**経理区分名").Value = "ｻｰﾋﾞｽ区分名：" & GetKeiriName() ''施設区分取得
        Call PrintKessaiMark(XlsReport)

        XlsReport.Page.Attr.Footer("", "&""ＭＳ ゴシック""&09&P / &N", "&""ＭＳ ゴシック""&09&D")

        Return XlsReport.ErrorNo
    End Function

    ''' <summary>
    ''' Page setup for the taxable income breakdown table; it renames the output sheet as the
    ''' simplified table does.
    ''' </summary>
    Private Function UtiwakeNextPage(ByRef yyyymm As Integer) As AdvanceSoftware.VBReport7.ErrorNo
        '課税収入内訳表
        Dim strKoteiName As String '工程名
        Dim reportnendo As Integer
        strKoteiName = ""

        XlsReport.Page.Start("課税収入内訳表(6種)", "1")
        XlsReport.SheetName = "課税収入内訳表"
        '2013以降で表示年月変更するためここで年度を求める
        If OperateMonth < VB.Month(FirstDay) Then
            reportnendo = OperateYear - 1
        Else
            reportnendo = OperateYear
        End If
        XlsReport.Cell("**タイトル").Value = StrConv(DispReportYear & (yyyymm Mod 100).ToString.PadLeft(2), VbStrConv.Wide) & "月　月次明細（課税収入内訳表）"
        XlsReport.Cell("**施設名").Value = "施　設　名 ：" & GetShisetuName()
        XlsReport.Cell("**経理区分名").Value = "ｻｰﾋﾞｽ区分名：" & GetKeiriName() ''施設区分取得
        Call PrintKessaiMark(XlsReport)

        XlsReport.Page.Attr.Footer("", "&""ＭＳ ゴシック""&09&P / &N", "&""ＭＳ ゴシック""&09&D")

        Return XlsReport.ErrorNo
    End Function

    ''' <summary>
    ''' Counterpart of UtiwakeNextPage on the _軽減 template; both name their output sheet 課税収入内訳表.
    ''' </summary>
    Private Function UtiwakeNextPage_Keigen(ByRef yyyymm As Integer) As AdvanceSoftware.VBReport7.ErrorNo
        '課税収入内訳表
        Dim strKoteiName As String '工程名
        Dim reportnendo As Integer
        strKoteiName = ""

        XlsReport.Page.Start("課税収入内訳表_軽減", "1")
        XlsReport.SheetName = "課税収入内訳表"
        '2013以降で表示年月変更するためここで年度を求める
        If OperateMonth < VB.Month(FirstDay) Then
            reportnendo = OperateYear - 1
        Else
            reportnendo = OperateYear
        End If
        XlsReport.Cell("**タイトル").Value = StrConv(DispReportYear & (yyyymm Mod 100).ToString.PadLeft(2), VbStrConv.Wide) & "月　月次明細（課税収入内訳表）"
        XlsReport.Cell("**施設名").Value = "施　設　名 ：" & GetShisetuName()
        XlsReport.Cell("**経理区分名").Value = "ｻｰﾋﾞｽ区分名：" & GetKeiriName() ''施設区分取得
        Call PrintKessaiMark(XlsReport)
        XlsReport.Page.Attr.Footer("", "&""ＭＳ ゴシック""&09&P / &N", "&""ＭＳ ゴシック""&09&D")

        Return XlsReport.ErrorNo
    End Function
#End Region
    ''' <summary>
    ''' Indents an account name by level with full-width spaces. KamokuType 0 or below adds none, 1
    ''' to 5 add that many spaces, and 6 or above adds six; for example, type 3 with name A gives
    ''' three spaces followed by A.
    ''' </summary>
    Public Function PrintKamokuName(ByVal KamokuType As Integer, ByVal KamokuName As String) As String
        '科目タイプに応じて科目名の先頭にスペースを挿入する
        Dim rtn As String = KamokuName

        If KamokuType < 1 Then
            rtn = KamokuName
        ElseIf KamokuType < 2 Then
            rtn = "　" & rtn
        ElseIf KamokuType < 3 Then
            rtn = "　　" & rtn
        ElseIf KamokuType < 4 Then
            rtn = "　　　" & rtn
        ElseIf KamokuType < 5 Then
            rtn = "　　　　" & rtn
        ElseIf KamokuType < 6 Then
            rtn = "　　　　　" & rtn
        Else
            rtn = "　　　　　　" & rtn
        End If
        Return rtn
    End Function

    ''' <summary>
    ''' Returns the year-month value that ClassComboMonth reads from cmbMonth, with no further
    ''' checking here.
    ''' </summary>
    Private Function CheckMonth() As Integer
        Return ClassComboMonth.GetComboYearMonth(cmbMonth)
    End Function

    ''' <summary>
    ''' The month combo is owner-drawn: drawing each item is passed to ClassComboMonth, with the
    ''' sender cast to ComboBox so the call uses whichever combo raised the event.
    ''' </summary>
    Private Sub cmbMonth_DrawItem(ByVal sender As System.Object, _
                                            ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbMonth.DrawItem

        Dim myCombo As ComboBox = CType(sender, ComboBox)

        ClassComboMonth.ComboDrawItem(myCombo, e)

    End Sub
    Private Sub frmMon_Tax_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub
End Class
