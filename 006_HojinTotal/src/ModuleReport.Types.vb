' Declares the structures and enumerations shared by the report code in ModuleReport: per-account
' amounts, per-sheet column settings, report options, tax-category totals, and file and sheet
' names. Several structures hold arrays that stay Nothing until sized with ReDim. Assigning such a
' structure copies only the array reference, so both copies share the same elements. Enumeration
' members without explicit values number upward from the previous member in declared order,
' starting at zero.
Option Strict Off
Option Explicit On

Partial Module ModuleReport

#Region "構造体"
    '科目金額取得用構造体
    Public Structure kamokuKingaku
        ''' <summary>
        ''' kamokuKingaku and stKamokuJyouhou are distinct types. stKamokuJyouhou adds Zougen and
        ''' SumFlag, so moving values between them must be done field by field.
        ''' </summary>
        Dim Code As Integer                 '科目コード
        Dim Name As String                  '科目名
        Dim Type As Integer                 '科目種別
        Dim ZeiKbn1 As Integer              '課税区分
        Dim ZeiKbn2 As Integer              '内部取引
        Dim ZeiKbn3 As Integer              '特定収入
        Dim ZenZan As Long                  '前年度繰越残高
        Dim TouKari As Long                 '当期借方残高
        Dim TouKashi As Long                '当期貸方残高
        Dim ZanRuikei As Long               '当期残累計
        ''' <summary>
        ''' Money is Nothing in a new instance until it is sized with ReDim.
        ''' </summary>
        Dim Money() As Long                 '金額（内訳別科目の時使用）
        Dim TotalFlag As Boolean            '小計

    End Structure

    ''科目情報構造体
    Public Structure stKamokuJyouhou
        Dim Code As Integer                 '科目コード
        Dim Name As String                  '科目名
        Dim Type As Integer                 '科目種別
        Dim ZeiKbn1 As Integer              '課税区分
        Dim ZeiKbn2 As Integer              '内部取引
        Dim ZeiKbn3 As Integer              '特定収入
        Dim ZenZan As Long                  '前年度繰越残高
        Dim TouKari As Long                 '当期借方残高
        Dim TouKashi As Long                '当期貸方残高
        Dim ZanRuikei As Long               '当期残累計
        Dim Money() As Long                 '金額（内訳別科目の時使用）
        Dim Zougen As Long                  '増減
        Dim TotalFlag As Boolean            '小計
        Dim SumFlag As Boolean              '集計
    End Structure

    ' ************************************************************************************************
    '   シート毎情報構造体
    ' ************************************************************************************************
    Public Structure REP_KEIRI_INFO
        ''' <summary>
        ''' Matches stRepKeiriInfo field for field, plus GokeiFlag, so the two types cannot be
        ''' assigned to each other directly.
        ''' </summary>
        Dim GCode As Integer                ' 科目グループ番号　０：全科目　１～：科目グループ
        Dim SubCol As Boolean               ' 内訳表　True: 内訳 False: 決算
        ''' <summary>
        ''' This array can be sorted with CompareSisetu, which puts it in ascending SisetuCode
        ''' order.
        ''' </summary>
        Dim SisetuKeiri() As SISETU_KEIRI_CODE
        Dim colPos As Integer               ' 現在の合計位置
        Dim colTitle1 As String             ' 科目列行1
        Dim colTitle2 As String             ' 科目列行2
        Dim GokeiFlag As Boolean
    End Structure

    ' ************************************************************************************************
    '   帳票作成用手渡し情報構造体
    ' ************************************************************************************************
    Public Structure REP_PUBLIC_INFO
        Dim repSyuukeiType As Integer       ' 集計タイプ
        Dim repGroupNO As Integer           ' グループ番号
        Dim repBreakDown As Boolean         ' 内訳表作成
        Dim repKamoku As Integer            ' 科目設定
        Dim repAccount As Boolean           ' 科目表作成
        Dim repSummary As Boolean           ' 概要書
        Dim repResults As Boolean           ' 実績報告書
        Dim repSize As Integer              ' 用紙サイズ
        Dim repTurned As Integer            ' 用紙の向き
        Dim repPaper As Integer             ' 用紙の種類
        Dim repCols As Integer              ' 作成する列数
        Dim repGroups As Integer            ' 作成する合計グループ数
        ''' <summary>
        ''' repTitle is Nothing until sized. Copying REP_PUBLIC_INFO shares this array, while the
        ''' nested ReportName is copied by value.
        ''' </summary>
        Dim repTitle() As String            '合計列タイトル
        Dim repDate As Date                 '表示対象最終年月日
        Dim repUsed As Boolean              '選択されたかフラグ
        Dim repFormat As String             'フォーマット名
        Dim repRound As Integer              '百円単位丸め単位
        Dim repThousand As Boolean
        Dim ReportName As REP_FILE_NAME    'ファイルシート名
        Dim repA3toA4 As Boolean            '用紙用途
    End Structure

    ''' <summary>
    ''' Values are not contiguous and include negative members, so they cannot serve as array
    ''' indexes.
    ''' </summary>
    Public Enum enumPrintType
        PRINT_TYPE_YOSAN_NAIBU_DAI = 40
        PRINT_TYPE_YOSAN_NAIBU = 41
        PRINT_TYPE_YOSAN_KANRI = -5
        PRINT_TYPE_SYUKEI_DAI = 7
        PRINT_TYPE_SYUKEI = 8
        PRINT_TYPE_BUNRUI_IN = 16
        PRINT_TYPE_BUNRUI_OUT = 17
        PRINT_TYPE_BUNRUI_KAZEI_MEISAI = 30
        PRINT_TYPE_SYUKEI_NAIBU_DAI = 50
        PRINT_TYPE_SYUKEI_NAIBU = 51
        ' 財務開示データ出力 (frmKaijiSave): the 拠点区分 type, whose paths read a 開示拠点 group when Kaiji is set.
        PrintType_CS_Data = -4
        PrintType_PL_Data = -4
    End Enum

    ''' <summary>
    ''' 集計表　出力順列挙体
    ''' </summary>
    Public Enum enumPrintFormat
        ''' <summary>
        ''' The members that follow count up from here: PRINT_FORMAT_CS is 1, PRINT_FORMAT_PL is 2,
        ''' and so on up to PRINT_FORMAT_BUNRUI at 5.
        ''' </summary>
        PRINT_FORMAT_NONE = 0
        PRINT_FORMAT_CS
        PRINT_FORMAT_PL
        PRINT_FORMAT_BS
        PRINT_FORMAT_SYUROU
        PRINT_FORMAT_BUNRUI
    End Enum


#End Region


#Region "列挙体"
    Public Enum enumNaibuKingaku
        ''' <summary>
        ''' Implicit values run from NAIBU_99 = 0 to NAIBU_SAGAKU = 4, in declared order.
        ''' </summary>
        NAIBU_99
        NAIBU_98
        NAIBU_97
        NAIBU_SUM
        NAIBU_SAGAKU
    End Enum

    Public Enum viewType
        ''' <summary>
        ''' Implicit values run from View_COVER = 0 to View_KAZEI_MEISAI = 14. Inserting a member
        ''' shifts every later value.
        ''' </summary>
        View_COVER
        View_TAISYAKU1
        View_SYUUSI1
        View_JIGYOU1
        View_TAISYAKU_KESSAN
        View_SYUUSI2
        View_JIGYOU2
        View_YOSAN
        View_SYUROU
        View_TAX_SYUNYU
        View_TAX_SISYUTU
        View_BEESI2
        View_BEESI3
        View_PaperImage
        View_KAZEI_MEISAI
    End Enum

#End Region


#Region "構造体"

    ''' <summary>
    ''' 集計値構造体
    ''' </summary>
    Public Structure stSyunyu
        ''' <summary>
        ''' In a new stSyunyu, the two group names start as Nothing and every amount starts at 0.
        ''' </summary>
        Dim GroupName1 As String
        Dim GroupName2 As String
        Dim Tb As Long
        Dim Naibu As Long
        Dim TbTotal As Long
        Dim Kazei As Long
        Dim HiKazei As Long
        Dim FuKazei As Long
        Dim Tokutei1 As Long
        Dim Tokutei2 As Long
        Dim Tokutei3 As Long
        Dim Kazei111 As Long
        Dim Kazei112 As Long
        Dim Kazei113 As Long
        Dim Kazei114 As Long
        Dim Kazei115 As Long
        Dim Kazei116 As Long
        Dim Kazei1101 As Long
        Dim Kazei1102 As Long
        Dim Kazei1103 As Long
        Dim Kazei1111 As Long
        Dim Kazei1112 As Long
        Dim Kazei1113 As Long
        Dim Kazei1121 As Long
        Dim Kazei1122 As Long
        Dim Kazei1123 As Long
        Dim Kazei1131 As Long
        Dim Kazei1132 As Long
        Dim Kazei1133 As Long
        Dim Kazei1141 As Long
        Dim Kazei1142 As Long
        Dim Kazei1143 As Long
        Dim Kazei1151 As Long
        Dim Kazei1152 As Long
        Dim Kazei1153 As Long
        Dim Kazei1161 As Long
        Dim Kazei1162 As Long
        Dim Kazei1163 As Long

    End Structure

    Public Structure stShisyutu

        ''' <summary>
        ''' All amount fields are Long. A new instance starts with zeros and Nothing names.
        ''' </summary>
        Dim GroupName1 As String
        Dim GroupName2 As String
        Dim Tb As Long
        Dim Naibu As Long
        Dim TbTotal As Long
        Dim Kazei As Long
        Dim KazeiA As Long
        Dim KazeiB As Long
        Dim KazeiC As Long
        Dim KazeiTotal As Long
        Dim KazeiA_8 As Long
        Dim KazeiA_10 As Long
        Dim KazeiA_K8 As Long
        Dim KazeiB_8 As Long
        Dim KazeiB_10 As Long
        Dim KazeiB_K8 As Long
        Dim KazeiC_8 As Long
        Dim KazeiC_10 As Long
        Dim KazeiC_K8 As Long

    End Structure

#End Region


    Public Structure REP_FILE_NAME
        Dim FileName As String
        Dim SheetName As String
        Dim SheetName1 As String
    End Structure


    Public Structure SISETU_KEIRI_CODE
        ''' <summary>
        ''' SisetuCode is the only field CompareSisetu compares.
        ''' </summary>
        Dim SisetuCode As Integer           ' 施設コード
        Dim keiriCode As Integer            ' 関連会計コード
    End Structure

    Public Structure stRepKeiriInfo
        ''' <summary>
        ''' Same layout as REP_KEIRI_INFO, without GokeiFlag.
        ''' </summary>
        Dim GCode As Integer                ' 科目グループ番号　０：全科目　１～：科目グループ
        Dim SubCol As Boolean               ' 内訳表　True: 内訳 False: 決算
        Dim SisetuKeiri() As SISETU_KEIRI_CODE
        Dim colPos As Integer               ' 現在の合計位置
        Dim colTitle1 As String             ' 科目列行1
        Dim colTitle2 As String             ' 科目列行2

    End Structure

    ' SubMenuMode values set by MDIFormMain.cmdMenu_Click for the report menus.
    Public Enum SubMenus
        ''' <summary>
        ''' Values 5 to 7 are unnamed, so converting one of them gives a SubMenus value that matches
        ''' no member.
        ''' </summary>
        COMPANY = 1
        SECTION = 2
        BASE = 3
        DETAIL = 4
        SYUROU = 8
        DETAIL_INTER = 9
    End Enum

    ' Report kinds of frmRptReady, one per optTotaleType_0..11 (6-8 are the budget reports).
    Public Enum TotalTypes
        ''' <summary>
        ''' Values are contiguous from 0 to 11, so each member can index a 12-element array.
        ''' </summary>
        TAISYAKU1 = 0
        SYUUSI1 = 1
        JIGYOU1 = 2
        TAISYAKU_KESSAN = 3
        SYUUSI2 = 4
        JIGYOU2 = 5
        YOSAN1 = 6
        YOSAN2 = 7
        YOSAN3 = 8
        TAX1 = 9
        TAX2 = 10
        TAX3 = 11
    End Enum

    ' Fixed account codes (M_科目.固定コード / 集計先コード) named by their value.
    Public Enum KAMOKU_KOTEI
        ''' <summary>
        ''' Integer-based, and the largest member, 660110, fits within that range.
        ''' </summary>
        KOTEI_10000 = 10000
        KOTEI_50000 = 50000
        KOTEI_60000 = 60000
        KOTEI_70000 = 70000
        KOTEI_80000 = 80000
        KOTEI_90000 = 90000
        KOTEI_100000 = 100000
        KOTEI_110000 = 110000
        KOTEI_120000 = 120000
        KOTEI_300000 = 300000
        KOTEI_600004 = 600004
        KOTEI_600030 = 600030
        KOTEI_600033 = 600033
        KOTEI_600034 = 600034
        KOTEI_600040 = 600040
        KOTEI_660001 = 660001
        KOTEI_660110 = 660110
    End Enum

End Module
