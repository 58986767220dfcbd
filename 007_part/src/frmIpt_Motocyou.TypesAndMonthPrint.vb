' Holds the types and row writers used to print ledger reports into XlsReport, plus the
' month-range combo helpers and the usage-log check. Each print routine takes a row index Line and
' draws borders with WriteLineBottom and WriteLineRight. It then merges the row passed as Line + 6
' and fills named template columns with a title and amounts formatted #,##0. SoukanjyouTotalPrint
' uses one column layout and the two Hojyo routines another. HojyoMonthPrint also back-fills the
' balance two rows above.
Imports ADODB
Partial Class frmIpt_Motocyou
    Inherits System.Windows.Forms.Form

    Public Enum enumGridKamokuType As Integer
        GRD_BS = 0
        GRD_CS = 1
        GRD_PL = 2
        GRD_ETC = 3
    End Enum

    Private Enum enumPrintSelect As Integer
        AllSelect = 0
        SouKanjoSelect = 1
        HojoKanjoSelect = 2
        HaniSelect = 3
        KamokuSelect = 4
    End Enum

    Private Enum enumPrintType As Integer
        SouKanjou = 0
        HojoKanjou = 1
        HojoKanjouZandaka = 2
    End Enum

    Private Structure stAiteKamoku
        Public KamokuCode As Integer
        Public KamokuName As String
    End Structure

    Private Structure stOptPrintSelect
        Public PrintSelectButton As RadioButton
        Public PrintSelectLabel As Label
    End Structure

    ''' <summary>
    ''' One printable ledger row. Kingaku_L and Kingaku_R are the amounts the writers put in the
    ''' debit and credit columns. The row also carries the running balance, the previous-month
    ''' balance, cumulative debit and credit, the counter account and the description.
    ''' </summary>
    Private Structure stPrint
        Public ID As Integer
        Public TukiCode As Integer
        Public TukiTitle As String
        Public TukiMojiRetu As String
        Public DenpyoDate As String
        Public DenpyoNumber As Integer
        Public AiteKamokuCode As Integer
        Public AiteKamokuName As String
        Public Kingaku_L As Decimal
        Public Kingaku_R As Decimal
        Public Zandaka As Decimal
        Public SengetuZandaka As Decimal
        Public RuikeiKingaku_L As Decimal
        Public RuikeiKingaku_R As Decimal
        Public SyoriKubun As Integer
        Public ZeiKubun As Integer
        Public Tekiyo As String
    End Structure

    ''' <summary>
    ''' Pairs a fixed code with the codes aggregated under it. The ArrayList starts as Nothing, so
    ''' it must be assigned before items are added.
    ''' </summary>
    Private Structure stSoukanJoSyukei
        Public KoteiCode As Integer
        Public SyukeiCodeList As ArrayList
    End Structure

    Private Sub SoukanjyouTotalPrint(motochoSelect As enumPrintType, Line As Integer, Title As String, Kingaku_L As Decimal, Kingaku_R As Decimal, Zandaka As Decimal)
        WriteLineBottom(Line, motochoSelect, 1)
        WriteLineRight(Line, 2)
        SoukanjyouMergeCells1(Line + 6)

        XlsReport.Cell("**科目コード", 0, Line).Value = Title
        XlsReport.Cell("**借方金額", 0, Line).Attr.Format = "#,##0"
        XlsReport.Cell("**借方金額", 0, Line).Value = Kingaku_L
        XlsReport.Cell("**貸方金額", 0, Line).Attr.Format = "#,##0"
        XlsReport.Cell("**貸方金額", 0, Line).Value = Kingaku_R
        XlsReport.Cell("**残高", 0, Line).Attr.Format = "#,##0"
        XlsReport.Cell("**残高", 0, Line).Value = Zandaka
    End Sub

    Private Sub HojyoMonthPrint(Line As Integer, Title As String, Kingaku_L As Decimal, Kingaku_R As Decimal, Zandaka As Decimal, ZenZan As Decimal)

        If Line > 2 Then
            XlsReport.Cell("**残高", 0, Line - 2).Attr.Format = "#,##0"
            XlsReport.Cell("**残高", 0, Line - 2).Value = ZenZan
        End If

        WriteLineRight(Line, 1)
        MergeCells2(Line + 6, Line + 6)

        XlsReport.Cell("**月日", 0, Line).Value = Title
        XlsReport.Cell("**借方金額", 0, Line).Attr.Format = "#,##0"
        XlsReport.Cell("**借方金額", 0, Line).Value = Kingaku_L
        XlsReport.Cell("**貸方金額", 0, Line).Attr.Format = "#,##0"
        XlsReport.Cell("**貸方金額", 0, Line).Value = Kingaku_R
        XlsReport.Cell("**残高", 0, Line).Attr.Format = "#,##0"
        XlsReport.Cell("**残高", 0, Line).Value = Zandaka
    End Sub

    ''' <summary>
    ''' Same layout as HojyoMonthPrint but for a total row. It adds a bottom border and writes no
    ''' balance, so the balance cell keeps whatever it held.
    ''' </summary>
    Private Sub HojyoTotalPrint(motochoSelect As enumPrintType, Line As Integer, Title As String, Kingaku_L As Decimal, Kingaku_R As Decimal)
        WriteLineBottom(Line, motochoSelect, 1)
        WriteLineRight(Line, 1)
        MergeCells2(Line + 6, Line + 6)

        XlsReport.Cell("**月日", 0, Line).Value = Title
        XlsReport.Cell("**借方金額", 0, Line).Attr.Format = "#,##0"
        XlsReport.Cell("**借方金額", 0, Line).Value = Kingaku_L
        XlsReport.Cell("**貸方金額", 0, Line).Attr.Format = "#,##0"
        XlsReport.Cell("**貸方金額", 0, Line).Value = Kingaku_R
    End Sub

    ''' <summary>
    ''' The year-month value is computed by ClassComboMonth from the start combo; ToMonthCheck does
    ''' the same for the end combo.
    ''' </summary>
    Private Function FromMonthCheck() As Integer
        Return ClassComboMonth.GetComboYearMonth(cmbFromMonth)
    End Function

    Private Function ToMonthCheck() As Integer
        Return ClassComboMonth.GetComboYearMonth(cmbToMonth)
    End Function

    ''' <summary>
    ''' Both month combos share this handler, so their items are drawn the same way.
    ''' </summary>
    Private Sub cmbMonth_DrawItem(sender As Object, e As DrawItemEventArgs) Handles cmbFromMonth.DrawItem, cmbToMonth.DrawItem
        Dim cmb As ComboBox = DirectCast(sender, ComboBox)

        Call ClassComboMonth.ComboDrawItem(cmb, e)
    End Sub

    ''' <summary>
    ''' Returns False, and sets UseAccount, when CheckLog finds a matching entry; otherwise it
    ''' returns True. In both cases SetLog then registers a new entry.
    ''' </summary>
    Private Function SetMotochoLog() As Boolean
        Dim Check As Boolean = True
        Dim obj As New ClassLoging

        ' The log key is 5, or 1005 when DBSelectStatus is NextDB, so the two databases are
        ' checked and logged under different keys.
        Dim intKamoku As Integer = 5

        If DBSelectStatus = enumDBSelect.NextDB Then
            intKamoku = intKamoku + 1000
        End If

        '集計実行ログチェック
        If obj.CheckLog(intKamoku, BusinessType, -1) = True Then
            UseAccount = True
            Check = False
        End If

        '使用ログを登録する
        Call obj.SetLog(intKamoku, BusinessType, -1)

        Return Check
    End Function

    Private Sub frmIpt_Motocyou_Shown(sender As Object, e As EventArgs) Handles Me.Shown


    End Sub
End Class
