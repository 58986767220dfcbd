' This partial form class keeps company settings for an accounting program and builds the next
' year's database. comAddNew_Click checks the dialog's inputs first, so a failed check writes
' nothing. It then writes each setting as a key in Zaimu.INI under Data_Folder and copies most
' choices into shared ModuleZaimu fields before closing the form. CreateNextYearData works on the
' next-year database file (TempMdbName) through the shared DB connection. It opens and closes that
' connection around each step: reset, initialise, Renewal, recalculation and clearing of monthly
' unpaid tables. It always tries to leave DB open on the operating-year file (mdbName).
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports ZDBL ''1/26 e-tax対応の作業中にメソッドチェンジ
Imports ZUTL
Partial Friend Class frmEnt_CoData
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーで生成されたコード "
    Private WithEvents optUserOff As System.Windows.Forms.RadioButton
    Private WithEvents Frame7 As System.Windows.Forms.GroupBox
    Private WithEvents _optBankCommitUse_0 As System.Windows.Forms.RadioButton
    Private WithEvents _optBankCommitUse_1 As System.Windows.Forms.RadioButton
    Private WithEvents Frame8 As System.Windows.Forms.GroupBox
    Private WithEvents chkKazeiKubun As System.Windows.Forms.CheckBox
    Private WithEvents optTax_2 As System.Windows.Forms.RadioButton
    Private WithEvents optTax_1 As System.Windows.Forms.RadioButton
    Private WithEvents optTax_0 As System.Windows.Forms.RadioButton
    Private WithEvents Frame6 As System.Windows.Forms.GroupBox
    Private WithEvents _optReportYear_1 As System.Windows.Forms.RadioButton
    Private WithEvents _optReportYear_0 As System.Windows.Forms.RadioButton
    Private WithEvents _SSTab1_TabPage4 As System.Windows.Forms.TabPage
    Private WithEvents Frame5 As System.Windows.Forms.GroupBox
    Private WithEvents _optInputType_1 As System.Windows.Forms.RadioButton
    Private WithEvents _optInputType_0 As System.Windows.Forms.RadioButton
    Private WithEvents comSearch As System.Windows.Forms.Button
    Private WithEvents txtCSVDataPath As System.Windows.Forms.TextBox
    Private WithEvents chkAutoDenpyo As System.Windows.Forms.CheckBox
    Private WithEvents comUpdate As System.Windows.Forms.Button
    Private WithEvents Label20 As System.Windows.Forms.Label
    Private WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' optJinendo3 is saved as JinendoKousin 0 and optJinendo2 as 1; with neither checked, 0 is
    ''' saved.
    ''' </summary>
    Private WithEvents optJinendo3 As System.Windows.Forms.RadioButton
    Private WithEvents optJinendo2 As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' These two options decide the IkkatuMonthUpdate key and whether PresetMenuKeiriKubun runs
    ''' when the dialog is saved.
    ''' </summary>
    Private WithEvents optMonthUpdateOff As System.Windows.Forms.RadioButton
    Private WithEvents optMonthUpdateOn As System.Windows.Forms.RadioButton
#End Region

    ''' <summary>
    ''' blnFlag starts False, so the Indeterminate state, which neither branch matches, also
    ''' disables both input-type options. Only Checked enables them.
    ''' </summary>
    Private Sub chkAutoDenpyo_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles chkAutoDenpyo.CheckStateChanged

        Dim blnFlag As Boolean

        ' 仕訳自動設定　クリック時
        If chkAutoDenpyo.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            blnFlag = False
        ElseIf chkAutoDenpyo.CheckState = System.Windows.Forms.CheckState.Checked Then
            blnFlag = True
        End If

        ' 伝票データ入力方法設定
        ' 仕訳自動設定　クリック時
        _optInputType_0.Enabled = blnFlag
        _optInputType_1.Enabled = blnFlag

    End Sub
    ''' <summary>
    ''' Validation of the year count, facility ID and summary category runs before any INI write, so
    ''' an early Exit Sub leaves the file and the ModuleZaimu fields untouched.
    ''' </summary>
    Private Sub comAddNew_Click(eventSender As Object, eventArgs As EventArgs) Handles comAddNew.Click
        Dim mDate As Date
        Dim mTemp As String
        Dim FileName As String
        Dim mRet As Short
        Dim KaikeiP As String

        mDate = DateTime.Now

        FileName = Data_Folder & "\Zaimu.INI"

        ' The dates are rebuilt from the month and day labels; for example "4" and "1" give "4/1".
        ' CDate puts a string with no year in the current year, but only the month and day are
        ' saved later. If the labels do not parse, the fallback is 4/1 for the start and 3/31 for
        ' the end.
        Try
            FirstDay = CDate(Me.lblFirstDayM.Text & "/" & Me.lblFirstDayD.Text)
        Catch
            FirstDay = CDate("4/1")
        End Try
        Try
            FinalDay = CDate(Me.lblFinalDayM.Text & "/" & Me.lblFinalDayD.Text)
        Catch
            FinalDay = CDate("3/31")
        End Try

        ' A zero value always passes; the error shows only when the value is nonzero and not
        ' numeric.
        If Me.udYearCount.Value <> 0 And IsNumeric(Me.udYearCount.Value) = False Then
            MsgBox("年度数の値が不正です。", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' The facility ID must be numeric and at least 1. "0" and "-3" fail the second check,
        ' "abc" fails the first, and "1.5" passes because CDbl is used. Either failure selects the
        ' whole text and focuses the box.
        If IsNumeric(Me.txtShisetuID.Text) = True Then
            If CDbl(Me.txtShisetuID.Text) < 1 Then
                MsgBox("施設IDの値が不正です。施設IDは1以上の数字を設定してください。", MsgBoxStyle.Critical, Me.Text)
                Me.txtShisetuID.SelectionStart = 0
                Me.txtShisetuID.SelectionLength = Len(Me.txtShisetuID.Text)
                Me.txtShisetuID.Focus()
                Exit Sub
            End If
        Else
            MsgBox("施設IDの値が不正です。", MsgBoxStyle.Critical)
            Me.txtShisetuID.SelectionStart = 0
            Me.txtShisetuID.SelectionLength = Len(Me.txtShisetuID.Text)
            Me.txtShisetuID.Focus()
            Exit Sub
        End If
        ' A summary category must be chosen only when optUserOn is checked; it is written to
        ' MibaraiKubun further down.
        If Me.optUserOn.Checked = True Then
            If Me.cmbSumKeiriKubun.SelectedIndex < 0 Then
                MsgBox("集計サービス区分を選択してください。", MsgBoxStyle.Critical)
                Me.cmbSumKeiriKubun.Focus()
                Exit Sub
            End If
        End If


        ' With more than one accounting unit, the section name takes the unit number; for example,
        ' KaikeiNo 2 gives "CoData2". Only the legal name, facility ID, facility name, furigana
        ' and short name use this suffix. Every later key goes to plain "CoData".
        KaikeiP = ""
        If KaikeiCount > 1 Then KaikeiP = CStr(ModuleZaimu.KaikeiNo)

        '・法人名称設定
        mTemp = VB.Trim(Me.txtHojinName.Text)
        mRet = PutiniFile("CoData" & KaikeiP, "HojinName", FileName, mTemp)
        '・施設ID設定
        mTemp = VB.Trim(Me.txtShisetuID.Text)
        mRet = PutiniFile("CoData" & KaikeiP, "ShisetuID", FileName, mTemp)
        '・施設名設定
        mTemp = VB.Trim(Me.txtShisetuName.Text)
        mRet = PutiniFile("CoData" & KaikeiP, "ShisetuName", FileName, mTemp)
        '・フリガナ設定
        mTemp = VB.Trim(Me.txtFurigana.Text)
        mRet = PutiniFile("CoData" & KaikeiP, "Furigana", FileName, mTemp)
        '・短縮法人名称設定
        mTemp = VB.Trim(Me.txtHojinShortName.Text)
        mRet = PutiniFile("CoData" & KaikeiP, "TansyukuName", FileName, mTemp)
        '・所在地(郵便番号) 設定
        mTemp = VB.Trim(Me.txtPostNumber.Text)
        mRet = PutiniFile("CoData", "PostNumber", FileName, mTemp)
        '・所在地(地区名等) 設定
        mTemp = VB.Trim(Me.txtCityName.Text)
        mRet = PutiniFile("CoData", "CityName", FileName, mTemp)
        '・所在地(地域等) 設定
        mTemp = VB.Trim(Me.txtAdd1.Text)
        mRet = PutiniFile("CoData", "Add1", FileName, mTemp)
        '・所在地(番地等) 設定
        mTemp = VB.Trim(Me.txtAdd2.Text)
        mRet = PutiniFile("CoData", "Add2", FileName, mTemp)
        '・電話番号 設定
        mTemp = VB.Trim(Me.txtTel.Text)
        mRet = PutiniFile("CoData", "Tel", FileName, mTemp)
        'FAX番号 設定
        mTemp = VB.Trim(Me.txtFax.Text)
        mRet = PutiniFile("CoData", "Fax", FileName, mTemp)
        '・代表者:郵便番号 設定
        mTemp = VB.Trim(Me.txtDaihyoPost.Text)
        mRet = PutiniFile("CoData", "DaihyoPost", FileName, mTemp)
        '・代表者:氏名 設定
        mTemp = VB.Trim(Me.txtDaihyoName.Text)
        mRet = PutiniFile("CoData", "DaihyoName", FileName, mTemp)
        '・代表者:氏名(フリガナ) 設定
        mTemp = VB.Trim(Me.txtDaihyoFurigana.Text)
        mRet = PutiniFile("CoData", "DaihyoFurigana", FileName, mTemp)

        '・期首月/日 設定
        mTemp = CStr(FirstDay.Month) & "/" & CStr(FirstDay.Day)
        mRet = PutiniFile("CoData", "FirstDay", FileName, mTemp)
        '・期末月/日 設定
        mTemp = CStr(FinalDay.Month) & "/" & CStr(FinalDay.Day)
        mRet = PutiniFile("CoData", "FinalDay", FileName, mTemp)
        '・年度数 設定
        mTemp = VB.Trim(CStr(udYearCount.Value))
        mRet = PutiniFile("CoData", "YearCount", FileName, mTemp)

        '・予算入力単位　設定
        If optSen.Checked = True Then
            mTemp = "0"
            ModuleZaimu.YosanInputMode = 0
        ElseIf _optYen.Checked = True Then
            mTemp = "1"
            ModuleZaimu.YosanInputMode = 1
        End If
        mRet = PutiniFile("CoData", "YosanInput", FileName, mTemp)

        '・財務レポート(様式)　設定
        If _optReportYear_0.Checked = True Then
            mTemp = "0"
            ModuleZaimu.ReportYear = 0
        ElseIf _optReportYear_1.Checked = True Then
            mTemp = "1"
            ModuleZaimu.ReportYear = 1
        End If
        mRet = PutiniFile("CoData", "ReportYear", FileName, mTemp)

        '・使用する税方式　設定
        If optTax_0.Checked = True Then
            mTemp = "0"
            ModuleZaimu.SelectedTaxCode = 0
        ElseIf optTax_1.Checked = True Then
            mTemp = "1"
            ModuleZaimu.SelectedTaxCode = 1
        ElseIf optTax_2.Checked = True Then
            mTemp = "2"
            ModuleZaimu.SelectedTaxCode = 2
        End If
        mRet = PutiniFile("CoData", "SelesTax", FileName, mTemp)
        '・税区分(個人予算) 設定
        If optTax_1.Checked = True Then
            If chkKazeiKubun.Checked = True Then
                mTemp = "1"
                ModuleZaimu.KazeiKubunUser = True
            Else
                mTemp = "0"
                ModuleZaimu.KazeiKubunUser = False
            End If
        Else
            mTemp = "0"
        End If
        mRet = PutiniFile("CoData", "PersonalYosan", FileName, mTemp)
        '・伝票自動入力　補助データ出力　利用bool設定
        If chkAutoDenpyo.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            ModuleZaimu.AutoDenpyo = False
            mTemp = "0"
        ElseIf chkAutoDenpyo.CheckState = System.Windows.Forms.CheckState.Checked Then
            ModuleZaimu.AutoDenpyo = True
            mTemp = "1"
        End If
        mRet = PutiniFile("CoData", "AutoDenpyo", FileName, mTemp)

        '・伝票データ入力　設定
        If _optInputType_0.Checked = True Then
            ModuleZaimu.InpDenType = 0
            mTemp = "0"
        ElseIf _optInputType_1.Checked = True Then
            ModuleZaimu.InpDenType = 1
            mTemp = "1"
        End If
        mRet = PutiniFile("CoData", "InpDenType", FileName, mTemp)

        '---銀行入力方法
        mTemp = "0"
        '○銀行コミット名　設定
        If _optBankCommitUse_0.Checked = True Then
            ModuleZaimu.BankCommitType = 0
            mTemp = "0"
        ElseIf _optBankCommitUse_1.Checked = True Then
            ModuleZaimu.BankCommitType = 1
            mTemp = "1"
        End If
        mRet = PutiniFile("CoData", "BankCommitType", FileName, mTemp)

        ' ''2016.02.18
        mTemp = txtCSVDataPath.Text
        mRet = PutiniFile("CoData", "CSV_PATH", FileName, mTemp)


        ' MibaraiKeiri is reset to False and then set by optUserOn, so it always matches the
        ' "0"/"1" written to UseMibarai.
        mTemp = "0"
        ModuleZaimu.MibaraiKeiri = False
        If Me.optUserOn.Checked = True Then
            ModuleZaimu.MibaraiKeiri = True
            mTemp = "1"
        End If
        mRet = PutiniFile("CoData", "UseMibarai", FileName, mTemp)

        ' The module value is reset to -1. MibaraiKubun is written only when optUserOn is checked
        ' and an item is selected, and the value comes from the ComboItem's Data. Otherwise the
        ' INI keeps its earlier MibaraiKubun while the module holds -1.
        mTemp = "-1"
        ModuleZaimu.MibaraiKeiriKubun = -1
        '未払い時集計経理区分
        If Me.optUserOn.Checked = True AndAlso Me.cmbSumKeiriKubun.SelectedIndex >= 0 Then
            ModuleZaimu.MibaraiKeiriKubun = CType(Me.cmbSumKeiriKubun.Items(Me.cmbSumKeiriKubun.SelectedIndex), ModuleComboBox.ComboItem).Data
            mTemp = CStr(ModuleZaimu.MibaraiKeiriKubun)
            mRet = PutiniFile("CoData", "MibaraiKubun", FileName, mTemp)
        End If

        If optJinendo3.Checked Then
            mTemp = "0"
            ModuleZaimu.JinendoKousin = 0
        ElseIf optJinendo2.Checked Then
            ModuleZaimu.JinendoKousin = 1
            mTemp = "1"
        Else
            mTemp = "0"
            ModuleZaimu.JinendoKousin = 0
        End If
        mRet = PutiniFile("CoData", "JinendoKousin", FileName, mTemp)

        '月次一括更新フラグ調整
        If Me.optMonthUpdateOn.Checked Then
            mTemp = "1"
            If BeforeGetujiIkkatu = 0 Then PresetMenuKeiriKubun(1)
        Else
            mTemp = "0"
            If BeforeGetujiIkkatu = 1 Then PresetMenuKeiriKubun(0)
        End If
        mRet = PutiniFile("CoData", "IkkatuMonthUpdate", FileName, mTemp)

        ' After saving, the current control values become the new InitControlData and EditFlag is
        ' cleared before the form closes.
        InitControlData = GetControlData(Me, Nothing)

        EditFlag = False


        Me.Close()


    End Sub
    Private Sub comClose_Click(eventSender As Object, eventArgs As EventArgs) Handles comClose.Click
        Close()

    End Sub

    ''' <summary>
    ''' The next-year file is built only when TempMdbName does not exist or HasUnecessryFile reports
    ''' true for the start year, DB, TempMdbName and mdbName. Each step opens DB on TempMdbName and
    ''' closes it in a Finally block. The outer Finally closes the progress form and reopens mdbName
    ''' if DB was left closed.
    ''' </summary>
    Friend Sub CreateNextYearData()

        ' kikanStartM is passed to both HasUnecessryFile and InitializNextDB, so both use the same
        ' start year.
        Dim kikanStartM As Integer = OperateYear '開始年度=運用年度だが念のため変数を用意

        '次年度データファイルがない場合の処理
        If Not System.IO.File.Exists(TempMdbName) _
                Or HasUnecessryFile(kikanStartM, DB, TempMdbName, mdbName) Then

            'V7.0.1_8 プログレスバー表示用のフォームを先に表示するように変更
            Dim fmNext As New frmEnt_CoDataNext
            ' The outer Try covers the early Return after a failed compaction and any exception
            ' from the steps, so the progress form is closed and DB is restored in every case.
            Try
                ' The progress form is shown on top of this form, and DoEvents lets it paint
                ' before the long, blocking work starts.
                fmNext.TopMost = True
                fmNext.Show(Me)
                Application.DoEvents()

                fmNext.lblNowCalcu.Text = "次年度データを準備しています..."
                fmNext.lblNowCalcu.Refresh()
                fmNext.Refresh()

                '運用年度mdbのコンパクト(開いていると普通にコンパクトができない)
                Dim result As String = ZDBL.ClassMdbUtils.CompactDB(
                IO.Path.GetDirectoryName(Application.ExecutablePath), DB, TempMdbName, False)
                ' A non-empty result is taken as error text: it is shown, and the method returns
                ' before the next-year file is opened.
                If result <> "" Then
                    MessageBox.Show(Me, result, "月次更新", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End If

                'テンポラリmdbの作成(コピー)の際は運用年度mdbを閉じておかないと怒られる
                'デッドロック状態となっており、この状態でコピーを試みると例外によって落ちる
                DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TempMdbName)

                ' This Finally closes DB whether initialisation or Renewal succeeds or throws, so
                ' the next step can reopen it.
                Try
                    '他の端末で開いていると変更ボタンが使用不可となるため単一使用保証
                    Dim sql As New System.Text.StringBuilder
                    sql.AppendLine("UPDATE")
                    sql.AppendLine("  M_施設経理区分")
                    sql.AppendLine("SET")
                    sql.AppendLine("  決算処理中 = False")
                    ' The UPDATE has no WHERE clause, so every row of M_施設経理区分 in the next-year
                    ' file gets 決算処理中 = False.
                    DB.Execute(sql.ToString)

                    ' ProgressBar2 is visible only while InitializNextDB runs; Renewal then
                    ' reports through ProgressBar1 alone.
                    fmNext.ProgressBar2.Visible = True
                    '***ProgressBar指定なしに対応した、「ProgressBar1.Value = n」の代わりに
                    'CalcuProgress_Setを呼ぶため(運用年度は35%進捗まで)

                    InitializNextDB(kikanStartM, fmNext.ProgressBar1, fmNext.ProgressBar2, fmNext.lblNowCalcu)
                    fmNext.ProgressBar2.Visible = False '初期データ作成のためV7.0.1_8で
                    ' Renewal gets both the operating-year file name and the next-year file name
                    ' while DB is open on the next-year file.
                    Renewal(fmNext.ProgressBar1, BusinessType, mdbName, TempMdbName, fmNext.lblNowCalcu) '次年度データ作成(50%進捗)

                Finally
                    DB.Close()
                End Try

                ' DB was closed after Renewal, so it is reopened on the next-year file just for
                ' ReCalculation.
                Try
                    '移行対応で追加
                    'Renewalで確定済データテーブルを参照するため再計算は更新処理後に行う必要がある
                    DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TempMdbName)

                    '月末再計算(次年度データ側なので再計算時の切り替えは有効)
                    '再計算処理(100%進捗)
                    ReCalculation(fmNext.ProgressBar1, fmNext.lblNowCalcu)
                Finally
                    DB.Close()
                End Try

                '一部の環境では次年度月次一括未払用データが運用年度に含まれるため最後にクリア
                '他では問題ないのでクリアも無害と判断
                DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TempMdbName)
                ' Both DELETEs have no WHERE clause, so they empty M_月次一括未払 and M_月次一括未払入力明細 in
                ' the next-year file only.
                Try
                    Dim sql As System.Text.StringBuilder
                    sql = New System.Text.StringBuilder
                    sql.AppendLine("DELETE FROM")
                    sql.AppendLine("  M_月次一括未払")
                    DB.Execute(sql.ToString)

                    sql = New System.Text.StringBuilder
                    sql.AppendLine("DELETE FROM")
                    sql.AppendLine("  M_月次一括未払入力明細")
                    DB.Execute(sql.ToString)
                Finally
                    DB.Close()
                End Try

                '運用年度データベースOPEN
                DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdbName)
            Finally
                If fmNext IsNot Nothing Then
                    fmNext.Close()
                End If
                '運用年度データベースが閉じたままなら再OPEN
                If DB.State = ObjectStateEnum.adStateClosed Then
                    ' On the normal path DB is already open on mdbName and nothing happens here.
                    ' After a Return or an exception, this reopens the operating-year file so
                    ' callers find DB open.
                    DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdbName)
                End If
            End Try

        End If

    End Sub

End Class
