' Totals journal amounts for one business division and one month, counting only entries where one
' side carries fixed code 990310. For each such entry, the amount from the other side counts only
' if that side's account climbs its summary chain to 10000 or 90000. GetGUSSZ reads the detail
' rows joined to their headers and hands each counterpart code to RyudoKamoku. RyudoKamoku calls
' GetTotalCode over and over to walk up the chain. GetTotalCode picks the summary target for one
' account and can also write the shared TempTotalCode and TempFlag fields.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB
Partial Module ModuleZandaka

    ''' <summary>
    ''' GetTotalCode sets these two fields only when an account has two different nonzero summary
    ''' targets, and nothing here clears them, so they keep values from earlier lookups.
    ''' </summary>
    Public TempTotalCode As Integer
    Public TempFlag As Boolean

    Public Sub GetGUSSZ(ByVal KeiriKubun As Short, ByRef Result_L As Decimal, ByRef Result_R As Decimal, ByVal TargetYear As Integer, ByVal TargetMonth As Integer)
        ' The outputs are reset first, so a month with no matching entries returns 0 and 0.
        Result_L = 0
        Result_R = 0

        Dim SQL As New System.Text.StringBuilder
        Dim RE_Zandaka As ADODB.Recordset
        Dim RS_Kamoku As ADODB.Recordset

        SQL.AppendLine("SELECT")
        SQL.AppendLine("  M_仕訳伝票.伝票日付,")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_仕訳伝票Sub")
        SQL.AppendLine("  LEFT JOIN M_仕訳伝票 ON (M_仕訳伝票Sub.伝票No = M_仕訳伝票.詳細コード)")
        SQL.AppendLine("  AND (M_仕訳伝票Sub.事業区分 = M_仕訳伝票.事業区分)")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  (((M_仕訳伝票Sub.借方固定コード)=990310)")
        SQL.AppendLine("  OR ((M_仕訳伝票Sub.貸方固定コード)=990310))")
        SQL.AppendLine("  AND ((M_仕訳伝票Sub.事業区分)=" & KeiriKubun.ToString & ")")
        ' Format with 'yyyy/m' gives an unpadded month, so year 2024 and month 3 build '2024/3',
        ' which matches what TargetMonth.ToString produces.
        SQL.AppendLine("  AND ((Format$([伝票日付],'yyyy/m')='" & TargetYear.ToString & "/" & TargetMonth.ToString & "'))")

        RE_Zandaka = New Recordset
        RE_Zandaka.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Try
            ' Leaving early still runs the Finally block below, so the recordset is closed and the
            ' results stay zero.
            If RE_Zandaka.EOF = True Then
                Exit Sub
            Else
                SQL = New System.Text.StringBuilder
                SQL.AppendLine("SELECT")
                SQL.AppendLine("  *")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  M_科目")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  事業区分=" & KeiriKubun.ToString)
                SQL.AppendLine("ORDER BY")
                SQL.AppendLine("  固定コード")

                RS_Kamoku = New Recordset
                RS_Kamoku.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                Try
                    Do While (RE_Zandaka.EOF = False)
                        ' The credit side is tested first, so a row with 990310 on both sides is
                        ' counted only in Result_L. A null amount adds 0.
                        If RE_Zandaka.Fields("貸方固定コード").Value = 990310 Then
                            If RyudoKamoku(RS_Kamoku, RE_Zandaka.Fields("借方固定コード").Value, KeiriKubun) = True Then
                                Result_L += IIf(IsDBNull(RE_Zandaka.Fields("借方金額").Value) = True, 0, RE_Zandaka.Fields("借方金額").Value)
                            End If
                        ElseIf RE_Zandaka.Fields("借方固定コード").Value = 990310 Then
                            If RyudoKamoku(RS_Kamoku, RE_Zandaka.Fields("貸方固定コード").Value, KeiriKubun) = True Then
                                Result_R += If(IsDBNull(RE_Zandaka.Fields("貸方金額").Value) = True, 0, RE_Zandaka.Fields("貸方金額").Value)
                            End If
                        End If
                        RE_Zandaka.MoveNext()
                    Loop
                Finally
                    RS_Kamoku.Close()
                End Try
            End If
        Finally
            RE_Zandaka.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when the summary chain from CheckCode reaches 10000 or 90000. For example, A
    ''' goes to 20000, which goes to 10000, so the result is True. The walk ends with False once
    ''' GetTotalCode returns 0, either because no account row exists or because the account has no
    ''' summary target.
    ''' </summary>
    Private Function RyudoKamoku(ByVal RS As ADODB.Recordset, ByVal CheckCode As Integer, ByVal KeiriKubun As Integer) As Boolean
        Dim Result As Boolean = False

        Dim RTotalCode As Integer

        RTotalCode = GetTotalCode(CheckCode, KeiriKubun)

        Do Until RTotalCode = 0
            If RTotalCode = 10000 Or RTotalCode = 90000 Then
                Result = True

                Exit Do
            End If

            Dim RT As Integer = RTotalCode
            Dim RKR As Integer = KeiriKubun

            RTotalCode = GetTotalCode(RT, RKR)

        Loop

        Return Result
    End Function

    ''' <summary>
    ''' Returns the summary target of the account with fixed code K_Code in the given division, or 0
    ''' if there is none. It also sets ReKamokuCode to that account's code, using 0 for null.
    ''' ReKamokuCode is left unchanged when no row matches.
    ''' </summary>
    Public Function GetTotalCode(ByVal K_Code As Integer, ByVal KeiriKubun As Integer, Optional ByRef ReKamokuCode As Integer = 0) As Integer
        Dim CheckInput As Integer = 0
        Dim rsKamoku As ADODB.Recordset

        Dim SQL As New System.Text.StringBuilder

        SQL.AppendLine("SELECT")
        SQL.AppendLine("  固定コード,")
        SQL.AppendLine("  科目コード,")
        SQL.AppendLine("  集計先コード,")
        SQL.AppendLine("  事業集計先コード,")
        SQL.AppendLine("  事業区分,")
        SQL.AppendLine("  分類コード,")
        SQL.AppendLine("  処理区分")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_科目")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  事業区分 = " & KeiriKubun.ToString)
        SQL.AppendLine("  AND 固定コード = " & K_Code.ToString)

        rsKamoku = New Recordset
        rsKamoku.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

        Try
            If Not rsKamoku.EOF Then
                Dim TotalCode As Integer = If(IsDBNull(rsKamoku.Fields("集計先コード").Value) = True, 0, rsKamoku.Fields("集計先コード").Value)
                Dim JigyouTotalCode As Integer = If(IsDBNull(rsKamoku.Fields("事業集計先コード").Value) = True, 0, rsKamoku.Fields("事業集計先コード").Value)
                ReKamokuCode = If(IsDBNull(rsKamoku.Fields("科目コード").Value) = True, 0, rsKamoku.Fields("科目コード").Value)
                ' The business-specific target wins whenever it is nonzero. For example, 20000 and
                ' 0 gives 20000, while 0 and 30000 gives 30000. With 20000 and 30000 the result is
                ' 30000, and 20000 is saved in TempTotalCode with TempFlag set to True.
                If JigyouTotalCode = 0 Then
                    CheckInput = TotalCode
                Else
                    If TotalCode = JigyouTotalCode Then
                        CheckInput = TotalCode
                    Else
                        If TotalCode <> JigyouTotalCode Then
                            If TotalCode = 0 Then
                                CheckInput = JigyouTotalCode
                            Else
                                CheckInput = JigyouTotalCode
                                TempTotalCode = TotalCode
                                TempFlag = True

                            End If
                        End If
                    End If
                End If
            Else
                CheckInput = 0
            End If

        Finally
            rsKamoku.Close()
        End Try
        Return CheckInput
    End Function

End Module
