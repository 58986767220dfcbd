' Finds the next free numeric code in a table column by reading its maximum through the module's
' shared ADODB connection DB and adding one. It also declares the enum and structures that carry
' account types, account codes with their summary targets, tax amounts, totals and opening
' balances for the rest of the module.
Option Strict Off
Option Explicit On
Imports ADODB

Partial Module ModuleZandaka
    '//科目／科目残高テーブルに登録してあるコードの最大値＋１を取得する処理 ADD START 20140122
    Public Function GetMaxID(ByVal TableName As String, ByRef FieldName As String) As Integer
        Dim rs As Recordset
        Dim SQL As System.Text.StringBuilder

        SQL = New System.Text.StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  MAX(" + FieldName + ") AS MaxCode")
        SQL.AppendLine("FROM")
        SQL.AppendLine(TableName)

        rs = New Recordset
        ' DB must already be open. A keyset, read-only cursor is enough because the single
        ' aggregate row is only read.
        rs.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

        Try
            If (rs.EOF = False) Then
                ' MAX over an empty table yields one NULL row, so that case gives 0 + 1 = 1. A
                ' maximum of 41 gives 42.
                GetMaxID = If(IsDBNull(rs.Fields("MaxCode").Value), 0, rs.Fields("MaxCode").Value) + 1
            Else
                GetMaxID = 1
            End If
        Finally
            ' Runs even when reading the field throws, so the recordset is released on every path
            ' after Open succeeds.
            rs.Close()
        End Try
    End Function
    '//科目／科目残高テーブルに登録してあるコードの最大値＋１を取得する処理 ADD END

    Enum enumKamokuType
        ''' <summary>
        ''' Values follow declaration order, so BS is 0, CS is 1 and PL is 2.
        ''' </summary>
        BS
        CS    '// ADD 2021/10/27 科目の種別にキャッシュフロー追加
        PL    '// PL種別追加　2015/3/31
    End Enum
    Structure stKeiriKubun
        Dim Code As Integer
        Dim Name As String
    End Structure

    Structure stKamoku
        Dim KoteiCode As Integer
        Dim KamokuCode As Integer
        Dim SyoriKubun As Integer
        Dim SyukeiSaki As Integer
        Dim CFSyukeiSaki As Integer  '// CF科目追加　2021/10/27
        Dim PLSyukeiSaki As Integer  '// PL科目追加　2015/3/31
    End Structure

    Structure stTax
        Dim Tax99 As Decimal
        Dim Tax98 As Decimal
        Dim Tax97 As Decimal
        Dim Tax91 As Decimal
    End Structure

    Private Structure stTotalKingaku
        Dim Total_01 As Long
        Dim Total_02 As Long
        Dim Total_03 As Long
        Dim Total_05 As Long
        Dim Total_11 As Long
        Dim Total_111 As Long
        Dim Total_112 As Long
        Dim Total_113 As Long
        Dim Total_114 As Long
        Dim Total_115 As Long
        Dim Total_116 As Long
        Dim Total_31 As Long
        Dim Total_51 As Long
        Dim Total_61 As Long
        Dim Total_71 As Long
        Dim Total_81 As Long
        Dim Total_90 As Long
        Dim Total_91 As Long
        Dim Total_97 As Long
        Dim Total_98 As Long
        Dim Total_99 As Long
    End Structure

    Private Structure stKisyuZandaka
        Dim Zandaka As Long
        Dim Naibu_99 As Long    '消費税99%の額
        Dim Naibu_98 As Long    '消費税98%の額
        Dim Naibu_97 As Long    '消費税97%の額
        Dim Naibu_91 As Long    '消費税91%の額
        Dim Kingaku_L As Long
        Dim Kingaku_R As Long
    End Structure

End Module
