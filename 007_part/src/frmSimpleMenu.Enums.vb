Option Strict Off
Option Explicit On

Partial Class frmSimpleMenu

	''' <summary>メニューボタン（optMenuBottun の Index）</summary>
	Private Enum enumMenuBottun
		Nichijyo = 0
		Getuji = 1
		Nenji = 2
		Bunseki = 3
		Ent = 4
		HosyuNomal = 5
		KessantyuNichijyo = 6
		KessantyuGetuji = 7
		KessantyuEnt = 8
		HosyuKessantyu = 9
	End Enum

	''' <summary>SubMenuMode の値と、メニュー表示時の R_LOG のログ番号</summary>
	Private Enum enumMenu
		NORMAL = 0
		MENU_FORM = ClassLoging.LOG_LOGIN
		''' <summary>
		''' Each member from here takes the one before it plus one, so GETUJI_MEISAI is
		''' ClassLoging.LOG_LOGIN + 1 and GETUJI_KOSHIN is LOG_LOGIN + 6.
		''' </summary>
		GETUJI_MEISAI
		GETUJI_ZANDAKA
		GETUJI_NIKKI
		GETUJI_SIWAKE
		GETUJI_SUMMARY
		GETUJI_KOSHIN
	End Enum

End Class
