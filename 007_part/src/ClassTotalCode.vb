' Caches the M_科目 rows for one business division, keyed by 固定コード, and answers lookups from that
' cache: the aggregation code for a fixed code, the fixed codes that aggregate into a code, and a
' fixed code's own 科目コード. GetSyoriKubun queries the table again on each call instead. The class
' reads DB, BusinessType, TempTotalCode and TempFlag, which it does not declare, and GetTotalCode
' writes the last two as a side effect.
Option Strict Off
Option Explicit On

Imports System.Text

Public Class ClassTotalCode
    ''' <summary>
    ''' Values 0 to 5 follow the column order of the constructor's SELECT, since fields are read by
    ''' position; reordering one without the other reads the wrong columns.
    ''' </summary>
    Private Enum enumKamoku
        KoteiCode
        KamokuCode
        SyoriKubun
        SyukeiSaki
        CFSyukeiSaki
        PLSyukeiSaki
    End Enum
    Private Structure stKamoku
        Public KoteiCode As Integer 'M_科目テーブルの固定コード
        Public KamokuCode As Integer '科目コード
        Public SyoriKubun As Integer
        Public SyukeiSaki As Integer
        Public CFSyukeiSaki As Integer
        Public PLSyukeiSaki As Integer
    End Structure

    'テーブルから取ってくる 
    Dim _kamokuList As New Hashtable

    'コンストラクタ
    Public Sub New(ByVal KeiriKubun As Integer)

        Dim SQLSentence As New StringBuilder
        Dim Rec As ADODB.Recordset

        '集計先コード取得
        Rec = New ADODB.Recordset

        SQLSentence = New StringBuilder

        SQLSentence.AppendLine("SELECT")
        SQLSentence.AppendLine("  固定コード,")
        SQLSentence.AppendLine("  科目コード,")
        SQLSentence.AppendLine("  処理区分,")
        SQLSentence.AppendLine("  集計先コード,")
        SQLSentence.AppendLine("  収支集計先コード,")
        SQLSentence.AppendLine("  事業集計先コード")
        SQLSentence.AppendLine("FROM")
        SQLSentence.AppendLine("  M_科目")
        SQLSentence.AppendLine("WHERE")
        SQLSentence.AppendLine("  事業区分 = " & KeiriKubun.ToString)
        SQLSentence.AppendLine("  AND 固定コード IS NOT NULL")

        Rec = New ADODB.Recordset
        ' Open is outside the Try, so if it fails the Close in Finally is not reached and the
        ' exception goes to the caller.
        Rec.Open(SQLSentence.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            Do Until Rec.EOF

                Dim work As stKamoku

                ' IIf evaluates both branches, and a Null column becomes 0; with Option Strict Off
                ' the Object value is converted to Integer implicitly.
                work.KoteiCode = IIf(IsDBNull(Rec.Fields(enumKamoku.KoteiCode).Value), 0, Rec.Fields(enumKamoku.KoteiCode).Value)
                work.KamokuCode = IIf(IsDBNull(Rec.Fields(enumKamoku.KamokuCode).Value), 0, Rec.Fields(enumKamoku.KamokuCode).Value)
                work.SyoriKubun = IIf(IsDBNull(Rec.Fields(enumKamoku.SyoriKubun).Value), 0, Rec.Fields(enumKamoku.SyoriKubun).Value)
                work.SyukeiSaki = IIf(IsDBNull(Rec.Fields(enumKamoku.SyukeiSaki).Value), 0, Rec.Fields(enumKamoku.SyukeiSaki).Value)
                work.CFSyukeiSaki = IIf(IsDBNull(Rec.Fields(enumKamoku.CFSyukeiSaki).Value), 0, Rec.Fields(enumKamoku.CFSyukeiSaki).Value)
                work.PLSyukeiSaki = IIf(IsDBNull(Rec.Fields(enumKamoku.PLSyukeiSaki).Value), 0, Rec.Fields(enumKamoku.PLSyukeiSaki).Value)

                Try
                    ' Hashtable.Add throws on a duplicate 固定コード; the message is written to the
                    ' console and the first row read for that code is kept.
                    _kamokuList.Add(work.KoteiCode, work)
                Catch ex As Exception
                    Console.Write(ex.Message)
                End Try

                Rec.MoveNext()
            Loop
        Finally
            Rec.Close()
        End Try

    End Sub

    ''' <summary>固定コードが一致する場合のコードを返す</summary>
    ''' <param name="value">Integer(フォーム上のコード)</param>
    ''' <param name="ReKamokuCode">Integer[省略可](応答PARAMの科目部品にデータをセットする)</param>
    ''' <returns>Integer(対応する別コード)</returns>
    Public Function GetTotalCode(ByVal value As Integer, _
                                 Optional ByRef ReKamokuCode As Integer = 0) As Integer

        Dim work As stKamoku
        Dim result As Integer = 0
        '一致するコードがあればMATCH

        work = _kamokuList(value)

        ' A code missing from the cache yields Nothing, which becomes an all-zero structure, so
        ' the result is 0 and ReKamokuCode keeps its value.
        If work.KoteiCode <> 0 Then
            result = work.SyukeiSaki
            ReKamokuCode = work.KamokuCode

            ' With 固定コード 100, 集計先 200 and 事業集計先 300, the last branch returns 300 and leaves 200 in
            ' TempTotalCode with TempFlag set; if 事業集計先 is 0, 100 or 200 the result is 200, and if
            ' 集計先 is 0 it is 300.
            If (work.PLSyukeiSaki = 0) Or (work.KoteiCode = work.PLSyukeiSaki) Then
                result = work.SyukeiSaki
            Else
                If (work.SyukeiSaki = work.PLSyukeiSaki) Then
                    '変更なし
                Else
                    If (work.SyukeiSaki = 0) Then
                        '最終補正からPLコード 
                        result = work.PLSyukeiSaki
                    Else
                        '[消費税コード＞PLコード]の順で集計   
                        result = work.PLSyukeiSaki
                        TempTotalCode = work.SyukeiSaki
                        TempFlag = True
                    End If
                End If
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' 自身の集計先コードを示すコードのArrayListを返す
    ''' </summary>
    ''' <param name="TotalCode">Integer(現在の集約コード)</param>
    ''' <returns>ArrayList</returns>
    Public Function GetKoteiCodeTotal(ByVal TotalCode As Integer) As ArrayList

        Dim ReKoteiCodes As New ArrayList
        Dim work As stKamoku

        '自身の集約コード設定先を探す
        For Each Obj As Object In _kamokuList.Values
            work = CType(Obj, stKamoku)

            If (TotalCode = work.SyukeiSaki) Then
                ReKoteiCodes.Add(work.KoteiCode)
            End If
        Next

        Return ReKoteiCodes

    End Function

    ''' <summary>
    ''' 値が一致した場合の自分自身の科目コード返す
    ''' </summary>
    ''' <param name="value">Integer(フォーム上のコード)</param>
    ''' <returns>Integer(応答PARAMの科目部品にデータをセットする)</returns>
    Public Function GetSelfKamokuCode(ByVal value As Integer) As Integer

        Dim work As stKamoku
        Dim GetTotalCode As Integer = 0

        '一致するコードがあればMATCH
        '科目コードを探す
        work = _kamokuList(value)

        ' Only a positive 科目コード is returned; zero, negative or an unknown fixed code give 0.
        If work.KamokuCode > 0 Then
            GetTotalCode = work.KamokuCode
        End If

        Return GetTotalCode

    End Function

    ''' <summary>
    ''' 処理区分を取得する振り分け先の有無を判断 
    ''' </summary>
    ''' <param name="value">Integer(フォーム上のコード)</param>
    ''' <returns>Integer
    ''' 1:要らない処理
    ''' 2:集計処理が必要</returns>
    Public Function GetSyoriKubun(ByVal value As Integer) As Integer

        Dim SQLSentence As New StringBuilder
        Dim Rec As ADODB.Recordset

        Rec = New ADODB.Recordset

        SQLSentence = New StringBuilder

        SQLSentence.AppendLine("SELECT")
        SQLSentence.AppendLine("  固定コード,")
        SQLSentence.AppendLine("  科目コード,")
        SQLSentence.AppendLine("  処理区分,")
        SQLSentence.AppendLine("  集計先コード,")
        SQLSentence.AppendLine("  収支集計先コード,")
        SQLSentence.AppendLine("  事業集計先コード")
        SQLSentence.AppendLine("FROM")
        SQLSentence.AppendLine("  M_科目")
        SQLSentence.AppendLine("WHERE")
        ' The division comes from BusinessType, not from the KeiriKubun passed to the constructor,
        ' so this can read a different division than the cache holds.
        SQLSentence.AppendLine("  事業区分 = " & BusinessType.ToString)
        SQLSentence.AppendLine("  AND 固定コード = " & value)

        Rec = New ADODB.Recordset
        Rec.Open(SQLSentence.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        Try
            If (Not (Rec.EOF)) Then
                ' Returning inside the Try still runs the Finally, so the recordset is closed on
                ' both paths; no matching row gives 0.
                Return Rec.Fields("処理区分").Value
            End If
            Return 0
        Finally
            Rec.Close()
        End Try

    End Function

End Class
