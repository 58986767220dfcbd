''' <summary>
''' Holds shared definitions for a tab-separated header line and a service-code lookup: enums for
''' file kinds and data divisions, a header builder, two small field structures, and a static table
''' mapping eight-character service codes to display names. SetHeader joins the HEADER constant, a
''' two-digit number taken from an enumCsvSerial value and the given number, split by the instance's
''' SPLITER. GetJigyouServiceKubunName first scans the shared ServiceKubun table for an exact code
''' match and only then applies prefix rules that map whole ranges of codes to one fixed name.
''' ServiceKubun is shared mutable state, so any change a caller makes to it is seen by every later
''' lookup.
''' </summary>
Public Class ClassZaimuKaiji

    ''' <summary>
    ''' Values 1 to 6 become the two-digit number after the hyphen in SetHeader, so CS_NAIBU_ID (4)
    ''' yields IF0001-04; renumbering a member changes every header built from it.
    ''' </summary>
    Public Enum enumCsvSerial As Integer
        CS_ID = 1
        PL_ID = 2
        BS_ID = 3
        CS_NAIBU_ID = 4
        PL_NAIBU_ID = 5
        BS_NAIBU_ID = 6
    End Enum

    ''' <summary>
    ''' Numbering starts at 1 here, while the enumDataKubunKeisan and enumDataKubunNaibu enums below
    ''' start at 0.
    ''' </summary>
    Public Enum enumDataKubunDetail As Integer
        SYAFUKU_KYOTEN = 1
        KOUEKI_KYOTEN = 2
        SYUEKI_KYOTEN = 3
    End Enum
    Public Enum enumDataKubunKeisan_CS As Integer
        KESSAN_GAKU = 0
        SERVICE_NAIBU = 1
        YOSAN = 2
    End Enum

    Public Enum enumDataKubunKeisan_BS As Integer
        NOW_NENDO = 0
        ZEN_NENDO = 1
    End Enum


    ''' <summary>
    ''' The CS and PL enums agree on 0 and 1 but differ at 2 (YOSAN versus ZENKI_GAKU), so the same
    ''' Integer 2 names a different member depending on which enum type it is converted to.
    ''' </summary>
    Public Enum enumDataKubunKeisan_PL As Integer
        KESSAN_GAKU = 0
        SERVICE_NAIBU = 1
        ZENKI_GAKU = 2
    End Enum

    Public Enum enumDataKubunNaibu As Integer
        KYOTEN_KUBUN = 0
        JIGYOU_KUBUN = 1
        YOSAN_ZEN_NENDO = 2
    End Enum

    ''' <summary>
    ''' A Const, so its value is compiled into any code that reads it; SPLITER below is an ordinary
    ''' instance field and can differ between instances.
    ''' </summary>
    Public Const HEADER As String = "IF0001"
    ''' <summary>
    ''' Neither Shared nor ReadOnly: SetHeader reads the calling instance's value, so assigning
    ''' another character changes the separator only in headers built by that instance.
    ''' </summary>
    Public SPLITER As Char = ControlChars.Tab

    ''' <summary>
    ''' Builds one header string; for example PL_ID (2) with HoujinNumber X gives IF0001-02, a tab,
    ''' then X. It is an instance method because it reads the instance field SPLITER.
    ''' </summary>
    Public Function SetHeader(_csvSerial As enumCsvSerial, HoujinNumber As String) As String

        Dim buf As String

        ' Convert.ToInt32 takes the enum's underlying value and PadLeft only widens, so 1 becomes
        ' 01 while a value of 100 or more would keep all of its digits.
        buf = HEADER & "-" & Convert.ToInt32(_csvSerial).ToString.PadLeft(2, "0"c)
        buf = buf & SPLITER

        ' Under VB string concatenation a Nothing HoujinNumber adds nothing, leaving the header
        ' ending in the separator.
        buf = buf & HoujinNumber
        Return buf

    End Function

    ''' <summary>
    ''' A value type, so assigning or passing it copies all three fields and changes made to a copy
    ''' do not reach the original.
    ''' </summary>
    Public Structure stFieldData

        Public FieldType As Type
        Public FieldName As String
        Public MaxLength As Integer

        Public Sub New(_fieldType As Type, _fieldName As String, _maxLength As Integer)
            FieldType = _fieldType
            FieldName = _fieldName
            MaxLength = _maxLength
        End Sub

    End Structure

#Region "ベースクラス"

    ''' <summary>
    ''' One row of the service table: code, display name and a StartDate/EndDate pair stored as
    ''' Integers; GetJigyouServiceKubunName compares only strCode and returns only strName.
    ''' </summary>
    Public Structure stServiceKubun

        Public strCode As String
        Public strName As String
        Public StartDate As Integer
        Public EndDate As Integer

        Public Sub New(_code As String, _name As String, _start_date As Integer, _end_date As Integer)
            strCode = _code
            strName = _name
            StartDate = _start_date
            EndDate = _end_date
        End Sub

    End Structure

#End Region

#Region "サービス区分"


    ''' <summary>
    ''' Returns a display name for a service code, or an empty string when no rule matches. Shared,
    ''' so it needs no instance and reads the shared ServiceKubun table directly.
    ''' </summary>
    Public Shared Function GetJigyouServiceKubunName(ServiceCode As String) As String

        Dim retService As String = ""


        ' Linear scan in table order, so if two entries share a code the first one wins.
        ' ServiceKubun is ready even though it is declared further down, because shared field
        ' initialisers have run by the time the field is first read.
        For Each tmpStService As stServiceKubun In ServiceKubun

            ' Plain string equality under the default Option Compare Binary: length and leading
            ' zeros matter, so 4330101 does not match 04330101.
            If tmpStService.strCode = ServiceCode Then

                Return tmpStService.strName

            End If

        Next

        ' Prefix rules run only after the exact scan fails. A Nothing code throws
        ' NullReferenceException here, codes under 4 characters fall through to the empty result,
        ' and unmatched codes of 4 or 5 characters reach a Substring that raises
        ' ArgumentOutOfRangeException.
        If ServiceCode.Length >= 4 Then

            ' Characters 5 and 6 are the number and 7 and 8 must be 01: 04331501 gives 15 and 01
            ' and returns the name, while 04332701 gives 27, fails the range and returns empty.
            ' 04330101 never reaches here because the table matches it first.
            If ServiceCode.Substring(0, 4) = "0433" Then

                ' Integer.Parse raises FormatException if these two characters are not digits, so
                ' a code such as 0433AB01 stops with an exception rather than returning empty.
                Dim tmpNum As Integer = Integer.Parse(ServiceCode.Substring(4, 2))

                ' AndAlso keeps Substring(6, 2) from running unless the number is in range, so a
                ' 6- or 7-character code with an out-of-range number returns empty instead of
                ' throwing.
                If tmpNum >= 1 AndAlso tmpNum <= 26 AndAlso ServiceCode.Substring(6, 2) = "01" Then

                    ' Same text as the table's 04330101 entry, so the whole 0433nn01 family for nn
                    ' from 1 to 26 shares one name.
                    Return "地域における公益的な取組"

                End If

            ElseIf ServiceCode.Substring(0, 6) = "053401" Then

                ' For the 053401 prefix the last two characters are the number and there is no
                ' suffix test: 05340115 returns the same text as the table's 05340101 entry,
                ' 05340127 returns empty.
                Dim tmpNum As Integer = Integer.Parse(ServiceCode.Substring(6, 2))

                If tmpNum >= 1 AndAlso tmpNum <= 26 Then
                    Return "収益事業"
                End If

            ElseIf ServiceCode.Substring(0, 6) = "060000" Then

                ' The range here is 1 to 25, not 26: 06000025 returns the name and 06000026
                ' returns empty. This text has no matching entry in ServiceKubun.
                Dim tmpNum As Integer = Integer.Parse(ServiceCode.Substring(6, 2))

                If tmpNum >= 1 AndAlso tmpNum <= 25 Then
                    Return "法人独自の社会福祉事業のサービス"
                End If

            ElseIf ServiceCode.Substring(0, 4) = "0633" Then

                ' Mirrors the 0433 rule for the 0633 prefix and returns the text of the table's
                ' 06330101 entry; 06331001 gives 10 and 01 and matches, 06331002 fails the suffix
                ' test.
                Dim tmpNum As Integer = Integer.Parse(ServiceCode.Substring(4, 2))

                If tmpNum >= 1 AndAlso tmpNum <= 26 AndAlso ServiceCode.Substring(6, 2) = "01" Then
                    Return "（公益）地域における公益的な取組"
                End If

            End If

        End If

        ' Reached when neither an exact nor a prefix rule matched, including codes shorter than 4
        ' characters.
        Return retService

    End Function


    ''' <summary>
    ''' Public, Shared and a plain array, so any caller can replace or overwrite entries and every
    ''' later lookup sees the change. Lookup is a linear scan, so entry order matters only among
    ''' duplicate codes.
    ''' </summary>
    Public Shared ServiceKubun() As stServiceKubun = {
        New stServiceKubun("00000001", "本部経理区分", 0, 99999999),
        New stServiceKubun("01010101", "救護施設", 0, 99999999),
        New stServiceKubun("01010201", "更生施設", 0, 99999999),
        New stServiceKubun("01010301", "生活保護施設事業（医療保護施設）", 0, 99999999),
        New stServiceKubun("01010302", "生活保護施設事業（授産施設）", 0, 99999999),
        New stServiceKubun("01010303", "生活保護施設事業（宿所提供施設）", 0, 99999999),
        New stServiceKubun("01010401", "生計困難者に対して助葬を行う事業", 0, 99999999),
        New stServiceKubun("01020101", "乳児院", 0, 99999999),
        New stServiceKubun("01020201", "母子生活支援施設", 0, 99999999),
        New stServiceKubun("01020301", "児童養護施設", 0, 99999999),
        New stServiceKubun("01020401", "障害児入所施設（福祉型障害児入所施設）", 0, 99999999),
        New stServiceKubun("01020402", "障害児入所施設（医療型障害児入所施設）", 0, 99999999),
        New stServiceKubun("01020601", "情緒障害児短期治療施設", 0, 99999999),
        New stServiceKubun("01020701", "児童自立支援施設", 0, 99999999),
        New stServiceKubun("01030101", "養護老人ホーム", 0, 99999999),
        New stServiceKubun("01030201", "特別養護老人ホーム（地域密着型）", 0, 99999999),
        New stServiceKubun("01030202", "特別養護老人ホーム（介護福祉サービス）", 0, 99999999),
        New stServiceKubun("01030301", "軽費老人ホーム", 0, 99999999),
        New stServiceKubun("01040401", "障害者支援施設（施設入所支援）", 0, 99999999),
        New stServiceKubun("01040402", "障害者支援施設（生活介護）", 0, 99999999),
        New stServiceKubun("01040403", "障害者支援施設（自立訓練（機能訓練））", 0, 99999999),
        New stServiceKubun("01040404", "障害者支援施設（自立訓練（生活訓練））", 0, 99999999),
        New stServiceKubun("01040405", "障害者支援施設（就労移行支援）", 0, 99999999),
        New stServiceKubun("01040406", "障害者支援施設（就労継続支援Ｂ型）", 0, 99999999),
        New stServiceKubun("01050101", "婦人保護施設", 0, 99999999),
        New stServiceKubun("01060101", "授産施設", 0, 99999999),
        New stServiceKubun("01060201", "生計困難者に対する資金融通事業", 0, 99999999),
        New stServiceKubun("01070101", "生計困難者に対する金銭補助事業", 0, 99999999),
        New stServiceKubun("01070201", "生活に関する相談に応じる事業", 0, 99999999),
        New stServiceKubun("02080101", "認定生活困窮者就労訓練事業", 0, 99999999),
        New stServiceKubun("02090101", "障害児通所支援事業（児童発達支援）", 0, 99999999),
        New stServiceKubun("02090102", "障害児通所支援事業（医療型児童発達支援）", 0, 99999999),
        New stServiceKubun("02090103", "障害児通所支援事業（放課後デイサービス）", 0, 99999999),
        New stServiceKubun("02090104", "障害児通所支援事業（保育所等訪問支援）", 0, 99999999),
        New stServiceKubun("02090201", "障害児相談支援事業（障害児支援利用援助）", 0, 99999999),
        New stServiceKubun("02090202", "障害児相談支援事業（継続障害児利用援助）", 0, 99999999),
        New stServiceKubun("02090301", "児童自立生活援助事業", 0, 99999999),
        New stServiceKubun("02090401", "放課後児童健全育成事業", 0, 99999999),
        New stServiceKubun("02090501", "子育て短期支援事業", 0, 99999999),
        New stServiceKubun("02090601", "乳児家庭全戸訪問事業", 0, 99999999),
        New stServiceKubun("02090701", "養育支援訪問事業", 0, 99999999),
        New stServiceKubun("02090801", "地域子育て支援拠点事業", 0, 99999999),
        New stServiceKubun("02090901", "一時預かり事業", 0, 99999999),
        New stServiceKubun("02091001", "小規模住居型児童養育事業", 0, 99999999),
        New stServiceKubun("02091101", "助産施設", 0, 99999999),
        New stServiceKubun("02091201", "保育所", 0, 99999999),
        New stServiceKubun("02091301", "児童厚生施設（児童遊園）", 0, 99999999),
        New stServiceKubun("02091302", "児童厚生施設（児童館）", 0, 99999999),
        New stServiceKubun("02091401", "児童家庭支援センター", 0, 99999999),
        New stServiceKubun("02091501", "児童福祉増進相談事業", 0, 99999999),
        New stServiceKubun("02091601", "小規模保育事業", 0, 99999999),
        New stServiceKubun("02091701", "病児保育事業", 0, 99999999),
        New stServiceKubun("02101801", "幼保連携型認定こども園", 0, 99999999),
        New stServiceKubun("02110101", "母子家庭等日常生活支援事業", 0, 99999999),
        New stServiceKubun("02110201", "寡婦日常生活支援事業", 0, 99999999),
        New stServiceKubun("02110301", "母子福祉施設（母子福祉センター）", 0, 99999999),
        New stServiceKubun("02110302", "母子福祉施設（母子休養ホーム）", 0, 99999999),
        New stServiceKubun("02120101", "老人居宅介護等事業（訪問介護）", 0, 99999999),
        New stServiceKubun("02120102", "老人居宅介護等事業（定期・随時訪問介護）", 0, 99999999),
        New stServiceKubun("02120103", "老人居宅介護等事業（夜間対応型訪問介護）", 0, 99999999),
        New stServiceKubun("02120201", "老人デイサービス事業（通所介護）", 0, 99999999),
        New stServiceKubun("02120202", "老人デイサービスセンター（通所介護）", 0, 99999999),
        New stServiceKubun("02120203", "老人デイサービス事業（地域密着型通所介護）", 0, 99999999),
        New stServiceKubun("02120204", "老人デイサービスセンター（地域密着型通所介護）", 0, 99999999),
        New stServiceKubun("02120301", "老人デイサービス事業（認知症対応型）", 0, 99999999),
        New stServiceKubun("02120302", "老人デイサービスセンター（認知症対応型）", 0, 99999999),
        New stServiceKubun("02120401", "老人短期入所事業（短期入所生活介護）", 0, 99999999),
        New stServiceKubun("02120402", "老人短期入所施設（短期入所生活介護）", 0, 99999999),
        New stServiceKubun("02120501", "小規模多機能型居宅介護事業", 0, 99999999),
        New stServiceKubun("02120601", "認知症対応型老人共同生活援助事業", 0, 99999999),
        New stServiceKubun("02120701", "複合型サービス福祉事業（複合型サービス）", 0, 99999999),
        New stServiceKubun("02120801", "老人福祉センター", 0, 99999999),
        New stServiceKubun("02120901", "老人介護支援センター", 0, 99999999),
        New stServiceKubun("02130101", "障害福祉サービス事業（居宅介護）", 0, 99999999),
        New stServiceKubun("02130102", "障害福祉サービス事業（重度訪問介護）", 0, 99999999),
        New stServiceKubun("02130103", "障害福祉サービス事業（同行援護）", 0, 99999999),
        New stServiceKubun("02130104", "障害福祉サービス事業（行動援護）", 0, 99999999),
        New stServiceKubun("02130105", "障害福祉サービス事業（療養介護）", 0, 99999999),
        New stServiceKubun("02130106", "障害福祉サービス事業（生活介護）", 0, 99999999),
        New stServiceKubun("02130107", "障害福祉サービス事業（短期入所）", 0, 99999999),
        New stServiceKubun("02130108", "障害福祉サービス事業（包括支援）", 0, 99999999),
        New stServiceKubun("02130109", "障害福祉サービス事業（機能訓練）", 0, 99999999),
        New stServiceKubun("02130110", "障害福祉サービス事業（生活訓練）", 0, 99999999),
        New stServiceKubun("02130111", "障害福祉サービス事業（就労移行支援）", 0, 99999999),
        New stServiceKubun("02130112", "障害福祉サービス事業（就労継続支援Ａ型）", 0, 99999999),
        New stServiceKubun("02130113", "障害福祉サービス事業（就労継続支援Ｂ型）", 0, 99999999),
        New stServiceKubun("02130114", "障害福祉サービス事業（共同生活援助）", 0, 99999999),
        New stServiceKubun("02130203", "地域移行支援", 0, 99999999),
        New stServiceKubun("02130204", "地域定着支援", 0, 99999999),
        New stServiceKubun("02130303", "計画相談支援", 0, 99999999),
        New stServiceKubun("02130403", "移動支援事業", 0, 99999999),
        New stServiceKubun("02130501", "地域活動支援センター", 0, 99999999),
        New stServiceKubun("02130601", "福祉ホーム＞自立", 0, 99999999),
        New stServiceKubun("02140101", "身体障害者生活訓練等事業", 0, 99999999),
        New stServiceKubun("02140201", "手話通訳事業", 0, 99999999),
        New stServiceKubun("02140301", "介助犬訓練事業", 0, 99999999),
        New stServiceKubun("02140401", "聴導犬訓練事業", 0, 99999999),
        New stServiceKubun("02140501", "身体障害者福祉センター", 0, 99999999),
        New stServiceKubun("02140601", "補装具製作施設", 0, 99999999),
        New stServiceKubun("02140701", "盲導犬訓練施設", 0, 99999999),
        New stServiceKubun("02140801", "視聴覚障害者情報提供施設", 0, 99999999),
        New stServiceKubun("02140901", "身体障害者の更生相談に応じる事業", 0, 99999999),
        New stServiceKubun("02150101", "知的障害者の更生相談に応じる事業", 0, 99999999),
        New stServiceKubun("02160101", "生計困難者に対する無料低額宿泊利用事業", 0, 99999999),
        New stServiceKubun("02170101", "生計困難者に対する無料低額診療事業", 0, 99999999),
        New stServiceKubun("02180101", "生計困難者に対する無料低額老健利用事業", 0, 99999999),
        New stServiceKubun("02190101", "隣保事業", 0, 99999999),
        New stServiceKubun("02200101", "福祉サービス利用援助事業", 0, 99999999),
        New stServiceKubun("02210101", "社会福祉事業に関する連絡", 0, 99999999),
        New stServiceKubun("02210201", "社会福祉事業に関する助成", 0, 99999999),
        New stServiceKubun("02220101", "認定生活困窮者就労訓練事業（十人特例）", 0, 99999999),
        New stServiceKubun("02230101", "小規模保育事業（十人特例）", 0, 99999999),
        New stServiceKubun("02240201", "地域活動支援センター（十人特例）", 0, 99999999),
        New stServiceKubun("02240301", "障害福祉サービス事業（生活介護十人特例）", 0, 99999999),
        New stServiceKubun("02240302", "障害福祉サービス事業（機能訓練十人特例）", 0, 99999999),
        New stServiceKubun("02240303", "障害福祉サービス事業（生活訓練十人特例）", 0, 99999999),
        New stServiceKubun("02240304", "障害福祉サービス事業（就労支援十人特例）", 0, 99999999),
        New stServiceKubun("02240305", "障害福祉サービス事業（就労Ａ型十人特例）", 0, 99999999),
        New stServiceKubun("02240306", "障害福祉サービス事業（就労Ｂ型十人特例）", 0, 99999999),
        New stServiceKubun("03250101", "施行令13-1-1", 0, 99999999),
        New stServiceKubun("03260101", "居宅サービス事業（訪問介護）", 0, 99999999),
        New stServiceKubun("03260102", "居宅サービス事業（訪問入浴介護）", 0, 99999999),
        New stServiceKubun("03260103", "居宅サービス事業（訪問看護）", 0, 99999999),
        New stServiceKubun("03260104", "居宅サービス事業（訪問リハ）", 0, 99999999),
        New stServiceKubun("03260105", "居宅サービス事業（居宅療養管理指導）", 0, 99999999),
        New stServiceKubun("03260106", "居宅サービス事業（通所介護）", 0, 99999999),
        New stServiceKubun("03260107", "居宅サービス事業（通所リハ）", 0, 99999999),
        New stServiceKubun("03260108", "居宅サービス事業（短期入所生活介護）", 0, 99999999),
        New stServiceKubun("03260109", "居宅サービス事業（短期入所療養介護）", 0, 99999999),
        New stServiceKubun("03260110", "居宅サービス事業（特定施設入居生活介護）", 0, 99999999),
        New stServiceKubun("03260111", "居宅サービス事業（福祉用具貸与）", 0, 99999999),
        New stServiceKubun("03260112", "居宅サービス事業（特定福祉用具販売）", 0, 99999999),
        New stServiceKubun("03260201", "地域密着型サービス事業（定随時訪問介護）", 0, 99999999),
        New stServiceKubun("03260202", "地域密着型サービス事業（夜間型訪問介護）", 0, 99999999),
        New stServiceKubun("03260203", "地域密着型サービス事業（認知症通所介護）", 0, 99999999),
        New stServiceKubun("03260204", "地域密着型サービス事業（居宅介護事業）", 0, 99999999),
        New stServiceKubun("03260205", "地域密着型サービス事業（共同生活介護）", 0, 99999999),
        New stServiceKubun("03260206", "地域密着型サービス事業（入居者生活介護）", 0, 99999999),
        New stServiceKubun("03260207", "地域密着型サービス事業（地域型老人施設）", 0, 99999999),
        New stServiceKubun("03260208", "地域密着型サービス事業（複合型サービス）", 0, 99999999),
        New stServiceKubun("03260301", "居宅介護支援事業", 0, 99999999),
        New stServiceKubun("03260401", "介護予防支援事業", 0, 99999999),
        New stServiceKubun("03270101", "介護老人保健施設", 0, 99999999),
        New stServiceKubun("03280001", "介護療養型医療施設", 0, 99999999),
        New stServiceKubun("03290101", "社会福祉士及び介護福祉士養成施設", 0, 99999999),
        New stServiceKubun("03300101", "精神保健福祉士養成施設", 0, 99999999),
        New stServiceKubun("03310101", "保育士養成施設", 0, 99999999),
        New stServiceKubun("03320101", "行政・サービス事業者等との連絡調整事業", 0, 99999999),
        New stServiceKubun("03320201", "生活に関する調整等を支援する事業", 0, 99999999),
        New stServiceKubun("03320301", "生活支援必要者に対する住居提供・確保事業", 0, 99999999),
        New stServiceKubun("03320401", "日常生活支障状態の軽減・悪化防止事業", 0, 99999999),
        New stServiceKubun("03320501", "入所施設からの退院・退所支援事業", 0, 99999999),
        New stServiceKubun("03320601", "子育て支援に関する事業", 0, 99999999),
        New stServiceKubun("03320701", "用具・住環境等情報収集・整理・提供事業", 0, 99999999),
        New stServiceKubun("03320801", "ボランティアの育成に関する事業", 0, 99999999),
        New stServiceKubun("03320901", "社会福祉の増進に資する人材育成・確保事業", 0, 99999999),
        New stServiceKubun("03321001", "社会福祉に関する調査研究等", 0, 99999999),
        New stServiceKubun("03321101", "有料老人ホームを経営する事業", 0, 99999999),
        New stServiceKubun("03321201", "社会福祉協議会等における宿泊所等経営事業", 0, 99999999),
        New stServiceKubun("03321301", "公益事業団体が使用する会館等経営事業", 0, 99999999),
        New stServiceKubun("03321401", "その他所轄庁が認めた事業", 0, 99999999),
        New stServiceKubun("04330101", "地域における公益的な取組", 0, 99999999),
        New stServiceKubun("05340101", "収益事業", 0, 99999999),
        New stServiceKubun("06250101", "（公益）施行令13-1-1", 0, 99999999),
        New stServiceKubun("06260101", "（公益）居宅サービス事業（訪問介護）", 0, 99999999),
        New stServiceKubun("06260102", "（公益）居宅サービス事業（訪問入浴介護）", 0, 99999999),
        New stServiceKubun("06260103", "（公益）居宅サービス事業（訪問看護）", 0, 99999999),
        New stServiceKubun("06260104", "（公益）居宅サービス事業（訪問リハ）", 0, 99999999),
        New stServiceKubun("06260105", "（公益）居宅サービス事業（居宅療養管理指導）", 0, 99999999),
        New stServiceKubun("06260106", "（公益）居宅サービス事業（通所介護）", 0, 99999999),
        New stServiceKubun("06260107", "（公益）居宅サービス事業（通所リハ）", 0, 99999999),
        New stServiceKubun("06260108", "（公益）居宅サービス事業（短期入所生活介護）", 0, 99999999),
        New stServiceKubun("06260109", "（公益）居宅サービス事業（短期入所療養介護）", 0, 99999999),
        New stServiceKubun("06260110", "（公益）居宅サービス事業（特定施設入居生活介護）", 0, 99999999),
        New stServiceKubun("06260111", "（公益）居宅サービス事業（福祉用具貸与）", 0, 99999999),
        New stServiceKubun("06260112", "（公益）居宅サービス事業（特定福祉用具販売）", 0, 99999999),
        New stServiceKubun("06260201", "（公益）地域密着型サービス事業（定随時訪問介護）", 0, 99999999),
        New stServiceKubun("06260202", "（公益）地域密着型サービス事業（夜間型訪問介護）", 0, 99999999),
        New stServiceKubun("06260203", "（公益）地域密着型サービス事業（認知症通所介護）", 0, 99999999),
        New stServiceKubun("06260204", "（公益）地域密着型サービス事業（居宅介護事業）", 0, 99999999),
        New stServiceKubun("06260205", "（公益）地域密着型サービス事業（共同生活介護）", 0, 99999999),
        New stServiceKubun("06260206", "（公益）地域密着型サービス事業（入居者生活介護）", 0, 99999999),
        New stServiceKubun("06260207", "（公益）地域密着型サービス事業（地域型老人施設）", 0, 99999999),
        New stServiceKubun("06260208", "（公益）地域密着型サービス事業（複合型サービス）", 0, 99999999),
        New stServiceKubun("06260301", "（公益）居宅介護支援事業", 0, 99999999),
        New stServiceKubun("06260401", "（公益）介護予防支援事業", 0, 99999999),
        New stServiceKubun("06270101", "（公益）介護老人保健施設", 0, 99999999),
        New stServiceKubun("06280001", "（公益）介護療養型医療施設", 0, 99999999),
        New stServiceKubun("06290101", "（公益）社会福祉士及び介護福祉士養成施設", 0, 99999999),
        New stServiceKubun("06300101", "（公益）精神保健福祉士養成施設", 0, 99999999),
        New stServiceKubun("06310101", "（公益）保育士養成施設", 0, 99999999),
        New stServiceKubun("06320101", "（公益）行政・サービス事業者等との連絡調整事業", 0, 99999999),
        New stServiceKubun("06320201", "（公益）生活に関する調整等を支援する事業", 0, 99999999),
        New stServiceKubun("06320301", "（公益）生活支援必要者に対する住居提供・確保事業", 0, 99999999),
        New stServiceKubun("06320401", "（公益）日常生活支障状態の軽減・悪化防止事業", 0, 99999999),
        New stServiceKubun("06320501", "（公益）入所施設からの退院・退所支援事業", 0, 99999999),
        New stServiceKubun("06320601", "（公益）子育て支援に関する事業", 0, 99999999),
        New stServiceKubun("06320701", "（公益）用具・住環境等情報収集・整理・提供事業", 0, 99999999),
        New stServiceKubun("06320801", "（公益）ボランティアの育成に関する事業", 0, 99999999),
        New stServiceKubun("06320901", "（公益）社会福祉の増進に資する人材育成・確保事業", 0, 99999999),
        New stServiceKubun("06321001", "（公益）社会福祉に関する調査研究等", 0, 99999999),
        New stServiceKubun("06321101", "（公益）有料老人ホームを経営する事業", 0, 99999999),
        New stServiceKubun("06321201", "（公益）社会福祉協議会等における宿泊所等経営事業", 0, 99999999),
        New stServiceKubun("06321301", "（公益）公益事業団体が使用する会館等経営事業", 0, 99999999),
        New stServiceKubun("06321401", "（公益）その他所轄庁が認めた事業", 0, 99999999),
        New stServiceKubun("06330101", "（公益）地域における公益的な取組", 0, 99999999)
        }

#End Region
End Class
