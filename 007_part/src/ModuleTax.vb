''' <summary>
''' Holds the record shapes for the simplified-tax (簡易課税) aggregation and one display test over
''' them. stKaniKazeiInput carries per-account source figures and six second-pass
''' miscellaneous-income amounts, each paired with an stSyouhizei split by rate bucket.
''' stKaniKazeiOutput carries the first-, second- and third-type figures and their total in the same
''' split form. CheckKaniKazeiKeijou reads only the split amounts of an input row to decide whether
''' that row has anything to show.
''' </summary>
Module ModuleTax
#Region "簡易課税計算用構造体"
    ''' <summary>
    ''' One row per account: identity and type fields, the amounts copied from account data, the
    ''' plain taxable amount, and the kazei111 to kazei116 pairs, where each Decimal has a companion
    ''' stSyouhizei.
    ''' </summary>
    Structure stKaniKazeiInput
        Dim KoteiCode As Integer       '固定コード
        Dim ServiceKubunID As Integer  'サービス区分ID
        Dim ServiceKubunName As String 'サービス区分名
        Dim KamokuCode As Integer      '科目コード
        Dim KamokuName As String       '科目名
        Dim KamokuType As Integer      '科目区分(-1或いは1)

        '科目データから転記
        Dim TB As Decimal    'T/B
        Dim NaibuTorihiki As Decimal '内部取引
        Dim SagakuTB As Decimal      '課税取引(差額T/Bより)
        '科目と使用フラグで調べる(雑収入以外)
        Dim Kazei As Decimal '課税額

        Dim Kazei_10 As stSyouhizei '課税額-消費税用


        '雑収入2次試算
        Dim kazei111 As Decimal
        Dim kazei111_10 As stSyouhizei
        Dim kazei112 As Decimal
        Dim kazei112_10 As stSyouhizei
        Dim kazei113 As Decimal
        Dim kazei113_10 As stSyouhizei
        Dim kazei114 As Decimal
        Dim kazei114_10 As stSyouhizei
        Dim kazei115 As Decimal
        Dim kazei115_10 As stSyouhizei
        Dim kazei116 As Decimal
        Dim kazei116_10 As stSyouhizei
        Dim Hikazei1 As Decimal '非課税取引

        '###066A
        '課税仕入金額の合計
        Dim Fukazei As Decimal

        '課税仕入金額の集計
        Dim Fukazei1 As Decimal
        Dim Fukazei2 As Decimal
        Dim Fukazei3 As Decimal
        '###066A　ここまで
        Dim KaniFukazei As Decimal   ' 簡易課税の対象外事業者の課税売上高

        Dim PrintFlag As Boolean

    End Structure

    ''' <summary>
    ''' Output row per account, where Kazei1, kazei2 and kazei3 each sit beside a _10 split, and
    ''' kazeiTotal with KazeiTotal_10 carries the total in the same two forms.
    ''' </summary>
    Structure stKaniKazeiOutput
        Dim KoteiCode As Integer       '固定コード
        Dim ServiceKubunID As Integer  'サービス区分ID
        Dim ServiceKubunName As String 'サービス区分名
        Dim KamokuCode As Integer      '科目コード
        Dim KamokuName As String       '科目名
        Dim KamokuType As Integer      '科目区分(-1或いは1)

        Dim TB As Decimal
        Dim NaibuTorihiki As Decimal '内部取引
        Dim SagakuTB As Decimal

        'その所得グループでの割合
        Dim KazeiIgai As Decimal

        '###081　時点に対応
        '1,2,3種の集計
        Dim Kazei1 As Decimal
        Dim Kazei1_10 As stSyouhizei
        Dim kazei2 As Decimal
        Dim Kazei2_10 As stSyouhizei
        Dim kazei3 As Decimal
        Dim Kazei3_10 As stSyouhizei
        '合計
        Dim kazeiTotal As Decimal
        Dim KazeiTotal_10 As stSyouhizei

        Dim PrintFlag As Boolean
    End Structure

    ''' <summary>
    ''' Three-way split of one amount by rate bucket. Every _10 field in both row structures uses
    ''' it, and CheckKaniKazeiKeijou tests all three members.
    ''' </summary>
    Structure stSyouhizei
        Dim Zei_8 As Decimal
        Dim Zei_10 As Decimal
        Dim Zei_K8 As Decimal '軽減税率
    End Structure
#End Region

#Region "簡易課税の集計科目を表示するか否か"
    '###081　国庫補助金等特別積立金取崩額,固定資産受贈額戻入については
    '        経理区分:引当金の計算を行っていないため表示しない

    Public Function CheckKaniKazeiKeijou(ByVal kamoku As stKaniKazeiInput) As Boolean
        ' Stays False unless a branch fires, so a default-initialised structure yields False.
        Dim result As Boolean = False
        ' Returns True at the first nonzero member among the 18 split values (Zei_8, Zei_10 and
        ' Zei_K8 of kazei111_10 through kazei116_10), negative values included. The plain kazei111
        ' to kazei116, Kazei, Kazei_10 and PrintFlag are never read. Example: a row whose only
        ' nonzero figure is kazei114_10.Zei_K8 = 500 reaches the twelfth test and returns True,
        ' while an all-zero row passes every branch and returns False.
        If kamoku.kazei111_10.Zei_8 <> 0 Then
            result = True

        ElseIf kamoku.kazei111_10.Zei_10 <> 0 Then
            result = True

        ElseIf kamoku.kazei111_10.Zei_K8 <> 0 Then
            result = True

        ElseIf kamoku.kazei112_10.Zei_8 <> 0 Then
            result = True

        ElseIf kamoku.kazei112_10.Zei_10 <> 0 Then
            result = True

        ElseIf kamoku.kazei112_10.Zei_K8 <> 0 Then
            result = True

        ElseIf kamoku.kazei113_10.Zei_8 <> 0 Then
            result = True

        ElseIf kamoku.kazei113_10.Zei_10 <> 0 Then
            result = True

        ElseIf kamoku.kazei113_10.Zei_K8 <> 0 Then
            result = True

        ElseIf kamoku.kazei114_10.Zei_8 <> 0 Then
            result = True

        ElseIf kamoku.kazei114_10.Zei_10 <> 0 Then
            result = True

        ElseIf kamoku.kazei114_10.Zei_K8 <> 0 Then
            result = True

        ElseIf kamoku.kazei115_10.Zei_8 <> 0 Then
            result = True

        ElseIf kamoku.kazei115_10.Zei_10 <> 0 Then
            result = True

        ElseIf kamoku.kazei115_10.Zei_K8 <> 0 Then
            result = True

        ElseIf kamoku.kazei116_10.Zei_8 <> 0 Then
            result = True

        ElseIf kamoku.kazei116_10.Zei_10 <> 0 Then
            result = True

        ElseIf kamoku.kazei116_10.Zei_K8 <> 0 Then
            result = True

        End If

        Return result
    End Function
#End Region

End Module
