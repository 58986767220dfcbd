''' <summary>
''' Holds the shared vocabulary for account items, with no shared state. It has enumerations of
''' statement kinds and of fixed account codes for the balance sheet, fund flow, activity statement
''' and cost lines. It also has a record structure for one account and two shared helpers: one turns
''' a kind into its Japanese label, the other indents a name by its level.
''' </summary>
Public Class ClassKamoku
    Public Enum KamokuType As Integer
        KamokuBS = 0
        KamokuCF = 1
        KamokuPL = 2
        KamokuSonota = 3
    End Enum

    ''' <summary>
    ''' Maps a statement kind to its Japanese label by a direct Select Case. Any value outside the
    ''' four members, such as the integer 7 cast to the enum, falls through to Case Else and yields
    ''' an empty string, never Nothing.
    ''' </summary>
    Public Shared Function KamokuTypeName(ByVal value As KamokuType) As String
        Dim Value_ As String = ""
        Select Case value
            Case KamokuType.KamokuBS
                Value_ = "貸借対照"
            Case KamokuType.KamokuCF
                Value_ = "資金収支"
            Case KamokuType.KamokuPL
                Value_ = "事業活動"
            Case KamokuType.KamokuSonota
                Value_ = "その他"
            Case Else
        End Select
        Return Value_
    End Function

    ''' <summary>
    ''' One account row. Kingaku is a reference field, so it is Nothing in a fresh structure until a
    ''' caller assigns a list to it.
    ''' </summary>
    Public Structure stKamoku
        Public KoteiCode As Integer             '固定コード
        Public KamokuCode As Integer            '科目コード
        Public Syubetu As Integer               '科目種別
        Public KamokuName As String             '科目名称
        Public PrintKamokuName As String        '印字科目名称
        Public ParentRecord As Boolean          '親レコードあり
        Public BS_SyukeiCode As Integer         'BS集計コード
        Public CFPL_SyukeiCode As Integer       'CFPL集計コード
        Public SyoriKubun As Integer            '処理区分
        Public ZeiKubun As Integer              '消費税区分
        Public KijunKamoku As Integer           '基準科目
        Public Syuurou1 As Integer              '収入
        Public Syuurou2 As Integer              '支出
        Public Votes As Integer
        Public PrintFlag As Boolean
        Public Kingaku As ArrayList
        ''' <summary>
        ''' Identity is the fixed code alone: a record equals another record with the same KoteiCode
        ''' even if every other field differs. It also equals a boxed Integer holding that code, so
        ''' a record with KoteiCode 10111 equals 10111. Nothing, a Long or any other type gives
        ''' False.
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If TypeOf (obj) Is Integer Then
                Dim IntegerValue As Integer = CType(obj, Integer)
                Return (KoteiCode = IntegerValue)

            ElseIf TypeOf (obj) Is stKamoku Then
                Dim Value As stKamoku = CType(obj, stKamoku)
                Return (KoteiCode = Value.KoteiCode)

            Else
                Return False
            End If
        End Function
    End Structure

    ''' <summary>
    ''' Prefixes the name with Syubetu full-width spaces: Space builds half-width blanks and StrConv
    ''' with vbWide widens them, so Syubetu 2 puts two full-width spaces before the name. Syubetu 0
    ''' leaves the name unchanged, while a negative level makes Space throw.
    ''' </summary>
    Public Shared Function SpaceKamokuName(ByVal Syubetu As Integer, ByVal KamokuName As String) As String
        Dim NewKamokuName As String = StrConv(Space(Syubetu), vbWide) & KamokuName

        Return NewKamokuName
    End Function

    Public Enum KamokuListMode As Integer
        None = 0
        Kijun = 1           '基準科目への登録
        Input = 2           '入力時科目一覧
    End Enum

    ''' <summary>
    ''' Codes rise through each section, with a heading such as 10100 below its members 10111 to
    ''' 10191. KAMOKU_SISAN and KAMOKU_SISAN_RYUDOU share 10000, as do KAMOKU_FUSAI and
    ''' KAMOKU_FUSAI_RYUDOU at 90000, so each pair matches the same value.
    ''' </summary>
    Public Enum KAMOKU_TAISYAKU As Integer
        KAMOKU_SISAN = 10000                        '資産
        KAMOKU_SISAN_RYUDOU = 10000                 '流動資産
        KAMOKU_SISAN_GENKIN_YOKIN = 10100           '現金・預金
        KAMOKU_SISAN_GENKIN = 10111                 '現金
        KAMOKU_SISAN_TOUZA_YOKIN = 10121            '当座預金
        KAMOKU_SISAN_FUTU_YOKIN = 10131             '普通預金
        KAMOKU_SISAN_TEIKI_YOKIN = 10151            '定期預金
        KAMOKU_SISAN_TEIKI_TUMITATE = 10171         '定期積立預金
        KAMOKU_SISAN_TUTI_YOKIN = 10191             '通知預金
        KAMOKU_SISAN_YUUKA_SYOUKEN = 10200          '有価証券
        KAMOKU_SISAN_JIGYOU_MISYU = 10300           '事業未収金
        KAMOKU_SISAN_MISYU = 10400                  '未収金
        KAMOKU_SISAN_SONOTA_MISYU = 10402           'その他未収金
        KAMOKU_SISAN_IKKATU_MISYU = 10409           '一括入力未収金
        KAMOKU_SISAN_KOTEI = 50000                  '固定資産
        KAMOKU_SISAN_KIHONZAISAN = 60000            '基本財産
        KAMOKU_SISAN_SONOTAKOTEI = 70000            '1その他の固定資産
        KAMOKU_SISAN_GOUKEI = 80000                 '資産の部合計
        KAMOKU_FUSAI = 90000                        '負債
        KAMOKU_FUSAI_RYUDOU = 90000                 '流動負債
        KAMOKU_FUSAI_MIBARAI = 90200                '未払金
        KAMOKU_FUSAI_MIBARAI_IKKATU = 90898         '未払金一括入力
        KAMOKU_FUSAI_SONOTA_JIGYOU = 90899          '1その他の事業未払金
        KAMOKU_FUSAI_SONOTA_MIBARAI = 90900         '1その他未払金
        KAMOKU_FUSAI_AZUKARI = 91900                '預り金
        KAMOKU_FUSAI_SONOTA_AZUKARI = 91970         '預り金その他
        KAMOKU_FUSAI_SYOKUIN_AZUKARI = 92000        '職員預り金
        KAMOKU_FUSAI_KOTEI = 100000                 '固定負債
        KAMOKU_FUSAI_GOUKEI = 110000                '負債合計
        KAMOKU_JUNSISAN = 120000                    '純資産
        KAMOKU_FUSAI_KOKKO_HOJYOKIN = 130000        '国庫補助金等特別積立金
        KAMOKU_FUSAI_SONOTA_TUMITATE = 140000       'その他の積立金　特定資産
        KAMOKU_JIKI_KURIKOSI = 990000               '次期繰越活動増減差額
        KAMOKU_UTI_TOUKI_KURIKOSI = 990002          '内書　当期・繰越活動増減差額
        KAMOKU_JUNSISAN_GOKEI = 990100              '純資産の部合計
        KAMOKU_FUSAI_JUNSISAN_GOKEI = 990200        '負債及び純資産合計
    End Enum

    ''' <summary>
    ''' For each of the three activity sections, the difference line ends in 00 and its income and
    ''' expense totals follow at 01 and 02, as with 980000, 980001 and 980002.
    ''' </summary>
    Public Enum KAMOKU_SIKIN As Integer
        KAMOKU_JIGYOU_SAGAKU = 980000               '事業活動資金収支差額
        KAMOKU_JIGYO_SYUNYU = 980001                '  事業活動収入計
        KAMOKU_JIGYO_SISYUTU = 980002               '  事業活動支出計
        KAMOKU_SISETU_SAGAKU = 980100               '施設整備等活動資金収支差額
        KAMOKU_SISETU_SYUNYU = 980101               '  施設整備等活動収入計
        KAMOKU_SISETU_SISYUTU = 980102              '  施設整備等活動支出計
        KAMOKU_SONOTA_SAGAKU = 980200               'その他の活動資金収支差額
        KAMOKU_SONOTA_SYUNYU = 980201               '  その他の活動収入計
        KAMOKU_SONOTA_SISYUTU = 980202              '  その他の活動支出計
        KAMOKU_YOBI = 980300
        KAMOKU_GAPPEI = 990310                      '  合併収入計(合併を行った時のみ算定)
        KAMOKU_TOUKIMATU_SAGAKU = 980400            '当期末資金収支差額
        KAMOKU_ZENKIMATU_ZANDAKA = 980401           '前期末資金残高
        KAMOKU_TOUKIMATU_ZANDAKA = 980402           '当期末資金残高
        KAMOKU_YOBI_FURIKAE = 980350
    End Enum

    ''' <summary>
    ''' These sit at the very top of the six-digit range, 999997 to 999999, above every other code
    ''' in this class.
    ''' </summary>
    Public Enum KAMOKU_SONOTA As Integer
        KAMOKU_SYOGUTI = 999999
        FUGUGOU_SYOGUTI = 999998
        SIHARAI_SIKIN = 999997
    End Enum

    ''' <summary>
    ''' KAMOKU_ZENKI_SAGAKU and KAMOKU_ZENKI_ZOUGEN_SAGAKU both equal 980901, so a test against
    ''' either name matches the same value.
    ''' </summary>
    Public Enum KAMOKU_JIGYOU As Integer
        KAMOKU_KIHONKIN_TORIKUZUSI = 850000         '基本金取崩額
        KAMOKU_KIHONKIN_KUMIIRE = 860000            '基本金組入額
        KAMOKU_SONOTA_TUMITATE_TORIKUZUSI = 870000 '  その他の積立金取崩額
        KAMOKU_SONOTA_TUMITATE_TUMITATE = 880000   '  その他の積立金積立額
        KAMOKU_SERVICE_KATUDOU_ZOUGEN_SAGAKU = 980500 'サービス活動増減差額
        KAMOKU_SERVICE_SYUEKI = 980501              '  サービス活動収益計
        KAMOKU_SERVICE_HIYOU = 980502               '  サービス活動費用計
        KAMOKU_SREVICE_GAI_ZOUGEN_SAGAKU = 980600   'サービス活動外増減差額
        KAMOKU_SERVICE_GAI_SYUKEI = 980601          '  サービス活動外収益計
        KAMOKU_SERVICE_GAI_HIYOU = 980602           '  サービス活動外費用計
        KAMOKU_KAIJYO_ZOUGEN_SAGAKU = 980700        '経常増減差額
        KAMOKU_TOKUBETU_SAGAKU = 980800             '特別増減差額
        KAMOKU_TOKUBETU_SYUKEI = 980801             '  特別収益計
        KAMOKU_TOKUBETU_HIYOU = 980802              '  特別費用計
        KAMOKU_TOUKI_SAGAKU = 980900                '当期活動増減差額
        KAMOKU_ZENKI_SAGAKU = 980901                '前期末支払資金残高
        KAMOKU_ZENKI_ZOUGEN_SAGAKU = 980901         '当期末支払資金残高
        KAMOKU_TOUKIMATU_SAGAKU = 980903            '当期末支払資金残高
        KAMOKU_JIKI_KURIKOSI_SAGAKU = 981000        '次期繰越活動増減差額
        KAMOKU_JIKI_KURIKOSI_1 = 990010
        KAMOKU_GAPPEI_UKEIRE = 990300               '  合併受入
    End Enum

    ''' <summary>
    ''' KAMOKU_JIGYOU_SYUUEKI and KAMOKU_JIGYOU_SYUUEKI_SUM are the same value, 300005; the
    ''' manufacturing-cost lines start at 660001.
    ''' </summary>
    Public Enum KAMOKU_SYUROU As Integer
        KAMOKU_JIGYOU_SYUUEKI = 300005
        KAMOKU_JIGYOU_SYUUEKI_SUM = 300005          '事業収益集計
        KAMOKU_KATUDOUHIYOU_TOTAL = 600004          '事業活動費用計
        KAMOKU_HANBAI_GENKA = 600030                '販売費及び売上原価
        KAMOKU_KISYU_SEIHIN_TANAOROSI = 600031      '期首商品棚卸高
        KAMOKU_TOUKI_SEIZOUGENKA = 600032           '当期製造原価
        KAMOKU_TOUKI_SIHARAIDAKA = 600033           '当期支払高
        KAMOKU_KIMATU_SEIHIN_TANAOROSI = 600034     '期末商品棚卸高
        KAMOKU_HANBAIKANRIHI = 600040               '販売管理費
        KAMOKU_SIEN_JIGYOU_SHISYUTU = 602004        '他会計[法人内事業区分間]への支援事業支出
        KAMOKU_TOUKI_SEIZOU_TOTAL = 660001          '当期製造原価
        KAMOKU_KISYU_SIKAKARI = 660002              '期首仕掛品棚卸高
        KAMOKU_KIMATU_SIKARI = 660003               '期末仕掛品棚卸高
        KAMOKU_ZAIRYOU = 660011                     '材料費
        KAMOKU_ROUMU = 660012                       '労務費
        KAMOKU_GAITYU = 660013                      '外注加工費
        KAMOKU_KEIHI = 660014                       '経費
        KAMOKU_KISYU_ZAIRYOU = 660100               '期首材料棚卸高
        KAMOKU_TOUKI_SIIRE = 660110                 '当期材料仕入高
        KAMOKU_KIMATU_ZAIRYOU = 660120              '期末材料棚卸高
        KAMOKU_RIYOUSYA_TINGIN = 660200             '利用者負担軽減額
        KAMOKU_GAITYU_GAIBU = 660300                '外注費
        KAMOKU_GAITYU_NAIBU = 660310                '内部振替額
        KAMOKU_FUKURIKOUSEI = 660400                '附随・複合事業売上総原価
    End Enum

    ''' <summary>
    ''' Small setting numbers rather than fixed codes; the order in the source does not follow the
    ''' values, so 11 is listed after 12.
    ''' </summary>
    Public Enum KamokuSettei As Integer               '科目直接設定コード
        KAMOKU_MIBARAI_NO = 1
        KAMOKU_SONOTA_MIBARAI_NO = 2
        KAMOKU_SONOTA_MISYU_NO = 12
        KAMOKU_SONOTA_AZUKARI_NO = 11
        KAMOKU_SONOTA_JIGYOU_MISYU_NO = 13
        KAMOKU_SONOTA_SYOKUIN_AZUKARI_NO = 14
    End Enum

    ''' <summary>
    ''' Several members share 10 or 20, so converting one of those numbers back to a member name
    ''' cannot tell which of them was meant.
    ''' </summary>
    Public Enum KamokuRange As Integer
        Mibarai = 790
        TouzaYokin = 10
        FutuYokin = 20
        TeikiYokin = 20
        TeikiTumitate = 10
        TutiYokin = 20
    End Enum

    ''' <summary>
    ''' The balance-sheet section codes from 10000 to 140000 fall inside these bounds, while the
    ''' closing lines from 990000 upward lie beyond 300000.
    ''' </summary>
    Public Const KAMOKU_TAISYAKU_START = 10000
    Public Const KAMOKU_TAISYAKU_END = 300000
End Class
