' Defines the account record and the fixed numeric codes that name accounts and report rows.
' stKamoku holds one account's settings and its list of amounts, and counts as equal to another
' record, or to a plain integer, when the KoteiCode values match. The enums split the codes into
' numeric bands: balance-sheet codes from 10000, funds and activity totals in the 980000 to 990000
' band, and special codes near 999999. Two shared helpers give the label for a report type and
' indent an account name by Syubetu full-width spaces.
Option Explicit On 

Imports System.Collections
Imports HojinTotal.ClassKamoku.KAMOKU_TAISYAKU
Imports HojinTotal.ClassKamoku.KAMOKU_SIKIN
Imports HojinTotal.ClassKamoku.KAMOKU_JIGYOU

Public Class ClassKamoku

    ''' <summary>
    ''' The lower bound matches KAMOKU_SISAN (10000), the first balance-sheet code. Several
    ''' balance-sheet total codes, such as KAMOKU_JIKI_KURIKOSI at 990000, lie above the upper bound
    ''' of 300000.
    ''' </summary>
    Public Const KAMOKU_TAISYAKU_START As Integer = 10000
    Public Const KAMOKU_TAISYAKU_END As Integer = 300000

    ''' <summary>
    ''' One account row. Because this is a structure, assigning it copies the value fields, but
    ''' Kingaku is a reference, so both copies share one ArrayList.
    ''' </summary>
    Structure stKamoku
        Public KoteiCode As Integer
        Public KamokuCode As Integer
        Public Syubetu As Integer
        Public KamokuName As String
        Public PrintKamokuName As String
        Public ParentRecord As Boolean
        Public BS_SyukeiCode As Integer
        Public CFPL_SyukeiCode As Integer
        Public SyoriKubun As Integer
        Public ZeiKubun As Integer
        Public KijunKamoku As Integer
        Public Syuurou1 As Integer
        Public Syuurou2 As Integer
        Public Votes As Integer
        Public PrintFlag As Boolean
        ''' <summary>
        ''' Kingaku is Nothing until a caller assigns a list. Any code that reads it first must
        ''' create or check it.
        ''' </summary>
        Public Kingaku As ArrayList


        ''' <summary>
        ''' Equality uses KoteiCode alone, and every other field is ignored. For example, a record
        ''' with KoteiCode 10111 equals the boxed integer 10111, and it also equals any other
        ''' stKamoku with code 10111 even if the names differ.
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If TypeOf obj Is Integer Then
                Dim tmp As Integer = CType(obj, Integer)
                Return Me.KoteiCode = tmp
            Else
                ' Any other argument, including Nothing or a Long holding the same number, returns
                ' False, because only the exact types Integer and stKamoku are tested.
                If TypeOf obj Is stKamoku Then
                    Dim tmp As stKamoku = CType(obj, stKamoku)
                    Return Me.KoteiCode = tmp.KoteiCode
                Else
                    Return False
                End If
            End If
        End Function
    End Structure

    Enum KamokuListMode
        None = 0
        Kijun = 1
        Input = 2
    End Enum

    Public Enum KamokuType
        KamokuBS = 0                    '科目区分
        KamokuCF = 1
        KamokuPL = 2
        KamokuSonota = 3

    End Enum

    ''' <summary>
    ''' Returns the Japanese label for each of the four report types. A value outside the enum
    ''' matches no Case, so the empty string set at the start is returned.
    ''' </summary>
    Public Shared Function KamokuTypeName(ByVal value As KamokuType) As String
        Dim typeName As String = ""
        Select Case value
            Case KamokuType.KamokuBS
                typeName = "貸借対照"
            Case KamokuType.KamokuCF
                typeName = "資金収支"
            Case KamokuType.KamokuPL
                typeName = "事業活動"
            Case KamokuType.KamokuSonota
                typeName = "その他"
        End Select
        Return typeName
    End Function

    ''' <summary>
    ''' Space makes Syubetu half-width spaces, and StrConv with VbStrConv.Wide turns them into
    ''' full-width ones, so the name is indented by its Syubetu. For example, Syubetu 2 and "現金"
    ''' give two full-width spaces followed by "現金". A Syubetu of 0 returns the name unchanged, and
    ''' a negative value makes Space throw.
    ''' </summary>
    Public Shared Function SpaceKamokuName(ByVal Syubetu As Integer, ByVal KamokuName As String) As String
        Return StrConv(Space(Syubetu), VbStrConv.Wide, 0) & KamokuName
    End Function

    '固定科目÷1000 = コード（決算仕訳表の値)
    Public Enum KamokuSettei                                '不公社科目の不正を防ぐため、不公社科目と交換されている科目を設定
        ''' <summary>
        ''' These members are small standalone numbers, not codes in the 10000-and-up account bands
        ''' below. Their order in the list is not their numeric order: 11 and 12 appear after 12 and
        ''' before 13.
        ''' </summary>
        KAMOKU_MIBARAI_NO = 1                               '未払費用の不公の科目
        KAMOKU_SONOTA_MIBARAI_NO = 2                        'その他未払金の不公の科目
        KAMOKU_SONOTA_MISYU_NO = 12                         'その他未収金の不公の科目
        KAMOKU_SONOTA_AZUKARI_NO = 11                       'その他預り金の不公の科目
        KAMOKU_SONOTA_JIGYOU_MISYU_NO = 13                  '事業未収金の不公の科目
        KAMOKU_SONOTA_SYOKUIN_AZUKARI_NO = 14               '職員預りの不公の科目
    End Enum

    ''' <summary>
    ''' Some members share a value: KAMOKU_SISAN and KAMOKU_SISAN_RYUDOU are both 10000, and
    ''' KAMOKU_FUSAI and KAMOKU_FUSAI_RYUDOU are both 90000. A stored code cannot show which name
    ''' was meant, and turning the value back into a name gives only one of them.
    ''' </summary>
    Public Enum KAMOKU_TAISYAKU                             '貸借対照表科目
        'BS

        KAMOKU_SISAN = 10000                                '資産（表示用）
        KAMOKU_SISAN_RYUDOU = 10000                         '流動（表示用）
        KAMOKU_SISAN_GENKIN_YOKIN = 10100                   '現金預金（表示用）
        KAMOKU_SISAN_GENKIN = 10111                         '手許現金
        KAMOKU_SISAN_TOUZA_YOKIN = 10121                    '当座預金
        KAMOKU_SISAN_FUTU_YOKIN = 10131                     '普通預金
        KAMOKU_SISAN_TEIKI_YOKIN = 10151                    '定期預金
        KAMOKU_SISAN_TEIKI_TUMITATE = 10171                 '退職引当預金
        KAMOKU_SISAN_TUTI_YOKIN = 10191                     '通知預金

        KAMOKU_SISAN_YUUKA_SYOUKEN = 10200                  '有価証券標準
        KAMOKU_SISAN_JIGYOU_MISYU = 10300                   '事業未収金
        KAMOKU_SISAN_MISYU = 10400                          '未収金
        KAMOKU_SISAN_SONOTA_MISYU = 10402                   'その他未収金
        KAMOKU_SISAN_IKKATU_MISYU = 10409                   '一括未収金（BS編集時に必要）
        KAMOKU_SISAN_KOTEI = 50000                          '基本金（表示用）
        KAMOKU_SISAN_KIHONZAISAN = 60000                    '基本財産（表示用）
        KAMOKU_SISAN_SONOTAKOTEI = 70000                    'その他固定資産（表示用）
        KAMOKU_SISAN_GOUKEI = 80000                         '資産の部の合計（表示用）

        '負債（表示用）
        KAMOKU_FUSAI = 90000                                '負債（表示用）
        KAMOKU_FUSAI_RYUDOU = 90000                         '流動（表示用）
        KAMOKU_FUSAI_MIBARAI = 90200                        '未払金（表示用）
        KAMOKU_FUSAI_MIBARAI_IKKATU = 90898                 '一括（BS編集時に必要）
        KAMOKU_FUSAI_SONOTA_JIGYOU = 90899                  'その他事業未払金（SYUROUで使用)
        KAMOKU_FUSAI_SONOTA_MIBARAI = 90900                 'その他未払金（表示用）
        KAMOKU_FUSAI_AZUKARI = 91900                        '預り金（表示用）
        KAMOKU_FUSAI_SONOTA_AZUKARI = 91970                 'その他預り金（表示用）
        KAMOKU_FUSAI_SYOKUIN_AZUKARI = 92000                '職員預り金（表示用）
        ''' <summary>
        ''' The order of the list and the numeric order differ here. 130000 and 140000 are listed
        ''' before KAMOKU_FUSAI_KOTEI (100000), KAMOKU_FUSAI_GOUKEI (110000) and KAMOKU_JUNSISAN
        ''' (120000). Any sort or range test by value must rely on the numbers, not on this order.
        ''' </summary>
        KAMOKU_FUSAI_KOKKO_HOJYOKIN = 130000                '国庫補助金等特別積立金（表示用）
        KAMOKU_FUSAI_SONOTA_TUMITATE = 140000               'その他の積立金（表示用）
        KAMOKU_FUSAI_KOTEI = 100000                         '固定負債（表示用）
        KAMOKU_FUSAI_GOUKEI = 110000                        '負債の部の合計（表示用）

        ''' <summary>
        ''' This total sits in the 990000 band, which it shares with the summary codes of the funds
        ''' and activity enums.
        ''' </summary>
        KAMOKU_JIKI_KURIKOSI = 990000                       '次期繰越収支差額（表示用）

        KAMOKU_JUNSISAN = 120000                            '純資産（表示用）
        KAMOKU_UTI_TOUKI_KURIKOSI = 990002                  '（後期繰越活動増減差額）（表示用）
        KAMOKU_JUNSISAN_GOKEI = 990100                      '純資産の部合計（表示用）
        KAMOKU_FUSAI_JUNSISAN_GOKEI = 990200                '負債及び純資産の部合計（表示用）
    End Enum

    ''' <summary>
    ''' Most totals here follow a block pattern in the 980000 band. A code ending in 00 is the
    ''' difference, 01 is the income total and 02 is the expense total. For example, 980100, 980101
    ''' and 980102 are the three rows for facility maintenance.
    ''' </summary>
    Public Enum KAMOKU_SIKIN                                '資金収支科目
        KAMOKU_JIGYOU_SAGAKU = 980000                       '事業活動収支差額
        KAMOKU_JIGYO_SYUNYU = 980001                        '事業活動収入計
        KAMOKU_JIGYO_SISYUTU = 980002                       '事業活動支出計
        KAMOKU_SISETU_SAGAKU = 980100                       '施設整備等収支差額
        KAMOKU_SISETU_SYUNYU = 980101                       '施設整備等収入計
        KAMOKU_SISETU_SISYUTU = 980102                      '施設整備等支出計
        KAMOKU_SONOTA_SAGAKU = 980200                       'その他の活動収入差額
        KAMOKU_SONOTA_SYUNYU = 980201                       'その他の活動収入計
        KAMOKU_SONOTA_SISYUTU = 980202                      'その他の活動支出計
        KAMOKU_YOBI = 980300                                '予備費（表示用）
        ''' <summary>
        ''' KAMOKU_GAPPEI is the only member outside the 980000 block. At 990310 it lies next to
        ''' KAMOKU_GAPPEI_UKEIRE (990300) in the activity enum.
        ''' </summary>
        KAMOKU_GAPPEI = 990310
        KAMOKU_YOBI_FURIKAE = 980350                        '予備費（資金収支科目を振り替えるための予備費）
        KAMOKU_TOUKIMATU_SAGAKU = 980400                    '当期現金預金資金等増減差額
        KAMOKU_ZENKIMATU_ZANDAKA = 980401                   '前期繰越現金預金資金等残高
        KAMOKU_TOUKIMATU_ZANDAKA = 980402                   '当期現金預金資金等残高
    End Enum

    ''' <summary>
    ''' The activity totals keep the same 00, 01 and 02 pattern from 980500 to 980900. The first
    ''' four members sit lower, in steps of 10000 from 850000 to 880000.
    ''' </summary>
    Public Enum KAMOKU_JIGYOU                               '事業活動科目
        KAMOKU_KIHONKIN_TORIKUZUSI = 850000                 '基本金取崩額（表示のみ）
        KAMOKU_KIHONKIN_KUMIIRE = 860000                    '基本金組入額合計（表示のみ）
        KAMOKU_SONOTA_TUMITATE_TORIKUZUSI = 870000          'その他の積立金取崩額
        KAMOKU_SONOTA_TUMITATE_TUMITATE = 880000            'その他の積立金積立額
        KAMOKU_SERVICE_KATUDOU_ZOUGEN_SAGAKU = 980500       'サービス活動増減差額
        KAMOKU_SERVICE_SYUEKI = 980501                      'サービス活動収益計
        KAMOKU_SERVICE_HIYOU = 980502                       'サービス活動費用計
        KAMOKU_SREVICE_GAI_ZOUGEN_SAGAKU = 980600           'サービス活動外増減差額
        KAMOKU_SERVICE_GAI_SYUKEI = 980601                  'サービス活動外収益計
        KAMOKU_SERVICE_GAI_HIYOU = 980602                   'サービス活動外費用計
        KAMOKU_KAIJYO_ZOUGEN_SAGAKU = 980700                '経常外増減差額
        KAMOKU_TOKUBETU_SAGAKU = 980800                     '特別増減差額
        KAMOKU_TOKUBETU_SYUKEI = 980801                     '特別収益計
        KAMOKU_TOKUBETU_HIYOU = 980802                      '特別費用計
        KAMOKU_TOUKI_SAGAKU = 980900                        '当期活動増減差額
        KAMOKU_ZENKI_SAGAKU = 980901                        '前期繰越活動増減差額
        ''' <summary>
        ''' This shares 980901 with KAMOKU_ZENKI_SAGAKU, so the two names stand for the same code.
        ''' </summary>
        KAMOKU_ZENKI_ZOUGEN_SAGAKU = 980901                 '前期活動増減差額
        KAMOKU_TOUKIMATU_SAGAKU = 980903                    '当期末残高
        KAMOKU_JIKI_KURIKOSI_SAGAKU = 981000                '次期繰越活動増減差額
        KAMOKU_JIKI_KURIKOSI_1 = 990010                     '[資]次期繰越支払資金増減差額
        KAMOKU_GAPPEI_UKEIRE = 990300                       '合併における受入資産額（Ｆ合併処理科目）
    End Enum

    ''' <summary>
    ''' These codes count down from 999999 and sit above every code in the other enums. The enum is
    ''' not among the imports, so its members must be qualified.
    ''' </summary>
    Public Enum KAMOKU_SONOTA                               'その他科目
        KAMOKU_SYOGUTI = 999999                             'SYOGUTI＝999999
        FUGUGOU_SYOGUTI = 999998                            'SYOGUTI＝999998
        SIHARAI_SIKIN = 999997                              '支払資金の細分化に利用

    End Enum

    ''' <summary>
    ''' Members share values: TouzaYokin and TeikiTumitate are 10, and FutuYokin, TeikiYokin and
    ''' TutiYokin are 20. A value of 20 cannot be turned back into a single member name.
    ''' </summary>
    Enum KamokuRange
        Mibarai = 790
        TouzaYokin = 10
        FutuYokin = 20
        TeikiYokin = 20
        TeikiTumitate = 10
        TutiYokin = 20
    End Enum

    ''' <summary>
    ''' KAMOKU_JIGYOU_SYUUEKI and KAMOKU_JIGYOU_SYUUEKI_SUM are both 300005, so the two names are
    ''' one code. The other members fall in the 600000 and 660000 bands.
    ''' </summary>
    Enum KAMOKU_SYUROU                                      '集計科目
        KAMOKU_JIGYOU_SYUUEKI = 300005                      '事業収益
        KAMOKU_JIGYOU_SYUUEKI_SUM = 300005                  '事業収益計
        KAMOKU_KATUDOUHIYOU_TOTAL = 600004                  '活動費用計
        KAMOKU_HANBAI_GENKA = 600030                        '商品売上原価
        KAMOKU_KISYU_SEIHIN_TANAOROSI = 600031              '期首商品棚卸
        KAMOKU_TOUKI_SEIZOUGENKA = 600032                   '当期製造原価
        KAMOKU_TOUKI_SIHARAIDAKA = 600033                   '当期支払所要額
        KAMOKU_KIMATU_SEIHIN_TANAOROSI = 600034             '期末商品棚卸
        KAMOKU_HANBAIKANRIHI = 600040                       '販売費及び一般管理費
        KAMOKU_SIEN_JIGYOU_SHISYUTU = 602004                '事業活動に係るサービス支出
        KAMOKU_TOUKI_SEIZOU_TOTAL = 660001                  '当期製造原価(合計)
        KAMOKU_KISYU_SIKAKARI = 660002                      '期首仕掛品棚卸高
        KAMOKU_KIMATU_SIKARI = 660003                       '期末仕掛品棚卸高
        KAMOKU_ZAIRYOU = 660011                             '当期材料仕入額
        KAMOKU_ROUMU = 660012                               '当期労務費
        KAMOKU_GAITYU = 660013                              '外注費
        KAMOKU_KEIHI = 660014                               '経費
        KAMOKU_KISYU_ZAIRYOU = 660100                       '材料-期首材料棚卸高(直)
        KAMOKU_TOUKI_SIIRE = 660110                         '当期材料仕入額(直)
        KAMOKU_KIMATU_ZAIRYOU = 660120                      '材料-期末材料棚卸高
        KAMOKU_RIYOUSYA_TINGIN = 660200                     '利用者負担軽減額
        KAMOKU_GAITYU_GAIBU = 660300                        '外部注
        KAMOKU_GAITYU_NAIBU = 660310                        '内部注
        KAMOKU_FUKURIKOUSEI = 660400                        '複合月(福祉用具)-事業費合計
    End Enum

End Class
