Option Strict On
Option Explicit On

Imports System.Text
Imports ADODB

Public Class ClassBankFurikomi
	''' <summary>
	''' Prepared on DB: ledger rows not yet marked transferred whose credit account rolls up to
	''' KAMOKU_FUSAI_MIBARAI, for the current BusinessType.
	''' </summary>
	Private cmd_touki As Command
	''' <summary>
	''' Prepared on DB_N: nonzero balances from Q_集計金額_当 for accounts that roll up to
	''' KAMOKU_FUSAI_MIBARAI.
	''' </summary>
	Private cmd_jiki As Command

	''' <summary>
	''' Only builds the SQL of the two commands; nothing runs here. BusinessType is concatenated
	''' into the text at construction, so a later change to it is not reflected.
	''' </summary>
	Public Sub New(ByVal DB As Connection, ByVal DB_N As Connection)
		cmd_touki = New Command
		cmd_touki.ActiveConnection = DB

		With New StringBuilder
			.AppendLine("SELECT")
			.AppendLine("  M_元帳.ID,")
			.AppendLine("  M_元帳.貸方科目,")
			.AppendLine("  M_元帳.貸方金額,")
			.AppendLine("  M_元帳.振込済み")
			.AppendLine("FROM")
			.AppendLine("  (M_元帳")
			' Because the WHERE clause tests M_科目 columns, ledger rows with no matching account
			' are not returned.
			.AppendLine("  LEFT JOIN M_科目 ON M_元帳.貸方科目 = M_科目.固定コード)")
			.AppendLine("WHERE")
			.AppendLine("  M_元帳.事業区分 = " & BusinessType.ToString)
			.AppendLine("  AND M_元帳.振込済み = False")
			.AppendLine("  AND M_科目.事業区分 = " & BusinessType.ToString)
			.AppendLine("  AND M_科目.集計先コード = " & CInt(ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_MIBARAI)) '未払科目が事業区分間の場合、単一施設では貸方貸方科目を参照する。（便宜上）

			cmd_touki.CommandText = .ToString
		End With

		cmd_jiki = New Command
		cmd_jiki.ActiveConnection = DB_N

		With New StringBuilder
			.AppendLine("SELECT")
			.AppendLine("  Q_集計金額_当.固定コード,")
			.AppendLine("  Q_集計金額_当.式当月残")
			.AppendLine("FROM")
			.AppendLine("  Q_集計金額_当 LEFT JOIN M_科目 ON (Q_集計金額_当.事業区分 = M_科目.事業区分) AND (Q_集計金額_当.固定コード = M_科目.固定コード)")
			.AppendLine("  LEFT JOIN M_振込先 ON (Q_集計金額_当.事業区分 = M_振込先.事業区分) AND (Q_集計金額_当.固定コード = M_振込先.未払科目コード)")
			.AppendLine("WHERE")
			' With the enum values this reads code < 90899 OR (code > 90200 AND code < 90899); the
			' parenthesis opened here closes at the end of the next line.
			.AppendLine("  (Q_集計金額_当.固定コード < " & CInt(ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_SONOTA_JIGYOU))
			.AppendLine("  OR (Q_集計金額_当.固定コード > " & CInt(ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_MIBARAI))
			.AppendLine("  AND Q_集計金額_当.固定コード < " & CInt(ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_SONOTA_JIGYOU) & "))")
			.AppendLine("  AND Q_集計金額_当.事業区分 = " & BusinessType.ToString)
			.AppendLine("  AND Q_集計金額_当.式当月残 <> 0")
			.AppendLine("  AND M_科目.集計先コード = " & CInt(ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_MIBARAI))
			cmd_jiki.CommandText = .ToString
		End With

	End Sub


	''' <returns>未払金の振込額合計</returns>
	Public Function SetFurikomi() As Integer

		Return 0

	End Function

End Class
