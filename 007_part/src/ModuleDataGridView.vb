Option Strict Off
Option Explicit On

Module ModuleDataGridView

	''' <summary>グリッドの行の文字色と背景色</summary>
	Public Sub GridLineColor(ByVal Row As DataGridViewRow, ByVal ForeColor As Color, ByVal BackColor As Color)
		' Cells with their own style set keep it, because a cell style overrides the row default.
		Row.DefaultCellStyle.ForeColor = ForeColor
		Row.DefaultCellStyle.BackColor = BackColor
	End Sub

End Module
