' Prints a monthly balance sheet, funds statement or activity statement for the month picked in
' cmbMonth, either as a monthly balance or a monthly detail report depending on PrintClass. Each
' print button builds an account list object, loads the month's aggregate amounts through
' GetujiQuery, and attaches an stKingaku to each account's Kingaku list. The funds and activity
' buttons also derive subtotal rows from amounts captured at earlier rows, so they depend on the
' list's order. XlsPrint then writes the list into an Excel template through the shared XlsReport,
' opening pages through NextPage and then NextPage2, and shows the result in a modal preview.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports PPLib
Imports ADODB
Imports AdvanceSoftware.VBReport7

Partial Friend Class frmMon_Meisai
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Selects the report variant. Load and the three print buttons treat any value other than
    ''' Getuji like Meisai. NextPage and NextPage2 treat any value other than Meisai like Getuji.
    ''' </summary>
    Enum print_Class
        None = 0
        Meisai = 1
        Getuji = 2
    End Enum
    ''' <summary>
    ''' Set once in the Load handler from MenuButton.Parameter. It is read by every print button, by
    ''' XlsPrint and by both page-start routines.
    ''' </summary>
    Dim PrintClass As print_Class
    Dim DispYear As Integer

    ''' <summary>
    ''' Holds the four amounts shown for one account row. In order, they are filled from the query
    ''' columns 式残高, 式借方計, 式貸方計 and 式当月残.
    ''' </summary>
    Private Structure stKingaku
        Dim Zengetu As Decimal
        Dim Karikata As Decimal
        Dim Kashikata As Decimal
        Dim Zandaka As Decimal
    End Structure

    ''' <summary>
    ''' Income-side rows of the three funds-statement sections, captured from codes 980001, 980101
    ''' and 980201.
    ''' </summary>
    Private Structure stCF_IN
        Dim Jigyou As stKingaku
        Dim Shisetu As stKingaku
        Dim Sonota As stKingaku
    End Structure

    ''' <summary>
    ''' Outflow-side rows of the same three sections, captured from codes 980002, 980102 and 980202.
    ''' </summary>
    Private Structure stCF_OUT
        Dim Jigyou As stKingaku
        Dim Shisetu As stKingaku
        Dim Sonota As stKingaku
    End Structure

    ''' <summary>
    ''' Section differences computed at codes 980000, 980100 and 980200. Code 980400 sums them.
    ''' </summary>
    Private Structure stCF_ToukiSagaku
        Dim Jigyou As stKingaku
        Dim Shisetu As stKingaku
        Dim Sonota As stKingaku
    End Structure

    ''' <summary>
    ''' Income-side rows of the activity statement, captured from codes 980501, 980601 and 980801.
    ''' </summary>
    Private Structure stPL_IN
        Dim Service As stKingaku
        Dim ServiceGai As stKingaku
        Dim Tokubetu As stKingaku
    End Structure

    ''' <summary>
    ''' Expense-side rows of the activity statement, captured from codes 980502, 980602 and 980802.
    ''' </summary>
    Private Structure stPL_OUT
        Dim Service As stKingaku
        Dim ServiceGai As stKingaku
        Dim Tokubetu As stKingaku
    End Structure

    ''' <summary>
    ''' Differences computed at codes 980500, 980600 and 980800. Zenki holds the carried-forward row
    ''' 980901, which is added at code 980903.
    ''' </summary>
    Private Structure stPL_ToukiSagaku
        Dim Service As stKingaku
        Dim ServiceGai As stKingaku
        Dim Tokubetu As stKingaku
        Dim Zenki As stKingaku
    End Structure


    ''' <summary>
    ''' Sets the window caption for the print variant, hides the progress widgets and fills the
    ''' month combo. It then selects the first month so CheckMonth has a value as soon as the form
    ''' opens.
    ''' </summary>
    Private Sub frmMon_Meisai_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        ' With Option Strict Off, the parameter is converted implicitly to the enum, so any number
        ' is accepted here.
        PrintClass = MenuButton.Parameter
        If PrintClass = print_Class.Getuji Then
            Me.Text = "月次残高印刷 - " & ModuleZaimu.GetKeiriName
        Else
            Me.Text = "月次明細印刷 - " & ModuleZaimu.GetKeiriName
        End If

        Me.lblNowCalcu.Visible = False
        Me.ProgressBar1.Visible = False

        Me.cmbMonth.TabStop = False
        Me.cmbMonth.DropDownStyle = ComboBoxStyle.DropDownList
        ' With OwnerDrawFixed, the items are painted only by cmbMonth_DrawItem.
        Me.cmbMonth.DrawMode = DrawMode.OwnerDrawFixed

        Call ClassComboMonth.SetCmbMonth(cmbMonth)

        If Me.cmbMonth.Items.Count > 0 Then
            ' ComboBox.MaxDropDownItems accepts only 1 to 100. The Count > 0 guard covers the
            ' lower bound, and the month list must stay within 100 entries for the upper one.
            cmbMonth.MaxDropDownItems = cmbMonth.Items.Count
            cmbMonth.SelectedIndex = 0
        End If

        ' フォームの設定
        TargetForm = Me
        TargetForm = Nothing
    End Sub

    Private Sub comClose_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles comClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns the selected month as a yyyymm integer. Every print button treats a negative result
    ''' as "no usable month" and returns before touching the database.
    ''' </summary>
    Private Function CheckMonth() As Integer
        Return ClassComboMonth.GetComboYearMonth(cmbMonth)
    End Function

    ''' <summary>
    ''' Restricts typed input to digits, backspace (8) and period (46). Enter is turned into a Tab
    ''' so focus moves on, and the Enter itself is swallowed. Any other key, for example 'a' (97),
    ''' becomes 0 and is marked Handled, so the text box ignores it.
    ''' </summary>
    Private Sub txtMonth_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        End If
        If (48 <= KeyAscii And KeyAscii <= 57) Or KeyAscii = 8 Or KeyAscii = 46 Then
        Else
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Applies the same key filter as txtMonth_KeyPress to the year box.
    ''' </summary>
    Private Sub txtYear_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        End If
        If (48 <= KeyAscii And KeyAscii <= 57) Or KeyAscii = 8 Or KeyAscii = 46 Then
        Else
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub frmMon_Meisai_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    ''' <summary>
    ''' Picks the source by comparing the requested month with the operating month. For a match, it
    ''' reads the current-period view Q_集計金額_当 with no date filter. Otherwise it reads Q_集計金額_前 for
    ''' that year and month. Both filter on the current business type and drop accounts whose four
    ''' amounts are all zero. The caller owns the returned recordset and must close it.
    ''' </summary>
    Private Function GetujiQuery(ByVal yyyymm As Integer) As ADODB.Recordset
        Dim RS As ADODB.Recordset
        Dim sSelect As System.Text.StringBuilder

        If ModuleZaimu.OperateYear * 100 + ModuleZaimu.OperateMonth = yyyymm Then
            sSelect = New System.Text.StringBuilder

            sSelect.AppendLine("SELECT")
            sSelect.AppendLine("  *")
            sSelect.AppendLine("FROM")
            sSelect.AppendLine("  Q_集計金額_当")
            sSelect.AppendLine("WHERE")
            sSelect.AppendLine("  事業区分 = " & ModuleZaimu.BusinessType.ToString)
            sSelect.AppendLine("  AND (式残高 <> 0 or 式借方計 <> 0 or 式貸方計 <> 0 or 式当月残 <> 0)")
        Else
            sSelect = New System.Text.StringBuilder

            sSelect.AppendLine("SELECT")
            sSelect.AppendLine("  *")
            sSelect.AppendLine("FROM")
            sSelect.AppendLine("  Q_集計金額_前")
            sSelect.AppendLine("WHERE")
            sSelect.AppendLine("  事業区分 = " & ModuleZaimu.BusinessType.ToString)
            ' Int floors the Double quotient. For example, yyyymm 1207 gives Year 12 and Month 7.
            sSelect.AppendLine("  AND Year = " & Int(yyyymm / 100).ToString)
            sSelect.AppendLine("  AND Month = " & Int(yyyymm Mod 100).ToString)
            sSelect.AppendLine("  AND (式残高 <> 0 or 式借方計 <> 0 or 式貸方計 <> 0 or 式当月残 <> 0)")
        End If

        RS = New ADODB.Recordset
        ' A client-side cursor is needed for the per-account Filter used by every caller and for
        ' the Optimize property set below.
        RS.CursorLocation = 3 'CursorLocationEnum.adUseClient
        ' The cursor type and lock type arguments 1 and 1 are ADO's keyset cursor and read-only
        ' lock.
        RS.Open(sSelect.ToString, ModuleZaimu.DB, 1, 1)
        ' Setting the ADO Optimize dynamic property builds a client-side index on 固定コード. That
        ' speeds up the one Filter per account that each caller applies. It only works after Open,
        ' on a client cursor.
        RS.Fields("固定コード").Properties("Optimize").Value = True

        ' An empty result only shows a notice. The open recordset is still returned, and callers
        ' check EOF themselves to skip printing.
        If RS.EOF = True Then
            MessageBox.Show(Me, Int(yyyymm / 100) & "年" & Int(yyyymm Mod 100) & "月分の月次データはありませんでした", "月次帳票、", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Return RS
    End Function

    ''' <summary>
    ''' Balance-sheet print. Each account with a positive fixed code gets its query row's four
    ''' amounts. Accounts without a row get no amounts, and XlsPrint then shows zeros for them.
    ''' </summary>
    Private Sub comTaisyaku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comTaisyaku.Click
        Dim Cls As ClassKamokuBS
        Dim RS As ADODB.Recordset
        Dim lYearMonth As Integer
        Dim stKa As ClassKamoku.stKamoku
        Dim Kingaku As stKingaku

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        lYearMonth = CheckMonth()
        If lYearMonth < 0 Then
            Exit Sub
        End If

        ' MousePoint_1 is set while working. The Finally block sets MousePoint_0 whether or not an
        ' exception occurs.
        Windows.Forms.Cursor.Current = MousePoint_1

        Try
            If PrintClass = print_Class.Getuji Then
                ' Getuji builds the account list in Kijun mode. Every other print class uses None
                ' mode. The same choice appears in the other two print buttons.
                Cls = New ClassKamokuBS(ModuleZaimu.BusinessType, ClassKamoku.KamokuListMode.Kijun)
            Else
                Cls = New ClassKamokuBS(ModuleZaimu.BusinessType, ClassKamoku.KamokuListMode.None)
            End If

            '施設毎のコンパイル
            Me.lblNowCalcu.Visible = True
            Me.ProgressBar1.Visible = True
            Me.lblNowCalcu.Text = " 貸借対照表 印刷データ作成中．．．"
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            'プログレスバー設定
            Me.ProgressBar1.Minimum = 0
            ' The bar advances once per account in the loop below, so its maximum is the account
            ' count.
            Me.ProgressBar1.Maximum = Cls.Count
            Me.ProgressBar1.Value = 0

            RS = GetujiQuery(lYearMonth)

            If RS.EOF = False Then
                For Each stKa In Cls.List
                    If stKa.KoteiCode > 0 Then
                        ' Each assignment replaces the previous filter, so EOF afterwards means
                        ' only that this one code has no row.
                        RS.Filter = "固定コード = " & stKa.KoteiCode.ToString
                        If RS.EOF = False Then
                            Kingaku.Zengetu = RS.Fields("式残高").Value
                            Kingaku.Karikata = RS.Fields("式借方計").Value
                            Kingaku.Kashikata = RS.Fields("式貸方計").Value
                            Kingaku.Zandaka = RS.Fields("式当月残").Value
                            ' The Kingaku list is created lazily. XlsPrint reads only its first
                            ' element.
                            If stKa.Kingaku Is Nothing Then
                                stKa.Kingaku = New ArrayList
                            End If
                            ' stKingaku is a structure, so Add stores a boxed copy. Overwriting
                            ' Kingaku on the next iteration therefore leaves earlier entries
                            ' unchanged.
                            stKa.Kingaku.Add(Kingaku)
                        End If
                    End If
                    Me.ProgressBar1.Value = Me.ProgressBar1.Value + 1
                Next
                Me.ProgressBar1.Value = Me.ProgressBar1.Maximum
                Call XlsPrint(lYearMonth, ClassKamoku.KamokuType.KamokuBS, Cls.List)
            End If
        Finally
            ' The Finally block closes the recordset only if it exists and is still open. RS can
            ' be Nothing if the account-list constructor or the query throws.
            If RS IsNot Nothing AndAlso RS.State = ADODB.ObjectStateEnum.adStateOpen Then RS.Close()
            Windows.Forms.Cursor.Current = MousePoint_0
        End Try

        Me.lblNowCalcu.Text = ""
        Me.ProgressBar1.Visible = False

        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Funds-statement print. Plain rows store their query amounts. Subtotal codes combine amounts
    ''' captured at earlier codes, so component rows must come before their subtotal in Cls.List. A
    ''' row, subtotal or not, is produced only when its own code has a query row.
    ''' </summary>
    Private Sub comSyusi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comSyusi.Click
        Dim RS As ADODB.Recordset
        Dim lYearMonth As Integer
        Dim stKa As ClassKamoku.stKamoku
        Dim Cls As ClassKamokuCF
        Dim Kingaku As stKingaku
        '2008/02/19 

        Dim Jigyou As stKingaku
        Dim CF_IN As stCF_IN
        Dim CF_OUT As stCF_OUT
        Dim Shuupu As stCF_ToukiSagaku
        Dim JigyouSaisyu As stKingaku
        Dim kurikoshi As stKingaku
        Dim ShiheiZougen As stKingaku
        Dim Syuusi As stKingaku

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' All accumulators start at zero, so a subtotal whose component codes had no query row
        ' adds zeros instead of stale values.
        Call InitializeKingaku(Shuupu.Jigyou)
        Call InitializeKingaku(Shuupu.Shisetu)
        Call InitializeKingaku(Shuupu.Sonota)
        Call InitializeKingaku(CF_IN.Jigyou)
        Call InitializeKingaku(CF_IN.Shisetu)
        Call InitializeKingaku(CF_IN.Sonota)
        Call InitializeKingaku(CF_OUT.Jigyou)
        Call InitializeKingaku(CF_OUT.Shisetu)
        Call InitializeKingaku(CF_OUT.Sonota)
        Call InitializeKingaku(JigyouSaisyu)
        Call InitializeKingaku(kurikoshi)
        Call InitializeKingaku(ShiheiZougen)
        Call InitializeKingaku(Jigyou)

        lYearMonth = CheckMonth()
        If lYearMonth < 0 Then
            Exit Sub
        End If

        Windows.Forms.Cursor.Current = MousePoint_1
        System.Windows.Forms.Application.DoEvents()

        Try
            If PrintClass = print_Class.Getuji Then
                Cls = New ClassKamokuCF(ModuleZaimu.BusinessType, ClassKamoku.KamokuListMode.Kijun)
            Else
                Cls = New ClassKamokuCF(ModuleZaimu.BusinessType, ClassKamoku.KamokuListMode.None)
            End If


            '施設毎のコンパイル
            Me.lblNowCalcu.Visible = True
            Me.ProgressBar1.Visible = True

            'プログレスバー設定
            Me.ProgressBar1.Minimum = 0
            Me.lblNowCalcu.Text = " 資金計算書 印刷データ作成中．．．"
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            Me.ProgressBar1.Maximum = Cls.Count
            Me.ProgressBar1.Value = 0

            RS = GetujiQuery(lYearMonth)

            If RS.EOF = False Then
                For Each stKa In Cls.List
                    ' The per-account Try means one failing account is written to the console and
                    ' skipped, while the loop and the progress bar keep going.
                    Try
                        If stKa.KoteiCode > 0 Then
                            RS.Filter = "固定コード = " & stKa.KoteiCode.ToString
                            If RS.EOF = False Then
                                Kingaku.Zengetu = RS.Fields("式残高").Value
                                Kingaku.Karikata = RS.Fields("式借方計").Value
                                Kingaku.Kashikata = RS.Fields("式貸方計").Value
                                Kingaku.Zandaka = RS.Fields("式当月残").Value

                                ' Under Option Strict Off, the string form of the code is
                                ' converted back to a number when compared with the integer cases
                                ' below.
                                Select Case stKa.KoteiCode.ToString
                                    '****************************** 収入の部 ***************************************

                                    '********** （1)施設整備等補助金収入
                                    Case 980001
                                        CF_IN.Jigyou = Kingaku
                                    Case 980002
                                        CF_OUT.Jigyou = Kingaku
                                    Case 980000
                                        ' Only the previous balance comes from the components.
                                        ' Debit and credit stay as the subtotal row's own query
                                        ' values, and the balance is rolled forward from them. For
                                        ' example, income Zengetu 500 and outflow 200 give Zengetu
                                        ' 300. Credit 80 and debit 30 then give Zandaka 300 + 50 =
                                        ' 350.
                                        Kingaku.Zengetu = CF_IN.Jigyou.Zengetu - CF_OUT.Jigyou.Zengetu
                                        Kingaku.Zandaka = Kingaku.Zengetu + (Kingaku.Kashikata - Kingaku.Karikata)
                                        Shuupu.Jigyou = Kingaku
                                        '********** （2)施設整備等寄附金
                                    Case 980101
                                        CF_IN.Shisetu = Kingaku
                                    Case 980102
                                        CF_OUT.Shisetu = Kingaku
                                    Case 980100
                                        Kingaku.Zengetu = CF_IN.Shisetu.Zengetu - CF_OUT.Shisetu.Zengetu
                                        Kingaku.Zandaka = Kingaku.Zengetu + (Kingaku.Kashikata - Kingaku.Karikata)
                                        Shuupu.Shisetu = Kingaku
                                        '********** （3)その他の収入
                                    Case 980201
                                        CF_IN.Sonota = Kingaku
                                    Case 980202
                                        CF_OUT.Sonota = Kingaku
                                    Case 980200
                                        Kingaku.Zengetu = CF_IN.Sonota.Zengetu - CF_OUT.Sonota.Zengetu
                                        Kingaku.Zandaka = Kingaku.Zengetu + (Kingaku.Kashikata - Kingaku.Karikata)
                                        Shuupu.Sonota = Kingaku

                                        '********** 施設整備等事業収支
                                    Case 980400
                                        ' Adds the three section differences for previous balance
                                        ' and balance only. Debit and credit keep this row's own
                                        ' query values.
                                        Kingaku.Zengetu = Shuupu.Jigyou.Zengetu + Shuupu.Shisetu.Zengetu + Shuupu.Sonota.Zengetu
                                        Kingaku.Zandaka = Shuupu.Jigyou.Zandaka + Shuupu.Shisetu.Zandaka + Shuupu.Sonota.Zandaka
                                        JigyouSaisyu = Kingaku

                                        '********** 施設整備等積立資産取崩額
                                    Case 980300
                                        kurikoshi = Kingaku
                                        '********** 施設整備等積立資産増加額
                                    Case 980401
                                        ShiheiZougen = Kingaku
                                        '********** 施設整備等寄附金収入
                                    Case 990310
                                        Jigyou = Kingaku
                                        '********** 施設整備等資金収支差額
                                    Case 980402
                                        ' Unlike the section subtotals, all four amounts here are
                                        ' sums of the rows captured at 980400, 980401 and 990310.
                                        Kingaku.Zengetu = JigyouSaisyu.Zengetu + ShiheiZougen.Zengetu + Jigyou.Zengetu
                                        Kingaku.Karikata = JigyouSaisyu.Karikata + ShiheiZougen.Karikata + Jigyou.Karikata
                                        Kingaku.Kashikata = JigyouSaisyu.Kashikata + ShiheiZougen.Kashikata + Jigyou.Kashikata
                                        Kingaku.Zandaka = JigyouSaisyu.Zandaka + ShiheiZougen.Zandaka + Jigyou.Zandaka
                                End Select

                                If stKa.Kingaku Is Nothing Then
                                    stKa.Kingaku = New ArrayList
                                End If

                                ' Subtotal codes add their computed amounts. Every other matched
                                ' code adds its raw query amounts.
                                stKa.Kingaku.Add(Kingaku)
                                Exit Try
                            End If
                        End If
                    Catch ex As Exception
                        System.Console.Write(ex.Message)
                    End Try

                    Me.ProgressBar1.Value = Me.ProgressBar1.Value + 1
                Next
                Me.ProgressBar1.Value = Me.ProgressBar1.Maximum

                Call XlsPrint(lYearMonth, ClassKamoku.KamokuType.KamokuCF, Cls.List)
            End If
        Finally
            If RS IsNot Nothing AndAlso RS.State = ADODB.ObjectStateEnum.adStateOpen Then RS.Close()
            Windows.Forms.Cursor.Current = MousePoint_0
        End Try
        Me.lblNowCalcu.Text = ""
        Me.ProgressBar1.Visible = False
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The parameter is ByRef, so the caller's variable is zeroed in place. This includes a field
    ''' of a local structure such as CF_IN.Jigyou.
    ''' </summary>
    Private Sub InitializeKingaku(ByRef Kingaku As stKingaku)
        Kingaku.Zengetu = 0
        Kingaku.Karikata = 0
        Kingaku.Kashikata = 0
        Kingaku.Zandaka = 0
    End Sub

    ''' <summary>
    ''' Activity-statement print. Unlike the other two buttons, every account gets an entry whatever
    ''' its code. An account without a query row gets four zeros, and subtotals are computed even
    ''' when their own code has no row. Subtotals read amounts captured at earlier codes, so list
    ''' order matters.
    ''' </summary>
    Private Sub comJigyou_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comJigyou.Click
        Dim RS As ADODB.Recordset
        Dim sql As String
        Dim lYearMonth As Integer
        Dim stKa As ClassKamoku.stKamoku
        Dim cls As ClassKamokuPL
        Dim Kingaku As stKingaku

        Dim Service As stKingaku
        Dim ServiceGai As stKingaku
        Dim Tokubetu As stKingaku
        Dim PL_IN As stPL_IN
        Dim PL_OUT As stPL_OUT
        Dim PL_ToukiSagaku As stPL_ToukiSagaku
        Dim GoukeiMyTotal As stKingaku
        Dim SagakuTotal As stKingaku
        Dim Kuriage As stKingaku
        Dim Gosa As stKingaku
        Dim Syuusi As stKingaku
        Dim Jigyou As stKingaku
        Dim ShiheiZougen As stKingaku
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' Starting the accumulators at zero lets a subtotal reached before, or without, its
        ' components add zeros.
        Call InitializeKingaku(PL_IN.Service)
        Call InitializeKingaku(PL_IN.ServiceGai)
        Call InitializeKingaku(PL_IN.Tokubetu)
        Call InitializeKingaku(PL_OUT.Service)
        Call InitializeKingaku(PL_OUT.ServiceGai)
        Call InitializeKingaku(PL_OUT.Tokubetu)
        Call InitializeKingaku(PL_ToukiSagaku.Service)
        Call InitializeKingaku(PL_ToukiSagaku.ServiceGai)
        Call InitializeKingaku(PL_ToukiSagaku.Tokubetu)
        Call InitializeKingaku(PL_ToukiSagaku.Zenki)
        Call InitializeKingaku(Gosa)
        Call InitializeKingaku(SagakuTotal)
        Call InitializeKingaku(GoukeiMyTotal)
        Call InitializeKingaku(Syuusi)
        Call InitializeKingaku(Kuriage)
        Call InitializeKingaku(Jigyou)
        Call InitializeKingaku(ShiheiZougen)

        lYearMonth = CheckMonth()
        If lYearMonth < 0 Then
            Exit Sub
        End If

        Windows.Forms.Cursor.Current = MousePoint_1
        System.Windows.Forms.Application.DoEvents()

        Try
            If PrintClass = print_Class.Getuji Then
                cls = New ClassKamokuPL(ModuleZaimu.BusinessType, ClassKamoku.KamokuListMode.Kijun)
            Else
                cls = New ClassKamokuPL(ModuleZaimu.BusinessType, ClassKamoku.KamokuListMode.None)
            End If
            '施設毎のコンパイル
            Me.lblNowCalcu.Visible = True
            Me.ProgressBar1.Visible = True

            'プログレスバー設定
            Me.ProgressBar1.Minimum = 0
            Me.lblNowCalcu.Text = " 事業計算書 印刷データ作成中．．．"
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            Me.ProgressBar1.Maximum = cls.Count
            Me.ProgressBar1.Value = 0


            RS = GetujiQuery(lYearMonth)

            If RS.EOF = False Then
                For Each stKa In cls.List

                    ' No positive-code check is made here. A code with no matching row takes the
                    ' zero branch below.
                    RS.Filter = "固定コード = " & stKa.KoteiCode.ToString
                    If RS.EOF = False Then
                        Kingaku.Zengetu = RS.Fields("式残高").Value
                        Kingaku.Karikata = RS.Fields("式借方計").Value
                        Kingaku.Kashikata = RS.Fields("式貸方計").Value
                        Kingaku.Zandaka = RS.Fields("式当月残").Value
                    Else
                        Kingaku.Zengetu = 0
                        Kingaku.Karikata = 0
                        Kingaku.Kashikata = 0
                        Kingaku.Zandaka = 0
                    End If

                    Select Case stKa.KoteiCode
                        '*********  **************** (1)サービス活動増減の部 ************************************
                        Case 980501 '経常収益計
                            '┌──────────────────────────── 経 常 収 益 計 ────────────────────────────────┐
                            '│        （1)┌──施設整備等補助金収益                      │
                            '│            └──施設整備等寄附金収益                      │
                            '│        （2)┌──臨時収益                                    │
                            '│            └──その他の収益                                  │
                            '└────────────────────────────────────────────────────────────────────────┘
                            PL_IN.Service = Kingaku

                        Case 980502 '経常費用計
                            '┌──────────────────────────── 経 常 費 用 計 ────────────────────────────────┐
                            '│        （1)┌──事業費（又は事業費用）                  │
                            '│            └──事務費（又は管理費又は事務費用）          │
                            '│        （2)┌──徴収不能額                                │
                            '│            └──徴収不能引当金繰入額                        │
                            '│        （3)┌──臨時費用                                    │
                            '│            └──その他の費用                                  │
                            '└────────────────────────────────────────────────────────────────────────┘
                            PL_OUT.Service = Kingaku

                        Case 980500
                            '┌──────────────────────────────  差   額 ────────────────────────────────────┐
                            '│                                                                        │
                            '└────────────────────────────────────────────────────────────────────────┘
                            Kingaku.Zengetu = PL_IN.Service.Zengetu - PL_OUT.Service.Zengetu
                            Kingaku.Zandaka = Kingaku.Zengetu + (Kingaku.Kashikata - Kingaku.Karikata)
                            PL_ToukiSagaku.Service = Kingaku

                            '*********  *************** (2)サービス活動外増減の部 **********************************
                        Case 980601 '（うち、受取利息配当金収益）
                            PL_IN.ServiceGai = Kingaku
                        Case 980602 '（うち、借入金利息費用）
                            PL_OUT.ServiceGai = Kingaku
                        Case 980600
                            Kingaku.Zengetu = PL_IN.ServiceGai.Zengetu - PL_OUT.ServiceGai.Zengetu
                            Kingaku.Zandaka = Kingaku.Zengetu + (Kingaku.Kashikata - Kingaku.Karikata)
                            PL_ToukiSagaku.ServiceGai = Kingaku
                            '************* 経常増減差額
                        Case 980700 '経常増減差額の部――――――――――――――――｜
                            ' All four amounts are summed from the service and non-service
                            ' differences captured at 980500 and 980600.
                            Kingaku.Zengetu = PL_ToukiSagaku.Service.Zengetu + PL_ToukiSagaku.ServiceGai.Zengetu
                            Kingaku.Karikata = PL_ToukiSagaku.Service.Karikata + PL_ToukiSagaku.ServiceGai.Karikata
                            Kingaku.Kashikata = PL_ToukiSagaku.Service.Kashikata + PL_ToukiSagaku.ServiceGai.Kashikata
                            Kingaku.Zandaka = PL_ToukiSagaku.Service.Zandaka + PL_ToukiSagaku.ServiceGai.Zandaka
                            '********** （1)施設整備等助成金収益
                        Case 980801
                            PL_IN.Tokubetu = Kingaku
                        Case 980802
                            PL_OUT.Tokubetu = Kingaku
                        Case 980800
                            Kingaku.Zengetu = PL_IN.Tokubetu.Zengetu - PL_OUT.Tokubetu.Zengetu
                            Kingaku.Zandaka = Kingaku.Zengetu + (Kingaku.Kashikata - Kingaku.Karikata)
                            PL_ToukiSagaku.Tokubetu = Kingaku

                            '********** 前期繰越活動増減差額 //「当期末残高」と一致
                        Case 980901
                            PL_ToukiSagaku.Zenki = Kingaku

                            '********** 次期繰越活動増減差額 //「当期末残高」と一致
                        Case 980900
                            ' Sums the three section differences into SagakuTotal, which 980903
                            ' adds to the carried-forward row.
                            Kingaku.Zengetu = PL_ToukiSagaku.Service.Zengetu + PL_ToukiSagaku.ServiceGai.Zengetu + PL_ToukiSagaku.Tokubetu.Zengetu
                            Kingaku.Karikata = PL_ToukiSagaku.Service.Karikata + PL_ToukiSagaku.ServiceGai.Karikata + PL_ToukiSagaku.Tokubetu.Karikata
                            Kingaku.Kashikata = PL_ToukiSagaku.Service.Kashikata + PL_ToukiSagaku.ServiceGai.Kashikata + PL_ToukiSagaku.Tokubetu.Kashikata
                            Kingaku.Zandaka = PL_ToukiSagaku.Service.Zandaka + PL_ToukiSagaku.ServiceGai.Zandaka + PL_ToukiSagaku.Tokubetu.Zandaka
                            SagakuTotal = Kingaku

                            '********** 基本金取崩額 //当該会計年度において基本金から取り崩された額も記載しますので、控除科目の欄に取崩し額をマイナス表示してください。
                        Case 980903
                            ' Adds the carried-forward amounts from 980901 to the total from
                            ' 980900. The result, kept as Gosa, feeds 981000.
                            Kingaku.Zengetu = SagakuTotal.Zengetu + PL_ToukiSagaku.Zenki.Zengetu
                            Kingaku.Karikata = SagakuTotal.Karikata + PL_ToukiSagaku.Zenki.Karikata
                            Kingaku.Kashikata = SagakuTotal.Kashikata + PL_ToukiSagaku.Zenki.Kashikata
                            Kingaku.Zandaka = SagakuTotal.Zandaka + PL_ToukiSagaku.Zenki.Zandaka
                            Gosa = Kingaku
                        Case 850000
                            GoukeiMyTotal = Kingaku
                        Case 860000 '使途制約付
                            Syuusi = Kingaku
                        Case 870000 '保有資産売却益
                            Kuriage = Kingaku
                        Case 880000 '廃棄損
                            Jigyou = Kingaku
                        Case 990300 '国庫補助金
                            ShiheiZougen = Kingaku

                            '********** 当期資金収支差額合計
                        Case 981000
                            ' For previous balance and balance, the result is Gosa + (850000 −
                            ' 860000) + (870000 − 880000) + 990300. For example, 100 + (40 − 10) +
                            ' (5 − 2) + 3 = 136. The debit and credit lines below add all five
                            ' terms instead.
                            Kingaku.Zengetu = Gosa.Zengetu + (GoukeiMyTotal.Zengetu - Syuusi.Zengetu) + (Kuriage.Zengetu - Jigyou.Zengetu) + ShiheiZougen.Zengetu

                            Kingaku.Karikata = Gosa.Karikata + (GoukeiMyTotal.Karikata + Syuusi.Karikata) + (Kuriage.Karikata + Jigyou.Karikata) + ShiheiZougen.Karikata
                            Kingaku.Kashikata = Gosa.Kashikata + (GoukeiMyTotal.Kashikata + Syuusi.Kashikata) + (Kuriage.Kashikata + Jigyou.Kashikata) + ShiheiZougen.Kashikata
                            Kingaku.Zandaka = Gosa.Zandaka + (GoukeiMyTotal.Zandaka - Syuusi.Zandaka) + (Kuriage.Zandaka - Jigyou.Zandaka) + ShiheiZougen.Zandaka
                    End Select
                    If stKa.Kingaku Is Nothing Then
                        stKa.Kingaku = New ArrayList
                    End If
                    ' Every account, matched or not, gets exactly one entry, because this runs
                    ' after the Select for each list item.
                    stKa.Kingaku.Add(Kingaku)
                    Me.ProgressBar1.Value = Me.ProgressBar1.Value + 1
                Next
                Me.ProgressBar1.Value = Me.ProgressBar1.Maximum
                Call XlsPrint(lYearMonth, ClassKamoku.KamokuType.KamokuPL, cls.List)
            End If
        Finally
            If RS IsNot Nothing AndAlso RS.State = ADODB.ObjectStateEnum.adStateOpen Then RS.Close()
            Windows.Forms.Cursor.Current = MousePoint_0
        End Try
        Me.lblNowCalcu.Text = ""
        Me.ProgressBar1.Visible = False
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Returns True when any of the four amounts is nonzero and False only when all four are zero.
    ''' For example, Zengetu 0, Karikata 0, Kashikata 5 and Zandaka 0 gives True. XlsPrint prints a
    ''' row on True.
    ''' </summary>
    Private Function CheckKingakuAllZero(ByVal Kingaku As stKingaku) As Boolean
        Dim ret As Boolean = False

        If Kingaku.Zengetu <> 0 _
            Or Kingaku.Karikata <> 0 _
            Or Kingaku.Kashikata <> 0 _
            Or Kingaku.Zandaka <> 0 Then
            ret = True
        End If
        Return ret
    End Function
    'カテゴリ　04      
    'XLS-印刷 
    '－－－－－－－－－－－－－－－－－－－－－－－－－ 
    Private Sub XlsPrint(ByVal yyyymm As Integer, ByVal _kamokuType As ClassKamoku.KamokuType, ByVal KamokuList As IList)

        ' Fills the trial-balance template from the application's P_XLT folder, one sheet row per
        ' printed account. The first page comes from NextPage and later pages from NextPage2. The
        ' report is then closed and shown in a modal preview with saving enabled. A row is printed
        ' when UserType is 9, when any amount is nonzero, or when PrintFlag is set. Skipped rows
        ' take no sheet row.
        Dim Acell As String
        Dim CellRange As String
        Dim iPage As Integer
        Dim iNextPagefl As Integer
        Dim sKamokuName As String
        Dim iMaxLines As Integer
        Dim iCnt As Integer
        Dim iEndLine As Integer
        Dim wHeaderPattern As String
        Dim iStartLine As Integer
        Dim I As Integer
        Dim Kingaku As stKingaku

        ' iEndLine is not assigned before the loop and starts at the Integer default of 0, the
        ' first data row of page one.
        iPage = 1
        wHeaderPattern = ""

        XlsReport = New AdvanceSoftware.VBReport7.Xls.XlsReport
        ' Page.Start in NextPage reads sheets from this template file, so the path must be set
        ' before that call.
        XlsReport.FileName = My.Application.Info.DirectoryPath & "\P_XLT\試算表.XLT"

        ' A new preview form is created for each print, and its viewer is cleared before the new
        ' document is attached.
        _viewerControl = New PPLib.frmPreview
        _viewerControl.WindowState = FormWindowState.Maximized
        _viewerControl.ViewerControl1.Clear()

        Dim Gekkan As String
        If PrintClass = print_Class.Getuji Then
            Gekkan = "月次残高"
        Else
            Gekkan = "月次明細"
        End If

        Select Case _kamokuType
            Case ClassKamoku.KamokuType.KamokuBS
                _viewerControl.DocumentTitle = _
                    CInt(yyyymm / 100) & "年" & (yyyymm Mod 100) & "月 " & Gekkan & "（貸借）"
                wHeaderPattern = " 貸借対照表"

            Case ClassKamoku.KamokuType.KamokuCF
                _viewerControl.DocumentTitle = _
                    CInt(yyyymm / 100) & "年" & (yyyymm Mod 100) & "月 " & Gekkan & "（収支）"
                wHeaderPattern = " 資金計算書"

            Case Else
                _viewerControl.DocumentTitle = _
                    CInt(yyyymm / 100) & "年" & (yyyymm Mod 100) & "月 " & Gekkan & "（事業）"
                wHeaderPattern = " 事業計算書"

        End Select

        ' The report must be started before NextPage opens the first page.
        XlsReport.Report.Start()
        XlsReport.Report.File()

        iCnt = 0

        ' If the first page cannot be opened, the report library's error message is shown, and
        ' nothing is printed or previewed.
        If NextPage(yyyymm, iPage, _kamokuType) <> 0 Then
            MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, _
                                  MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Me.lblNowCalcu.Text = wHeaderPattern + " 印刷中．．．"
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        'プログレスバー設定
        Me.ProgressBar1.Maximum = KamokuList.Count
        Me.ProgressBar1.Value = 0

        CellRange = ""
        System.Windows.Forms.Cursor.Current = MousePoint_1

        Try
            For I = 0 To KamokuList.Count - 1
                ' A row that throws is written to the console and skipped. The next row goes to
                ' the same sheet row because iEndLine has not advanced.
                Try
                    Dim stKa As ClassKamoku.stKamoku

                    stKa = KamokuList.Item(I)

                    ' Reset for each row so an account without amounts prints zeros instead of the
                    ' previous account's figures.
                    Call InitializeKingaku(Kingaku)
                    ' Only the first stored entry is used. Each print button adds at most one
                    ' entry per account.
                    If Not stKa.Kingaku Is Nothing Then
                        If stKa.Kingaku.Count > 0 Then
                            'ADD 2005.07.25 貸借の場合金額配列番号は常に０で良い
                            Kingaku = stKa.Kingaku.Item(0)
                        End If
                    End If

                    If ModuleZaimu.UserType = 9 _
                        Or CheckKingakuAllZero(Kingaku) _
                        Or stKa.PrintFlag = True Then
                        'ADD 2005.07.26 貸借の場合 科目名の色づけをする
                        If stKa.Votes <> 0 Then
                            If stKa.Votes = 99 Then
                                XlsReport.Cell("**科目名", 0, iEndLine).Attr.BackColor = CType(1879048214, xlColor)
                                XlsReport.Cell("**前月残高", 0, iEndLine).Attr.BackColor = CType(1879048214, xlColor)
                                XlsReport.Cell("**当月借方", 0, iEndLine).Attr.BackColor = CType(1879048214, xlColor)
                                XlsReport.Cell("**当月貸方", 0, iEndLine).Attr.BackColor = CType(1879048214, xlColor)
                                XlsReport.Cell("**残高", 0, iEndLine).Attr.BackColor = CType(1879048214, xlColor)
                            Else
                                XlsReport.Cell("**科目名", 0, iEndLine).Attr.BackColor = CType(1879048233, xlColor)
                                XlsReport.Cell("**前月残高", 0, iEndLine).Attr.BackColor = CType(1879048233, xlColor)
                                XlsReport.Cell("**当月借方", 0, iEndLine).Attr.BackColor = CType(1879048233, xlColor)
                                XlsReport.Cell("**当月貸方", 0, iEndLine).Attr.BackColor = CType(1879048233, xlColor)
                                XlsReport.Cell("**残高", 0, iEndLine).Attr.BackColor = CType(1879048233, xlColor)
                            End If
                        End If
                        ' A positive code prints the name with its four amounts. Anything else
                        ' prints only the name, leaving the amount cells empty, as a heading line.
                        If stKa.KoteiCode > 0 Then
                            XlsReport.Cell("**科目名", 0, iEndLine).Value = _
                                ClassKamoku.SpaceKamokuName(stKa.Syubetu, stKa.PrintKamokuName)
                            ' The "#,##0" format rounds to whole units with thousands separators.
                            ' For example, 1234567.4 prints as "1,234,567" and -1234 as "-1,234".
                            XlsReport.Cell("**前月残高", 0, iEndLine).Value = Kingaku.Zengetu.ToString("#,##0")
                            XlsReport.Cell("**当月借方", 0, iEndLine).Value = Kingaku.Karikata.ToString("#,##0")
                            XlsReport.Cell("**当月貸方", 0, iEndLine).Value = Kingaku.Kashikata.ToString("#,##0")
                            XlsReport.Cell("**残高", 0, iEndLine).Value = Kingaku.Zandaka.ToString("#,##0")
                        Else
                            XlsReport.Cell("**科目名", 0, iEndLine).Value = _
                                ClassKamoku.SpaceKamokuName(stKa.Syubetu, stKa.PrintKamokuName)
                        End If

                        ' Page one holds 48 rows starting at sheet row 7 below its larger header.
                        ' Continuation pages hold 50 rows starting at row 5.
                        If iPage = 1 Then
                            iMaxLines = 48
                            iStartLine = 7
                        Else
                            iMaxLines = 50
                            iStartLine = 5
                        End If

                        ' Every row except the page's last gets a bottom border across columns B
                        ' to AL. For example, page one with iEndLine 10 draws it on B17:AL17.
                        If iEndLine < iMaxLines - 1 Then
                            CellRange = "B" & (iEndLine + iStartLine) & ":AL" & (iEndLine + iStartLine)
                            XlsReport.Cell(CellRange).Attr.LineBottom( _
                                         CType(117440512, AdvanceSoftware.VBReport7.BorderStyle), _
                                         CType(1879048192, xlColor))
                        End If

                        iEndLine = iEndLine + 1

                        ' The last account never starts a new page, so a list that exactly fills a
                        ' page produces no empty trailing page.
                        If I < KamokuList.Count - 1 Then
                            If iEndLine > iMaxLines - 1 Then

                                ' The current page must be ended before NextPage2 starts the
                                ' continuation sheet.
                                XlsReport.Page.End()
                                iNextPagefl = NextPage2(yyyymm, iPage, _kamokuType)

                                If iNextPagefl <> 0 Then
                                    MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, _
                                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Exit Sub
                                End If

                                iPage = iPage + 1
                                iEndLine = 0
                            End If
                        End If
                    End If
                Catch ex As Exception
                    Console.Write(ex.Message)
                End Try
                Me.ProgressBar1.Value = I
            Next
        Finally
            System.Windows.Forms.Cursor.Current = MousePoint_0
        End Try

        ' The final page and the report must be ended before the page total and document are
        ' handed to the preview.
        XlsReport.Page.End()
        XlsReport.Report.End()

        Me.ProgressBar1.Value = Me.ProgressBar1.Maximum

        _viewerControl.EnableSave = True
        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document

        _viewerControl.ShowDialog(Me)
    End Sub
    ''' <summary>
    ''' Starts the first page from the template sheet 月次残高. It writes the title, facility name and
    ''' accounting-division name, adds the settlement mark through PrintKessaiMark, and sets the
    ''' footer. It returns the report's error number, and XlsPrint treats anything nonzero as
    ''' failure.
    ''' </summary>
    Private Function NextPage(ByVal yyyymm As Integer, ByVal Page As Integer, ByVal kamokuType As ClassKamoku.KamokuType) As ErrorNo
        Dim iMonth As Integer
        XlsReport.Page.Start("月次残高", "1")
        If PrintClass = print_Class.Meisai Then
            iMonth = yyyymm Mod 100
            If ReportYear = 0 Then
                ' When ReportYear is 0, the year is rendered by ModuleDateTime.Gengo from a
                ' "year/month/1" date string. Otherwise the Western year and 年 are used. StrConv
                ' with VbStrConv.Wide turns the digits full-width.
                XlsReport.Cell("**タイトル").Value = StrConv(ModuleDateTime.Gengo(CInt(yyyymm / 100) & "/" & iMonth.ToString & "/1") & iMonth.ToString, VbStrConv.Wide) & "月　月次明細（" & ClassKamoku.KamokuTypeName(kamokuType) & "）"
            Else
                XlsReport.Cell("**タイトル").Value = StrConv(CInt(yyyymm / 100).ToString & "年" & iMonth.ToString, VbStrConv.Wide) & "月　月次明細（" & ClassKamoku.KamokuTypeName(kamokuType) & "）"
            End If
        Else
            iMonth = yyyymm Mod 100
            If ReportYear = 0 Then
                XlsReport.Cell("**タイトル").Value = StrConv(ModuleDateTime.Gengo(CInt(yyyymm / 100) & "/" & iMonth.ToString & "/1") & iMonth.ToString, VbStrConv.Wide) & "月　月次残高（" & ClassKamoku.KamokuTypeName(kamokuType) & "）"
            Else
                XlsReport.Cell("**タイトル").Value = StrConv(CInt(yyyymm / 100) & "年" & iMonth.ToString, VbStrConv.Wide) & "月　月次残高（" & ClassKamoku.KamokuTypeName(kamokuType) & "）"
            End If

        End If

        '事業所名
        XlsReport.Cell("**施設名").Value = GetShisetuName()
        '経理区分名出力
        XlsReport.Cell("**経理区分名").Value = GetKeiriName()
        Call PrintKessaiMark(XlsReport)

        ' Excel footer codes: the center shows "page / total pages" (&P, &N) and the right shows
        ' the print date (&D), both at size 9 (&09) in ＭＳ ゴシック.
        XlsReport.Page.Attr.Footer("", "&""ＭＳ ゴシック""&09&P / &N", "&""ＭＳ ゴシック""&09&D")

        Return XlsReport.ErrorNo
    End Function

    ''' <summary>
    ''' Starts a continuation page from the template sheet 月次残高_2 with the same title, facility and
    ''' division cells and footer as NextPage. It does not call PrintKessaiMark, so the settlement
    ''' mark appears only on the first page.
    ''' </summary>
    Private Function NextPage2(ByVal yyyymm As Integer, ByVal Page As Integer, ByVal kamokuType As ClassKamoku.KamokuType) As ErrorNo
        XlsReport.Page.Start("月次残高_2", "1")
        If PrintClass = print_Class.Meisai Then
            Dim Month As Integer = yyyymm Mod 100
            If ReportYear = 0 Then
                ' In the era form, the month is left-padded to two characters before widening. For
                ' example, month 7 becomes a space and 7 in full-width, so the continuation
                ' title's month takes a fixed width.
                XlsReport.Cell("**タイトル").Value = StrConv(ModuleDateTime.Gengo(CInt(yyyymm / 100) & "/" & Month.ToString & "/1") & Month.ToString.PadLeft(2), VbStrConv.Wide) & "月　月次明細（" & ClassKamoku.KamokuTypeName(kamokuType) & "）"
            Else
                XlsReport.Cell("**タイトル").Value = StrConv(CInt(yyyymm / 100) & "年" & Month.ToString, VbStrConv.Wide) & "月　月次明細（" & ClassKamoku.KamokuTypeName(kamokuType) & "）"
            End If

        Else
            Dim Month As Integer = yyyymm Mod 100
            If ReportYear = 0 Then
                XlsReport.Cell("**タイトル").Value = StrConv(ModuleDateTime.Gengo(CInt(yyyymm / 100) & "/" & Month.ToString & "/1") & Month.ToString.PadLeft(2), VbStrConv.Wide) & "月　月次残高（" & ClassKamoku.KamokuTypeName(kamokuType) & "）"
            Else
                XlsReport.Cell("**タイトル").Value = StrConv(CInt(yyyymm / 100) & "年" & Month.ToString, VbStrConv.Wide) & "月　月次残高（" & ClassKamoku.KamokuTypeName(kamokuType) & "）"
            End If

        End If

        '事業所名
        XlsReport.Cell("**施設名").Value = GetShisetuName()
        '経理区分名出力
        XlsReport.Cell("**経理区分名").Value = GetKeiriName()

        XlsReport.Page.Attr.Footer("", "&""ＭＳ ゴシック""&09&P / &N", "&""ＭＳ ゴシック""&09&D")

        Return XlsReport.ErrorNo
    End Function

    Private Sub cmbMonth_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMonth.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' The combo is owner-drawn, so this handler is the only thing that paints its items.
    ''' ClassComboMonth does the drawing.
    ''' </summary>
    Private Sub cmbMonth_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbMonth.DrawItem
        Dim cmb As ComboBox = CType(sender, ComboBox)
        Call ClassComboMonth.ComboDrawItem(cmb, e)
    End Sub

End Class
