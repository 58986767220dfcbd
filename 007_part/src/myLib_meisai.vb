Imports ADODB

''' <summary>会計システム用、勘定科目を扱うクラス</summary>
Public Class ClassKamoku

    ''' <summary>貸借対照の科目コードの開始値</summary>
    Public Const KAMOKU_TAISYAKU_START As Integer = 10000

    ''' <summary>貸借対照の科目コードの終了値</summary>
    Public Const KAMOKU_TAISYAKU_END As Integer = 300000

	''' <summary>科目のタイプの定数を宣言します</summary>
	''' <remarks>NO001</remarks>
	Public Enum KamokuType
        ''' <summary>貸借対照表に記載される科目</summary>
        ''' <remarks>NO001</remarks>
        KamokuBS = 0
        ''' <summary>資金収支の科目</summary>
        ''' <remarks>NO001</remarks>
        KamokuCF = 1
        ''' <summary>その他の科目（PLに集計されない）</summary>
        ''' <remarks>NO001</remarks>
        KamokuSonota = 3
        ''' <summary>事業活動の科目</summary>
        ''' <remarks>NO001</remarks>
        KamokuPL = 2
	End Enum

	''' <summary>
	''' Member values never decrease in declaration order, and some share a value: KAMOKU_SISAN and
	''' KAMOKU_SISAN_RYUDOU are both 10000, and KAMOKU_FUSAI and KAMOKU_FUSAI_RYUDOU are both 90000.
	''' Shared values cannot be told apart at run time, so neither ToString nor a Select Case can
	''' tell which name was meant. KAMOKU_TAISYAKU_START equals the lowest value, but the members
	''' from 990000 up lie above KAMOKU_TAISYAKU_END.
	''' </summary>
	Public Enum KAMOKU_TAISYAKU
		''' <summary>資産項目</summary>
		KAMOKU_SISAN = 10000

        ''' <summary>流動資産</summary>
        KAMOKU_SISAN_RYUDOU = 10000

        ''' <summary>現金預金</summary>
        KAMOKU_SISAN_GENKIN_YOKIN = 10100

        ''' <summary>科目コードが一致した場合、現金と判定する</summary>
        KAMOKU_SISAN_GENKIN = 10111

        ''' <summary>当座預金</summary>
        KAMOKU_SISAN_TOUZA_YOKIN = 10121

        ''' <summary>普通預金</summary>
        KAMOKU_SISAN_FUTU_YOKIN = 10131

        ''' <summary>定期預金</summary>
        KAMOKU_SISAN_TEIKI_YOKIN = 10151

        ''' <summary>定期積金</summary>
        KAMOKU_SISAN_TEIKI_TUMITATE = 10171

        ''' <summary>通知預金</summary>
        KAMOKU_SISAN_TUTI_YOKIN = 10191

        ''' <summary>有価証券</summary>
        KAMOKU_SISAN_YUUKA_SYOUKEN = 10200

        ''' <summary>事業未収金</summary>
        KAMOKU_SISAN_JIGYOU_MISYU = 10300

        ''' <summary>未収金</summary>
        KAMOKU_SISAN_MISYU = 10400

        ''' <summary>その他未収金</summary>
        KAMOKU_SISAN_SONOTA_MISYU = 10402

        ''' <summary>１括未収金</summary>
        KAMOKU_SISAN_IKKATU_MISYU = 10409


        ''' <summary>固定資産</summary>
        KAMOKU_SISAN_KOTEI = 50000

        ''' <summary>基本財産</summary>
        KAMOKU_SISAN_KIHONZAISAN = 60000

        ''' <summary>その他固定資産</summary>
        KAMOKU_SISAN_SONOTAKOTEI = 70000


        ''' <summary>合計</summary>
        KAMOKU_SISAN_GOUKEI = 80000

		''' <summary>負債項目</summary>
		KAMOKU_FUSAI = 90000

        ''' <summary>流動負債</summary>
        KAMOKU_FUSAI_RYUDOU = 90000


        ''' <summary>未払金</summary>
        KAMOKU_FUSAI_MIBARAI = 90200

        ''' <summary>
        ''' At 90898 this is the last code below KAMOKU_FUSAI_SONOTA_JIGYOU, so the '&lt;
        ''' KAMOKU_FUSAI_SONOTA_JIGYOU' filters in ClassBankFurikomi include it.
        ''' </summary>
        KAMOKU_FUSAI_MIBARAI_IKKATU = 90898

        ''' <summary>その他未払金</summary>
        KAMOKU_FUSAI_SONOTA_JIGYOU = 90899

        ''' <summary>その他未払金</summary>
        KAMOKU_FUSAI_SONOTA_MIBARAI = 90900

        ''' <summary>
        ''' 91900 is above KAMOKU_FUSAI_SONOTA_JIGYOU, so this member and every later one fall
        ''' outside that filter.
        ''' </summary>
        KAMOKU_FUSAI_AZUKARI = 91900


        ''' <summary>１括預り金</summary>
        KAMOKU_FUSAI_SONOTA_AZUKARI = 91970

        ''' <summary>職員預り金</summary>
        KAMOKU_FUSAI_SYOKUIN_AZUKARI = 92000


        ''' <summary>固定負債</summary>
        KAMOKU_FUSAI_KOTEI = 100000

        ''' <summary>負債合計</summary>
        KAMOKU_FUSAI_GOUKEI = 110000


        ''' <summary>純資産</summary>
        KAMOKU_JUNSISAN = 120000

        ''' <summary>国庫補助金</summary>
        KAMOKU_FUSAI_KOKKO_HOJYOKIN = 130000

        ''' <summary>その他積立金</summary>
        KAMOKU_FUSAI_SONOTA_TUMITATE = 140000

        ''' <summary>次期繰越金額</summary>
        KAMOKU_JIKI_KURIKOSI = 990000
        ''' <summary>
        ''' This is two above KAMOKU_JIKI_KURIKOSI. The 990000 band is also used by KAMOKU_JIGYOU
        ''' and KAMOKU_SIKIN members such as 990010 and 990310, so a new code placed here can
        ''' collide with those values.
        ''' </summary>
        KAMOKU_UTI_TOUKI_KURIKOSI = 990002

        ''' <summary>純資産合計</summary>
        KAMOKU_JUNSISAN_GOKEI = 990100

        ''' <summary>負債及び純資産</summary>
        KAMOKU_FUSAI_JUNSISAN_GOKEI = 990200
	End Enum

	''' <summary>
	''' Blocks follow a pattern: a base ending in 00 for the difference, +1 for income and +2 for
	''' expenditure, e.g. 980100, 980101 and 980102. KAMOKU_YOBI_FURIKAE and KAMOKU_GAPPEI sit
	''' outside that pattern, and KAMOKU_GAPPEI (990310) is declared before smaller values.
	''' [Enum].GetValues returns members sorted by value, not by declaration order.
	''' </summary>
	Public Enum KAMOKU_SIKIN
		''' <summary>事業活動収支の部 差額（次期繰越収支差額）</summary>
		KAMOKU_JIGYOU_SAGAKU = 980000

		''' <summary>事業活動収入</summary>
		KAMOKU_JIGYO_SYUNYU = 980001

		''' <summary>事業活動支出</summary>
		KAMOKU_JIGYO_SISYUTU = 980002

		''' <summary>施設整備等の活動収支の部 差額（次期繰越収支差額）</summary>
		KAMOKU_SISETU_SAGAKU = 980100

		''' <summary>施設整備等の活動収入</summary>
		KAMOKU_SISETU_SYUNYU = 980101

		''' <summary>施設整備等の活動支出</summary>
		KAMOKU_SISETU_SISYUTU = 980102

		''' <summary>その他の活動収支の部 差額（次期繰越収支差額）</summary>
		KAMOKU_SONOTA_SAGAKU = 980200

		''' <summary>その他の活動収入</summary>
		KAMOKU_SONOTA_SYUNYU = 980201

		''' <summary>その他の活動支出</summary>
		KAMOKU_SONOTA_SISYUTU = 980202

		''' <summary>予備費</summary>
		KAMOKU_YOBI = 980300

        '-----銀行CSV取込用---------
        '予備費（振替用）
        KAMOKU_YOBI_FURIKAE = 980350

        ''' <summary>予備費</summary>
        KAMOKU_GAPPEI = 990310


        ''' <summary>当期末支払資金残高 差額（当期資金収支差額）</summary>
        KAMOKU_TOUKIMATU_SAGAKU = 980400
		''' <summary>前期末支払資金残高</summary>
		KAMOKU_ZENKIMATU_ZANDAKA = 980401

		''' <summary>当期末支払資金残高</summary>
		KAMOKU_TOUKIMATU_ZANDAKA = 980402
    End Enum


    ''' <summary>
    ''' Uses the same base, +1, +2 layout from 980500 on. Its KAMOKU_TOUKIMATU_SAGAKU is 980903,
    ''' while the member of the same name in KAMOKU_SIKIN is 980400, so that name has to be
    ''' qualified with its enum.
    ''' </summary>
    Public Enum KAMOKU_JIGYOU
        '------------試算表フォーム書き込み科目コード------------------
        KAMOKU_KIHONKIN_TORIKUZUSI = 850000  '取崩額

		''' <summary>
		''' These four codes step by 10000 from 850000 to 880000, below the 98xxxx codes that
		''' follow.
		''' </summary>
		KAMOKU_KIHONKIN_KUMIIRE = 860000 '期中組入額

		KAMOKU_SONOTA_TUMITATE_TORIKUZUSI = 870000 '取崩額

		KAMOKU_SONOTA_TUMITATE_TUMITATE = 880000 '積立額
        '------------------------------------------------------------------------

        ''' <summary>サービス区分毎の活動による増減差額 差額（次期繰越収支差額）</summary>
        ''' <remarks>ここを変えたらサービス種別毎の活動...にも反映すること</remarks>
        KAMOKU_SERVICE_KATUDOU_ZOUGEN_SAGAKU = 980500

        ''' <summary>サービス区分毎の活動による増減差額 収入</summary>
        ''' <remarks>ここを変えたらサービス種別毎の活動...にも反映すること</remarks>
        KAMOKU_SERVICE_SYUEKI = 980501

        ''' <summary>サービス区分毎の活動による増減差額 費用</summary>
        ''' <remarks>ここを変えたらサービス種別毎の活動...にも反映すること</remarks>
        KAMOKU_SERVICE_HIYOU = 980502

        ''' <summary>サービス区分間繰入金額</summary>
        KAMOKU_SREVICE_GAI_ZOUGEN_SAGAKU = 980600

        ''' <summary>サービス区分間繰入金額</summary>
        KAMOKU_SERVICE_GAI_SYUKEI = 980601
        ''' <summary>サービス区分間繰入金額</summary>
        KAMOKU_SERVICE_GAI_HIYOU = 980602

        ''' <summary>事業区分間繰入金額 差額（次期繰越収支差額）</summary>
        KAMOKU_KAIJYO_ZOUGEN_SAGAKU = 980700

        ''' <summary>事業区分特別増減の部  差額（次期繰越収支差額）</summary>
        KAMOKU_TOKUBETU_SAGAKU = 980800

        ''' <summary>事業区分特別増減の部  収入</summary>
        KAMOKU_TOKUBETU_SYUKEI = 980801
        ''' <summary>事業区分特別増減の部  支出</summary>
        KAMOKU_TOKUBETU_HIYOU = 980802
        
        ''' <summary>繰越金 当期末残高 差額（当期資金収支差額）</summary>
        KAMOKU_TOUKI_SAGAKU = 980900

        ''' <summary>前期繰越金額</summary>
        KAMOKU_ZENKI_SAGAKU = 980901
        ''' <summary>
        ''' Same value as KAMOKU_ZENKI_SAGAKU (980901), so the two names are interchangeable. No
        ''' member uses 980902, and KAMOKU_TOUKIMATU_SAGAKU jumps to 980903.
        ''' </summary>
        KAMOKU_ZENKI_ZOUGEN_SAGAKU = 980901

        ''' <summary>当期末残高</summary>
        KAMOKU_TOUKIMATU_SAGAKU = 980903


        ''' <summary>次期経常繰越収支差額</summary>
        KAMOKU_JIKI_KURIKOSI_SAGAKU = 981000
        '---------------おまけ-----------------------------
        '事業区分、「繰越金　当期末残高」の1行分
        KAMOKU_JIKI_KURIKOSI_1 = 990010     'このコードは科目フォームに表示されない
        '----------------------------------------------------------
        ''' <summary>予備費</summary>
        KAMOKU_GAPPEI_UKEIRE = 990300


    End Enum

    ''' <summary>
    ''' These three count down from 999999 and sit above every other code in this class's enums.
    ''' </summary>
    Public Enum KAMOKU_SONOTA
        ''' <summary>お釣り</summary>
        KAMOKU_SYOGUTI = 999999

        ''' <summary>不一致</summary>
        FUGUGOU_SYOGUTI = 999998
        SIHARAI_SIKIN = 999997
    End Enum

    ''' <summary>集計種別の定数を宣言します</summary>
    ''' <remarks>NO001</remarks>
    Public Enum KAMOKU_SYUROU
        ''' <summary>サービス区分間繰入金額　を集計する科目</summary>
        KAMOKU_JIGYOU_SYUUEKI = 300005

        ''' <summary>サービス区分間繰入金額　を集計する科目</summary>
        KAMOKU_JIGYOU_SYUUEKI_SUM = 300005

        ''' <summary>サービス活動費用　の合計を集計する科目</summary>
        KAMOKU_KATUDOUHIYOU_TOTAL = 600004

        ''' <summary>合計</summary>
        KAMOKU_HANBAI_GENKA = 600030

        ''' <summary>期首製品たな卸高、当期製品製造原価、期末製品たな卸高は
        ''' 「事業活動計算書」の始点（事業活動費用、収入の欄）として印字する
        ''' </summary>
        KAMOKU_KISYU_SEIHIN_TANAOROSI = 600031 '期首製品たな卸高

        ''' <summary>
        ''' KAMOKU_KISYU_SEIHIN_TANAOROSI through KAMOKU_KIMATU_SEIHIN_TANAOROSI take the
        ''' consecutive values 600031 to 600034. At the top of this enum, KAMOKU_JIGYOU_SYUUEKI and
        ''' KAMOKU_JIGYOU_SYUUEKI_SUM share 300005.
        ''' </summary>
        KAMOKU_TOUKI_SEIZOUGENKA = 600032 '当期製品製造原価

        KAMOKU_TOUKI_SIHARAIDAKA = 600033 '仕掛品期首・期末棚卸高

        KAMOKU_KIMATU_SEIHIN_TANAOROSI = 600034  '期末製品棚卸高

        ''' <summary>
        ''' 600040 follows that run after a gap, leaving 600035 to 600039 unused.
        ''' </summary>
        KAMOKU_HANBAIKANRIHI = 600040

        ''' <summary>事業活動支出</summary>
        KAMOKU_SIEN_JIGYOU_SHISYUTU = 602004

        ''' <summary>当期製品製造原価</summary>
        KAMOKU_TOUKI_SEIZOU_TOTAL = 660001

        ''' <summary>
        ''' 660002 and 660003 follow KAMOKU_TOUKI_SEIZOU_TOTAL (660001) directly, ahead of the
        ''' 660011 to 660014 group.
        ''' </summary>
        KAMOKU_KISYU_SIKAKARI = 660002

        KAMOKU_KIMATU_SIKARI = 660003

        KAMOKU_ZAIRYOU = 660011

        KAMOKU_ROUMU = 660012

        ''' <summary>外注費</summary>
        KAMOKU_GAITYU = 660013

        KAMOKU_KEIHI = 660014

        ''' <summary>
        ''' 660100, 660110 and 660120 step by 10, leaving room for codes in between.
        ''' </summary>
        KAMOKU_KISYU_ZAIRYOU = 660100

        KAMOKU_TOUKI_SIIRE = 660110

        KAMOKU_KIMATU_ZAIRYOU = 660120

        ''' <summary>利用者、職員給与費</summary>
        KAMOKU_RIYOUSYA_TINGIN = 660200

        ''' <summary>
        ''' 660300 and 660310 form a pair, again spaced by 10, before 660400.
        ''' </summary>
        KAMOKU_GAITYU_GAIBU = 660300

        KAMOKU_GAITYU_NAIBU = 660310

        KAMOKU_FUKURIKOUSEI = 660400

    End Enum

    ''' <summary>科目のタイプの名称を取得します</summary>
    Public Shared Function KamokuTypeName(ByVal value As KamokuType) As String
        ' An Enum variable can hold any Integer, so a value outside the four members, such as
        ' CType(5, KamokuType), returns this initial empty name.
        Dim name As String = ""

        ' Cases match by value, so declaring KamokuSonota = 3 before KamokuPL = 2 makes no
        ' difference.
        Select Case value
            Case KamokuType.KamokuBS
                name = "貸借対照"
            Case KamokuType.KamokuCF
                name = "資金収支"
            Case KamokuType.KamokuPL
                name = "事業活動"
            Case KamokuType.KamokuSonota
                name = "その他"
        End Select

        Return name
    End Function

    ''' <summary>種別の数だけ全角スペースを付けた科目名を取得します</summary>
    Public Shared Function SpaceKamokuName(ByVal Syubetu As Integer, ByVal KamokuName As String) As String
        ' Space gives Syubetu half-width spaces, and StrConv with VbStrConv.Wide turns them
        ' full-width. Syubetu 2 prefixes two full-width spaces, 0 leaves the name unchanged, and a
        ' negative value makes Space throw ArgumentException.
        Return StrConv(Space(Syubetu), VbStrConv.Wide) & KamokuName
    End Function

    ' =============================================================================================================
    ' Stractureクラス
    ' =============================================================================================================

    ''' <summary>科目マスタの構造を定義します</summary>
    ''' <remarks>NO001</remarks>
    Public Structure stKamoku
        ''' <summary>固定コード</summary>
        Public KoteiCode As Integer
        ''' <summary>科目コード</summary>
        Public KamokuCode As Integer
        ''' <summary>種別</summary>
        Public Syubetu As Integer
        ''' <summary>科目名</summary>
        Public KamokuName As String
        ''' <summary>印刷時の科目名</summary>
        Public PrintKamokuName As String
        ''' <summary>親レコードであることを示します</summary>
        Public ParentRecord As Boolean
        ''' <summary>資金計算書の集計先　コード</summary>
        Public BS_SyukeiCode As Integer
        ''' <summary>資金計算書の集計先　コード</summary>
        Public CFPL_SyukeiCode As Integer
        ''' <summary>計の集計先　コード</summary>
        Public SyoriKubun As Integer
        ''' <summary>税区分</summary>
        Public ZeiKubun As Integer
        ''' <summary>指定科目</summary>
        Public KijunKamoku As Integer
        ''' <summary>集計先コード１</summary>
        Public Syuurou1 As Integer
        ''' <summary>集計先コード２</summary>
        Public Syuurou2 As Integer
        ''' <summary>集計先コード３</summary>
        Public Votes As Integer
        ''' <summary>印刷対象科目かどうか</summary>
        Public PrintFlag As Boolean
        ''' <remarks>NO001</remarks>
        Public Kingaku As ArrayList


        ''' <summary>コレクション等でオブジェクトを参照一致で比較する</summary>
        ''' <remarks>ひよこ機能につき動作保障はできません</remarks>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            ' Equality rests on KoteiCode alone: another stKamoku with the same KoteiCode, or a
            ' boxed Integer equal to it, counts as equal whatever the other fields hold. For
            ' example, KoteiCode 10111 equals 10111.
            If TypeOf obj Is Integer Then
                Return Me.KoteiCode = CType(obj, Integer)
            ElseIf TypeOf obj Is stKamoku Then
                Return Me.KoteiCode = CType(obj, stKamoku).KoteiCode
            Else
                ' Any other type, including Nothing, is unequal.
                Return False
            End If
        End Function
    End Structure


	' =============================================================================================================
	' Enumerators
	' =============================================================================================================

	''' <summary>科目範囲を列挙します</summary>
	Public Enum KamokuRange
		''' <summary>未払金の範囲</summary>
		Mibarai = 790

		''' <summary>当座預金の範囲</summary>
		TouzaYokin = 10

		''' <summary>普通預金の範囲</summary>
		FutuYokin = 20

		''' <summary>定期預金の範囲</summary>
		TeikiYokin = 20

		''' <summary>定期積立の範囲</summary>
		TeikiTumitate = 10

		''' <summary>通知預金の範囲</summary>
		TutiYokin = 20
	End Enum

	''' <summary>科目設定時に用いる科目コードの定数</summary>
	Public Enum KamokuSettei
		''' <summary>未払金の科目コード</summary>
		KAMOKU_MIBARAI_NO = 1

		''' <summary>その他未払金の科目コード</summary>
		KAMOKU_SONOTA_MIBARAI_NO = 2

		''' <summary>その他未収金の科目コード</summary>
		KAMOKU_SONOTA_MISYU_NO = 12


		''' <summary>　１括预发金</summary>
		KAMOKU_SONOTA_AZUKARI_NO = 11

		''' <summary>未収金・事業未収金 合計額　算出用（科目入力モードに基づく）</summary>
		KAMOKU_SONOTA_JIGYOU_MISYU_NO = 13

		''' <summary>職員預り金　算出用（科目入力モードに基づく）</summary>
		KAMOKU_SONOTA_SYOKUIN_AZUKARI_NO = 14
	End Enum

	''' <summary>科目設定時に用いる科目コードの定数</summary>
	Public Enum KamokuListMode
		''' <summary>判別不能</summary>
		None = 0

		''' <summary>基本設定モード</summary>
		Kijun = 1

		''' <summary>科目入力モード</summary>
		Input = 2
	End Enum

	''' <summary>借貸区分（M_科目：借方科目 0、貸方科目 1）</summary>
	Public Enum KariKasi
		''' <summary>
		''' Only the value 1 is named. 0 has no member, so ToString prints it as "0" and code has to
		''' use CType(0, KariKasi) to refer to it.
		''' </summary>
		Kasikata = 1
	End Enum
End Class


''' <summary>
''' Holds one shared helper that widens a file's access list; the class keeps no state.
''' </summary>
Public Class ClassAuthority

    '書き込み権限を与える
    Public Overloads Shared Sub FileSecurityFull(ByVal path As String)

        '0 引数定義
        Dim fi As New System.IO.FileInfo(path) ' //セキュリティを取得したいファイルのパス

        ' FileInfo is created before the Try, so an invalid path string throws to the caller
        ' instead of reaching the message box.
        Try
            'フルコントロール
            Dim fs As New System.Security.AccessControl.FileSystemAccessRule("Everyone",
                                                                             System.Security.AccessControl.FileSystemRights.FullControl,
                                                                             System.Security.AccessControl.AccessControlType.Allow)
            ' Reads the current access list, adds an Allow rule for FullControl to Everyone and
            ' writes the list back; existing rules stay in place.
            Dim x As System.Security.AccessControl.FileSecurity = fi.GetAccessControl()
            x.AddAccessRule(fs)
            fi.SetAccessControl(x)
        Catch ex As Exception
            ' Failures, such as a missing file or lacking the rights to change permissions, are
            ' shown in a message box and not rethrown, so the caller cannot tell that the change
            ' failed.
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
