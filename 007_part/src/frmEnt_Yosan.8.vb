Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Text
Partial Friend Class frmEnt_Yosan
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Members take the values 0 to 14 in declaration order, so inserting or moving one shifts the
    ''' value of every member after it.
    ''' </summary>
    Private Enum enumGrid
        Col_KamokuName
        Col_KoteiCode
        Col_KamokuCode
        COL_PARENT
        Col_Yosan_0
        Col_Yosan_1
        Col_Sagaku
        Col_Memo
        Col_Tax99
        Col_Tax98
        Col_Tax97
        Col_TaxKubun
        Col_Votes
        Col_ForcePrint
        Col_TaxFlag
    End Enum
    Private Structure stYosanKingaku
        Dim Kingaku As Long
        Dim Tax99 As Long
        Dim Tax98 As Long
        Dim Tax97 As Long
        Dim Tax91 As Long
    End Structure

    '****************************************************************************************
    '機能      : 予算データの初期化
    '
    '返り値    : なし
    '
    '機能説明  : 予算を新しい項目で追加する場合、過去データの予算がないので、
    '          : 予算＝０のデータを追加する。返り値はないので注意が必要。
    '****************************************************************************************
    Private Sub InitYosan(ByVal Mode As Integer, ByVal SetUpCount As Integer)

        ' Adds or resets zero-amount rows for fixed codes ZENKIMATU_ZANDAKA and TOUKIMATU_ZANDAKA,
        ' for revision SetUpCount when Mode is 1 and for revision 0 otherwise.
        Dim I As Integer
        Dim RS As ADODB.Recordset
        Dim sqlCRP As System.Text.StringBuilder

        I = SetUpCount

        If Mode = 1 Then

            sqlCRP = New StringBuilder()
            sqlCRP.AppendLine("SELECT")
            sqlCRP.AppendLine("  *")
            sqlCRP.AppendLine("FROM")
            sqlCRP.AppendLine("  M_予算")
            sqlCRP.AppendLine("WHERE")
            sqlCRP.AppendLine("  M_予算.事業区分 = " + BusinessType.ToString)
            sqlCRP.AppendLine(" AND M_予算.設定回数 = " & I)
            sqlCRP.AppendLine(" AND M_予算.固定コード = " & 980402)

            RS = New ADODB.Recordset
            ' A dynamic cursor with optimistic locking is needed because the recordset is edited
            ' and written back through AddNew and Update.
            RS.Open(sqlCRP.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            Try
                '予算データを取得する存在しなかった場合は新しいデータを追加する
                If RS.EOF Then
                    ' A row is added only when the query returns nothing; the new row gets the
                    ' business type, revision and fixed code here.
                    RS.AddNew()
                    RS.Fields("事業区分").Value = BusinessType
                    RS.Fields("設定回数").Value = I
                    RS.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_ZENKIMATU_ZANDAKA
                End If

                ' This runs whether the row was found or just added, so any amounts already stored
                ' on a matching row are reset to zero, not kept.
                RS.Fields("予算額").Value = 0
                RS.Fields("内部取引額_99").Value = 0
                RS.Fields("内部取引額_98").Value = 0
                RS.Fields("内部取引額_97").Value = 0
                RS.Fields("内部取引_99").Value = 0
                RS.Fields("内部取引_98").Value = 0
                RS.Fields("内部取引_97").Value = 0
                RS.Fields("内部取引_91").Value = 0
                RS.Fields("手動内部取引").Value = 0
                ' If Update throws, the Finally still closes the recordset and the exception
                ' reaches the caller; the later blocks do not run.
                RS.Update()
            Finally
                RS.Close()
                RS = Nothing
            End Try


            sqlCRP = New StringBuilder()
            sqlCRP.AppendLine("SELECT")
            sqlCRP.AppendLine("  *")
            sqlCRP.AppendLine("FROM")
            sqlCRP.AppendLine("  M_予算")
            sqlCRP.AppendLine("WHERE")
            sqlCRP.AppendLine("  M_予算.事業区分 = " + BusinessType.ToString)
            sqlCRP.AppendLine(" AND M_予算.設定回数 = " & I)
            sqlCRP.AppendLine(" AND M_予算.固定コード = " & 980402)

            RS = New ADODB.Recordset
            RS.Open(sqlCRP.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            Try
                '予算データが存在しなかった場合は新しいデータを追加する
                If RS.EOF Then
                    RS.AddNew()
                    RS.Fields("事業区分").Value = BusinessType
                    RS.Fields("設定回数").Value = I
                    RS.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_ZANDAKA
                End If

                RS.Fields("予算額").Value = 0
                RS.Fields("内部取引額_99").Value = 0
                RS.Fields("内部取引額_98").Value = 0
                RS.Fields("内部取引額_97").Value = 0
                RS.Fields("内部取引_99").Value = 0
                RS.Fields("内部取引_98").Value = 0
                RS.Fields("内部取引_97").Value = 0
                RS.Fields("内部取引_91").Value = 0
                RS.Fields("手動内部取引").Value = 0
                RS.Update()
            Finally
                RS.Close()
                RS = Nothing
            End Try

        Else

            ' Any Mode other than 1 always targets revision 0 and ignores SetUpCount.
            sqlCRP = New StringBuilder()
            sqlCRP.AppendLine("SELECT")
            sqlCRP.AppendLine("  *")
            sqlCRP.AppendLine("FROM")
            sqlCRP.AppendLine("  M_予算")
            sqlCRP.AppendLine("WHERE")
            sqlCRP.AppendLine("  M_予算.事業区分 = " + BusinessType.ToString)
            sqlCRP.AppendLine(" AND M_予算.設定回数 = 0")
            sqlCRP.AppendLine(" AND M_予算.固定コード = " & 980402)

            RS = New ADODB.Recordset
            RS.Open(sqlCRP.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            Try
                '予算データが存在しなかった場合は新しいデータを追加する
                If RS.EOF Then
                    RS.AddNew()
                    RS.Fields("事業区分").Value = BusinessType
                    RS.Fields("設定回数").Value = 0
                    RS.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_ZENKIMATU_ZANDAKA
                End If

                RS.Fields("予算額").Value = 0
                RS.Fields("内部取引額_99").Value = 0
                RS.Fields("内部取引額_98").Value = 0
                RS.Fields("内部取引額_97").Value = 0
                RS.Fields("内部取引_99").Value = 0
                RS.Fields("内部取引_98").Value = 0
                RS.Fields("内部取引_97").Value = 0
                RS.Fields("内部取引_91").Value = 0
                RS.Fields("手動内部取引").Value = 0
                RS.Update()
            Finally
                RS.Close()
                RS = Nothing
            End Try

            sqlCRP = New StringBuilder()
            sqlCRP.AppendLine("SELECT")
            sqlCRP.AppendLine("  *")
            sqlCRP.AppendLine("FROM")
            sqlCRP.AppendLine("  M_予算")
            sqlCRP.AppendLine("WHERE")
            sqlCRP.AppendLine("  M_予算.事業区分 = " + BusinessType.ToString)
            sqlCRP.AppendLine(" AND M_予算.設定回数 = 0")
            sqlCRP.AppendLine(" AND M_予算.固定コード = " & 980402)

            RS = New ADODB.Recordset
            RS.Open(sqlCRP.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            Try
                '予算データが存在しなかった場合は新しいデータを追加する
                If RS.EOF Then
                    RS.AddNew()
                    RS.Fields("事業区分").Value = BusinessType
                    RS.Fields("設定回数").Value = 0
                    RS.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_ZANDAKA
                End If

                RS.Fields("予算額").Value = 0
                RS.Fields("内部取引額_99").Value = 0
                RS.Fields("内部取引額_98").Value = 0
                RS.Fields("内部取引額_97").Value = 0
                RS.Fields("内部取引_99").Value = 0
                RS.Fields("内部取引_98").Value = 0
                RS.Fields("内部取引_97").Value = 0
                RS.Fields("内部取引_91").Value = 0
                RS.Fields("手動内部取引").Value = 0
                RS.Update()

            Finally
                RS.Close()
                RS = Nothing
            End Try

        End If
    End Sub


    Private Sub SetTitle(ByVal SetCol As Integer, ByVal MaxCol As Integer)

        ' Any SetCol of 0 or below counts as the base budget; which text shows then depends on
        ' optEditZenYosan.
        If SetCol < 1 Then
            '前年用
            If optEditZenYosan.Checked Then
                lblNowEdit.Text = strBeforeYosan
            Else
                '現在編輯中の年度を表示
                lblNowEdit.Text = strAfterYosan
            End If
        Else
            '現在編輯中の年度を表示
            lblNowEdit.Text = VB6.Format(SetCol, "") + strNextYosan
        End If

        '最終入力年度を表示
        If MaxCol < 1 Then
            ' A highest revision of 0 or below shows strAfterYosan, matching what GetMaxCount
            ' returns when no revisions exist.
            lblLastYosan.Text = strAfterYosan
        Else
            ' The number is written as plain digits followed by strNextYosan; for example, MaxCol
            ' 3 shows "3" then strNextYosan.
            lblLastYosan.Text = VB6.Format(MaxCol, "") + strNextYosan
        End If
    End Sub

    ''' <summary>
    ''' Enables the previous button only when Col is 1 or more.
    ''' </summary>
    Private Sub SetBeforeYosan(ByVal Col As Integer)
        If Col < 1 Then
            _comPreviousNext_0.Enabled = False
        Else
            _comPreviousNext_0.Enabled = True
        End If
    End Sub

    Private Function GetMaxCount() As Integer
        Dim RS As ADODB.Recordset
        Dim sqlCRP As StringBuilder
        GetMaxCount = 0

        sqlCRP = New System.Text.StringBuilder()
        sqlCRP.AppendLine("SELECT")
        sqlCRP.AppendLine("  MAX(M_予算.設定回数) AS 設定回数の最大")
        sqlCRP.AppendLine("FROM")
        sqlCRP.AppendLine("  M_予算")
        sqlCRP.AppendLine("WHERE")
        sqlCRP.AppendLine("  事業区分 = " + BusinessType.ToString)

        RS = New ADODB.Recordset
        ' Read-only forward-only access is enough for a single aggregate value.
        RS.Open(sqlCRP.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            If Not RS.EOF Then
                ' MAX returns one row holding NULL when this business type has no budget rows, so
                ' that case and a highest revision of 0 both give 0.
                GetMaxCount = If(IsDBNull(RS.Fields("設定回数の最大").Value), 0, CInt(RS.Fields("設定回数の最大").Value))
            End If
        Finally
            RS.Close()
            RS = Nothing
        End Try
    End Function
End Class
