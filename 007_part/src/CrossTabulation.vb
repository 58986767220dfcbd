' Reads the monthly batch-payable detail rows through a pivot query that turns each business
' division into its own column. It regroups the amounts by payable number (未払No) and turns them
' into journal slip rows. The same rows can be posted inside one transaction, laid out as a
' slip-confirmation printout, or printed as account-wise or supplier-wise cross-tab sheets.
' SetCrossTabulation drives every mode: ResultListCrossTabulation, SetCrossTabulationData,
' SetCrossTabuKeiriSum and CrossTabulationEdit fill a set of ArrayLists whose index follows the
' order of _printMiNoList. CreateResistData or CreateKamokuPrintData then consumes those lists.
' The form controls (date text boxes, paper radio buttons, status label, progress bar, owner form)
' must be assigned before any public entry point runs, and the auto-journal helpers pass results
' to each other through row 0 of the shared StrData array.
Option Explicit On
Imports System
Imports System.Data
Imports System.DateTime
Imports System.Math
Imports System.String
Imports System.Text
Imports System.Windows.Forms
Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports AdvanceSoftware.VBReport7
Imports AdvanceSoftware.VBReport7.Xlsx
Imports PPLib

''' <summary>
''' クロス集計や印刷、月次一括未払処理を集約するためのロジック関連クラス
''' </summary>
''' <remarks></remarks>
Public Class CrossTabulation
    '****************************************************************************************
    '*印字するデータを接続経理区分毎にまとめるクラス
    '****************************************************************************************
    Private Shared CROSS_TABUL_KAMOKU As String() = {"未払No", "借方固定コード", "借方科目コード", "科目名"}
    ''' <summary>
    ''' Field names of the four fixed row-heading columns for the credit-side pivot;
    ''' CROSS_TABUL_KAMOKU above is the debit-side set. Each name must equal a column of the SELECT
    ''' in GetCrossTabulationQuery exactly, because SetCrossTabulationData treats every field whose
    ''' name is not one of these four as a division amount column.
    ''' </summary>
    Private Shared CROSS_TABUL_GYOSHA As String() = {"未払No", "貸方固定コード", "貸方科目コード", "科目名"}

    ''' <summary>クロス集計クエリの固定列の位置</summary>
    ''' <remarks>
    ''' 固定列以外の列が事業区分毎の集計列となる
    ''' </remarks>
    Public Enum IdxCrssTabuType
        ''' <summary>
        ''' Each value is a position in the CROSS_TABUL_* arrays, so the member order must stay the
        ''' same as the element order of those arrays.
        ''' </summary>
        MiNo = 0            '未払№
        KoteiCode           '固定コード
        KamokuCode          '科目コード
        Kamokumei           '科目名
    End Enum

    Public Enum IdxListType
        first
    End Enum


    ''' <summary>処理中の未払No</summary>
    ''' <remarks></remarks>
    Private _createMiNo As Long = 0
    ''' <summary>
    ''' Holds the 摘要 text of the last No handled by CreateResistData; ResistShiwakeDenpyo writes it
    ''' into every journal line it posts.
    ''' </summary>
    Private _cmt As String = Nothing

    ''' <summary>
    ''' Passed around as a plain Integer. Resist and Print take the journal path (CreateResistData);
    ''' KamokuPrint and GyoshaPrint take the cross-tab print path (CreateKamokuPrintData). Only
    ''' GyoshaPrint switches the query to the credit-side columns.
    ''' </summary>
    Public Enum CrossTabuType
        Resist = 0
        Print
        KamokuPrint
        GyoshaPrint
    End Enum

    ''' <summary>
    ''' 印字時の桁幅
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum PrtPadSizeType
        ''' <summary>
        ''' The widths equal the literal PadLeft arguments in the confirmation-list XLSPrint (3 for
        ''' tax codes, 2 for row IDs, 5 for slip numbers), but that code uses the literals and not
        ''' this enum, so changing a value here changes nothing printed.
        ''' </summary>
        TaxCode = 3
        RowID = 2
        DenpyoNo = 5
    End Enum

    ''' <summary>月次一括未払の登録区別</summary>
    ''' <remarks>
    ''' 0:伝票作成済み
    ''' 1:初期化済み
    ''' </remarks>
    Public Enum TorokuType
        ''' <summary>
        ''' Values written to 登録区別. The queries here treat NULL as not yet posted. Resist mode
        ''' selects only NULL; the print modes select NULL or 0, so a posted No can still be
        ''' printed. Rows holding 1 are selected by none of the queries in this class.
        ''' </summary>
        DenpyoSakuseiZumi = 0
        ShokikaZumi = 1
    End Enum

    ''' <summary>
    ''' Rows per page for the xlsx cross-tab print: KamokuPrint uses the KAMOKU_ pair and
    ''' GyoshaPrint the A4/A3 pair. The confirmation list does not read PrintMibarai; it breaks
    ''' pages with its own lines &gt; 69 test.
    ''' </summary>
    Public Enum IdxXLTMaxLineType
        KAMOKU_A4 = 51
        KAMOKU_A3 = 51
        PrintMibarai = 70
        A4 = 53
        A3 = 53
    End Enum

    ''' <summary>
    ''' Cell offsets of each division block in the template, six cells apart. KamokuCode, KamokuMei
    ''' and KamokuSum all share offset 0, so the total column sits in the same block as the account
    ''' code and name. GetXltIdx reaches these values by member name, so names must match
    ''' IdxA4XPrtKamokuColType.
    ''' </summary>
    Public Enum IdxA4XXltType
        KamokuCode = 0
        KamokuMei = 0
        KamokuSum = 0
        OneKeiri = 6
        TwoKeiri = 12
        ThreeKeiri = 18
        FourKeiri = 24
        FiveKeiri = 30
        SixKeiri = 36
    End Enum

    ''' <summary>
    ''' Seven members, so an A4 page holds seven division columns, the total column counted as the
    ''' first. GetEnumLength and SetPrtPaprSize use the member count; GetXltIdx uses the member
    ''' names to find the matching offset in IdxA4XXltType.
    ''' </summary>
    Public Enum IdxA4XPrtKamokuColType
        KamokuSum = 0
        OneKeiri
        TwoKeiri
        ThreeKeiri
        FourKeiri
        FiveKeiri
        SixKeiri
    End Enum

    ''' <summary>
    ''' A3 counterpart of the offset table, with fourteen division blocks at steps of six after
    ''' offset 0. Member names must match IdxA3XPrtKamokuColType for the name lookup in GetXltIdx.
    ''' </summary>
    Public Enum IdxA3XXltType
        KamokuCode = 0
        KamokuMei = 0
        KamokuSum = 0

        OneKeiri = 6
        TwoKeiri = 12
        ThreeKeiri = 18
        FourKeiri = 24
        FiveKeiri = 30
        SixKeiri = 36
        SevenKeiri = 42
        EightKeiri = 48
        NineKeiri = 54
        TenKeiri = 60
        ElevenKeiri = 66
        TwelveKeiri = 72
        ThirteenKeiri = 78
        FourteenKeiri = 84
    End Enum

    ''' <summary>
    ''' Fifteen members, so an A3 page holds the total column plus fourteen divisions; only the
    ''' count and the names are used.
    ''' </summary>
    Public Enum IdxA3XPrtKamokuColType
        KamokuSum = 0
        OneKeiri
        TwoKeiri
        ThreeKeiri
        FourKeiri
        FiveKeiri
        SixKeiri
        SevenKeiri
        EightKeiri
        NineKeiri
        TenKeiri
        ElevenKeiri
        TwelveKeiri
        ThirteenKeiri
        FourteenKeiri
    End Enum

    ''' <summary>画面上で使用するフォーム</summary>
    ''' <remarks></remarks>
    Private _formThis As Form
    ''' <summary>未払一括処理の基準となる日付画面上で使用する</summary>
    ''' <remarks></remarks>
    Private _txtYear As TextBox
    ''' <summary>未払一括処理の基準となる日付画面上で使用する</summary>
    ''' <remarks></remarks>
    Private _txtMonth As TextBox
    ''' <summary>未払一括処理の基準となる日付画面上で使用する</summary>
    ''' <remarks></remarks>
    Private _txtDay As TextBox
    ''' <summary>A4選択を表すラジオボタンコントロール</summary>
    ''' <remarks></remarks>
    Private _rbA4 As RadioButton
    ''' <summary>A3選択を表すラジオボタンコントロール</summary>
    ''' <remarks></remarks>
    Private _rbA3 As RadioButton
    ''' <summary>自動選択を表すラジオボタンコントロール</summary>
    ''' <remarks></remarks>
    Private _rbAuto As RadioButton
    ''' <summary>画面上で処理中であることを知らせるLabel</summary>
    ''' <remarks></remarks>
    Private _lblNowCalcu As Label
    ''' <summary>プログレスバー</summary>
    ''' <remarks></remarks>
    Private _progressBar1 As ProgressBar

    ''' <summary>処理対象にするための日付</summary>
    ''' <remarks></remarks>
    Private _resistDate As Date

    ''' <summary>クロス集計列部分の小計データ</summary>
    ''' <remarks></remarks>
    Private _colList As List(Of ColSum)
    ''' <summary>クロス集計行部分の会計データ</summary>
    ''' <remarks></remarks>
    Private _rowKariKoteiSumList As List(Of RowSum)
    ''' <summary>クロス集計された合計データ</summary>
    ''' <remarks>クロス集計時には固定コード、科目コード、科目名とその小計データがセットされる</remarks>
    Private _colLineList As List(Of ColSum)
    ''' <summary>貸方行の会計データで仕訳伝票に登録するためのデータ(貸方科目名「各社」)</summary>
    ''' <remarks></remarks>
    Private _otherKeiriKubunList As List(Of RowSum)
    ''' <summary>仕訳伝票に登録するためのデータ</summary>
    ''' <remarks></remarks>
    Private _resistList As List(Of RowSum)
    ''' <summary>絞込みをするための経理区分</summary>
    Private _findKeiri As String
    ''' <summary>絞込みをするための未払No</summary>
    ''' <remarks></remarks>
    Private _findPrintMiNo As String
    ''' <summary>集計されたすべての経理区分</summary>
    ''' <remarks></remarks>
    Private _colKeiriKubunArryList As List(Of String)
    ''' <summary>借方の固定コードを保持する</summary>
    ''' <remarks></remarks>
    Private _rowKarikataKoteiList As List(Of String)
    ''' <summary>合計金額として表示するための自経理の合計金額を保持する</summary>
    ''' <remarks></remarks>
    Private _jiResistTotalKin1Page As Decimal
    ''' <summary>合計金額として表示するための自経理の合計金額を保持する</summary>
    ''' <remarks>改ページ後の自経理の合計金額</remarks>
    Private _jiResistTotalKin2Page As Decimal

    '***************************************************
    '* 仮払消費税の貸方要素を追加するための変数
    '***************************************************
    Private _jikashiList As List(Of RowSum)
    ''' <summary>
    ''' Print rows for every No, built by PrintShiwakeDenpyo and then filtered by No in
    ''' PrintMibaraiDenpyo.
    ''' </summary>
    Private _prtAllList As List(Of RowSum)

    '***************************************************
    '* 一括伝票の金額集計行をコレクションに溜め込む
    '***************************************************
    '未払No
    Private _printMiNoList As List(Of String)

    '列トータル部分のリスト
    Private _colLineListAllMiNo As ArrayList
    '貸方「各社」のリスト
    Private _otherKeiriKubunListAllMiNo As ArrayList
    'Excelセル項目　経理区分項目
    Private _colKeiriKubunArryListAllMiNo As ArrayList
    '借方の固定コードリスト
    Private _rowKarikataKoteiListAllMiNo As ArrayList
    '************************************************
    '集計一括未払リスト
    '************************************************
    Private _mishuIkkatuListAllMiNo As ArrayList
    '******************************************
    '* 出力前チェックリスト
    '******************************************
    Private _printListAllMiNo As ArrayList
    '******************************************
    '* 摘要コメントコレクション
    '******************************************
    Private _cmtAllMiNo As ArrayList
    '*******************************************
    '* 未払No毎の経理区分別合計金額
    '*******************************************
    Private _colSumArryAllMiNo As ArrayList

    '********************************************************************
    '* 用紙 A3 or A4選択のラジオボタンの状態
    '********************************************************************
    Private _isRdA4Checked As Boolean
    ''' <summary>
    ''' The xlsx XLSPrint takes these flags from the radio buttons, and SetPrtPaprSize may then set
    ''' one of them for the auto choice without touching the controls. NextPage and the column
    ''' lookups read these flags, not the controls.
    ''' </summary>
    Private _isRdA3Checked As Boolean
    Private _isRdAutoChecked As Boolean

#Region "プロパティ"
    ''' <summary>
    ''' Owner window for message boxes and for the modal preview dialogs.
    ''' </summary>
    Public Property FormThis() As Form
        Get
            Return _formThis
        End Get
        Set(ByVal Value As Form)
            _formThis = Value
        End Set
    End Property

    ''' <summary>
    ''' ResistDate reads this box and the month and day boxes, so all three must be assigned before
    ''' ResistShiwakeDenpyo runs.
    ''' </summary>
    Public Property TxtYear() As TextBox
        Get
            Return _txtYear
        End Get
        Set(ByVal value As TextBox)
            _txtYear = value
        End Set
    End Property

    Public Property TxtMonth() As TextBox
        Get
            Return _txtMonth
        End Get
        Set(ByVal value As TextBox)
            _txtMonth = value
        End Set
    End Property

    Public Property TxtDay() As TextBox
        Get
            Return _txtDay
        End Get
        Set(ByVal value As TextBox)
            _txtDay = value
        End Set
    End Property

    ''' <summary>
    '''   フォームから値を指定する場合に事前に設定する必要あり
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property RbA4() As RadioButton
        Get
            Return _rbA4
        End Get
        Set(ByVal value As RadioButton)
            _rbA4 = value
        End Set
    End Property

    ''' <summary>
    '''   フォームから値を指定する場合に事前に設定する必要あり
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property RbA3() As RadioButton
        Get
            Return _rbA3
        End Get
        Set(ByVal value As RadioButton)
            _rbA3 = value
        End Set
    End Property

    ''' <summary>
    '''   フォームから値を指定する場合に事前に設定する必要あり
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property RbAuto() As RadioButton
        Get
            Return _rbAuto
        End Get
        Set(ByVal value As RadioButton)
            _rbAuto = value
        End Set
    End Property

    ''' <summary>
    ''' The aggregation and print methods write progress text here without a null check, so it must
    ''' be assigned before any public entry point is called.
    ''' </summary>
    Public Property LblNowCalcu() As Label
        Get
            Return _lblNowCalcu
        End Get
        Set(ByVal value As Label)
            _lblNowCalcu = value
        End Set
    End Property

    ''' <summary>
    ''' The xlsx print advances this through SetProgressBarValue and the confirmation list sets
    ''' Value directly; both set Maximum to the number of rows they will print.
    ''' </summary>
    Public Property ProgressBar1() As ProgressBar
        Get
            Return _progressBar1
        End Get
        Set(ByVal value As ProgressBar)
            _progressBar1 = value
        End Set
    End Property

    Public ReadOnly Property ResistDate() As Date
        Get
            ' Zero-pads each part before CDate, so a month of "3" becomes "03". Each read rebuilds
            ' the date from the current text, and text that does not form a valid date makes CDate
            ' throw.
            _resistDate = CDate(String.Format("{0}", _
                                              TxtYear.Text.Trim.PadLeft(4, "0"c) _
                                              + "/" + _
                                              TxtMonth.Text.Trim.PadLeft(2, "0"c) _
                                              + "/" + _
                                              TxtDay.Text.Trim.PadLeft(2, "0"c)) _
                           )
            Return _resistDate
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Entry point for all four modes. It creates fresh per-No collections on every call so
    ''' repeated calls do not pile up results; _colSumArryAllMiNo is recreated later in
    ''' SetCrossTabuKeiriSum. The other working lists are recreated only when the query returns
    ''' rows.
    ''' </summary>
    Public Sub SetCrossTabulation(ByVal crossTabuCase As Integer)
        _printMiNoList = New List(Of String)

        _colLineListAllMiNo = New ArrayList
        _otherKeiriKubunListAllMiNo = New ArrayList
        _colKeiriKubunArryListAllMiNo = New ArrayList
        _rowKarikataKoteiListAllMiNo = New ArrayList
        '********************
        '* 集計一括未払リスト
        '********************
        _mishuIkkatuListAllMiNo = New ArrayList
        '********************
        '* 印刷行のリスト
        '********************
        _printListAllMiNo = New ArrayList
        '********************
        '* 未払摘要コメントコレクション
        '********************
        _cmtAllMiNo = New ArrayList

        ' Runs the pivot query and fills _printMiNoList plus the parallel ArrayLists.
        ' _mishuIkkatuListAllMiNo gets an entry per No only when the query returned rows.
        Call ResultListCrossTabulation(crossTabuCase)
        '*************************************************************
        '*  件数がゼロならば 伝票生成、印刷用データ作成をしない
        '*************************************************************
        If _mishuIkkatuListAllMiNo.Count > 0 Then
            Select Case crossTabuCase
                Case CrossTabuType.Resist, CrossTabuType.Print
                    Call CreateResistData(crossTabuCase)
                Case CrossTabuType.KamokuPrint, CrossTabuType.GyoshaPrint
                    Call CreateKamokuPrintData(crossTabuCase)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' 科目別・業者別集計印刷用データを生成する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CreateKamokuPrintData(ByVal crossTabuCase As Integer)
        ' Builds the data for one cross-tab sheet. It adds a total column with division key ""
        ' from the row totals, then lines up the grand total and the first No's per-division sums
        ' with the key list. It splits them into the own division's sum, the other divisions' sum
        ' and the grand total, and passes all of it to the xlsx XLSPrint.
        Cursor.Current = MousePoint_1

        '総計列の分として先頭に追加
        _colKeiriKubunArryList.Insert(0, "")

        ' The "" key inserted just above sits at index 0, so position i of the key list lines up
        ' with position i of keiriSumList, whose element 0 is the grand total.
        Dim jiSumKingaku As Decimal
        Dim colList As New List(Of ColSum)
        Dim colSum As ColSum
        Dim notJiSumKingaku As Decimal
        Dim allSumKingaku As Decimal
        Dim total As Decimal
        Dim row As RowSum
        Dim keiriSumList As List(Of Decimal)
        Dim i As Integer
        Dim miNo As Decimal

        '*****************************************************************
        '* 総計部分だけ事業区分="" として列データに加える
        '*****************************************************************
        For Each row In _rowKariKoteiSumList
            ' Each pivot row becomes a ColSum under key "" named 総計, with Kingaku set to the row's
            ' total across divisions. Appending these to _colLineList lets the print code treat
            ' the total as one more division column.
            colSum = New ColSum
            colSum.PrtMiNo = row.PrtMiNo
            colSum.KeiriKubun = ""
            colSum.KeiriKubunMei = "総計"
            colSum.RowKoteiCode_L = row.RowKoteiCode_L
            colSum.RowKamokuCode_L = row.RowKamokuCode_L
            colSum.RowKamokuMei_L = row.RowKamokuMei_L
            colSum.Kingaku = row.RowKingaku
            ' total ends as the grand total of every row, used as element 0 of keiriSumList.
            total = total + row.RowKingaku
            _colLineList.Add(colSum)
        Next row


        ' Layout is [grand total, then the per-division sums of the first No]. Example: rows
        ' totalling 500 with division sums 200 and 300 give [500, 200, 300].
        keiriSumList = New List(Of Decimal)
        keiriSumList.Add(total)
        ' _colSumArryAllMiNo(0) holds a Decimal() or, if CrossTabulationEdit added the own
        ' division, a List(Of Decimal); For Each reads either. The loop variable holds amounts
        ' despite its name.
        For Each miNo In _colSumArryAllMiNo(0)
            keiriSumList.Add(miNo)
        Next miNo

        ' i walks keiriSumList in step with the division keys below.
        i = 0
        '***********************************************
        '* 合計金額欄に表示する部分を金額系リストに追加
        '***********************************************
        For Each key As String In _colKeiriKubunArryList
            ' Example: keys ["", "1", "3"] with BusinessType 1 and sums [500, 200, 300] give
            ' allSumKingaku 500, jiSumKingaku 200 and notJiSumKingaku 300. Any further key adds
            ' its sum to notJiSumKingaku.
            Select Case key
                Case ""
                    Try
                        allSumKingaku = keiriSumList.Item(i)
                    Catch ex As Exception
                        allSumKingaku = 0
                    End Try
                Case CType(BusinessType, String)
                    ' The own division's sum is used only when _colLineList has lines under that
                    ' division; a column added only for the own division with no lines gives 0
                    ' here.
                    If HasJiKeiri(CType(BusinessType, String), _colLineList) Then '自経理があった
                        Try
                            jiSumKingaku = keiriSumList.Item(i)
                        Catch ex As Exception
                            jiSumKingaku = 0
                        End Try
                    Else
                        jiSumKingaku = 0
                    End If
                Case Else
                    notJiSumKingaku = notJiSumKingaku + keiriSumList.Item(i)
            End Select
            i = i + 1
        Next key

        ' The first No's 摘要 becomes the title, and the short name of BusinessType labels the
        ' own-division total on the sheet.
        XLSPrint(crossTabuCase, _colLineList, _colKeiriKubunArryList, keiriSumList.ToArray, GetCmt(CLng(_printMiNoList(0))), jiSumKingaku, notJiSumKingaku, allSumKingaku, _
        GetKeiriNameShort(BusinessType))

    End Sub

    ''' <summary>
    ''' 経理区分がリストに含まれているか確認する
    ''' </summary>
    ''' <param name="keiri"></param>
    ''' <param name="lst"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function HasJiKeiri(Of T)(ByVal keiri As String, ByVal lst As List(Of T)) As Boolean
        ' The predicate reads its target from _findKeiri, so the field is set right before the
        ' search; any search started later overwrites it.
        _findKeiri = keiri
        Return lst.Exists(AddressOf FindKeiri(Of T))
    End Function

    ''' <summary>
    ''' list(of ColSum)を科目コード順に並び替え
    ''' </summary>
    ''' <param name="pMe"></param>
    ''' <param name="pOther"></param>
    ''' <returns>int</returns>
    ''' <remarks></remarks>
    Private Function KamokuKamokuCdCompareTo(ByVal pMe As ColSum, ByVal pOther As ColSum) As Integer
        ' Null codes compare as equal to anything. Otherwise codes compare as text, so "100" sorts
        ' before "20".
        If pMe.RowKamokuCode_L Is Nothing Or pOther.RowKamokuCode_L Is Nothing Then
            Return 0
        Else
            ' String.CompareTo is culture-aware, not numeric, which is why the text order above
            ' applies.
            Return pMe.RowKamokuCode_L.CompareTo(pOther.RowKamokuCode_L)
        End If
    End Function

    '*******************************************************
    '* 登録・印刷用の行データを未払No毎に作成する
    '*******************************************************
    Private Sub CreateResistData(ByVal crossTabuCase As Integer)
        ' For each No in turn, sums the payable rows and fetches the tax credit rows. It merges
        ' both lists and splits everything into per-division slip rows through
        ' CreateKeirikubunList. The result is stored in _printListAllMiNo, and the No's 摘要 is
        ' stored in _cmtAllMiNo in the same order.
        Dim i As Integer
        Dim colKeiriKubunSum As Decimal
        Dim miNo As String

        Dim resistKamokuListTmp As List(Of RowSum)
        Dim idxMibList As RowSum
        Dim kashiIdxMibList As RowSum


        ' i indexes every per-No ArrayList filled by CrossTabulationEdit and SetCrossTabuKeiriSum.
        i = 0


        '********************************************************************
        '* 未払№順にソートする
        '********************************************************************
        _printMiNoList.Sort()
        ' The Sort just above compares the Nos as text, so "10" comes before "9".
        ' _printListAllMiNo and _cmtAllMiNo are built in this sorted order, and PrintShiwakeDenpyo
        ' and PrintMibaraiDenpyo later rely on that order.
        For Each miNo In _printMiNoList
            '**************************************************
            '* 集計一括未払リストの金額を合計する
            '**************************************************
            colKeiriKubunSum = 0
            For Each idxMibList In CType(_mishuIkkatuListAllMiNo(i), List(Of RowSum))
                ' colKeiriKubunSum is cleared for each No, so each No gets the sum of its own
                ' summary rows only.
                colKeiriKubunSum = colKeiriKubunSum + idxMibList.RowKingaku
            Next idxMibList
            '*********************************************************************************
            '* 仮払消費税用貸方要素を追加する
            '**********************************************************************************
            _jikashiList = CreateJiDenpyoKashikata(CType(BusinessType, String), crossTabuCase, miNo)
            ' Read by ResistShiwakeDenpyo as the header amount of the own-division slip that
            ' begins at the IsNewPage tax credit row. It is the sum of the tax credit rows for the
            ' No handled last.
            _jiResistTotalKin2Page = 0
            If _jikashiList IsNot Nothing Then
                For Each kashiIdxMibList In _jikashiList
                    ' _jiResistTotalKin2Page is reset above, so it holds this No's tax credit total.
                    _jiResistTotalKin2Page = _jiResistTotalKin2Page + kashiIdxMibList.RowKingaku
                Next
            End If
            '********************************************************************************
            '* 集計一括未払リストを複写する
            '********************************************************************************
            resistKamokuListTmp = New List(Of RowSum)(CType(_mishuIkkatuListAllMiNo(i), List(Of RowSum)))

            ' The copy holds this No's payable rows, and the tax credit rows are appended to the
            ' copy. It is passed to CreateKeirikubunList as the own-division list, so
            ' _mishuIkkatuListAllMiNo itself gains no tax rows.
            If _jikashiList IsNot Nothing Then
                resistKamokuListTmp.AddRange(CType(_jikashiList, List(Of RowSum)))
            End If
            ' The call below replaces this list. Every argument is this No's slice at index i, and
            ' colKeiriKubunSum becomes the base of the own-division total.
            _resistList = New List(Of RowSum)


            '*******************************
            '* 各行を経理区分別に分ける
            '*******************************
            _resistList = CreateKeirikubunList(BusinessType, CType(_colLineListAllMiNo(i), List(Of ColSum)), _
            (CType(_colKeiriKubunArryListAllMiNo(i), List(Of String)).ToArray), _
            CType(_rowKarikataKoteiListAllMiNo(i), List(Of String)), _
                                               CType(_otherKeiriKubunListAllMiNo(i), List(Of RowSum)), _
                                               resistKamokuListTmp, colKeiriKubunSum)

            '********************************************************************************
            '* 印刷行だけ取り出すためのコレクション
            '********************************************************************************
            _printListAllMiNo.Add(_resistList)
            ' GetCmt queries by No; _cmt keeps the last No's text for ResistShiwakeDenpyo, and
            ' _cmtAllMiNo keeps every No's text for printing.
            _cmt = GetCmt(CLng(miNo))
            _cmtAllMiNo.Add(_cmt)

            i = i + 1
        Next miNo


    End Sub

    ''' <summary>
    ''' Arrays implement ICloneable, so a Decimal() comes back as a new array holding the same
    ''' values. SetCrossTabuKeiriSum relies on this because it reuses and zeroes one array for every
    ''' No; without the clone every stored entry would be that same array holding the last No's
    ''' sums.
    ''' </summary>
    Private Function DeepCopy(Of T)(ByVal ObjectToCopy As T) As T
        Dim cloneable As ICloneable = TryCast(CObj(ObjectToCopy), ICloneable)
        ' Objects that are not cloneable come back unchanged, as the same reference.
        If cloneable Is Nothing Then
            Return ObjectToCopy
        End If
        ' Clone on an array copies its elements, which for Decimal gives an independent set of
        ' values.
        Return CType(cloneable.Clone(), T)
    End Function

    ''' <summary>
    ''' Cross 集計部分の分ける項目を定める
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResultListCrossTabulation(ByVal crossTabuCase As Integer)
        ' Chooses the fixed column names for the mode and runs the pivot query. When it returns
        ' rows, the method fills the row and column lists, the per-No division sums and the per-No
        ' slip source lists in a fixed order. Exceptions propagate to the caller; the recordset is
        ' closed either way.
        Dim idxCrsTabu As String() = Nothing

        ' GyoshaPrint pivots on credit-side columns, so its fixed field names differ; every other
        ' mode uses the debit-side names.
        If crossTabuCase = CrossTabuType.GyoshaPrint Then
            idxCrsTabu = CROSS_TABUL_GYOSHA
        Else
            idxCrsTabu = CROSS_TABUL_KAMOKU
        End If

        '********************************************************************************
        '* DB OPEN　クロス集計未払
        '********************************************************************************
        Try
            Dim RS As Recordset
            Dim sql As New StringBuilder
            '********************************************************************************
            '* 未払一括処理 明細テーブル クロス集計クエリ
            '********************************************************************************
            sql = GetCrossTabulationQuery(crossTabuCase)

            RS = New Recordset
            ' The query text comes from GetCrossTabulationQuery for the same mode.
            RS.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
            Try
                '************************************************************
                '* 集計する未払がある場合には 集計項目を取得する
                '************************************************************
                If RS.EOF = False Then
                    LblNowCalcu.Text = "伝票一括作成中です．．．"

                    ' Recreated only here, so they reflect the latest query that returned rows.
                    _colList = New List(Of ColSum)
                    _rowKariKoteiSumList = New List(Of RowSum)
                    _colLineList = New List(Of ColSum)

                    '*****************************************************************
                    '* クロス集計での列数を保持 及び値を受け取る配列の宣言
                    '*****************************************************************
                    Dim colKeiriKubunArry As String()
                    Dim colKeirikubunMeiArry As String()
                    Dim colSumArry As Decimal()
                    Dim lenCrssTabu As Integer

                    ' Sizes the division arrays from the field count. Example: 4 fixed columns and
                    ' 3 division columns give 7 fields; 7 - 4 - 1 = 2, and ReDim (2) makes slots 0
                    ' to 2, one per division.
                    lenCrssTabu = RS.Fields.Count - idxCrsTabu.Length - 1
                    ReDim colSumArry(lenCrssTabu)
                    ReDim colKeiriKubunArry(lenCrssTabu)
                    ' The three calls below must run in this order. SetCrossTabulationData fills
                    ' the division keys that SetCrossTabuKeiriSum uses. That step fills
                    ' _colSumArryAllMiNo, which CrossTabulationEdit reads and may replace per No.
                    ReDim colKeirikubunMeiArry(lenCrssTabu)

                    '*****************************************************
                    '* 集計項目や小計を取得する
                    '*****************************************************
                    Call SetCrossTabulationData(RS, idxCrsTabu, _colList, colKeiriKubunArry, colKeirikubunMeiArry, colSumArry)
                    '*****************************************************************
                    '* 経理区分別の合計額を集計
                    '*****************************************************************
                    Call SetCrossTabuKeiriSum(_printMiNoList, colKeiriKubunArry, colSumArry)
                    '*****************************************************************
                    '* 並び替えロジック
                    '*****************************************************************
                    Call CrossTabulationEdit(_rowKariKoteiSumList, _printMiNoList, colKeiriKubunArry, colKeirikubunMeiArry, _colSumArryAllMiNo)
                End If
            Finally
                ' Closing here does not catch exceptions; a failure inside still propagates after
                ' the close.
                RS.Close()
            End Try
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' クロス集計結果を取り出して_colList, _rowKariKoteiSumList リストにセット
    ''' </summary>
    ''' <param name="RS">クロス集計を行った recordset</param>
    ''' <remarks></remarks>
    Private Sub SetCrossTabulationData(ByVal RS As Recordset, _
                                        ByVal idxCrsTabu As String(), _
                                        ByVal colList As List(Of ColSum), _
                                        ByVal colKeiriKubunArry As String(), _
                                        ByVal colKeirikubunMeiArry As String(), _
                                        ByVal colSumArry As Decimal())
        ' For each record, walks its fields. The No and the fixed account fields are stored as
        ' they appear, and each division field becomes one ColSum in _colList and one in
        ' _colLineList. Account values are copied from variables set by earlier fields of the same
        ' record, so this relies on the pivot's row-heading columns coming before the division
        ' columns. Each record also adds one RowSum with the record total.
        Dim kariKotei As String
        Dim kariKamoku As String
        Dim kamokuMei As String
        Dim ThisRowTotal As Decimal
        Dim row As RowSum
        While RS.EOF = False
            ' Cleared per record, so SetKeiriSum sees only this record's division cells, in field
            ' order. The colList argument passed in from ResultListCrossTabulation is this same
            ' list.
            _colList.Clear()
            ThisRowTotal = 0
            ' One RowSum per record; its amount is the record's total across every division
            ' column.
            row = New RowSum
            kariKotei = ""
            kariKamoku = ""
            kamokuMei = ""
            '*****************************************
            '* Set  RowSum data field
            '*****************************************
            For Each RSf As ADODB.Field In RS.Fields
                Dim colSum As New ColSum
                Dim lineColSum As New ColSum
                '*****************************************
                '* 固定列以外は事業区分毎の集計金額
                '*****************************************
                If Not RSf.Name = idxCrsTabu(IdxCrssTabuType.MiNo) _
                    And Not RSf.Name = idxCrsTabu(IdxCrssTabuType.KoteiCode) _
                    And Not RSf.Name = idxCrsTabu(IdxCrssTabuType.KamokuCode) _
                    And Not RSf.Name = idxCrsTabu(IdxCrssTabuType.Kamokumei) Then
                    ' An empty pivot cell (no detail for that division) reads as DBNull and counts
                    ' as 0.
                    ThisRowTotal = CType(ThisRowTotal + If(IsDBNull(RSf.Value), 0, RSf.Value), System.Decimal)
                    ' The No comes from _createMiNo, which the 未払No field set earlier in this
                    ' same record.
                    row.PrtMiNo = CType(_createMiNo, String)
                    ' Reassigned on every division field, so after the last field it holds the
                    ' whole record's total.
                    row.RowKingaku = ThisRowTotal
                    '*****************************
                    '* 集計額を小計として追加
                    '*****************************
                    colSum.PrtMiNo = CType(_createMiNo, String)
                    '*****************************************
                    '* 経理区分
                    '*****************************************
                    colSum.KeiriKubun = RSf.Name
                    ' The pivot names each division column after its 事業区分 value, so the field name
                    ' is converted to Integer to fetch the short division name; a non-numeric name
                    ' would make the conversion throw.
                    colSum.KeiriKubunMei = GetKeiriNameShort(CType(colSum.KeiriKubun, Integer))
                    colSum.Kingaku = CType(If(IsDBNull(RSf.Value), 0, RSf.Value), System.Decimal)
                    _colList.Add(colSum)

                    ' The line entry carries the account fixed code, code and name along with the
                    ' division amount; later filtering by No and by division uses _colLineList as
                    ' its main source.
                    lineColSum.PrtMiNo = CType(_createMiNo, String)
                    lineColSum.RowKoteiCode_L = kariKotei
                    lineColSum.RowKamokuCode_L = kariKamoku
                    lineColSum.RowKamokuMei_L = kamokuMei
                    lineColSum.KeiriKubun = RSf.Name
                    lineColSum.KeiriKubunMei = GetKeiriNameShort(CType(RSf.Name, Integer))
                    lineColSum.Kingaku = CType(If(IsDBNull(RSf.Value), 0, RSf.Value), System.Decimal)
                    _colLineList.Add(lineColSum)
                ElseIf RSf.Name = idxCrsTabu(IdxCrssTabuType.MiNo) Then
                    '************************
                    '* 未払Noを取得
                    '************************
                    _createMiNo = CType(RSf.Value, Long)
                    ' The two checks add each distinct No once, in the order first seen. Example:
                    ' records with Nos 5, 5, 3 give ["5", "3"].
                    If _printMiNoList.Count = 0 Then
                        _printMiNoList.Add(CType(_createMiNo, String))
                    End If
                    If _printMiNoList.Count > 0 Then
                        If _printMiNoList.Contains(CType(_createMiNo, String)) = False Then
                            _printMiNoList.Add(CType(_createMiNo, String))
                        End If
                    End If
                ElseIf (RSf.Name = idxCrsTabu(IdxCrssTabuType.KoteiCode)) Then
                    '************************
                    '* 固定コードを取得
                    '************************
                    row.RowKoteiCode_L = (CType(RSf.Value, String))
                    ' Kept in the local variable so the division fields later in the same record
                    ' can copy it into their line entries.
                    kariKotei = (CType(RSf.Value, String))
                ElseIf RSf.Name = idxCrsTabu(IdxCrssTabuType.KamokuCode) Then
                    '************************
                    '*  科目コードを取得
                    '************************
                    row.RowKamokuCode_L = (CType(RSf.Value, String))
                    kariKamoku = (CType(RSf.Value, String))
                ElseIf RSf.Name = idxCrsTabu(IdxCrssTabuType.Kamokumei) Then
                    row.RowKamokuMei_L = (CType(RSf.Value, String))
                    kamokuMei = (CType(RSf.Value, String))
                End If
            Next
            '******************************
            '* すべての経理区分のデータを設定した後に行のリストに追加
            '******************************
            _rowKariKoteiSumList.Add(row)
            ' Copies this record's division keys and names by position and adds each cell into the
            ' running sums. SetCrossTabuKeiriSum zeroes and refills those sums per No later, so
            ' the keys and names set here are the part later steps use.
            Call SetKeiriSum(colList, colKeiriKubunArry, colKeirikubunMeiArry, colSumArry)

            RS.MoveNext()
        End While
    End Sub

    ''' <summary>
    ''' 各経理区分別の合計額を集計する処理
    ''' </summary>
    ''' <param name="printMiNoList"></param>
    ''' <param name="colKeiriKubunArry"></param>
    ''' <param name="colSumArry"></param>
    ''' <remarks></remarks>
    Private Sub SetCrossTabuKeiriSum(ByVal printMiNoList As List(Of String), _
                                            ByVal colKeiriKubunArry As String(), _
                                            ByVal colSumArry As Decimal())
        ' For each No: keeps that No's line entries, and collects one fixed code per account row
        ' by taking the entries of the first division. It then sums the amounts per division into
        ' a cloned array. Example: No 5 with two rows whose division "1" cells are 100 and 50 and
        ' division "3" cells are 0 and 20 stores [150, 20].
        _colSumArryAllMiNo = New ArrayList
        Dim findedColList As List(Of ColSum)
        Dim listIdx As Integer
        Dim cakeikuList As List(Of String)
        Dim firstkeri As String
        Dim miNo As String
        Dim colList As ColSum
        '*****************************************
        '* 未払№で絞り込んだものに対して経理区分のリストを作成する
        '*****************************************
        Dim colKeiriKubunSumColl As List(Of ColSum)
        Dim colKeiriKubunName As String
        Dim colKeiriKubunSum As Decimal
        Dim csRowfs As ColSum

        For Each miNo In _printMiNoList
            _findPrintMiNo = miNo
            ' FindAll returns a new list in _colLineList order, which is the query's record order.
            findedColList = _colLineList.FindAll(AddressOf FindPrintMiNo(Of ColSum))
            _colLineListAllMiNo.Add(findedColList)

            '*********************************************************
            '* 借方の固定コードを行出力リストに追加
            '*********************************************************
            _rowKarikataKoteiList = New List(Of String)

            cakeikuList = New List(Of String)
            ' Every record adds one line entry per division column, so filtering by the first
            ' division yields exactly one entry per account row of this No.
            firstkeri = CType(colKeiriKubunArry(0), String)
            For Each colList In findedColList
                If firstkeri = colList.KeiriKubun Then
                    _rowKarikataKoteiList.Add(colList.RowKoteiCode_L)
                End If
            Next

            ' Stored at the same index as the No in _printMiNoList.
            _rowKarikataKoteiListAllMiNo.Add(_rowKarikataKoteiList)
            '*****************************************
            '* 経理区分毎に合計する
            '*****************************************
            listIdx = 0

            ' The position in colKeiriKubunArry becomes the position in the stored sums, so sums
            ' and keys stay aligned.
            For Each colKeiriKubunName In colKeiriKubunArry
                colSumArry(listIdx) = 0
                colKeiriKubunSum = 0
                '*******************************
                '* 未払Noで絞り込んだ後にさらに経理区分で絞り込む
                '*******************************
                colKeiriKubunSumColl = FndAlKeiri(colKeiriKubunName, findedColList)
                For Each csRowfs In colKeiriKubunSumColl
                    colSumArry(listIdx) = colSumArry(listIdx) + csRowfs.Kingaku
                Next
                listIdx = listIdx + 1
            Next
            ' The clone keeps this No's sums from being overwritten when the loop zeroes
            ' colSumArry for the next No.
            _colSumArryAllMiNo.Add(DeepCopy(Of Decimal())(colSumArry))
        Next miNo

    End Sub

    ''' <summary>
    ''' 並べ替えアルゴリズム
    ''' </summary>
    ''' <param name="rowKariKoteiSumList"></param>
    ''' <param name="printMiNoList"></param>
    ''' <param name="colKeiriKubunArry"></param>
    ''' <param name="colKeirikubunMeiArry"></param>
    ''' <param name="colSumArryAllMiNo"></param>
    ''' <remarks></remarks>
    Private Sub CrossTabulationEdit(ByVal rowKariKoteiSumList As List(Of RowSum), _
                                    ByVal printMiNoList As List(Of String), _
                                    ByVal colKeiriKubunArry As String(), _
                                    ByVal colKeirikubunMeiArry As String(), _
                                    ByVal colSumArryAllMiNo As ArrayList)
        '借方「未払」の固定コード
        Const koteiCodePayment As Integer = 10409
        '貸方「各経理」の固定コード
        Const koteiCodeOtherKeiri As Integer = 90898
        ' For each No, builds one debit payable row whose amount totals every division other than
        ' BusinessType, plus one credit row per other division. The payable row is kept only if
        ' its total is positive. If the pivot has no column for the own division, the division is
        ' added to the key list and the payable total is inserted at its sorted position in this
        ' No's sums.
        Dim mibaraiUriMaSortListRowCount As List(Of RowSum) = Nothing
        Dim miNoIdx As Long
        Dim kamokuCodeOther As Integer
        Dim koteiCodeOther As Long
        Dim kamokuMeiOther As String
        '****************************************************************************
        '* 行の集計の金額と科目マスタからコードをとる
        '****************************************************************************
        Dim selectedResistList As RowSum
        Dim selectedColKeiriKubunSum As Decimal
        Dim branchIndex As Integer
        Dim oldSumObject() As Decimal
        Dim oldSumList As List(Of Decimal)
        ' Guards against a query that produced no rows; in that case no per-No lists are added at
        ' all.
        If _rowKariKoteiSumList.Count > 0 Then
            miNoIdx = 0
            For Each miNo As String In _printMiNoList
                mibaraiUriMaSortListRowCount = New List(Of RowSum)
                _otherKeiriKubunList = New List(Of RowSum)
                selectedColKeiriKubunSum = 0
                selectedResistList = New RowSum
                ' Example: divisions "1", "2", "3" with sums 100, 0, 40 and own division "2" give
                ' a payable row of 140 and credit rows of 100 for "1" and 40 for "3".
                For keikey As Integer = 0 To colKeiriKubunArry.Length - 1
                    Dim selectedResistData As New RowSum
                    ' Skipping the own division keeps its amount out of both the payable total and
                    ' the credit rows.
                    If colKeiriKubunArry(keikey) = BusinessType Then
                        Continue For
                    End If
                    '****************************
                    '* 借方「未払」科目
                    '****************************
                    selectedResistList.RowKoteiCode_L = CType(koteiCodePayment, System.String)
                    ' A single payable row object is reused for every division, so its division
                    ' code and name end as those of the last division processed.
                    selectedResistList.RowKamokuCode_L = CType(KoteiToKamoku(CType(CType(selectedResistList.RowKoteiCode_L, Object).ToString, Integer)), System.String)
                    selectedResistList.RowKamokuMei_L = GetKanjyouName_K(CType(CType(selectedResistList.RowKamokuCode_L, Object).ToString, Integer))
                    ' Indexing through Array works for the Decimal() stored at this point; any
                    ' replacement of this No's entry happens after this loop.
                    selectedColKeiriKubunSum = selectedColKeiriKubunSum + CType(_colSumArryAllMiNo(miNoIdx), Array)(keikey)
                    ' The running sum is copied into the row on each pass, so the row ends with
                    ' the total of all non-own divisions.
                    selectedResistList.RowKingaku = selectedColKeiriKubunSum
                    selectedResistList.KeiriKubun = colKeiriKubunArry(keikey)
                    selectedResistList.KeiriKubunMei = colKeirikubunMeiArry(keikey)
                    selectedResistList.PrtMiNo = miNo
                    '****************************
                    '* 貸方 他経理の科目
                    '****************************
                    selectedResistData.RowKoteiCode_R = CType(koteiCodeOtherKeiri, System.String)
                    selectedResistData.RowKamokuCode_R = CType(KoteiToKamoku(CType(CType(selectedResistData.RowKoteiCode_R, Object).ToString, Integer)), System.String)
                    selectedResistData.RowKamokuMei_R = GetKanjyouName_K(CType(CType(selectedResistData.RowKamokuCode_R, Object).ToString, Integer))
                    ' Each credit row carries just its own division's total, unlike the cumulative
                    ' payable row.
                    selectedResistData.RowKingaku = CType(CType(_colSumArryAllMiNo(miNoIdx), Array)(keikey), System.Decimal)
                    selectedResistData.KeiriKubun = colKeiriKubunArry(keikey)
                    selectedResistData.KeiriKubunMei = colKeirikubunMeiArry(keikey)
                    selectedResistData.PrtMiNo = miNo
                    _otherKeiriKubunList.Add(selectedResistData)
                Next keikey
                '************************************************************
                '* 合計が正の行だけをリストに追加
                '************************************************************
                If CDec(selectedResistList.RowKingaku) > 0 Then
                    mibaraiUriMaSortListRowCount.Add(selectedResistList)
                End If
                '********************************************************************
                '貸方「各社」部分の変換処理 /KoteiOther = 999999
                '********************************************************************
                koteiCodeOther = 999999
                kamokuCodeOther = KoteiToKamoku(koteiCodeOther)
                kamokuMeiOther = GetKanjyouName_K(kamokuCodeOther)

                ' Sets the credit side of the kept payable row; the loop is empty when the row was
                ' not kept.
                For Each PaymentData As RowSum In mibaraiUriMaSortListRowCount
                    PaymentData.RowKoteiCode_R = CType(koteiCodeOther, System.String)
                    PaymentData.RowKamokuCode_R = CType(kamokuCodeOther, System.String)
                    PaymentData.RowKamokuMei_R = kamokuMeiOther
                Next
                '**********************************************************************************************************
                '項目の保持(エクセルフォームに出力するため)
                '***********************************************************************************************************
                _colKeiriKubunArryList = New List(Of String)(CType(colKeiriKubunArry, IEnumerable(Of String)))
                ' Rebuilt from the same pivot keys for every No, so after the loop the field holds
                ' the last No's key list. ResistShiwakeDenpyo, PrintShiwakeDenpyo and
                ' CreateKamokuPrintData read that field.
                If _colKeiriKubunArryList.Contains(CType(BusinessType, String)) = False Then
                    '自経理を追加する
                    _colKeiriKubunArryList.Add(CType(BusinessType, String))
                    '***************************************************************************************
                    '* 追加した経理区分が最後に表示されないよう並べ替える
                    '**************************************************************************************
                    _colKeiriKubunArryList.Sort()
                    ' Example: keys "1" and "3" plus own "2" sort to ["1", "2", "3"]; branchIndex
                    ' 1 is where the payable total goes in the sums.
                    branchIndex = _colKeiriKubunArryList.IndexOf(CType(BusinessType, String))
                    ' At this point the entry is still the Decimal() stored by
                    ' SetCrossTabuKeiriSum, so the direct cast holds.
                    oldSumObject = CType(_colSumArryAllMiNo(CInt(miNoIdx)), Decimal())
                    oldSumList = New List(Of Decimal)(CType(oldSumObject, IEnumerable(Of Decimal)))
                    '追加した区分の位置に金額も追加する
                    oldSumList.Insert(branchIndex, mibaraiUriMaSortListRowCount.Item(0).RowKingaku)
                    '******************************************************************
                    '* _colSumArryAllMiNo のこの未払№の要素を差し替える
                    '******************************************************************
                    ' From here this No's entry in _colSumArryAllMiNo is a List(Of Decimal): its
                    ' column totals with the payable total inserted at the own column.
                    ' CreateKamokuPrintData reads index 0.
                    _colSumArryAllMiNo(CInt(miNoIdx)) = oldSumList
                End If
                '***************************************************************************
                '* 未払№順に並び替え済みのリストを追加
                '**************************************************************************
                _mishuIkkatuListAllMiNo.Add(mibaraiUriMaSortListRowCount)
                ' Each of these three lists gets exactly one entry per No, keeping them
                ' index-parallel with _printMiNoList.
                _colKeiriKubunArryListAllMiNo.Add(_colKeiriKubunArryList)
                _otherKeiriKubunListAllMiNo.Add(_otherKeiriKubunList)

                miNoIdx = miNoIdx + 1
            Next miNo
        End If
    End Sub

    ''' <summary>
    ''' 引数を列小計に追加
    ''' </summary>
    ''' <param name="colList"></param>
    ''' <param name="colKeiriKubunArry"></param>
    ''' <param name="colKeirikubunMeiArry"></param>
    ''' <param name="colSumArry"></param>
    ''' <remarks></remarks>
    Private Sub SetKeiriSum(ByVal colList As List(Of ColSum), _
                            ByVal colKeiriKubunArry As String(), _
                            ByVal colKeirikubunMeiArry As String(), _
                            ByVal colSumArry As Decimal())
        ' For each position i of the current record's division cells, copies the key and short
        ' name into the arrays and adds the amount to position i. Example: cells of 100 and then
        ' 50 at position 0 over two records leave 150. The arrays are sized in
        ' ResultListCrossTabulation to hold one slot per division.
        Dim keiriSum_2 As Decimal
        Dim i As Integer

        For i = 0 To colList.Count - 1
            '***********************************************************
            '* DBNull は 0 に変換する
            '***********************************************************
            keiriSum_2 = If(IsDBNull(colSumArry(i)), 0, colSumArry(i))
            colKeiriKubunArry(i) = colList(i).KeiriKubun
            colKeirikubunMeiArry(i) = colList(i).KeiriKubunMei
            colSumArry(i) = CType(keiriSum_2 + colList(i).Kingaku, Decimal)
        Next i

    End Sub

    ''' <summary>
    ''' 摘要部分を取得する
    ''' </summary>
    ''' <param name="miNo">取得抽出条件にする未払№</param>
    ''' <returns>摘要部分の文字列</returns>
    ''' <remarks></remarks>
    Private Function GetCmt(ByVal miNo As Long) As String
        ' Returns the 摘要 of the last matching header record, or the initial "" when no record
        ' matches.
        Dim cmt As String = ""
        Dim RS As Recordset
        Dim sql As New StringBuilder
        '********************************************************************************
        '* 摘要取得処理
        '********************************************************************************
        sql.AppendLine("SELECT")
        sql.AppendLine("  摘要")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_月次一括未払")
        sql.AppendLine("WHERE")
        sql.AppendLine("  未払No = " & miNo)

        RS = New ADODB.Recordset()
        RS.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        Try
            ' More than one match leaves the last row's text.
            While RS.EOF = False
                cmt = (CType(RS.Fields("摘要").Value, String))
                RS.MoveNext()
            End While
        Finally
            RS.Close()
        End Try
        Return cmt
    End Function

    ''' <summary>
    ''' クロス集計用のsql 文字列をセットする
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetCrossTabulationQuery(ByVal crossTabuCase As Integer) As StringBuilder
        ' Builds a Jet/Access TRANSFORM…PIVOT query: one result row per No and account, and one
        ' column per distinct 事業区分, named after that value. Rows are limited to accounts whose
        ' division equals MibaraiKeiriKubun and to non-null amounts. The mode picks debit or
        ' credit columns, the registration filter and the sort order.
        Dim sql As New StringBuilder
        ' The supplier print pivots credit amounts by credit account; every other mode pivots
        ' debit amounts by debit account.
        If crossTabuCase = CrossTabuType.GyoshaPrint Then
            sql.AppendLine("TRANSFORM Sum(M_月次一括未払入力明細.貸方金額) AS 貸方金額の合計")
            sql.AppendLine("SELECT M_月次一括未払入力明細.未払No,")
            sql.AppendLine("       M_月次一括未払入力明細.貸方固定コード,")
            sql.AppendLine("       M_月次一括未払入力明細.貸方科目コード,")
            sql.AppendLine("       M_科目.科目名")
            sql.AppendLine("FROM")
            sql.AppendLine("  (M_月次一括未払入力明細")
            sql.AppendLine("  INNER JOIN M_月次一括未払 ON M_月次一括未払入力明細.未払No = M_月次一括未払.未払No)")
            sql.AppendLine("  LEFT JOIN M_科目 ON M_月次一括未払入力明細.貸方固定コード = M_科目.固定コード")
            sql.AppendLine("   AND M_月次一括未払入力明細.貸方科目コード = M_科目.科目コード")
            sql.AppendLine("WHERE")
            ' The LEFT JOIN on accounts is followed by a WHERE on an account column, so detail
            ' rows without a matching account are left out.
            sql.AppendLine("  M_科目.事業区分 =  " & MibaraiKeiriKubun)
            sql.AppendLine("  AND M_月次一括未払入力明細.貸方金額 Is Not Null")
        Else
            sql.AppendLine("TRANSFORM Sum(M_月次一括未払入力明細.借方金額) AS 借方金額の合計")
            sql.AppendLine("SELECT M_月次一括未払入力明細.未払No,")
            sql.AppendLine("       M_月次一括未払入力明細.借方固定コード,")
            sql.AppendLine("       M_月次一括未払入力明細.借方科目コード,")
            sql.AppendLine("       M_科目.科目名")
            sql.AppendLine("FROM")
            sql.AppendLine("  (M_月次一括未払入力明細")
            sql.AppendLine("  INNER JOIN M_月次一括未払 ON M_月次一括未払入力明細.未払No = M_月次一括未払.未払No)")
            sql.AppendLine("  LEFT JOIN M_科目 ON M_月次一括未払入力明細.借方固定コード = M_科目.固定コード")
            sql.AppendLine("   AND M_月次一括未払入力明細.借方科目コード = M_科目.科目コード")
            sql.AppendLine("WHERE")
            sql.AppendLine("  M_科目.事業区分 =  " & MibaraiKeiriKubun)
            sql.AppendLine("  AND M_月次一括未払入力明細.借方金額 Is Not Null")

        End If

        ' Posting takes only unposted Nos (NULL); the print modes also take Nos already marked 0,
        ' so posted slips can be printed again.
        Select Case crossTabuCase
            Case CrossTabuType.Resist
                sql.AppendLine("  AND M_月次一括未払.登録区別 IS NULL")
            Case CrossTabuType.Print, CrossTabuType.KamokuPrint, CrossTabuType.GyoshaPrint
                sql.AppendLine("  AND (M_月次一括未払.登録区別 IS NULL OR M_月次一括未払.登録区別 = 0)")
        End Select

        '*******************************************************************
        '"Group by"のカラムと"Select"のカラムは一致しないと動作しない
        '*******************************************************************
        sql.AppendLine("GROUP BY")
        sql.AppendLine("  M_月次一括未払入力明細.未払No,")
        ' The GROUP BY columns repeat the SELECT's row headings for the same mode.
        If crossTabuCase = CrossTabuType.GyoshaPrint Then
            sql.AppendLine("  M_月次一括未払入力明細.貸方固定コード,")
            sql.AppendLine("  M_月次一括未払入力明細.貸方科目コード,")
        Else
            sql.AppendLine("  M_月次一括未払入力明細.借方固定コード,")
            sql.AppendLine("  M_月次一括未払入力明細.借方科目コード,")
        End If
        sql.AppendLine("  M_科目.科目名")
        sql.AppendLine("ORDER BY")

        '********************************************
        '* Order by
        '********************************************
        Select Case crossTabuCase
            ' Only Print sorts by No first; Resist and KamokuPrint sort by debit code alone, so
            ' records of different Nos can interleave there.
            Case CrossTabuType.Print
                sql.AppendLine("  M_月次一括未払入力明細.未払No,")
                sql.AppendLine("  M_月次一括未払入力明細.借方固定コード")
            Case CrossTabuType.Resist, CrossTabuType.KamokuPrint
                sql.AppendLine("  M_月次一括未払入力明細.借方固定コード")
            Case CrossTabuType.GyoshaPrint
                sql.AppendLine("  M_月次一括未払入力明細.貸方固定コード")
        End Select


        'クロス集計クエリーの列見出し
        sql.AppendLine("PIVOT")
        ' The pivot column's distinct values become the division field names that
        ' SetCrossTabulationData converts to numbers.
        sql.AppendLine("  M_月次一括未払入力明細.事業区分")

        Return sql
    End Function

#Region "jikashi 仮払消費税用貸方要素作成"
    ''' <summary>
    ''' 自経理の時だけ貸方の処理を追加する
    ''' </summary>
    ''' <param name="businessType"></param>
    ''' <param name="crossTabuCase"></param>
    ''' <param name="miNo"></param>
    ''' <remarks></remarks>
    Private Function CreateJiDenpyoKashikata(ByVal businessType As String, ByVal crossTabuCase As Integer, ByVal miNo As String) As List(Of RowSum)

        ' Fetches the credit totals for the own-division tax entries and flags the first one
        ' IsNewPage. That flag makes CreateKeirikubunList's output start a new slip there, and
        ' makes ResistShiwakeDenpyo switch to the second-page total.
        Dim resultList As List(Of RowSum) = Nothing
        resultList = GetResultListKashiCrssTabul(businessType, crossTabuCase, miNo)
        If resultList IsNot Nothing Then
            ' Only the first row is flagged; a Nothing result skips the flag and is returned as
            ' Nothing.
            resultList(0).IsNewPage = True
        End If
        Return resultList
    End Function

    Private Function GetResultListKashiCrssTabul(ByVal businessType As String, _
                                                 ByVal crossTabuCase As Integer, _
                                                 ByVal miNo As String) As List(Of RowSum)

        ' Sums credit amounts per credit account. In Resist mode it covers all unposted Nos
        ' together; in Print mode it covers only the given No. CreateResistData is the only caller
        ' and passes one of those two modes, so the WHERE always gets a condition.
        Dim resultList As List(Of RowSum) = Nothing
        '********************************************************************************
        '* DB OPEN　貸方集計未払
        '********************************************************************************
        Try
            Dim RS As ADODB.Recordset
            Dim sql As New StringBuilder
            sql.AppendLine("SELECT")
            sql.AppendLine("  M_月次一括未払入力明細.貸方固定コード,")
            sql.AppendLine("  M_月次一括未払入力明細.貸方科目コード,")
            sql.AppendLine("  SUM(M_月次一括未払入力明細.貸方金額) AS 貸方金額,")
            sql.AppendLine("  M_科目.科目名")
            sql.AppendLine("FROM")
            sql.AppendLine("  (M_月次一括未払入力明細")
            sql.AppendLine("  INNER JOIN M_月次一括未払 ON M_月次一括未払入力明細.未払No = M_月次一括未払.未払No)")
            sql.AppendLine("  LEFT JOIN M_科目 ON M_月次一括未払入力明細.貸方固定コード = M_科目.固定コード")
            sql.AppendLine("   AND M_月次一括未払入力明細.貸方科目コード = M_科目.科目コード")
            sql.AppendLine("WHERE")

            If crossTabuCase = CrossTabuType.Resist Then
                sql.AppendLine("  M_月次一括未払.登録区別 IS NULL")
                sql.AppendLine("  AND M_科目.事業区分 =  " & MibaraiKeiriKubun)
                sql.AppendLine("  AND M_月次一括未払入力明細.貸方金額 IS NOT NULL")

            End If
            '******************************************
            '* 印刷部分の条件
            '******************************************
            If crossTabuCase = CrossTabuType.Print Then
                ' In Print mode the No filter replaces the registration filter, so posted Nos are
                ' included too.
                sql.AppendLine("  M_科目.事業区分 =  " & MibaraiKeiriKubun)
                sql.AppendLine("  AND M_月次一括未払.未払No =  " & CLng(miNo))
            End If
            '*******************************************************************
            '"Group by"のカラムと"Select"のカラムは一致しないと動作しない
            '*******************************************************************
            sql.AppendLine("GROUP BY")
            sql.AppendLine("  M_月次一括未払入力明細.貸方固定コード,")
            sql.AppendLine("  M_月次一括未払入力明細.貸方科目コード, ")
            sql.AppendLine("  M_科目.科目名")
            sql.AppendLine("ORDER BY")
            ' Rows come out in credit account code order, and the first of them is the one flagged
            ' IsNewPage by CreateJiDenpyoKashikata.
            sql.AppendLine("  M_月次一括未払入力明細.貸方科目コード")

            RS = New ADODB.Recordset()
            RS.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
            Try
                '************************************************************
                '* 集計する未払がある場合には 集計項目を取得する
                '************************************************************
                If RS.EOF = False Then
                    ' The list exists only when at least one row came back; otherwise the function
                    ' returns Nothing.
                    resultList = New List(Of RowSum)
                    While RS.EOF = False
                        Dim row As New RowSum
                        Const KoteiCodeOther = 999999
                        '**********************************************************************
                        '借方「各社」部分の変換処理 /KoteiOther = 999999
                        '**********************************************************************
                        row.RowKoteiCode_L = CType(KoteiCodeOther, System.String)
                        ' The debit side of each tax credit row uses the 各社 fixed code, converted
                        ' to its account code and name.
                        Dim generalToKamoku As Integer = Integer.Parse(row.RowKoteiCode_L)
                        Dim kamokuCodeString As Integer = KoteiToKamoku(generalToKamoku)
                        Dim kamokuMei As String = GetKanjyouName_K(kamokuCodeString)
                        row.IsNewPage = False
                        row.PrtMiNo = CType(miNo, System.String)
                        row.RowKamokuCode_L = CType(kamokuCodeString, System.String)
                        row.RowKamokuMei_L = kamokuMei
                        row.RowKoteiCode_R = CType(RS.Fields("貸方固定コード").Value, System.String)
                        row.RowKamokuCode_R = CType(RS.Fields("貸方科目コード").Value, System.String)
                        row.RowKamokuMei_R = CType(RS.Fields("科目名").Value, System.String)
                        ' The summed credit amount becomes the row amount, used for both sides
                        ' when posted.
                        row.RowKingaku = CType(RS.Fields("貸方金額").Value, System.Decimal)
                        resultList.Add(row)
                        RS.MoveNext()
                    End While

                End If
            Finally
                RS.Close()
            End Try
        Finally

        End Try
        ' Nothing means no credit rows, which callers test before reading.
        Return resultList
    End Function

#End Region

    ''' <summary>
    ''' 印刷対象である接続経理を行に設定する
    ''' </summary>
    ''' <param name="busiType"></param>
    ''' <param name="colAllData"></param>
    ''' <param name="keirikubun"></param>
    ''' <param name="rowKarikataKoteiList"></param>
    ''' <param name="mibaraiIkkatuList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CreateKeirikubunList(ByVal busiType As Integer, _
                                          ByVal colAllData As List(Of ColSum), _
                                          ByVal keirikubun As String(), _
                                          ByVal rowKarikataKoteiList As List(Of String), _
                                          ByVal mibaraiIkkatuList As List(Of RowSum), _
                                          ByVal jiMishuKashikataList As List(Of RowSum), _
                                          ByVal jiTotalKingaku As Decimal) As List(Of RowSum)

        ' Turns one No's data into ordered slip rows, one block per division key. Each block
        ' holds, in order: the nonzero detail rows with the 各社 credit side, then for the own
        ' division all payable and tax rows, then this division's credit rows re-coded on the
        ' debit side. It also sets _jiResistTotalKin1Page to the payable total plus the own
        ' division's detail amounts.
        Dim resultList As New List(Of RowSum)
        Dim KoteiOther As Long = 999999
        Dim kamokuCodeOther As Integer
        Dim kamokuMeiOther As String
        Dim kamokuCodePayment As Integer
        Dim kamokuMeiPayment As String
        Dim koteiCodePayment As Long = 999999
        '********************************************************************
        '貸方「各社」部分の変換処理 /KoteiOther = 999999
        '********************************************************************
        kamokuCodeOther = KoteiToKamoku(KoteiOther)
        ' The account code and name are looked up once and reused for every row.
        kamokuMeiOther = GetKanjyouName_K(kamokuCodeOther)
        '********************************************************************
        '借方「未払金額」部分の変換処理 /koteiCodePayment = 999999
        '********************************************************************
        kamokuCodePayment = KoteiToKamoku(koteiCodePayment)
        kamokuMeiPayment = GetKanjyouName_K(kamokuCodePayment)


        '*********************************************************************************************
        '*  行設定
        '*********************************************************************************************
        _findKeiri = ""

        ' Sorts by No, then division, then account code (see ClLnLstComparer), so rows within each
        ' block come out in account order.
        colAllData.Sort(New ClLnLstComparer)

        Dim jiResistTotalKin As Decimal '自経理金額の合計
        ' Keys follow _colKeiriKubunArryList order, which includes the own division even when the
        ' pivot had no column for it.
        For Each key As String In keirikubun
            Dim colList As List(Of ColSum) = FndAlKeiri(key, colAllData)
            For Each csRow As ColSum In colList
                '0円のデータについては作表しない
                If ((CDec(csRow.Kingaku) <> 0)) Then
                    '*************************************************
                    '* ColSum から RowSum に変換
                    '*************************************************
                    Dim rowData As New RowSum
                    ' A new RowSum is made per detail line, so the ColSum entries stay unchanged.
                    rowData.PrtMiNo = csRow.PrtMiNo
                    rowData.RowKoteiCode_L = csRow.RowKoteiCode_L
                    rowData.RowKamokuCode_L = csRow.RowKamokuCode_L
                    rowData.RowKamokuMei_L = csRow.RowKamokuMei_L
                    rowData.KeiriKubun = csRow.KeiriKubun
                    rowData.KeiriKubunMei = csRow.KeiriKubunMei
                    rowData.RowKingaku = csRow.Kingaku
                    rowData.RowKoteiCode_R = CType(KoteiOther, System.String)
                    rowData.RowKamokuCode_R = CType(kamokuCodeOther, System.String)
                    rowData.RowKamokuMei_R = kamokuMeiOther

                    resultList.Add(rowData)
                    ' Only own-division detail amounts add to the first-page total.
                    If busiType = key Then
                        jiResistTotalKin = jiResistTotalKin + csRow.Kingaku
                    End If
                End If

            Next csRow
            '********************************************************************************************
            '自経理の場合には仮払消費税の貸方項目を追加する
            '********************************************************************************************
            If busiType = key Then
                ' Example: a payable total of 140 and own-division details of 30 and 20 give 190,
                ' used as the header amount of the first own-division slip.
                _jiResistTotalKin1Page = jiTotalKingaku + jiResistTotalKin
                For Each kasirikeiList As RowSum In jiMishuKashikataList
                    ' The payable and tax rows are labeled with the own division so the posting
                    ' and print loops pick them up under that key.
                    kasirikeiList.KeiriKubun = CType(busiType, String)
                    resultList.Add(kasirikeiList)
                Next
            End If
            '****************************************************
            '* 集計一括未払リストから経理区分の一致する行を追加する
            '*****************************************************
            Dim findedKeiri As Boolean = False
            ' These are the per-division credit rows from CrossTabulationEdit; only those whose
            ' division matches the current key join this block.
            For Each ikkatuRow As RowSum In mibaraiIkkatuList
                If ikkatuRow.KeiriKubun = key Then
                    '**********************************
                    '経理区分毎に新しいページを作成する
                    '**********************************
                    If findedKeiri = False Then
                        ' Only the first matching row is flagged, so each division's credit block
                        ' starts a new slip.
                        ikkatuRow.IsNewPage = True
                        findedKeiri = True
                    End If
                    ' The debit side is replaced on the stored row objects, so the rows in
                    ' _otherKeiriKubunListAllMiNo carry the new codes from here on.
                    ikkatuRow.RowKoteiCode_L = CType(koteiCodePayment, String)
                    ikkatuRow.RowKamokuCode_L = CType(kamokuCodePayment, String)
                    ikkatuRow.RowKamokuMei_L = kamokuMeiPayment
                    '****************************************
                    '* 空データを除外
                    '****************************************
                    If ikkatuRow.RowKingaku > 0 Then
                        resultList.Add(ikkatuRow)
                    End If
                End If
            Next ikkatuRow

        Next key
        Return resultList
    End Function

    ''' <summary>経理区分が一致する要素を取り出す</summary>
    ''' <param name="findStr">検索する経理区分</param>
    ''' <param name="lst">見つけたいレコードが含まれているリスト</param>
    ''' <remarks></remarks>
    Private Function FndAlKeiri(Of T)(ByVal findStr As String, ByVal lst As List(Of T)) As List(Of T)
        ' Sets the shared target and returns a new list of the matching items in their original
        ' order; no match gives an empty list.
        _findKeiri = findStr
        Return lst.FindAll(AddressOf FindKeiri(Of T))
    End Function

    '*******************************************************************
    '* 経理区分が _findKeiri と一致するか
    '*******************************************************************
    Private Function FindKeiri(Of T)(ByVal itm As T) As Boolean
        ' Late-bound access through CObj lets any T with a KeiriKubun member work; a T without one
        ' fails at run time.
        If CObj(itm).KeiriKubun = _findKeiri Then
            Return True
        End If
        Return False
    End Function

    '**************************************************************
    '* 未払№が _findPrintMiNo と一致するか
    '**************************************************************
    Private Function FindPrintMiNo(Of T)(ByVal itm As T) As Boolean
        ' Same late-bound pattern as FindKeiri, comparing PrtMiNo with _findPrintMiNo.
        If CObj(itm).PrtMiNo = _findPrintMiNo Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>読み込んだ一括伝票を登録する</summary>
    ''' <returns>True :登録成功、False:登録失敗</returns>
    ''' <remarks></remarks>
    Public Function ResistShiwakeDenpyo() As Boolean

        ' Posts the aggregated data as journal slips inside one transaction. For each division it
        ' walks that division's rows, starts a new slip header on the first row, when a slip would
        ' reach 64 lines, or at an IsNewPage row, and writes the lines. It then records the
        ' division's first slip No in the detail rows and marks the header posted. It returns True
        ' on commit, and False after a rollback when writing fails or no data is found.
        Dim newDenpyoNo As Integer
        Dim denpHaihuGroupNo As Integer
        Dim newResistRowRecord As Integer
        Dim sql As StringBuilder
        '*****************************************************************
        '* 伝票日付を表示用と処理用にわける
        '*****************************************************************
        Dim tekiyouBiDateTime1 As Date = DateTime.Now
        Dim inpDate As Date = CDate(tekiyouBiDateTime1.ToString("yyyy/MM/dd"))
        Dim jikashiFind As Boolean

        ' Every header, line and status update below belongs to this transaction, so a rollback
        ' undoes the whole batch.
        DB.BeginTrans()

        Try
            '****************************************************
            '* 登録用に集計する
            '****************************************************
            Try
                ' A failure during aggregation rolls back and rethrows, so the caller gets the
                ' exception instead of False.
                SetCrossTabulation(CrossTabuType.Resist)
            Catch
                DB.RollbackTrans()
                Throw
            End Try
            ' Zero means the Resist query found nothing unposted; execution drops to the rollback
            ' and message below.
            If _mishuIkkatuListAllMiNo.Count > 0 Then
                Dim idxDenp As Integer
                Dim RS As ADODB.Recordset
                Dim resistKingaku As Decimal
                Dim isJiKashi As Boolean
                Dim resistData_L As RowSum
                Dim idxResist As Integer
                Dim resistData As RowSum
                Try
                    sql = New StringBuilder
                    sql.AppendLine("SELECT")
                    sql.AppendLine("  *")
                    sql.AppendLine("FROM")
                    sql.AppendLine("  M_仕訳伝票Sub")

                    RS = New ADODB.Recordset
                    ' One recordset on the line table receives every line through SetShikinShushi.
                    RS.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
                    Try
                        ' The key list and _resistList below come from the last No handled by
                        ' CreateResistData.
                        For Each keiri As String In _colKeiriKubunArryList
                            jikashiFind = False
                            '************************************************
                            '* 経理区分毎に初期化
                            '************************************************
                            isJiKashi = False
                            idxDenp = 0
                            ' idxDenp counts the lines in the current slip and is reset per
                            ' division.
                            For Each resistData_L In _resistList
                                If keiri = resistData_L.KeiriKubun Then
                                    '***************************************************************************************
                                    '* 自動仕訳の対象ならば2行使用する
                                    '***************************************************************************************
                                    idxResist = 0

                                    ' A row whose debit or credit code has an auto-journal rule
                                    ' takes two lines, the extra line being added by
                                    ' SetShikinShushi.
                                    If CheckAutoDen(0, resistData_L.RowKoteiCode_L) Then
                                        idxResist = 1
                                    ElseIf CheckAutoDen(1, resistData_L.RowKoteiCode_R) Then
                                        idxResist = 1
                                    End If
                                    If idxDenp = 0 _
                                    Or CInt(idxDenp + idxResist) >= 64 _
                                    Or resistData_L.IsNewPage = True Then
                                        idxDenp = 0
                                        ' Code and 伝票No are fetched per new slip and per division;
                                        ' SetDenpyoTable and SetShikinShushi write them.
                                        newResistRowRecord = GetMaxID("M_仕訳伝票", "Code", "事業区分", CType(keiri, Integer))
                                        newDenpyoNo = GetMaxID("M_仕訳伝票", "伝票No", "事業区分", CType(keiri, Integer))

                                        ' denpHaihuGroupNo keeps the division's first slip No for
                                        ' SetMibSubTable; jikashiFind is reset for each division.
                                        If jikashiFind = False Then
                                            '**********************************************************************
                                            '* 経理区分の最初の伝票番号を保持する
                                            '**********************************************************************
                                            denpHaihuGroupNo = newDenpyoNo
                                            jikashiFind = True
                                        End If
                                        '***************************************************
                                        '* 伝票の合計金額
                                        '***************************************************
                                        If keiri = BusinessType Then
                                            ' isJiKashi turns on at the first IsNewPage row and
                                            ' stays on for the rest of the division, so slips from
                                            ' there on use the second-page total and earlier ones
                                            ' use the first-page total.
                                            If resistData_L.IsNewPage = True Then
                                                isJiKashi = True
                                            End If
                                            If isJiKashi = True Then
                                                resistKingaku = _jiResistTotalKin2Page
                                            Else
                                                resistKingaku = _jiResistTotalKin1Page
                                            End If
                                        Else
                                            '************************************************************************************************
                                            '* 他経理は集計額をセットする
                                            '*************************************************************************************************
                                            _findKeiri = keiri
                                            ' Other divisions take the header amount from their
                                            ' credit row in _otherKeiriKubunList; Find returns the
                                            ' first row of that division.
                                            resistData = _otherKeiriKubunList.Find(AddressOf FindKeiri(Of RowSum))
                                            resistKingaku = resistData.RowKingaku
                                        End If
                                        ' Every header gets the date typed on the form
                                        ' (ResistDate) and the No held in _createMiNo.
                                        SetDenpyoTable(CType(resistData_L.KeiriKubun, Integer), newResistRowRecord, newDenpyoNo, ResistDate, resistKingaku, _createMiNo)
                                    End If

                                    '*********************************************************
                                    '* 明細行を追加する
                                    '*********************************************************
                                    idxDenp = SetShikinShushi(RS, idxDenp, resistData_L, newResistRowRecord, newDenpyoNo, CType(resistData_L.KeiriKubun, Integer), _cmt)
                                End If
                            Next resistData_L
                            ' After a division's lines are written, its first slip No goes into
                            ' 伝票No最小 of that No's detail rows for the division; PrintShiwakeDenpyo
                            ' reads that column back to number printed slips.
                            SetMibSubTable(_createMiNo, CType(keiri, Integer), denpHaihuGroupNo)
                        Next keiri
                    Finally
                        RS.Close()
                    End Try
                    '*****************************************************************
                    '* 集計一括未払の登録区別を伝票作成済みにする
                    '*****************************************************************
                    UpdateMibaraiDenpyoSakuseiZumi(tekiyouBiDateTime1, ResistDate, _createMiNo)
                    ' Reached only after the header update, so commit covers everything; any
                    ' exception in the block above rolls back and returns False.
                    DB.CommitTrans()
                    Return True
                Catch ex As Exception
                    DB.RollbackTrans()
                    Return False
                End Try
            End If
            ' Reached only when no unposted data was found; the empty transaction is rolled back
            ' before the message.
            DB.RollbackTrans()
            MessageBox.Show(FormThis, "作成する伝票は見つかりませんでした。", _
                        "伝票一括作成", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Information _
                               )
            Return False
        Finally
            ' Runs on every path, including rethrown exceptions, so the status label is cleared.
            LblNowCalcu.Text = ""
        End Try
    End Function

    Public Sub UpdateMibaraiDenpyoSakuseiZumi(ByVal inpDate As Date, ByVal inpDateDisply As Date, ByVal createMiNo As Long)
        ' Marks the first unposted header record returned by the query with 0 and the slip date,
        ' then stamps 更新日付 on every detail row of the given No. ResistShiwakeDenpyo passes the
        ' current date and time as inpDate and the form date as inpDateDisply.
        Dim RS As Recordset
        Dim sql As New StringBuilder
        '***********************
        ' 集計月次一括未払処理
        '***********************
        sql.AppendLine("SELECT")
        sql.AppendLine("  *")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_月次一括未払")
        sql.AppendLine("WHERE")
        sql.AppendLine("  登録区別 IS NULL")

        RS = New ADODB.Recordset()
        RS.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        Try
            ' Only the record the cursor is on is updated.
            If RS.EOF = False Then
                RS.Fields("登録区別").Value = TorokuType.DenpyoSakuseiZumi
                RS.Fields("伝票作成日").Value = inpDateDisply
                RS.Update()
            End If
        Finally
            RS.Close()
        End Try
        '***********************
        ' 未払一括処理明細
        '***********************
        sql = New StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  *")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_月次一括未払入力明細")
        sql.AppendLine("WHERE")
        ' The No is appended as a number, so the filter matches that No's detail rows only.
        sql.AppendLine("  未払No = " & createMiNo)

        RS = New ADODB.Recordset
        RS.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        Try
            While RS.EOF = False
                RS.Fields("更新日付").Value = inpDate
                RS.Update()
                RS.MoveNext()
            End While
        Finally
            RS.Close()
        End Try
    End Sub

    ''' <summary>
    ''' 明細に作成した伝票番号を記録する
    ''' </summary>
    ''' <param name="miNo">未払No</param>
    ''' <param name="businessType">経理区分</param>
    ''' <param name="maxDenpyoNo"></param>
    ''' <remarks></remarks>
    Public Sub SetMibSubTable(ByVal miNo As Long, ByVal businessType As Integer, ByVal maxDenpyoNo As Integer)
        ' Writes the given slip No into 伝票No最小 for every detail row of that No and division; with
        ' no matching rows nothing changes.
        Dim sql As New StringBuilder
        Dim RS As Recordset

        '***********************
        ' 未払一括処理 月次一括未払入力明細
        '***********************
        sql.AppendLine("SELECT")
        sql.AppendLine("  *")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_月次一括未払入力明細")
        sql.AppendLine("WHERE")
        sql.AppendLine("  未払No = " & miNo)
        sql.AppendLine("  AND 事業区分 = " & CType(businessType, String))

        RS = New ADODB.Recordset
        RS.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        Try
            While RS.EOF = False
                RS.Fields("伝票No最小").Value = maxDenpyoNo
                RS.Update()
                RS.MoveNext()
            End While
        Finally
            RS.Close()
        End Try

    End Sub

    ''' <summary>
    ''' 仕訳伝票テーブルにレコードを追加する
    ''' </summary>
    ''' <param name="businessType">経理区分</param>
    ''' <param name="NewCode">Code の最大値+1</param>
    ''' <param name="maxDenpyoNo">伝票No の最大値+1</param>
    ''' <param name="InputDateYYYYMMDD">伝票日付</param>
    ''' <param name="totalKingaku">伝票の合計金額</param>
    ''' <param name="miNo"></param>
    ''' <remarks></remarks>
    Public Sub SetDenpyoTable(ByVal businessType As Integer, ByVal NewCode As Integer, _
                              ByVal maxDenpyoNo As Integer, ByVal InputDateYYYYMMDD As Date, _
                              ByVal totalKingaku As Decimal, ByVal miNo As Long)
        ' Adds one slip header row. 詳細コード gets the same value as 伝票No, and 未払No ties the header to
        ' its batch.
        Dim sql As New StringBuilder
        Dim RS As Recordset
        '***********************
        ' M_仕訳伝票
        '***********************
        sql.AppendLine("SELECT")
        sql.AppendLine("  *")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_仕訳伝票")

        RS = New ADODB.Recordset
        RS.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        Try
            ' The recordset opened over the whole table serves only to add a new row.
            RS.AddNew()
            RS.Fields("Code").Value = NewCode
            RS.Fields("伝票No").Value = maxDenpyoNo
            RS.Fields("伝票日付").Value = InputDateYYYYMMDD
            RS.Fields("金額").Value = totalKingaku
            RS.Fields("事業区分").Value = businessType
            ' The header's detail code reuses the slip number passed in.
            RS.Fields("詳細コード").Value = maxDenpyoNo
            '月次一括未払伝票作成用フィールドに値をセットする
            RS.Fields("未払No").Value = miNo
            RS.Update()
        Finally
            RS.Close()
        End Try
    End Sub

    ''' <summary>仕訳伝票明細に行を追加する</summary>
    ''' <param name="RS"></param>
    ''' <param name="row"></param>
    ''' <param name="newCode"></param>
    ''' <param name="maxDenpyoNo"></param>
    ''' <param name="businessType"></param>
    ''' <returns>最後に追加した行番号</returns>
    ''' <remarks></remarks>
    Public Function SetShikinShushi(ByVal RS As Recordset, _
                                    ByVal row As Integer, _
                                    ByVal resitData As RowSum, _
                                    ByVal newCode As Integer, _
                                    ByVal maxDenpyoNo As Integer, _
                                    ByVal businessType As Integer, _
                                    ByVal cmt As String) As Integer

        ' Writes one journal line and, when an auto-journal rule fires, a second line after it,
        ' numbering them from the incoming count. The function returns the last RowID used, so the
        ' caller can decide when a slip is full. Example: called with 3 for a row with a rule, it
        ' writes RowIDs 4 and 5 and returns 5.
        row = row + 1
        RS.AddNew()
        ' Both lines carry the same Code, 伝票No and division as the header written by
        ' SetDenpyoTable.
        RS.Fields("Code").Value = newCode
        RS.Fields("伝票No").Value = maxDenpyoNo
        RS.Fields("事業区分").Value = businessType
        RS.Fields("RowID").Value = row
        '*******************************
        '* 一括処理の内容
        '*******************************
        RS.Fields("借方固定コード").Value = resitData.RowKoteiCode_L
        RS.Fields("借方科目コード").Value = resitData.RowKamokuCode_L
        '************************************************************************
        '  借方税区分
        '************************************************************************
        Call IniStrData()
        ' IniStrData first sets StrData(0, 0) to Nothing, so the check below sees a value only
        ' when the debit account lookup found the account.
        GetMibaraiZeikubun_L(resitData.RowKoteiCode_L)
        If StrData(0, 0) IsNot Nothing Then
            RS.Fields("借方税区分").Value = If(StrData(0, 3) = "", _
                                 System.DBNull.Value.ToString, StrData(0, 3))
        End If
        RS.Fields("借方金額").Value = resitData.RowKingaku

        RS.Fields("貸方固定コード").Value = resitData.RowKoteiCode_R
        RS.Fields("貸方科目コード").Value = resitData.RowKamokuCode_R
        RS.Fields("貸方金額").Value = resitData.RowKingaku
        '************************************************************************
        ' 貸方税区分
        '************************************************************************
        GetMibaraiZeikubun_R(resitData.RowKoteiCode_R)
        ' The credit lookup fills cells 7 and 11 of the same row 0 without resetting the debit
        ' results.
        If StrData(0, 7) IsNot Nothing Then
            RS.Fields("貸方税区分").Value = If(StrData(0, 11) = "", _
                                System.DBNull.Value.ToString, StrData(0, 11))
        End If
        ' An empty comment leaves 摘要 empty instead of a bare suffix.
        RS.Fields("摘要").Value = If(cmt <> "", cmt & "月分一括支払処理", "")
        RS.Fields("種別").Value = CType(0, String)

        RS.Fields("借方予算執行者ID").Value = System.DBNull.Value
        RS.Fields("貸方予算執行者ID").Value = System.DBNull.Value
        '********************************************************************************
        ' 自動仕訳の参照
        '********************************************************************************
        Call IniStrData()
        ' IniStrData clears row 0 first. Both lookups below write into row 0, so when both sides
        ' have rules the credit-side lookup overwrites the debit-side results.
        Call OutDen_1(0, RS.Fields("借方固定コード").Value, _
                      CType(RS.Fields("借方金額").Value, Long), _
                      CType(RS.Fields("借方金額").Value, Long), _
                      CType(RS.Fields("摘要").Value, String))
        Call OutDen_1(1, RS.Fields("貸方固定コード").Value, _
                      CType(RS.Fields("貸方金額").Value, Long), _
                      CType(RS.Fields("貸方金額").Value, Long), _
                      CType(RS.Fields("摘要").Value, String))
        '***********************************************************************
        ' 自動仕訳の行を追加
        '***********************************************************************
        If Not StrData(0, 0) Is Nothing And Not StrData(0, 7) Is Nothing Then
            ' OutDen_1 sets cells 0 and 7 together, so the second line is added whenever either
            ' lookup found a rule. Starting AddNew again makes ADO save the pending first line.
            row = row + 1
            RS.AddNew()
            RS.Fields("Code").Value = newCode
            RS.Fields("伝票No").Value = maxDenpyoNo
            RS.Fields("事業区分").Value = businessType
            RS.Fields("RowID").Value = row
            RS.Fields("借方固定コード").Value = If(StrData(0, 0) = "", _
                           System.DBNull.Value.ToString, StrData(0, 0))
            RS.Fields("借方科目コード").Value = If(StrData(0, 1) = "", _
                           System.DBNull.Value.ToString, StrData(0, 1))
            RS.Fields("借方税区分").Value = If(StrData(0, 3) = "", _
                            System.DBNull.Value.ToString, StrData(0, 3))
            RS.Fields("借方税率").Value = If(StrData(0, 4) = "", _
                            System.DBNull.Value.ToString, StrData(0, 4))
            RS.Fields("貸方税区分").Value = If(StrData(0, 10) = "", _
                            System.DBNull.Value.ToString, StrData(0, 10))
            RS.Fields("貸方税率").Value = If(StrData(0, 11) = "", _
                            System.DBNull.Value.ToString, StrData(0, 11))
            RS.Fields("借方金額").Value = If(StrData(0, 6) = "", _
                            System.DBNull.Value.ToString, StrData(0, 6))
            RS.Fields("貸方固定コード").Value = If(StrData(0, 7) = "", _
                           System.DBNull.Value.ToString, StrData(0, 7))
            RS.Fields("貸方科目コード").Value = If(StrData(0, 8) = "", _
                           System.DBNull.Value.ToString, StrData(0, 8))
            RS.Fields("貸方金額").Value = If(StrData(0, 13) = "", _
                            System.DBNull.Value.ToString, StrData(0, 13))
            RS.Fields("摘要").Value = StrData(0, 14)
            RS.Fields("種別").Value = If(StrData(0, 15) = "", _
                           System.DBNull.Value.ToString, StrData(0, 15))
            RS.Fields("借方予算執行者ID").Value = IIf(StrData(0, 18) = "", _
                           System.DBNull.Value, StrData(0, 18))
            RS.Fields("貸方予算執行者ID").Value = IIf(StrData(0, 19) = "", _
                            System.DBNull.Value, StrData(0, 19))
        End If
        ' Saves the last line added, which is the second line when one was made.
        RS.Update()
        Return row
    End Function

    ''' <summary>
    ''' 印刷する一括伝票データを準備する
    ''' </summary>
    ''' <param name="i"></param>
    ''' <param name="printDenpNo">伝票番号</param>
    ''' <param name="printData">印刷する行データ</param>
    ''' <param name="businessType">事業区分</param>
    ''' <param name="list">印刷するデータを格納しておくコレクション</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetShikinShushi(ByVal i As Integer, _
                                    ByVal printDenpNo As String, _
                                    ByVal printData As RowSum, _
                                    ByVal businessType As Integer, _
                                    ByVal list As List(Of RowSum)) As Integer

        ' Print-side counterpart of the line writer. It numbers the row, adds the tax classes and
        ' appends it to the list, then appends a second RowSum when an auto-journal rule fires.
        ' The returned count drives the same 64-line slip rule as posting, so the printout numbers
        ' lines as posting would.
        Dim print2 As RowSum
        i = i + 1
        ' i is the line number inside the current slip; the caller passes 0 at the start of each
        ' slip.
        printData.PrtRowID = CType(i, System.String)
        printData.PrtDenpyoNo = printDenpNo

        '************************************************************************
        '  借方税区分
        '************************************************************************
        Call IniStrData()
        ' Same lookup as posting: IniStrData resets row 0 and the debit tax class is written only
        ' when the account was found.
        GetMibaraiZeikubun_L(printData.RowKoteiCode_L)
        If StrData(0, 0) IsNot Nothing Then
            printData.PrtTaxCode_L = If(StrData(0, 3) = "", _
                                 System.DBNull.Value.ToString, StrData(0, 3))
        End If
        '**********************************************************************
        ' 貸方税区分
        '*************************************************************************
        GetMibaraiZeikubun_R(printData.RowKoteiCode_R)
        If StrData(0, 7) IsNot Nothing Then
            printData.PrtTaxCode_R = If(StrData(0, 11) = "", _
                                      System.DBNull.Value.ToString, StrData(0, 11))
        End If

        ' The original row object is added, so the RowID and slip number set here stay on it.
        list.Add(printData)
        Call IniStrData()
        ' Amounts are converted to Long, which rounds to a whole number; an empty comment is
        ' passed because the print path sets 摘要 later from the No.
        Call OutDen_1(0, printData.RowKoteiCode_L, _
                                            CType(printData.RowKingaku, Long), _
                                            CType(printData.RowKingaku, Long), "")
        Call OutDen_1(1, printData.RowKoteiCode_R, _
                                    CType(printData.RowKingaku, Long), _
                                    CType(printData.RowKingaku, Long), "")
        '***********************************************************************
        ' 自動仕訳の行を追加
        '***********************************************************************
        If Not StrData(0, 0) Is Nothing And Not StrData(0, 7) Is Nothing Then
            ' The extra row uses the next line number and copies the rule's output accounts, tax
            ' classes and amount from row 0 of StrData.
            i = i + 1
            print2 = New RowSum
            print2.PrtMiNo = printData.PrtMiNo
            print2.PrtDenpyoNo = printDenpNo
            print2.KeiriKubun = CType(businessType, String)
            print2.PrtRowID = CType(i, System.String)
            print2.RowKoteiCode_L = If(StrData(0, 0) = "", _
                                        System.DBNull.Value.ToString, StrData(0, 0))
            print2.RowKamokuCode_L = If(StrData(0, 1) = "", _
                                     System.DBNull.Value.ToString, StrData(0, 1))
            print2.PrtTaxCode_L = If(StrData(0, 3) = "", _
                                     System.DBNull.Value.ToString, StrData(0, 3))
            print2.RowKoteiCode_R = If(StrData(0, 7) = "", _
                                       System.DBNull.Value.ToString, StrData(0, 7))
            print2.RowKamokuCode_R = If(StrData(0, 8) = "", _
                                         System.DBNull.Value.ToString, StrData(0, 8))
            print2.PrtTaxCode_R = If(StrData(0, 10) = "", _
                                      System.DBNull.Value.ToString, StrData(0, 10))
            print2.RowKingaku = CType(If(StrData(0, 13) = "", _
                                        System.DBNull.Value.ToString, StrData(0, 13)), Decimal)
            list.Add(print2)
        End If
        Return i
    End Function

    ''' <summary>
    ''' 借方の税区分を取得する
    ''' </summary>
    ''' <param name="KoteiCode">固定コード</param>
    ''' <remarks></remarks>
    Private Sub GetMibaraiZeikubun_L(ByRef KoteiCode As Integer)

        ' Looks up the account for BusinessType among used, non-parent accounts. It stores the
        ' fixed code in StrData(0, 0) and, while StrData(0, 3) is not yet numeric, the tax class
        ' chosen by SelectedTaxCode: 0 for 消費税区分, 1 for 本則, 2 for 簡易. A NULL or 0 class gives "0";
        ' no account found also gives 0 and leaves cell 0 as it was.
        Dim taxc As Integer
        Dim idx As Integer
        Dim rs As Recordset
        Dim sql As StringBuilder

        taxc = 0 : idx = 0

        ' The code is appended to the SQL as a number.
        If IsNumeric(KoteiCode.ToString) Then
            sql = New StringBuilder
            sql.AppendLine("SELECT")
            sql.AppendLine("  固定コード,")
            sql.AppendLine("  消費税区分,")
            sql.AppendLine("  本則消費税区分,")
            sql.AppendLine("  簡易消費税区分")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_科目")
            sql.AppendLine("WHERE")
            sql.AppendLine("  固定コード = " & KoteiCode.ToString)
            sql.AppendLine("  AND 事業区分 = " & BusinessType.ToString)
            sql.AppendLine("  AND 使用 = True")
            sql.AppendLine("  AND 親レコード = False")

            rs = New Recordset
            rs.Open(sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

            Try
                ' Only the first matching account row is used.
                If Not rs.EOF Then
                    StrData(idx, 0) = rs.Fields("固定コード").Value.ToString
                    ' After IniStrData the cell is "" and not numeric, so the lookup runs; an
                    ' earlier numeric value is kept.
                    If Not IsNumeric(StrData(idx, 3)) Then
                        '**************************
                        '* 消費税区分で解釈する
                        '**************************
                        Select Case SelectedTaxCode
                            Case 0
                                taxc = IIf(IsDBNull(rs.Fields("消費税区分").Value), 0, rs.Fields("消費税区分").Value)
                            Case 1
                                taxc = IIf(IsDBNull(rs.Fields("本則消費税区分").Value), 0, rs.Fields("本則消費税区分").Value)
                            Case 2
                                taxc = IIf(IsDBNull(rs.Fields("簡易消費税区分").Value), 0, rs.Fields("簡易消費税区分").Value)
                        End Select
                        StrData(idx, 3) = 0 : If taxc > 0 Then StrData(idx, 3) = CType(taxc, String)
                    End If

                Else
                    ' The tax class cell is set to 0 when no account matched.
                    StrData(idx, 3) = 0
                End If
            Finally
                rs.Close()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' 貸方の税区分を取得する
    ''' </summary>
    ''' <param name="KoteiCode"></param>
    ''' <remarks></remarks>
    Private Sub GetMibaraiZeikubun_R(ByRef KoteiCode As Integer)

        ' Credit-side twin of GetMibaraiZeikubun_L, writing the fixed code to StrData(0, 7) and
        ' the tax class to StrData(0, 11) by the same rules.
        Dim taxc As Integer
        Dim idx As Integer
        Dim rs As Recordset
        Dim sql As StringBuilder

        taxc = 0 : idx = 0

        If IsNumeric(KoteiCode.ToString) Then
            sql = New StringBuilder
            sql.AppendLine("SELECT")
            sql.AppendLine("  固定コード,")
            sql.AppendLine("  消費税区分,")
            sql.AppendLine("  本則消費税区分,")
            sql.AppendLine("  簡易消費税区分")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_科目")
            sql.AppendLine("WHERE")
            sql.AppendLine("  固定コード = " & KoteiCode.ToString)
            sql.AppendLine("  AND 事業区分 = " & BusinessType.ToString)
            sql.AppendLine("  AND 使用 = True")
            sql.AppendLine("  AND 親レコード = False")

            rs = New Recordset
            rs.Open(sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

            Try
                If Not rs.EOF Then
                    StrData(idx, 7) = rs.Fields("固定コード").Value.ToString

                    ' Skipped when cell 11 already holds a number.
                    If Not IsNumeric(StrData(idx, 11)) Then
                        '**************************
                        '* 消費税区分で解釈する
                        '**************************
                        Select Case SelectedTaxCode
                            Case 0
                                taxc = IIf(IsDBNull(rs.Fields("消費税区分").Value), 0, rs.Fields("消費税区分").Value)
                            Case 1
                                taxc = IIf(IsDBNull(rs.Fields("本則消費税区分").Value), 0, rs.Fields("本則消費税区分").Value)
                            Case 2
                                taxc = IIf(IsDBNull(rs.Fields("簡易消費税区分").Value), 0, rs.Fields("簡易消費税区分").Value)
                        End Select
                        StrData(idx, 11) = 0 : If taxc > 0 Then StrData(idx, 11) = CType(taxc, String)
                    End If
                Else
                    StrData(idx, 11) = 0
                End If
            Finally
                rs.Close()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' 伝票出力関数で共有される明細内容を初期化する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub IniStrData()
        ' Resets row 0 before each lookup. The fixed code cells 0 and 7 are set to Nothing because
        ' callers test for Nothing to tell whether a lookup found anything; the other cells up to
        ' 18 become "".
        StrData(0, 0) = Nothing                         ' "借方固定コード
        StrData(0, 1) = ""                              ' "借方科目コード
        StrData(0, 2) = ""                              ' "借方科目名
        StrData(0, 3) = ""                              ' "借方消費税区分
        StrData(0, 4) = ""                              ' "借方税率"
        StrData(0, 5) = ""                              ' "借方消費税額
        StrData(0, 6) = ""                              ' "借方金額
        StrData(0, 7) = Nothing                         ' "貸方固定コード
        StrData(0, 8) = ""                              ' "貸方科目コード
        StrData(0, 9) = ""                              ' "貸方科目名
        StrData(0, 10) = ""                             ' "貸方消費税区分
        StrData(0, 11) = ""                             ' "貸方税率"
        StrData(0, 12) = ""                             ' "貸方消費税額
        StrData(0, 13) = ""                             ' "貸方金額
        StrData(0, 14) = ""                             '  "摘要
        StrData(0, 15) = ""                             '  "種別
        StrData(0, 16) = ""                             '  "種別区分
        StrData(0, 17) = ""
        StrData(0, 18) = ""                             '  "借方予算執行者ID"
    End Sub

    ''' <summary>
    ''' 自動仕訳マスタの伝票生成チェックを行う関数
    ''' </summary>
    ''' <param name="mode">モード0 TARGETが借方　モード1 TARGETが貸方</param>
    ''' <param name="KoteiCode">固定コード</param>
    ''' <returns>自動仕訳項目ならばTrue</returns>
    ''' <remarks></remarks>
    Private Function CheckAutoDen(ByVal mode As Integer, _
                                  ByVal KoteiCode As Integer) As Boolean
        ' Returns True when an auto-journal rule exists whose input code on the chosen side equals
        ' KoteiCode and whose two output accounts both belong to BusinessType. It uses the same
        ' joins as OutDen_1, so a True here matches OutDen_1 finding a rule.
        Dim RS As Recordset, SQL As StringBuilder

        SQL = New StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  1")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  (M_自動仕訳 INNER JOIN M_科目 ON M_自動仕訳.OUT固定コード_L = M_科目.固定コード)")
        SQL.AppendLine("  INNER JOIN M_科目 AS M_科目_1 ON M_自動仕訳.OUT固定コード_R = M_科目_1.固定コード")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  M_科目.事業区分 = " & BusinessType.ToString)
        SQL.AppendLine("  AND M_科目_1.事業区分 = " & BusinessType.ToString)

        ' Mode 0 tests the debit input column and mode 1 the credit input column.
        If mode = 0 Then
            SQL.AppendLine("  AND M_自動仕訳.IN固定コード_L = " & KoteiCode.ToString)
        Else
            SQL.AppendLine("  AND M_自動仕訳.IN固定コード_R = " & KoteiCode.ToString)
        End If

        RS = New Recordset
        RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Try
            ' Any returned row means a rule exists; the selected value itself is not read.
            If RS.EOF = False Then
                Return True
            Else
                Return False
            End If
        Finally
            RS.Close()
        End Try

    End Function

    ''' <summary>
    ''' 自動仕訳マスタを参照し StrData に設定する
    ''' </summary>
    ''' <param name="mode">TARGETが借方・貸方を区別する変数</param>
    ''' <param name="TargetCode">固定コード</param>
    ''' <param name="money_L">借方金額</param>
    ''' <param name="money_R">貸方金額</param>
    ''' <param name="tempOutLine">摘要</param>
    ''' <remarks></remarks>
    Private Sub OutDen_1(ByRef mode As Integer, _
                         ByRef TargetCode As Integer, _
                         ByVal money_L As Long, _
                         ByVal money_R As Long, _
                         ByVal tempOutLine As String)

        ' Looks up the auto-journal rule for the given input code on the chosen side and writes
        ' its two output accounts into row 0 of StrData. It also writes tax classes and rates per
        ' SelectedTaxCode, amounts formatted "#,##0", the comment, and 種別 1. row is never
        ' assigned, so it is 0 throughout. With no rule found nothing is written, and cells 0 and
        ' 7 stay Nothing from IniStrData.
        Dim sql As StringBuilder, RS As Recordset
        Dim row As Integer
        Dim money1 As Decimal = 0
        Dim money2 As Decimal = 0

        Dim TaxOTO As Integer = 0
        Try
            ' The amounts arrive as Long, so the conversions always succeed; money2 takes the
            ' credit amount.
            If IsNumeric(money_L) Then money1 = money_L
            If IsNumeric(money_L) Then money2 = money_R

            '*************************************************************************
            ' mode 0 は借方、mode 1 は貸方で自動仕訳を検索する
            '*************************************************************************
            If mode = 0 Then

                sql = New StringBuilder
                sql.AppendLine("SELECT")
                sql.AppendLine("  M_科目.事業区分,")
                sql.AppendLine("  M_自動仕訳.IN固定コード_L,")
                sql.AppendLine("  M_科目.固定コード,")
                sql.AppendLine("  M_科目.科目コード,")
                sql.AppendLine("  M_科目.科目名,")
                sql.AppendLine("  M_科目.消費税区分,")
                sql.AppendLine("  M_科目.本則消費税区分,")
                sql.AppendLine("  M_科目.簡易消費税区分,")
                sql.AppendLine("  M_科目.税率,")
                sql.AppendLine("  M_科目_1.固定コード,")
                sql.AppendLine("  M_科目_1.科目コード,")
                sql.AppendLine("  M_科目_1.科目名,")
                sql.AppendLine("  M_科目_1.消費税区分,")
                sql.AppendLine("  M_科目_1.本則消費税区分,")
                sql.AppendLine("  M_科目_1.簡易消費税区分,")
                sql.AppendLine("  M_科目_1.税率")
                sql.AppendLine("FROM")
                sql.AppendLine("  (M_自動仕訳 INNER JOIN M_科目 ON M_自動仕訳.OUT固定コード_L = M_科目.固定コード)")
                sql.AppendLine("  INNER JOIN M_科目 AS M_科目_1 ON M_自動仕訳.OUT固定コード_R = M_科目_1.固定コード")
                sql.AppendLine("WHERE")
                sql.AppendLine("  M_科目.事業区分 = " & BusinessType.ToString)
                sql.AppendLine("  AND M_科目_1.事業区分 = " & BusinessType.ToString)
                sql.AppendLine("  AND M_自動仕訳.IN固定コード_L = " & TargetCode.ToString)

                RS = New Recordset
                RS.Open(sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

                Try
                    ' Only the first matching rule is used.
                    If RS.EOF = False Then
                        ' Each field is read by table-qualified name because both joined account
                        ' tables have the same column names.
                        StrData(row, 0) = RS.Fields("M_科目.固定コード").Value.ToString
                        StrData(row, 1) = RS.Fields("M_科目.科目コード").Value.ToString
                        StrData(row, 2) = RS.Fields("M_科目.科目名").Value.ToString
                        StrData(row, 3) = CType(0, String)  ' "消費税区分
                        StrData(row, 4) = CType(0, String)  ' "税率"
                        StrData(row, 10) = CType(0, String) ' "消費税区分
                        StrData(row, 11) = CType(0, String) ' "税率"


                        ' Tax classes and rates default to "0" and are replaced only when the
                        ' chosen column is greater than zero; for columns 1 and 2 a NULL reads as
                        ' 0.
                        Select Case SelectedTaxCode
                            Case 0
                                If CType(RS.Fields("M_科目.消費税区分").Value, Integer) > 0 Then
                                    StrData(row, 3) = RS.Fields("M_科目.消費税区分").Value.ToString
                                    StrData(row, 4) = RS.Fields("M_科目.税率").Value.ToString
                                End If
                                If CType(RS.Fields("M_科目_1.消費税区分").Value, Integer) > 0 Then
                                    StrData(row, 10) = RS.Fields("M_科目_1.消費税区分").Value.ToString
                                    StrData(row, 11) = RS.Fields("M_科目_1.税率").Value.ToString
                                End If
                            Case 1
                                TaxOTO = If(IsDBNull(RS.Fields("M_科目.本則消費税区分").Value), 0, RS.Fields("M_科目.本則消費税区分").Value)
                                If TaxOTO > 0 Then
                                    StrData(row, 3) = TaxOTO.ToString
                                    StrData(row, 4) = RS.Fields("M_科目.税率").Value.ToString
                                End If
                                TaxOTO = If(IsDBNull(RS.Fields("M_科目_1.本則消費税区分").Value), 0, RS.Fields("M_科目_1.本則消費税区分").Value)
                                If TaxOTO > 0 Then
                                    StrData(row, 10) = RS.Fields("M_科目_1.本則消費税区分").Value.ToString
                                    StrData(row, 11) = RS.Fields("M_科目_1.税率").Value.ToString
                                End If
                            Case 2
                                TaxOTO = If(IsDBNull(RS.Fields("M_科目.簡易消費税区分").Value), 0, RS.Fields("M_科目.簡易消費税区分").Value)
                                If TaxOTO > 0 Then
                                    StrData(row, 3) = TaxOTO.ToString
                                    StrData(row, 4) = RS.Fields("M_科目.税率").Value.ToString
                                End If
                                TaxOTO = If(IsDBNull(RS.Fields("M_科目_1.簡易消費税区分").Value), 0, RS.Fields("M_科目_1.簡易消費税区分").Value)
                                If TaxOTO > 0 Then
                                    StrData(row, 10) = RS.Fields("M_科目_1.簡易消費税区分").Value.ToString
                                    StrData(row, 11) = RS.Fields("M_科目_1.税率").Value.ToString
                                End If
                        End Select

                        StrData(row, 5) = CType(0, String)  ' "消費税額
                        ' Example: 1234567 is stored as "1,234,567"; the line writer copies these
                        ' strings into the amount fields of the extra line.
                        StrData(row, 6) = VB6.Format(money1, "#,##0") ' "金額
                        StrData(row, 7) = RS.Fields("M_科目_1.固定コード").Value.ToString
                        StrData(row, 8) = RS.Fields("M_科目_1.科目コード").Value.ToString
                        StrData(row, 9) = RS.Fields("M_科目_1.科目名").Value.ToString
                        StrData(row, 12) = CType(0, String) ' "消費税額
                        StrData(row, 13) = VB6.Format(money2, "#,##0") ' "金額
                        StrData(row, 14) = tempOutLine  '摘要
                        StrData(row, 15) = CType(1, String) '種別
                    End If
                Finally
                    RS.Close()
                End Try
            ElseIf mode = 1 Then

                ' Same query as mode 0 except that the rule is matched on the credit input code.
                sql = New StringBuilder
                sql.AppendLine("SELECT")
                sql.AppendLine("  M_科目.事業区分,")
                sql.AppendLine("  M_自動仕訳.IN固定コード_L,")
                sql.AppendLine("  M_科目.固定コード,")
                sql.AppendLine("  M_科目.科目コード,")
                sql.AppendLine("  M_科目.科目名,")
                sql.AppendLine("  M_科目.消費税区分,")
                sql.AppendLine("  M_科目.本則消費税区分,")
                sql.AppendLine("  M_科目.簡易消費税区分,")
                sql.AppendLine("  M_科目.税率,")
                sql.AppendLine("  M_科目_1.固定コード,")
                sql.AppendLine("  M_科目_1.科目コード,")
                sql.AppendLine("  M_科目_1.科目名,")
                sql.AppendLine("  M_科目_1.消費税区分,")
                sql.AppendLine("  M_科目_1.本則消費税区分,")
                sql.AppendLine("  M_科目_1.簡易消費税区分,")
                sql.AppendLine("  M_科目_1.税率")
                sql.AppendLine("FROM")
                sql.AppendLine("  (M_自動仕訳 INNER JOIN M_科目 ON M_自動仕訳.OUT固定コード_L = M_科目.固定コード)")
                sql.AppendLine("  INNER JOIN M_科目 AS M_科目_1 ON M_自動仕訳.OUT固定コード_R = M_科目_1.固定コード")
                sql.AppendLine("WHERE")
                sql.AppendLine("  M_科目.事業区分 = " & BusinessType.ToString)
                sql.AppendLine("  AND M_科目_1.事業区分 = " & BusinessType.ToString)
                sql.AppendLine("  AND M_自動仕訳.IN固定コード_R = " & TargetCode.ToString)

                RS = New Recordset
                RS.Open(sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

                Try
                    If RS.EOF = False Then
                        StrData(row, 0) = RS.Fields("M_科目.固定コード").Value.ToString
                        StrData(row, 1) = RS.Fields("M_科目.科目コード").Value.ToString
                        StrData(row, 2) = RS.Fields("M_科目.科目名").Value.ToString
                        StrData(row, 3) = CType(0, String)   ' "消費税区分
                        StrData(row, 4) = CType(0, String)   ' "税率"
                        StrData(row, 10) = CType(0, String)   ' "消費税区分
                        StrData(row, 11) = CType(0, String)   ' "税率"


                        Select Case SelectedTaxCode
                            Case 0
                                If CType(RS.Fields("M_科目.消費税区分").Value, Integer) > 0 Then
                                    StrData(row, 3) = RS.Fields("M_科目.消費税区分").Value.ToString
                                    StrData(row, 4) = RS.Fields("M_科目.税率").Value.ToString
                                End If
                                If CType(RS.Fields("M_科目_1.消費税区分").Value, Integer) > 0 Then
                                    StrData(row, 10) = RS.Fields("M_科目_1.消費税区分").Value.ToString
                                    StrData(row, 11) = RS.Fields("M_科目_1.税率").Value.ToString
                                End If
                            Case 1
                                TaxOTO = If(IsDBNull(RS.Fields("M_科目.本則消費税区分").Value), 0, RS.Fields("M_科目.本則消費税区分").Value)
                                If TaxOTO > 0 Then
                                    StrData(row, 3) = TaxOTO.ToString
                                    StrData(row, 4) = RS.Fields("M_科目.税率").Value.ToString
                                End If
                                TaxOTO = If(IsDBNull(RS.Fields("M_科目_1.本則消費税区分").Value), 0, RS.Fields("M_科目_1.本則消費税区分").Value)
                                If TaxOTO > 0 Then
                                    StrData(row, 10) = TaxOTO.ToString
                                    StrData(row, 11) = RS.Fields("M_科目_1.税率").Value.ToString
                                End If
                            Case 2
                                TaxOTO = If(IsDBNull(RS.Fields("M_科目.簡易消費税区分").Value), 0, RS.Fields("M_科目.簡易消費税区分").Value)
                                If TaxOTO > 0 Then
                                    StrData(row, 3) = TaxOTO.ToString
                                    StrData(row, 4) = RS.Fields("M_科目.税率").Value.ToString
                                End If
                                TaxOTO = If(IsDBNull(RS.Fields("M_科目_1.簡易消費税区分").Value), 0, RS.Fields("M_科目_1.簡易消費税区分").Value)
                                If TaxOTO > 0 Then
                                    StrData(row, 10) = TaxOTO.ToString
                                    StrData(row, 11) = RS.Fields("M_科目_1.税率").Value.ToString
                                End If
                        End Select
                        StrData(row, 5) = CType(0, String)  ' "消費税額
                        StrData(row, 6) = VB6.Format(money1, "#,##0") ' "金額
                        StrData(row, 7) = RS.Fields("M_科目_1.固定コード").Value.ToString
                        StrData(row, 8) = RS.Fields("M_科目_1.科目コード").Value.ToString
                        StrData(row, 9) = RS.Fields("M_科目_1.科目名").Value.ToString
                        StrData(row, 12) = CType(0, String)  ' "消費税額
                        StrData(row, 13) = VB6.Format(money2, "#,##0") ' "金額
                        StrData(row, 14) = tempOutLine  '摘要
                        StrData(row, 15) = CType(1, String) '種別
                    End If
                Finally
                    RS.Close()
                End Try
            End If

        Finally


        End Try

    End Sub

    ''' <summary>
    ''' 未払メッセージを取得
    ''' </summary>
    ''' <remarks></remarks>
    Public Function GetMsgCreateMib() As String
        ' Builds the notice about the first unposted batch. With a six-character 未払年月 (year then
        ' month) it returns the year and month, followed by the comment on a new line when there
        ' is one. With only a comment it returns "未払は<摘要>月分一括支払処理です。". With neither it returns "".
        Dim ym As Date, strYM As String, title As String
        Dim message As String = ""
        Dim RS As Recordset
        Dim sql As New StringBuilder
        '*************************
        '未登録の月次一括未払を取得
        '*************************

        sql.AppendLine("SELECT")
        sql.AppendLine("  *")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_月次一括未払")
        sql.AppendLine("WHERE")
        sql.AppendLine("  登録区別 IS NULL")

        strYM = "" : title = ""
        RS = New Recordset
        RS.Open(sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Try

            ' Only the first unposted header is read.
            If RS.EOF = False Then
                strYM = If(IsDBNull(RS.Fields("未払年月").Value), "", RS.Fields("未払年月").Value)
                title = CType(RS.Fields("摘要").Value, String)
            End If
        Finally
            RS.Close()
        End Try
        ' When a year-month exists, the comment is kept as a suffix for the message built below;
        ' otherwise the message is built here from the comment alone.
        If title <> "" Then
            If strYM <> "" Then
                title = vbCr & title & "月分一括支払処理"
            Else
                message = "未払は" & title & "月分一括支払処理です。" & vbCr
            End If
        Else
            title = ""
        End If
        ' The first four characters are taken as the year and the next two as the month, with day
        ' 01, so shorter text makes Substring throw.
        If strYM <> "" Then
            ym = DateTime.Parse(strYM.Substring(0, 4) + "/" + strYM.Substring(4, 2) + "/01")
            message = "未払は" & ym.Year & "年" & ym.Month & "月分" & title & "です。" & vbCr
        End If
        Return message
    End Function

    ''' <summary>科目別のクロス集計を印刷する</summary>
    ''' <remarks></remarks>
    Public Sub KamokuCrossPrint()
        ' Runs the full aggregation in KamokuPrint mode, which ends in the account-wise sheet
        ' print.
        Call SetCrossTabulation(CrossTabuType.KamokuPrint)
    End Sub

    ''' <summary>業者別のクロス集計を印刷する</summary>
    ''' <remarks></remarks>
    Public Sub GyoshaCrossPrint()
        ' Same as KamokuCrossPrint but pivots on credit accounts for the supplier-wise sheet.
        Call SetCrossTabulation(CrossTabuType.GyoshaPrint)
    End Sub

    '********************************************************************************
    '* 印刷する未払一括伝票処理の前半部分
    '* 印刷用のリストを作成する　後半部分は PrintMibaraiDenpyo メソッド
    '*******************************************************************************
    ''' <summary>印刷用データを作成する</summary>
    ''' <remarks></remarks>
    Public Sub PrintShiwakeDenpyo()

        ' Aggregates again in Print mode, then gives every print row a slip number and line
        ' number. It uses the same 64-line and IsNewPage rules as posting and collects the rows in
        ' _prtAllList. Exceptions are shown in a message box instead of being raised.
        Dim nowdateTime1 As Date = DateTime.Now
        Dim inpDate As Date = CDate(nowdateTime1.ToString("yyyy/MM/dd"))
        Dim jiKashi As Boolean = False

        '*******************************************************
        '* 再集計
        '*******************************************************
        SetCrossTabulation(CrossTabuType.Print)
        ' Without data _prtAllList is left untouched; PrintMibaraiDenpyo checks the same count
        ' before using it.
        If _mishuIkkatuListAllMiNo.Count > 0 Then
            Dim newDenpyoNo As Integer
            Dim denp As RowSum
            Dim idxDenpKeriName As String
            Dim idxDenpNoList As Integer
            Dim resultMiNo As String
            Dim counter As Integer

            Try
                '***********************************************************************************
                '* 印刷対象データをまとめるコレクション
                '***********************************************************************************
                _prtAllList = New List(Of RowSum)
                ' idxDenpNoList follows _printMiNoList order, which CreateResistData sorted, the
                ' same order in which _printListAllMiNo was filled.
                idxDenpNoList = 0


                ' Order is No, then division, then that No's rows in stored order.
                For Each resultMiNo In _printMiNoList
                    For Each idxDenpKeriName In _colKeiriKubunArryList
                        counter = 0
                        jiKashi = False
                        ' Numbering restarts for each division; jiKashi here only marks that the
                        ' division's first slip number has been taken.
                        newDenpyoNo = 0
                        ' Each No's print rows from CreateResistData are scanned once per division
                        ' key.
                        For Each denp In _printListAllMiNo(idxDenpNoList)
                            If idxDenpKeriName = denp.KeiriKubun Then
                                '**********************************************************************
                                '* 自動仕訳の対象は2行使用
                                '* 一伝票最大64行
                                '**********************************************************************
                                Dim newKamPaymentRow As Integer
                                newKamPaymentRow = 0

                                ' Same auto-journal test as posting, so a row that posting would
                                ' write on two lines is also counted as two lines here.
                                If CheckAutoDen(0, CType(denp.RowKoteiCode_L, Integer)) Then
                                    newKamPaymentRow = 1
                                ElseIf CheckAutoDen(1, CType(denp.RowKoteiCode_R, Integer)) Then
                                    newKamPaymentRow = 1
                                End If

                                If counter = 0 _
                                Or CInt(counter + newKamPaymentRow) >= 64 _
                                Or denp.IsNewPage = True Then
                                    counter = 0

                                    ' The first slip of a division takes the largest 伝票No最小 stored
                                    ' for the division, or the journal table's next number when
                                    ' none is stored; each later slip adds 1.
                                    If jiKashi = False Then
                                        newDenpyoNo = GetDenpMaxNo("M_月次一括未払入力明細", "伝票No最小", "事業区分", CType(idxDenpKeriName, Integer))
                                        If newDenpyoNo = 0 Then
                                            newDenpyoNo = GetMaxID("M_仕訳伝票", "伝票No", "事業区分", CType(idxDenpKeriName, Integer))
                                        End If
                                        jiKashi = True
                                    Else
                                        newDenpyoNo = newDenpyoNo + 1
                                    End If

                                End If

                                '*********************************************************
                                '* 印刷行を追加する
                                '*********************************************************
                                counter = SetShikinShushi(counter, CType(newDenpyoNo, String), denp, CType(denp.KeiriKubun, Integer), _prtAllList)
                            End If
                        Next
                    Next
                    ' Moves to the next No's print rows.
                    idxDenpNoList = idxDenpNoList + 1
                Next

            Catch ex As Exception
                ' Any failure is shown to the user, leaving _prtAllList as far as it got.
                MessageBox.Show(FormThis, ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' 経理区分毎の伝票番号の最大値を取得する
    ''' </summary>
    ''' <param name="TableName"></param>
    ''' <param name="FieldName"></param>
    ''' <param name="Where"></param>
    ''' <param name="BusinessType"></param>
    ''' <returns>最大値、見つからない時は0</returns>
    ''' <remarks></remarks>
    Public Function GetDenpMaxNo(ByVal TableName As Object, ByRef FieldName As String, ByVal Where As String, ByVal BusinessType As Integer) As Integer
        ' Returns MAX of the field over rows of the given table whose Where column equals
        ' BusinessType, or 0 when no value exists. Table and field names go straight into the SQL
        ' text.
        Dim RS As Recordset
        Dim sql As New StringBuilder

        sql.AppendLine("SELECT")
        sql.AppendLine("  MAX(" & FieldName & ") AS MaxCode")
        sql.AppendLine("FROM")
        sql.AppendLine(CStr(TableName))
        sql.AppendLine("WHERE")
        sql.AppendLine("  " & TableName & "." & Where & " = " & BusinessType)

        RS = New Recordset
        RS.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
        Try
            If RS.EOF = False Then
                ' A NULL maximum (no matching rows) becomes 0, which PrintShiwakeDenpyo treats as
                ' "use the journal table instead".
                Return CInt(IIf(IsDBNull(RS.Fields("MaxCode").Value), 0, RS.Fields("MaxCode").Value))
            End If
            Return 0
        Finally
            RS.Close()
        End Try
    End Function

    ''' <summary>
    ''' 未払一括登録伝票印刷
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PrintMibaraiDenpyo()

        ' Builds the print rows, adds each No's header date and comment, and prints the
        ' slip-confirmation list; with no data only a message is shown.
        Call PrintShiwakeDenpyo()
        '**************************************************************
        '*  データなしのときはメッセージを表示する
        '**************************************************************
        If _mishuIkkatuListAllMiNo.Count <= 0 Then
            ' The data check comes after PrintShiwakeDenpyo so the count reflects the Print-mode
            ' aggregation.
            MessageBox.Show("印刷するデータは見つかりませんでした。", "伝票生成確認印刷")
            Return
        End If

        Cursor.Current = MousePoint_1

        '********************************************
        '* イニシャライズ
        '********************************************
        Dim miNo As Long
        Dim idxMibOutGetu As Integer
        Dim mibHeadInfo As List(Of RowSum)
        Dim mibHeadInfoList As List(Of RowSum)
        Dim prtFndList As List(Of RowSum)
        Dim prtAllList As New List(Of RowSum)
        Dim prtData As RowSum

        mibHeadInfoList = New List(Of RowSum)
        '********************************************************
        '* 未払№ヘッダー部分を取得処理
        '********************************************************
        Call GetMibHeadList(mibHeadInfoList)

        ' idxMibOutGetu indexes _cmtAllMiNo in the same sorted No order used to fill it.
        idxMibOutGetu = 0
        miNo = 0

        For Each miNoKey As String In _printMiNoList
            '*******************************************************
            '   未払№をキーとしてコレクション抽出処理
            '*******************************************************
            _findPrintMiNo = miNoKey
            ' Both lists are filtered by the same No through the shared _findPrintMiNo field.
            mibHeadInfo = mibHeadInfoList.FindAll(AddressOf FindPrintMiNo(Of RowSum))
            prtFndList = _prtAllList.FindAll(AddressOf FindPrintMiNo(Of RowSum))
            '********************************************************
            '   未払№情報を印刷リストに書き込み
            '********************************************************
            For Each prtData In prtFndList
                '**************************
                '作成日
                '**************************
                If Not IsDBNull(mibHeadInfo(0).PrtDenpyoDate) Then
                    ' The header's creation date is copied onto each print row of that No.
                    prtData.PrtDenpyoDate = mibHeadInfo(0).PrtDenpyoDate
                Else
                    prtData.PrtDenpyoNo = ""
                    prtData.PrtDenpyoDate = Nothing
                End If
                '**************************
                '摘要
                '**************************
                prtData.PrtTekiyo = CType(_cmtAllMiNo(idxMibOutGetu), String)
                ' Rows are added No by No, so XLSPrint receives them grouped by No before it
                ' regroups them by division.
                prtAllList.Add(prtData)
            Next

            idxMibOutGetu = idxMibOutGetu + 1

        Next miNoKey
        ' The key list is the last No's list from CrossTabulationEdit; every No shares the same
        ' pivot keys.
        XLSPrint(prtAllList, _colKeiriKubunArryList)

    End Sub

    '*******************************************
    '未払№、伝票作成日をコレクションに追加
    '*******************************************
    ''' <summary>
    ''' 月次一括未払の見出し情報を取得する
    ''' </summary>
    ''' <param name="lst"></param>
    ''' <remarks></remarks>
    Private Sub GetMibHeadList(ByVal lst As IList)
        ' Reads every header into the list as a RowSum with No and creation date. A NULL date
        ' becomes the default DateTime value, and an empty table adds nothing.
        Dim RS As ADODB.Recordset
        Dim sql As New StringBuilder

        sql.AppendLine("SELECT")
        sql.AppendLine("  *")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_月次一括未払")

        RS = New ADODB.Recordset
        ' A client-side cursor reads the whole result at once.
        RS.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        RS.Open(sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Try
            If RS.EOF = False Then
                Dim mibaraiIkkatuList As New List(Of RowSum)
                Dim mibaraiHeadIkkatuInfo As New RowSum

                While RS.EOF = False
                    mibaraiHeadIkkatuInfo = New RowSum
                    mibaraiHeadIkkatuInfo.PrtMiNo = CType(RS.Fields("未払No").Value, System.String)
                    ' CType of Nothing to DateTime yields the default date, so a missing date is
                    ' never left as DBNull here.
                    mibaraiHeadIkkatuInfo.PrtDenpyoDate = CType(If(IsDBNull(RS.Fields("伝票作成日").Value), Nothing, RS.Fields("伝票作成日").Value), DateTime)
                    lst.Add(mibaraiHeadIkkatuInfo)
                    RS.MoveNext()
                End While
            End If
        Finally
            RS.Close()
        End Try

    End Sub

    ''' <summary>
    ''' 伝票出力確認リストを印刷する
    ''' </summary>
    ''' <param name="mibAllList"></param>
    ''' <param name="keiriList"></param>
    ''' <remarks></remarks>
    Public Sub XLSPrint(ByVal mibAllList As List(Of RowSum), ByVal keiriList As List(Of String))
        ' Prints the confirmation list from the XLT template: one run of pages per division. Each
        ' row uses two template lines, and a page breaks once lines exceeds 69, so 35 rows fit on
        ' a page. Errors on a single row are written to the console and that row is skipped.
        Dim excelLines As Integer = 1, lastTekiyo As String, oldPrtDenp As String, newPrtDenp As String, rowNum As Long
        Dim lines As Integer = 0
        oldPrtDenp = "" : newPrtDenp = "" : lastTekiyo = ""
        rowNum = 1

        LblNowCalcu.Text = " 未払情報 印刷中．．．"
        Application.DoEvents()
        Cursor.Current = Cursors.WaitCursor

        ' The bar counts every row in the list, across all divisions.
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = mibAllList.Count
        ProgressBar1.Value = 0

        XlsReport = New AdvanceSoftware.VBReport7.Xls.XlsReport
        ' The template is loaded from the P_XLT folder under the application directory.
        XlsReport.FileName = My.Application.Info.DirectoryPath() + "\\P_XLT\月次一括未払.XLT"

        _viewerControl = New PPLib.frmPreview
        _viewerControl.WindowState = FormWindowState.Maximized
        _viewerControl.ViewerControl1.Clear()
        _viewerControl.DocumentTitle = "未払登録"

        ' Report.Start and File must come before NextPage opens the first page.
        XlsReport.Report.Start()
        XlsReport.Report.File()

        Dim prtList As List(Of RowSum)
        Dim idxPrtData As RowSum
        Dim kamokuCdL As Long
        Dim kamokuCdR As Long
        Dim businessTypeInt As Integer

        ' rowNum restarts at 1 for every division's run of pages.
        For Each idxDenpKeriName As String In keiriList
            rowNum = 1

            '*****************
            '* 経理区分毎の印刷リストの作成
            '*****************
            prtList = FndAlKeiri(idxDenpKeriName, mibAllList)

            ' A page-start error aborts the print without showing the preview.
            If NextPage(excelLines, idxDenpKeriName) <> 0 Then
                MessageBox.Show(FormThis, XlsReport.ErrorMessage, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Return
            End If

            For Each idxPrtData In prtList
                Try
                    If lines > 69 Then
                        '*********************
                        '* 改ページ
                        '*********************
                        excelLines = excelLines + 1
                        lines = 0
                        oldPrtDenp = ""
                        newPrtDenp = ""

                        XlsReport.Page.End()
                        If NextPage(excelLines, idxPrtData.KeiriKubun) <> 0 Then
                            MessageBox.Show(FormThis, XlsReport.ErrorMessage, Application.ProductName, _
                                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return
                        End If
                    End If

                    '***********************
                    ' 伝票日付、伝票番号
                    '***********************
                    If Not (idxPrtData.PrtDenpyoDateStr = "") And Not (idxPrtData.PrtDenpyoNo.ToString Is Nothing) Then
                        ' The slip date is printed when it changes and at the top of every page.
                        If (Not oldPrtDenp = idxPrtData.PrtDenpyoDate.ToString) _
                        Or lines = 0 Then
                            oldPrtDenp = idxPrtData.PrtDenpyoDate.ToString
                            XlsReport.Cell("**伝票日付", 0, lines).Value = idxPrtData.PrtDenpyoDateStr
                        End If
                        ' A repeated slip number prints as blanks plus the line number; a new one
                        ' prints in full. Example: slip "12", row "3" prints "   12- 3".
                        If newPrtDenp = idxPrtData.PrtDenpyoNo.ToString Then
                            XlsReport.Cell("**伝票番号", 0, lines).Value = "".ToString.PadLeft(5) & "-" & idxPrtData.PrtRowID.PadLeft(2)
                        Else
                            newPrtDenp = idxPrtData.PrtDenpyoNo.ToString
                            XlsReport.Cell("**伝票番号", 0, lines).Value = idxPrtData.PrtDenpyoNo.PadLeft(5) & "-" & idxPrtData.PrtRowID.PadLeft(2)
                        End If
                    End If

                    ' rowNum is the running row number within the division, unlike the slip line
                    ' numbers in PrtRowID.
                    XlsReport.Cell("**行番", 0, lines).Value = rowNum

                    kamokuCdL = CLng((idxPrtData.RowKoteiCode_L))
                    businessTypeInt = CInt((idxPrtData.KeiriKubun))
                    XlsReport.Cell("**借方科目コード", 0, lines).Value = idxPrtData.RowKamokuCode_L
                    XlsReport.Cell("**借方科目名", 0, lines).Value = GetKanjyouName(CInt(kamokuCdL), businessTypeInt)

                    ' The tax class is shown in brackets only when greater than zero.
                    If idxPrtData.PrtTaxCode_L > 0 Then
                        XlsReport.Cell("**借方税区分", 0, lines).Value = "[" & idxPrtData.PrtTaxCode_L.PadLeft(3) & "]"
                    End If

                    kamokuCdR = CLng((idxPrtData.RowKoteiCode_R))
                    businessTypeInt = CInt((idxPrtData.KeiriKubun))

                    XlsReport.Cell("**貸方科目コード", 0, lines).Value = idxPrtData.RowKamokuCode_R
                    XlsReport.Cell("**貸方科目名", 0, lines).Value = GetKanjyouName(CInt(kamokuCdR), businessTypeInt)

                    If idxPrtData.PrtTaxCode_R > 0 Then
                        XlsReport.Cell("**貸方税区分", 0, lines).Value = "[" & idxPrtData.PrtTaxCode_R.PadLeft(3) & "]"
                    End If

                    XlsReport.Cell("**金額", 0, lines).Value = idxPrtData.RowKingaku
                    XlsReport.Cell("**摘要", 0, lines).Value = idxPrtData.PrtTekiyo & "月分一括支払処理"

                    rowNum = rowNum + 1
                    ' Each row takes two template lines.
                    lines = lines + 2

                Catch ex As Exception
                    ' A failing row is skipped and still counts toward the progress bar below.
                    Console.Write(ex.Message)
                End Try

                ProgressBar1.Value = ProgressBar1.Value + 1
            Next idxPrtData
            ' Every division ends its page so the next division starts on a fresh page numbered
            ' one higher.
            lines = 0

            XlsReport.Page.End()

            excelLines = excelLines + 1
        Next idxDenpKeriName

        ProgressBar1.Value = ProgressBar1.Maximum
        XlsReport.Page.End()
        XlsReport.Report.End()

        '***********************************************************************
        ' プレビューを表示する
        '***********************************************************************
        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        ' The preview opens modally, owned by FormThis.
        _viewerControl.ViewerControl1.Document = XlsReport.Document

        _viewerControl.ShowDialog(FormThis)
    End Sub

    ''' <summary>
    ''' 科目別・業者別のクロス集計表を印刷する
    ''' </summary>
    ''' <param name="crossTabuCase"></param>
    ''' <param name="crossTabuData"></param>
    ''' <param name="keiriList"></param>
    ''' <param name="colSumArryAl">経理区分別の合計金額</param>
    ''' <param name="titleCmt"></param>
    ''' <param name="jiSumKingaku"></param>
    ''' <param name="notJiSumKingaku"></param>
    ''' <param name="allSumKingaku"></param>
    ''' <param name="jiKeiri"></param>
    ''' <remarks></remarks>
    Public Sub XLSPrint(ByVal crossTabuCase As Integer, _
                        ByVal crossTabuData As List(Of ColSum), _
                        ByVal keiriList As List(Of String), _
                        ByVal colSumArryAl As Decimal(), _
                        ByVal titleCmt As String, _
                        ByVal jiSumKingaku As Decimal, _
                        ByVal notJiSumKingaku As Decimal, _
                        ByVal allSumKingaku As Decimal, _
                        ByVal jiKeiri As String)
        ' Prints the account-wise or supplier-wise cross-tab sheet. It fixes the paper size and
        ' the rows and columns per page, splits the data into row pages and then column groups,
        ' and writes each page's division columns. The totals go on the last row page of each
        ' column group, followed by a modal preview.
        _isRdA4Checked = RbA4.Checked
        _isRdA3Checked = RbA3.Checked
        _isRdAutoChecked = RbAuto.Checked
        ' With auto selected, A4 is chosen when the key list, including the total column, is
        ' shorter than the A4 column count, and A3 otherwise.
        Call SetPrtPaprSize(keiriList, GetType(IdxA4XPrtKamokuColType), GetType(IdxA3XPrtKamokuColType))

        Dim colMaxLines As Integer
        Dim rowMaxLines As Integer
        ' Both A4 row limits and both A3 limits come from IdxXLTMaxLineType; the mode only decides
        ' which member is read.
        If _isRdA4Checked Then
            If crossTabuCase = CrossTabuType.KamokuPrint Then
                rowMaxLines = IdxXLTMaxLineType.KAMOKU_A4
            Else
                rowMaxLines = IdxXLTMaxLineType.A4
            End If
        ElseIf crossTabuCase = CrossTabuType.KamokuPrint Then
            rowMaxLines = IdxXLTMaxLineType.KAMOKU_A3
        Else
            rowMaxLines = IdxXLTMaxLineType.A3
        End If
        ' Columns per page are the member counts of the column enums: 7 on A4 and 15 on A3.
        colMaxLines = GetEnumLength(GetType(IdxA4XPrtKamokuColType), GetType(IdxA3XPrtKamokuColType), _isRdA4Checked, _isRdA3Checked)

        Dim pageColAll As ArrayList
        Dim page As Integer = 1
        Dim pageRowAll As ArrayList
        Dim shoriNengetu As String
        Dim xlsxReport As AdvanceSoftware.VBReport7.Xlsx.XlsxReport
        Dim lines As Integer = 0

        LblNowCalcu.Text = " 未払情報 印刷中．．．"
        Application.DoEvents()
        Cursor.Current = Cursors.WaitCursor

        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = crossTabuData.Count
        ProgressBar1.Value = 0

        ' The sheet uses the xlsx template from the P_XLT folder.
        xlsxReport = New AdvanceSoftware.VBReport7.Xlsx.XlsxReport
        xlsxReport.FileName = My.Application.Info.DirectoryPath() + "\\P_XLT\月次一括未払.xlsx"

        _viewerControl = New PPLib.frmPreview
        _viewerControl.WindowState = FormWindowState.Maximized
        _viewerControl.ViewerControl1.Clear()
        If crossTabuCase = CrossTabuType.GyoshaPrint Then
            _viewerControl.DocumentTitle = "未払業者別集計"
        Else
            _viewerControl.DocumentTitle = "未払科目別集計"
        End If

        xlsxReport.Report.Start()
        xlsxReport.Report.File()

        '*****************************************************
        '* 行数、列数でページに分割する
        '*****************************************************
        pageRowAll = DivRowPageArry(rowMaxLines, crossTabuData, keiriList)
        ' pageColAll holds one page per (column group, row page), column group outermost. Example:
        ' 20 keys on A4 give 3 column groups; with 2 row pages that makes 6 pages.
        pageColAll = DivColPageArry(colMaxLines, pageRowAll, keiriList)
        ' KamokuPrint shows the month of the first No's 未払年月; the supplier sheet shows today's
        ' date.
        shoriNengetu = GetShoriNenGetu(crossTabuCase, pageColAll)

        ' The first page goes through the overload that also writes the own, other and grand
        ' totals.
        If NextPage(xlsxReport, page, crossTabuCase, titleCmt, jiSumKingaku, notJiSumKingaku, allSumKingaku, jiKeiri, shoriNengetu) <> 0 Then
            MessageBox.Show(FormThis, xlsxReport.ErrorMessage, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        ' Each page lists only the ColSums whose keys belong to its column group.
        For Each pageData As List(Of ColSum) In pageColAll
            Dim xltIdx As IdxA4XXltType
            Dim sumIdx As Integer
            Dim colIdx As Integer = 0
            sumIdx = 0
            ' Every key is visited on every page, but keys outside this page's group find no rows,
            ' so they only advance colIdx and sumIdx.
            For Each keiri As String In keiriList
                ' colIdx wraps per group, so the first key of each group lands on column 0, which
                ' also carries the account code and name.
                If colIdx > colMaxLines - 1 Then
                    colIdx = 0
                End If
                '*****************************************
                '* 経理区分の出力列を求める
                '*****************************************
                If colIdx = 0 Then
                    ' Column 0 uses offset 0; other positions are mapped by name. Example on A4:
                    ' colIdx 3 maps to ThreeKeiri, offset 18.
                    xltIdx = IdxA4XXltType.KamokuCode
                Else
                    xltIdx = GetXltIdx(GetType(IdxA4XPrtKamokuColType), GetType(IdxA4XXltType), _
                                       GetType(IdxA3XPrtKamokuColType), GetType(IdxA3XXltType), _
                                       Integer.Parse(CType(colIdx, String)), "g", _isRdA4Checked, _isRdA3Checked)
                End If
                ' Rows are gathered per division and sorted by account code, the same order
                ' DivRowPageArry used when assigning pages.
                Dim keiriRows As List(Of ColSum) = FndAlKeiri(keiri, pageData)
                ' The text order of KamokuKamokuCdCompareTo applies, so "100" precedes "20".
                keiriRows.Sort(AddressOf KamokuKamokuCdCompareTo)
                For Each rowData As ColSum In keiriRows
                    Dim kamokuMei As String
                    Try
                        ' lines is reset for each key, so the division code and name go only above
                        ' a column's first row.
                        If lines = 0 Then
                            xlsxReport.Cell("**経理コード", xltIdx, lines).Value = rowData.KeiriKubun
                            xlsxReport.Cell("**経理区分", xltIdx, lines).Value = rowData.KeiriKubunMei
                        End If
                        Select Case colIdx
                            Case 0
                                '*****************************
                                '* 科目コード、科目名
                                '*****************************
                                xlsxReport.Cell("**科目コード", colIdx, lines).Attr.Format = "????"
                                ' Numeric codes are written as numbers, non-numeric codes as text.
                                If IsNumeric(rowData.RowKamokuCode_L) Then
                                    xlsxReport.Cell("**科目コード", colIdx, lines).Value = CInt(rowData.RowKamokuCode_L)
                                Else
                                    xlsxReport.Cell("**科目コード", colIdx, lines).Value = rowData.RowKamokuCode_L
                                End If
                                If crossTabuCase = CrossTabuType.GyoshaPrint Then
                                    kamokuMei = rowData.RowKamokuMei_L
                                    ' The supplier summary strips 未払い or 未払 from account names,
                                    ' except for KAMOKU_FUSAI_SONOTA_JIGYOU. 未払い is tested first so that its
                                    ' い is not left behind.
                                    If rowData.RowKoteiCode_L <> ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_SONOTA_JIGYOU Then
                                        If rowData.RowKamokuMei_L.IndexOf("未払い") >= 0 Then
                                            kamokuMei = rowData.RowKamokuMei_L.Replace("未払い", "").Trim
                                        ElseIf rowData.RowKamokuMei_L.IndexOf("未払") >= 0 Then
                                            kamokuMei = rowData.RowKamokuMei_L.Replace("未払", "").Trim
                                        End If
                                    End If
                                    xlsxReport.Cell("**科目名", colIdx, lines).Value = kamokuMei
                                Else
                                    xlsxReport.Cell("**科目名", colIdx, lines).Value = rowData.RowKamokuMei_L
                                End If
                        End Select
                        '*****************************
                        '* 金額
                        '*****************************
                        If _isRdA4Checked Then
                            ' xltIdx holds an A3 offset when A3 is chosen; the cases compare
                            ' numeric values, so each branch matches the offsets valid for its
                            ' paper size.
                            Select Case xltIdx
                                Case IdxA4XXltType.KamokuCode, IdxA4XXltType.OneKeiri, IdxA4XXltType.TwoKeiri, _
                                     IdxA4XXltType.ThreeKeiri, IdxA4XXltType.FourKeiri, IdxA4XXltType.FiveKeiri, _
                                     IdxA4XXltType.SixKeiri
                                    xlsxReport.Cell("**金額", xltIdx, lines).Attr.Format = "#,##0"
                                    xlsxReport.Cell("**金額", xltIdx, lines).Value = rowData.Kingaku
                            End Select
                        Else
                            Select Case xltIdx
                                Case IdxA3XXltType.KamokuCode, IdxA3XXltType.OneKeiri, IdxA3XXltType.TwoKeiri, _
                                     IdxA3XXltType.ThreeKeiri, IdxA3XXltType.FourKeiri, IdxA3XXltType.FiveKeiri, _
                                     IdxA3XXltType.SixKeiri, IdxA3XXltType.SevenKeiri, IdxA3XXltType.EightKeiri, _
                                     IdxA3XXltType.NineKeiri, IdxA3XXltType.TenKeiri, IdxA3XXltType.ElevenKeiri, _
                                     IdxA3XXltType.TwelveKeiri, IdxA3XXltType.ThirteenKeiri, IdxA3XXltType.FourteenKeiri
                                    xlsxReport.Cell("**金額", xltIdx, lines).Attr.Format = "#,##0"
                                    xlsxReport.Cell("**金額", xltIdx, lines).Value = rowData.Kingaku
                            End Select
                        End If
                        lines = lines + 1
                    Catch ex As Exception
                        Console.Write(ex.Message)
                    End Try
                    '*****************************
                    '* 最終ページには合計金額を出力
                    '*****************************
                    If page Mod pageRowAll.Count = 0 Then
                        xlsxReport.Cell("**合計金額", xltIdx, 0).Attr.Format = "#,##0"
                        xlsxReport.Cell("**合計金額", xltIdx, 0).Value = colSumArryAl(sumIdx)
                    End If
                    ' The cap keeps the bar within range when rows are counted more than once.
                    If ProgressBar1.Value < ProgressBar1.Maximum Then
                        SetProgressBarValue(ProgressBar1, ProgressBar1.Value + 1)
                    End If
                Next rowData
                sumIdx = sumIdx + 1
                colIdx = colIdx + 1
                lines = 0
            Next keiri
            ' A new page is opened only when more pages remain, through the overload without the
            ' totals block.
            page = page + 1
            ' page is compared with the total page count, so no empty page is added after the last
            ' one.
            If pageColAll.Count >= page Then
                xlsxReport.Page.Next(True)
                If NextPage(xlsxReport, page, crossTabuCase, titleCmt, jiKeiri, shoriNengetu) <> 0 Then
                    MessageBox.Show(FormThis, xlsxReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End If
            End If
        Next pageData

        ProgressBar1.Value = ProgressBar1.Maximum
        xlsxReport.Page.End()
        xlsxReport.Report.End()

        '***********************************************************************
        ' プレビューを表示する
        '***********************************************************************
        _viewerControl.TotalPage = xlsxReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = xlsxReport.Document

        _viewerControl.ShowDialog(FormThis)
    End Sub

    ''' <summary>
    ''' 処理年月の表示文字列を取得する
    ''' </summary>
    ''' <param name="crossTabuCase"></param>
    ''' <param name="allPage"></param>
    ''' <returns></returns>
    ''' <remarks>科目別は未払年月の月、それ以外は当日日付</remarks>
    Private Function GetShoriNenGetu(ByVal crossTabuCase As Integer, _
                                    ByVal allPage As ArrayList) As String

        ' IIf evaluates both branches, so the No lookup and Substring(4, 2) run in every mode.
        ' Example: 未払年月 ending "03" gives 3, full-width "３" plus 月.
        Return CType(IIf(crossTabuCase = CrossTabuType.KamokuPrint, _
                         StrConv(CStr(CInt(GetMiNenGetu(CType(allPage.Item(0), List(Of ColSum)).Item(0).PrtMiNo).Substring(4, 2))) _
                                 , VbStrConv.Wide, 0) & "月", _
                         DateTime.Now.ToString("yyyy.MM.dd")), String)
    End Function

    ''' <summary>
    ''' 未払Noから未払年月を取得する
    ''' </summary>
    ''' <param name="miNo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetMiNenGetu(ByVal miNo As String) As String
        ' Returns the first matching header's 未払年月 as text, or "" when the No has no header or the
        ' field is NULL.
        Dim datestr As String
        Dim RS As ADODB.Recordset
        Dim sql As New StringBuilder

        sql.AppendLine("SELECT")
        sql.AppendLine("  *")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_月次一括未払")
        sql.AppendLine("WHERE")
        sql.AppendLine("  未払No = " & CLng(miNo))

        RS = New ADODB.Recordset
        RS.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        RS.Open(sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Try
            If RS.EOF = False Then
                ' The value is converted with ToString, so the substring code in GetShoriNenGetu
                ' always receives text.
                datestr = CType(If(IsDBNull(RS.Fields("未払年月").Value), "", RS.Fields("未払年月").Value.ToString), String)
            Else
                Return ""
            End If
        Finally
            RS.Close()
        End Try
        Return datestr
    End Function


    '*************************************************************************
    '* 列のMax数で割ったページの配列を返す
    '*************************************************************************
    ''' <summary>
    ''' 列のMax数で割ったページの配列を返す
    ''' </summary>
    ''' <param name="clMaxLines"></param>
    ''' <param name="pageRowAllEach"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DivColPageArry(ByVal clMaxLines As Integer, _
                                    ByVal pageRowAllEach As ArrayList, _
                                    ByVal keiriList As List(Of String)) As ArrayList
        ' Splits the keys into groups of clMaxLines, then, for each group and each row page,
        ' collects that page's ColSums whose key is in the group, in key order. Example: 9 keys
        ' with 7 per page give groups of 7 and 2; with 2 row pages the result has 4 lists.
        Dim result As New ArrayList
        Dim idxKeiriList As List(Of ColSum) = New List(Of ColSum)
        Dim row As List(Of String) = New List(Of String)
        Dim keiriListEachPage As New ArrayList
        Dim counter As Integer
        Dim sumCollectionLine As List(Of ColSum) = New List(Of ColSum)
        counter = 0
        '**************************************************
        '* まず経理区分を列のMax数で分ける
        '**************************************************
        Dim colIdx As Integer
        ' counter starts a new group each time clMaxLines keys have been taken.
        For colIdx = 0 To keiriList.Count - 1
            If counter = clMaxLines Then
                counter = 0
                keiriListEachPage.Add(row)
                row = New List(Of String)
            End If
            row.Add(keiriList(colIdx))
            counter = counter + 1
        Next
        If row.Count > 0 Then
            keiriListEachPage.Add(row)
        End If
        '************************************************************
        '* 行で分けたページ毎に列の経理区分のデータを集める
        '*************************************************************
        For Each key As List(Of String) In keiriListEachPage
            ' Replaced inside the next loop, so each row page gets its own list.
            sumCollectionLine = New List(Of ColSum)
            For Each colProsData As List(Of ColSum) In pageRowAllEach
                sumCollectionLine = New List(Of ColSum)
                For Each keiri As String In key

                    idxKeiriList = FndAlKeiri(keiri, colProsData)

                    For Each Paidata As ColSum In idxKeiriList
                        sumCollectionLine.Add(Paidata)
                    Next
                Next
                ' One list per (key group, row page), group order outermost, which XLSPrint relies
                ' on when placing totals.
                result.Add(sumCollectionLine)
            Next
        Next
        Return result
    End Function


    '*************************************************************************
    '* 行の最大数で割ったページの配列を返す
    '*************************************************************************
    ''' <summary>
    ''' 行の最大数で割ったページの配列を返す
    ''' </summary>
    ''' <param name="maxLines"></param>
    ''' <param name="crossTabuData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DivRowPageArry(ByVal maxLines As Integer, _
                                    ByVal crossTabuData As List(Of ColSum), _
                                    ByVal keiriList As List(Of String)) As ArrayList

        ' For each key, sorts its rows by account code and stamps page numbers on the ColSum
        ' objects in blocks of maxLines. It then merges the rows that share a page number into one
        ' list per page, across all keys in key order. Example with 51 per page: key A has 60
        ' rows, key B has 10; page 1 holds 51 A rows and 10 B, page 2 holds 9 A rows.
        Dim result As New ArrayList
        Dim row As Integer = 0
        Dim page As Integer = 1
        Dim pageRow As List(Of ColSum) = New List(Of ColSum)
        Dim findKeiriList As List(Of ColSum)
        Dim idx As Integer


        ' Keys are processed in key-list order, so each merged page keeps that column order.
        For Each idxKeiriName As String In keiriList
            findKeiriList = FndAlKeiri(idxKeiriName, crossTabuData)
            findKeiriList.Sort(AddressOf KamokuKamokuCdCompareTo)

            '経理区分毎にページ番号を振り直す
            row = 0 : page = 1
            ' Page numbering restarts for each key, so rows of different keys with the same number
            ' share a printed page.
            pageRow = New List(Of ColSum)
            For Each listIdx As ColSum In findKeiriList
                ' A full block is pushed before the next row is stamped, so each page holds at
                ' most maxLines rows per key.
                If row = maxLines Then
                    row = 0
                    '*********************************************************
                    '新しいページが始まればPageデータを作成する
                    '*********************************************************
                    result.Add(pageRow)
                    page = page + 1
                    pageRow = New List(Of ColSum)
                End If
                ' PageNo is written on the shared ColSum objects, so the merge below can pick them
                ' out by page.
                listIdx.PageNo = CType(page, String)
                pageRow.Add(listIdx)
                row = row + 1
            Next
            '*******************************************************
            '* 残りのデータがあれば追加する
            '*******************************************************
            If pageRow.Count > 0 Then
                result.Add(pageRow)
                ' The row page count is the highest last page among the keys. Example: 3 keys of
                ' 120 rows at 51 per page end at page 3, so 3 row pages.
                idx = Max(idx, page)
            End If
        Next
        '***********************************************************
        ' 同じページ番号のデータを経理順に繋げる
        '***********************************************************
        Dim onePageRow As New ArrayList
        Dim page1tmp As List(Of ColSum)
        page1tmp = New List(Of ColSum)

        ' An empty key list or empty data returns an empty list.
        If result.Count > 0 Then
            ' idx is the highest page number reached by any key, so every page from 1 to idx gets
            ' a list.
            For mdPage As Integer = 1 To idx
                page1tmp = New List(Of ColSum)
                For Each pageRowItem As List(Of ColSum) In result
                    For Each rowPageItem As ColSum In pageRowItem
                        If mdPage = rowPageItem.PageNo Then
                            page1tmp.Add(rowPageItem)
                        End If
                    Next
                Next
                onePageRow.Add(page1tmp)
            Next
        End If
        Return onePageRow
    End Function

    '************************************************************************************************
    '* 自動選択の場合に経理区分の数で用紙を決める
    '************************************************************************************************
    Private Sub SetPrtPaprSize(ByVal keiriList As List(Of String), _
                               ByVal idxClA4Type As Type, _
                               ByVal idxClA3Type As Type)

        ' Only the auto choice changes a flag; with A4 or A3 chosen directly the flags keep their
        ' radio values.
        If _isRdAutoChecked Then
            ' Example: 6 keys (total column included) is fewer than 7, so A4; 7 or more goes to
            ' A3.
            If [Enum].GetValues(idxClA4Type).Length > keiriList.Count Then
                _isRdA4Checked = True
            Else
                _isRdA3Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' 列挙体の個数を返す
    ''' </summary>
    ''' <param name="idxClA4Type"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetEnumLength(ByVal idxClA4Type As Type, _
                                    ByVal idxClA3Type As Type, _
                                    ByVal isRdA4 As Boolean, _
                                    ByVal isRdA3 As Boolean) As Integer

        ' Returns the member count of the chosen column enum: 7 for A4 and 15 for A3.
        If isRdA4 Then
            Return (CType([Enum].GetValues(idxClA4Type), Array)).Length
        ElseIf isRdA3 Then
            Return (CType([Enum].GetValues(idxClA3Type), Array)).Length
        End If
    End Function

    ''' <summary>
    ''' 列挙体の名前から出力列の位置を取り出す
    ''' </summary>
    ''' <param name="inclA4Type"></param>
    ''' <param name="searchA4Type"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetXltIdx(ByVal inclA4Type As Type, _
                               ByVal searchA4Type As Type, _
                               ByVal inclA3Type As Type, _
                               ByVal searchA3Type As Type, _
                               ByVal search As Object, _
                               ByVal frmtString As String, _
                               ByVal isRdA4 As Boolean, _
                               ByVal isRdA3 As Boolean) As Integer

        ' Turns a column position into a template offset by name. Enum.Format with "g" gives the
        ' member name for the position, and Parse finds the member of that name in the offset
        ' enum. Example: 5 gives "FiveKeiri", which parses to offset 30.
        Dim listTypeStr As String = ""

        If isRdA4 Then
            ' Positions map to names through IdxA4XPrtKamokuColType, whose members run 0 to 6.
            listTypeStr = [Enum].Format(inclA4Type, search, frmtString)
            Return CType([Enum].Parse(searchA4Type, listTypeStr), Integer)
        ElseIf isRdA3 Then
            listTypeStr = [Enum].Format(inclA3Type, search, frmtString)
            Return CType([Enum].Parse(searchA3Type, listTypeStr), Integer)
        End If
    End Function

#Region "集計表の改ページ処理"
    ''' <summary>改ページ処理</summary>
    ''' <param name="Page"></param>
    ''' <param name="crossTabuCase"></param>
    ''' <param name="titleCmt"></param>
    ''' <param name="jiKeiri"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function NextPage(ByVal Page As Integer, _
                             ByVal crossTabuCase As Integer, _
                             ByVal titleCmt As String, _
                                ByVal jiKeiri As String, _
                                ByVal dispShoriNengetuStr As String) As AdvanceSoftware.VBReport7.ErrorNo
        ' Starts a page on the shared XlsReport using the template sheet for the paper size and
        ' mode. It fills the title, the own-division headings, 総計, the processing date text and
        ' the page number, then returns the report's error number.
        If _isRdA3Checked Then
            XlsReport.Page.Start(If(crossTabuCase = CrossTabuType.KamokuPrint, "月次一括クロス集計A3（科目別）", "月次一括クロス集計A3（業者別）"), "1")
        End If
        If _isRdA4Checked Then
            XlsReport.Page.Start(If(crossTabuCase = CrossTabuType.KamokuPrint, "月次一括クロス集計A4（科目別）", "月次一括クロス集計A4（業者別）"), "1")
        End If

        If crossTabuCase = CrossTabuType.KamokuPrint Then
            XlsReport.Cell("**タイトル").Value = CType(titleCmt & "月分 科目別集計表", String)
        End If
        If crossTabuCase = CrossTabuType.GyoshaPrint Then
            XlsReport.Cell("**タイトル").Value = CType(titleCmt & "月分 業者別集計表", String)
        End If

        Call SetSumHeadInfo(jiKeiri)

        XlsReport.Cell("**計タイトル").Value = CType("総計", String)
        XlsReport.Cell("**処理年月").Value = dispShoriNengetuStr
        ' The page number is right-aligned in three characters. Example: 7 prints as "No.  7".
        XlsReport.Cell("**No").Value = "No." & String.Format("{0}", Page.ToString.PadLeft(3, " "c))

        Return XlsReport.ErrorNo

    End Function

    ''' <summary>改ページ処理:XlsxReport</summary>
    ''' <param name="xlsReport"></param>
    ''' <param name="Page"></param>
    ''' <param name="crossTabuCase"></param>
    ''' <param name="titleCmt"></param>
    ''' <param name="jiKeiri"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function NextPage(ByVal XlsReport As AdvanceSoftware.VBReport7.Xlsx.XlsxReport, _
                             ByVal Page As Integer, _
                             ByVal crossTabuCase As Integer, _
                             ByVal titleCmt As String, _
                             ByVal jiKeiri As String, _
                             ByVal dispShoriNengetuStr As String) As AdvanceSoftware.VBReport7.ErrorNo
        ' For the xlsx report, Page.Start is called only on page 1; every page, the first
        ' included, repeats the template block.
        If _isRdA3Checked Then
            If Page = 1 Then
                XlsReport.Page.Start(If(crossTabuCase = CrossTabuType.KamokuPrint, "月次一括クロス集計A3（科目別）", "月次一括クロス集計A3（業者別）"), "1")
                ' The repeat runs for every page of the chosen paper size.
                XlsReport.Page.Repeat(1, 61)
            Else
                XlsReport.Page.Repeat(1, 61)
            End If
        End If
        If _isRdA4Checked Then
            If Page = 1 Then
                XlsReport.Page.Start(If(crossTabuCase = CrossTabuType.KamokuPrint, "月次一括クロス集計A4（科目別）", "月次一括クロス集計A4（業者別）"), "1")
                XlsReport.Page.Repeat(1, 61)
            Else
                XlsReport.Page.Repeat(1, 61)
            End If
        End If

        If crossTabuCase = CrossTabuType.KamokuPrint Then
            XlsReport.Cell("**タイトル").Value = CType(titleCmt & "月分 科目別集計表", String)
        End If
        If crossTabuCase = CrossTabuType.GyoshaPrint Then
            XlsReport.Cell("**タイトル").Value = CType(titleCmt & "月分 業者別集計表", String)
        End If

        Call SetSumHeadInfo(XlsReport, jiKeiri)

        XlsReport.Cell("**計タイトル").Value = CType("総計", String)
        XlsReport.Cell("**処理年月").Value = dispShoriNengetuStr
        XlsReport.Cell("**No").Value = "No." & String.Format("{0}", Page.ToString.PadLeft(3, " "c))

        Return XlsReport.ErrorNo

    End Function

    ''' <summary>合計金額を含む改ページ処理</summary>
    Public Function NextPage(ByVal Page As Integer, _
                             ByVal crossTabuCase As Integer, _
                             ByVal titleCmt As String, _
                                ByVal jiSumKingaku As Decimal, _
                                ByVal notJiSumKingaku As Decimal, _
                                ByVal allSumKingaku As Decimal, _
                                ByVal jiKeiri As String, _
                                ByVal dispShoriNengetuStr As String) As AdvanceSoftware.VBReport7.ErrorNo
        If _isRdA3Checked Then
            XlsReport.Page.Start(If(crossTabuCase = CrossTabuType.KamokuPrint, "月次一括クロス集計A3（科目別）", "月次一括クロス集計A3（業者別）"), "1")
        End If
        If _isRdA4Checked Then
            XlsReport.Page.Start(If(crossTabuCase = CrossTabuType.KamokuPrint, "月次一括クロス集計A4（科目別）", "月次一括クロス集計A4（業者別）"), "1")
        End If

        If crossTabuCase = CrossTabuType.KamokuPrint Then
            XlsReport.Cell("**タイトル").Value = CType(titleCmt & "月分 科目別集計表", String)
        End If
        If crossTabuCase = CrossTabuType.GyoshaPrint Then
            XlsReport.Cell("**タイトル").Value = CType(titleCmt & "月分 業者別集計表", String)
        End If

        Call SetSumHeadInfo(jiKeiri)

        ' The own, other and grand totals are written only by the totals overloads, which are used
        ' for the first page.
        XlsReport.Cell("**自経理合計").Attr.Format = "#,##0"
        XlsReport.Cell("**自経理合計").Value = jiSumKingaku
        XlsReport.Cell("**他経理合計").Attr.Format = "#,##0"
        XlsReport.Cell("**他経理合計").Value = notJiSumKingaku
        XlsReport.Cell("**合計").Attr.Format = "#,##0"
        XlsReport.Cell("**合計").Value = allSumKingaku
        XlsReport.Cell("**計タイトル").Value = CType("総計", String)
        XlsReport.Cell("**処理年月").Value = dispShoriNengetuStr
        XlsReport.Cell("**No").Value = "No." & String.Format("{0}", Page.ToString.PadLeft(3, " "c))

        Return XlsReport.ErrorNo

    End Function

    ''' <summary>
    ''' 合計金額を含む改ページ処理:XlsxReport
    ''' </summary>
    ''' <param name="XlsReport"></param>
    ''' <param name="Page"></param>
    ''' <param name="crossTabuCase"></param>
    ''' <param name="titleCmt"></param>
    ''' <param name="jiSumKingaku"></param>
    ''' <param name="notJiSumKingaku"></param>
    ''' <param name="allSumKingaku"></param>
    ''' <param name="jiKeiri"></param>
    ''' <param name="dispShoriNengetuStr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function NextPage(ByVal XlsReport As AdvanceSoftware.VBReport7.Xlsx.XlsxReport, _
                             ByVal Page As Integer, _
                             ByVal crossTabuCase As Integer, _
                             ByVal titleCmt As String, _
                                ByVal jiSumKingaku As Decimal, _
                                ByVal notJiSumKingaku As Decimal, _
                                ByVal allSumKingaku As Decimal, _
                                ByVal jiKeiri As String, _
                                ByVal dispShoriNengetuStr As String) As AdvanceSoftware.VBReport7.ErrorNo
        ' xlsx version of the totals header: page 1 starts the sheet, every page repeats the
        ' block, and then the titles, totals and page number are written.
        If _isRdA3Checked Then
            If Page = 1 Then
                XlsReport.Page.Start(If(crossTabuCase = CrossTabuType.KamokuPrint, "月次一括クロス集計A3（科目別）", "月次一括クロス集計A3（業者別）"), "1")
                XlsReport.Page.Repeat(1, 61)
            Else
                XlsReport.Page.Repeat(1, 61)
            End If
        End If
        If _isRdA4Checked Then
            If Page = 1 Then
                XlsReport.Page.Start(If(crossTabuCase = CrossTabuType.KamokuPrint, "月次一括クロス集計A4（科目別）", "月次一括クロス集計A4（業者別）"), "1")
                XlsReport.Page.Repeat(1, 61)
            Else
                XlsReport.Page.Repeat(1, 61)
            End If
        End If

        If crossTabuCase = CrossTabuType.KamokuPrint Then
            XlsReport.Cell("**タイトル").Value = CType(titleCmt & "月分 科目別集計表", String)
        End If
        If crossTabuCase = CrossTabuType.GyoshaPrint Then
            XlsReport.Cell("**タイトル").Value = CType(titleCmt & "月分 業者別集計表", String)
        End If

        Call SetSumHeadInfo(XlsReport, jiKeiri)

        XlsReport.Cell("**自経理合計").Attr.Format = "#,##0"
        XlsReport.Cell("**自経理合計").Value = jiSumKingaku
        XlsReport.Cell("**他経理合計").Attr.Format = "#,##0"
        XlsReport.Cell("**他経理合計").Value = notJiSumKingaku
        XlsReport.Cell("**合計").Attr.Format = "#,##0"
        XlsReport.Cell("**合計").Value = allSumKingaku
        XlsReport.Cell("**計タイトル").Value = CType("総計", String)
        XlsReport.Cell("**処理年月").Value = dispShoriNengetuStr
        XlsReport.Cell("**No").Value = "No." & String.Format("{0}", Page.ToString.PadLeft(3, " "c))

        Return XlsReport.ErrorNo

    End Function

    ''' <summary>
    ''' 自経理名と自経理以外の見出しを設定する
    ''' </summary>
    ''' <param name="jiKeiri"></param>
    ''' <remarks></remarks>
    Private Sub SetSumHeadInfo(ByVal jiKeiri As String)
        ' Writes the own-division short name and the same name followed by 以外 as the two total
        ' headings.
        XlsReport.Cell("**自経理名").Value = jiKeiri
        XlsReport.Cell("**自経理以外").Value = jiKeiri & "以外"
    End Sub

    ''' <summary>
    ''' 自経理名と自経理以外の見出しを設定する
    ''' </summary>
    ''' <param name="XlsReport"></param>
    ''' <param name="jiKeiri"></param>
    ''' <remarks></remarks>
    Private Sub SetSumHeadInfo(ByVal XlsReport As AdvanceSoftware.VBReport7.Xlsx.XlsxReport, ByVal jiKeiri As String)
        ' Same as the other overload but writes to the xlsx report passed in.
        XlsReport.Cell("**自経理名").Value = jiKeiri
        XlsReport.Cell("**自経理以外").Value = jiKeiri & "以外"
    End Sub
#End Region

    ''' <summary>伝票出力確認リストの改ページ処理</summary>
    ''' <param name="Page"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function NextPage(ByVal Page As Integer, _
                             ByVal keiri As String) As AdvanceSoftware.VBReport7.ErrorNo
        ' Starts a confirmation-list page for one division: the division's short name in brackets,
        ' today's date and the page number. The division text is converted to Integer, so it must
        ' be numeric.
        Dim keiriShortName As String
        Dim keiriList As String = ""

        '経理区分マスタから略称を取得
        keiriShortName = GetKeiriNameShort(CType(keiri, Integer))


        ' Each division's pages use the 未払一括伝票 template sheet.
        XlsReport.Page.Start("未払一括伝票", "1")

        XlsReport.Cell("**タイトル").Value = "伝　票　出　力　確　認"
        XlsReport.Cell("**経理区分名").Value = "【" & keiriShortName & "】"
        XlsReport.Cell("**処理年月").Value = DateTime.Now.ToString("yyyy.MM.dd")
        XlsReport.Cell("**No").Value = "No." & String.Format("{0}", Page.ToString.PadLeft(3, " "c))

        Return XlsReport.ErrorNo
    End Function

#Region "List のソート"
    ''' <summary>
    ''' 未払No、経理区分、科目コードの順に並べる比較クラス
    ''' </summary>
    ''' <remarks></remarks>
    Private Class ClLnLstComparer
        Implements IComparer(Of ColSum)
        ''' <summary>
        ''' Orders ColSums by No and division, both parsed as numbers, then by account code as text.
        ''' Example: Nos "9" and "10" compare as 9 &lt; 10, but codes "100" and "20" compare as
        ''' text, so "100" comes first. A non-numeric No or division makes Parse throw.
        ''' </summary>
        Public Function Compare(ByVal x As ColSum, ByVal y As ColSum) As Integer _
            Implements IComparer(Of ColSum).Compare
            ' The account code is compared only when both the No and the division are equal.
            If Long.Parse(x.PrtMiNo).CompareTo(Long.Parse(y.PrtMiNo)) = 0 Then
                If Integer.Parse(x.KeiriKubun).CompareTo(Integer.Parse(y.KeiriKubun)) = 0 Then
                    Return x.RowKamokuCode_L.CompareTo(y.RowKamokuCode_L)
                Else
                    Return Integer.Parse(x.KeiriKubun).CompareTo(Integer.Parse(y.KeiriKubun))
                End If
            Else
                Return Long.Parse(x.PrtMiNo).CompareTo(Long.Parse(y.PrtMiNo))
            End If
        End Function
    End Class
#End Region

End Class
