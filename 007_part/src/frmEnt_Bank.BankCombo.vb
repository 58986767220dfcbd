' Part of the bank entry form: it owner-draws the shop combo box and tracks the bank combo's
' selected code while that combo has focus. Each shop item is drawn as a zero-padded code prefix
' plus its text. On entering the bank combo, the selected item's Data is stored in BeforeBankCode,
' and leaving resets it to -1.
Partial Friend Class frmEnt_Bank
	Inherits System.Windows.Forms.Form

	' フォーム項目カレントインデックス番号
	Enum enumBank
		KAMOKU_CODE         '//   0：科目コード
		KAMOKU_NAME         '//   1：科目名称
		UKETORININ          '//   2：受取人名称
		UKETORININ_KANA     '//   3：受取人名称（ｶﾅ）
		BANK_ID             '//   4：銀行ＩＤ   (銀行ｺｰﾄﾞ,支店ｺｰﾄﾞ)
		BANK_NUM            '//   5：銀行コード
		BANK_NAME           '//   6：銀行名
		OFFICE_NUM          '//   7：支店番号
		OFFICE_NAME         '//   8：支店名
		TYPE_CODE           '//   9：種別コード
		TYPE_NAME           '//  10：種別名
		KUBUN_CODE          '//  11：科目コード（IDM_BKKBN記号-IDM_BKKBN科目名称表示用）
		KUBUN_NAME          '//  12：科目名（IDM_BKKBN科目名表示用）
		KOUZA_NUM           '//  13：口座番号
		BANK_KAMOKU_CODE    '//  14：科目コード（IDT_BANKKAMOKU科目コードセット用）
		BANK_KAMOKU_NAME    '//  15：科目名（IDT_BANKKAMOKU科目名称セット用）
		KOTEI_CODE          '//  16：出金方法
		BANK_TESURYO_1      '//  17：手数料１
		BANK_TESURYO_3      '//  18：手数料３
		BANK_TESURYO_3OVER  '//  19：手数料３Overオーバー時
	End Enum

	Private Sub cmbShopName_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbShopName.DrawItem
		Dim namefont As Font
		Dim brush As SolidBrush

		Dim ComboBox1 As ComboBox
		ComboBox1 = CType(sender, ComboBox)

		e.DrawBackground()

		Dim elem As String
		Dim item As ComboItem
		elem = ""
		Dim y As Double

		If e.Index > -1 Then
			item = ComboBox1.Items(e.Index)
			' Data of zero or less shows dashes instead of a number; Data 7 with Text "Main"
			' renders "( 007) Main".
			If item.Data > 0 Then
				elem = item.Data.ToString("( 000) ") & item.Text
			Else
				elem = "( ---) " & item.Text
			End If
		Else
			' Index -1 means there is no item to draw, so the combo's own text is used.
			elem = ComboBox1.Text
		End If

		namefont = New Font(ComboBox1.Font.Name, ComboBox1.Font.Size)

		brush = New SolidBrush(e.ForeColor)
		' Centres text vertically: a bounds height of 20 and a text height of 14 give y = 3.
		y = (e.Bounds.Height - e.Graphics.MeasureString(elem, namefont).Height) / 2

		e.Graphics.DrawString(elem, namefont, brush, e.Bounds.X, e.Bounds.Y + y)

		namefont.Dispose()
		brush.Dispose()

		e.DrawFocusRectangle()
	End Sub

	Private Sub cmbBankName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBankName.Enter
		Dim col As ComboBox
		Dim item As ComboItem

		col = CType(sender, ComboBox)

		' With no selection, -1 is stored, the same value Leave restores.
		If col.SelectedIndex >= 0 Then
			item = CType(col.SelectedItem, ComboItem)
			Me.BeforeBankCode = item.data
		Else
			Me.BeforeBankCode = -1
		End If
	End Sub

	Private Sub cmbBankName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBankName.Leave
		Me.BeforeBankCode = -1
	End Sub

End Class
