''' <summary>
''' Holds the values printed for one row: document fields, a left and a right set of code and name
''' fields, an amount and a page-break flag. Callers fill it through the properties, and every
''' property except PrtDenpyoDate simply stores and returns its field. Setting PrtDenpyoDate also
''' builds the read-only PrtDenpyoDateStr through GetJapTime. So the date and its text match only
''' when the date is assigned through that setter.
''' </summary>
Public Class RowSum
    ''' <summary>
    ''' Padding widths used by GetJapTime. Both members are 2, and the formatted month and day each
    ''' take their width from Month.
    ''' </summary>
    Enum PadSizeType As Integer
        Year = 2
        Month = 2
    End Enum

    '印刷用データクラスメンバー
    Private _prtMiNo As String
    Private _prtRowID As String
    Private _prtDenpyoNo As String
    Private _prtDenpyoDate As Date
    ''' <summary>
    ''' Filled only by the PrtDenpyoDate setter, so it stays Nothing until that setter has run, even
    ''' though the Date field itself starts at Date.MinValue.
    ''' </summary>
    Private _prtDenpyoDateStr As String
    Private _prtTaxCode_L As String
    Private _prtTaxCode_R As String
    Private _prtTekiyo As String

    Private _keiriKubun As String
    Private _keiriKubunMei As String

    Private _rowKoteiCode_L As String
    Private _rowKamokuCode_L As String
    Private _rowKamokuMei_L As String
    Private _rowKoteiCode_R As String
    Private _rowKamokuCode_R As String
    Private _rowKamokuMei_R As String
    Private _rowKingaku As Decimal


    ''' <summary>
    ''' Defaults to False, and only the IsNewPage setter changes it here.
    ''' </summary>
    Private _isNewPage As Boolean = False

#Region "印字用プロパティ"


#Region "取引プロパティ"


    Public Property PrtMiNo() As String
        Get
            Return _prtMiNo
        End Get
        Set(ByVal Value As String)
            _prtMiNo = Value
        End Set
    End Property

    Public Property PrtRowID() As String
        Get
            Return _prtRowID
        End Get
        Set(ByVal Value As String)
            _prtRowID = Value
        End Set
    End Property

    Public Property PrtDenpyoNo() As String
        Get
            Return _prtDenpyoNo
        End Get
        Set(ByVal Value As String)
            _prtDenpyoNo = Value
        End Set
    End Property

    Public Property PrtDenpyoDate() As Date
        Get
            Return _prtDenpyoDate
        End Get
        Set(ByVal Value As Date)
            _prtDenpyoDate = Value
            ' Date.MinValue, the default of an unset Date, counts as no date and gives an empty
            ' string instead of formatted text.
            If Value.Equals(Date.MinValue) Then
                _prtDenpyoDateStr = ""
            Else
                ' Only month and day go into the text, so rows from different years with the same
                ' month and day print the same.
                _prtDenpyoDateStr = GetJapTime(Value)
            End If

        End Set
    End Property

    ''' <summary>
    ''' There is no setter, so the text always comes from the last value assigned to PrtDenpyoDate,
    ''' or is Nothing if none was assigned.
    ''' </summary>
    Public ReadOnly Property PrtDenpyoDateStr() As String
        Get
            Return _prtDenpyoDateStr
        End Get
    End Property

    Public Property PrtTaxCode_L() As String
        Get
            Return _prtTaxCode_L
        End Get
        Set(ByVal Value As String)
            _prtTaxCode_L = Value
        End Set
    End Property

    Public Property PrtTaxCode_R() As String
        Get
            Return _prtTaxCode_R
        End Get
        Set(ByVal Value As String)
            _prtTaxCode_R = Value
        End Set
    End Property

    Public Property PrtTekiyo() As String
        Get
            Return _prtTekiyo
        End Get
        Set(ByVal Value As String)
            _prtTekiyo = Value
        End Set
    End Property


    Public Property KeiriKubun() As String
        Get
            Return _keiriKubun
        End Get
        Set(ByVal Value As String)
            _keiriKubun = Value
        End Set
    End Property

    Public Property KeiriKubunMei() As String
        Get
            Return _keiriKubunMei
        End Get
        Set(ByVal Value As String)
            _keiriKubunMei = Value
        End Set
    End Property

#End Region


#Region "仕訳行プロパティ"


    Public Property RowKoteiCode_L() As String
        Get
            Return _rowKoteiCode_L
        End Get
        Set(ByVal Value As String)
            _rowKoteiCode_L = Value
        End Set
    End Property

    Public Property RowKamokuCode_L() As String
        Get
            Return _rowKamokuCode_L
        End Get
        Set(ByVal Value As String)
            _rowKamokuCode_L = Value
        End Set
    End Property

    Public Property RowKamokuMei_L() As String
        Get
            Return _rowKamokuMei_L
        End Get
        Set(ByVal Value As String)
            _rowKamokuMei_L = Value
        End Set
    End Property

    Public Property RowKoteiCode_R() As String
        Get
            Return _rowKoteiCode_R
        End Get
        Set(ByVal Value As String)
            _rowKoteiCode_R = Value
        End Set
    End Property

    Public Property RowKamokuCode_R() As String
        Get
            Return _rowKamokuCode_R
        End Get
        Set(ByVal Value As String)
            _rowKamokuCode_R = Value
        End Set
    End Property

    Public Property RowKamokuMei_R() As String
        Get
            Return _rowKamokuMei_R
        End Get
        Set(ByVal Value As String)
            _rowKamokuMei_R = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts at 0 when never set; unlike the date, no display text is derived from it here.
    ''' </summary>
    Public Property RowKingaku() As Decimal
        Get
            Return _rowKingaku
        End Get
        Set(ByVal Value As Decimal)
            _rowKingaku = Value
        End Set
    End Property

#End Region


    Public Property IsNewPage() As Boolean
        Get
            Return _isNewPage
        End Get
        Set(ByVal Value As Boolean)
            _isNewPage = Value
        End Set
    End Property

#End Region

    '------------ 日付処理 ------------

    '月日の取得
    Private Function GetJapTime(ByVal dt As Date) As String
        Dim dateStr As String
        ' The date goes through CStr and Date.Parse before Month and Day are read. Each number is
        ' then padded on the left with spaces to width 2. The {0:##} specifiers do not change
        ' these already padded strings. Example: 5 March gives " 3月 5日", and 25 December gives
        ' "12月25日", so the text keeps a fixed width.
        dateStr = String.Format("{0:##}月{1:##}日", Date.Parse(CStr(dt)).Month.ToString.PadLeft(PadSizeType.Month), Date.Parse(CStr(dt)).Day.ToString.PadLeft(PadSizeType.Month))
        Return dateStr
    End Function

End Class
