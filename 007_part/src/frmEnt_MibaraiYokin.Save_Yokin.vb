' Saves a deposit account entered on this form to the account master table M_科目 for the current
' business type, and makes sure a matching row exists in the amount table M_科目金額. Save_Yokin first
' validates the code and deposit kind and checks that the code is not already in use. It then adds
' a new row when EditNew is True, or updates the row whose fixed code is shown in _lblKoteiCode_1.
' The fixed code ends up in the shared field MaxID, which links the account row to its amount row,
' while ShukeiCode carries the chosen summary account so that account can be flagged as a parent.
' When CopyFlag is set on a new entry, the same three writes are repeated in the next-year
' database at TempMdbName, and afterwards the inputs are cleared and the form returns to the list
' through comCancel_Click and SetYokin.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Text

Partial Friend Class frmEnt_MibaraiYokin
    Inherits System.Windows.Forms.Form

#Region "メンバー変数"

    '新規かリストからか

    '決算処理から呼ばれている場合True

    'コピーするかしないか

    '翌年度修正

    '決算で直接翌年度修正へなだれ込む時の確認

    '翌年度修正の年度

    '追加レコードのID

    'IDを格納

#End Region

#Region "レコード更新"

    '機能   :入力されたデータの整合性をチェックし,
    '　　　　データベースに追加または更新を行う
    '引数   :なし
    '戻り値 :True＝更新成功,False＝更新失敗
    '備考   :
    Private Function Save_Yokin() As Boolean
        ' The result starts as True, and only the validation and duplicate checks set False. Those
        ' checks exit before the form is cleared, so the entered values and the focus stay in
        ' place for correction. ADO errors are not caught here; they reach the caller after the
        ' Finally blocks have closed any open recordsets and connections.
        Save_Yokin = True

        Dim Rec1 As ADODB.Recordset
        Dim Rec2 As ADODB.Recordset
        Dim stSQL As StringBuilder
        Dim ShukeiCode As Integer
        Dim stDB As ADODB.Connection
        Dim stRec As ADODB.Recordset
        Dim ctlThis As System.Windows.Forms.TextBox

        ' A blank account name skips the whole save; the function then only returns to the list
        ' and still reports True.
        If Trim(txtYokinKamoku.Text) <> "" Then

            ' Accepts one to four digits only. IsNumeric rejects an empty box, the Like pattern
            ' rejects any non-digit such as the sign in "-5" or the point in "1.5", and the length
            ' test rejects "12345"; "0123" passes.
            If Not IsNumeric(txtYokinCode.Text) OrElse Len(txtYokinCode.Text) > 4 OrElse txtYokinCode.Text Like "*[!0-9]*" Then
                MsgBox("科目コードは４桁までの数字で入力してください．")
                With txtYokinCode
                    ' Selects the whole code text so that typing replaces the rejected value.
                    ctlThis = txtYokinCode
                    ctlThis.Focus()
                    ctlThis.SelectionStart = 0
                    ctlThis.SelectionLength = Len(ctlThis.Text)
                    ctlThis = Nothing
                End With
                Save_Yokin = False
                txtYokinCode.Focus()
                Exit Function
            End If

            ''*** 2010/03/16 Start
            '*** 元データ上書きされるため，エラー防止
            If cmbYokin.SelectedIndex = -1 Then
                ' The combo index drives MaxID, the summary account and ShukeiCode below, so a
                ' missing choice is refused before any recordset is opened.
                MsgBox("預金種別を選択してください．")
                Save_Yokin = False
                cmbYokin.Focus()
                Exit Function
            End If
            ''*** 2010/03/16 End

            Dim CheckFlg As Boolean = False

            stSQL = New StringBuilder
            stSQL.AppendLine("SELECT")
            stSQL.AppendLine("  *")
            stSQL.AppendLine("FROM")
            stSQL.AppendLine("  M_科目")
            stSQL.AppendLine("WHERE")
            ' In new mode the recordset spans every account of the business type and is used only
            ' for AddNew. In edit mode it is narrowed to the one fixed code shown on the form, and
            ' the field assignments below overwrite its current, first row, so that row must
            ' exist.
            stSQL.AppendLine("  事業区分 = " & BusinessType)
            If EditNew = False Then
                stSQL.AppendLine("  AND 固定コード = " & _lblKoteiCode_1.Text)
            End If
            Rec1 = New ADODB.Recordset
            ' The numeric arguments 2, 2 are ADO's dynamic cursor and pessimistic lock, giving an
            ' updatable recordset; the lookup queries below use forward-only, read-only cursors
            ' instead.
            Rec1.Open(stSQL.ToString, DB, 2, 2)  '接続中のデータベースを操作

            Try

                If EditNew = True Then  ''新規の場合
                    ' Each deposit kind has its own candidate fixed code held in MaxID0 to MaxID4.
                    ' The chosen one becomes MaxID, which is written as both the fixed and the
                    ' display code and later used to find the amount row.
                    Select Case cmbYokin.SelectedIndex
                        Case 0
                            MaxID = MaxID0
                        Case 1
                            MaxID = MaxID1
                        Case 2
                            MaxID = MaxID2
                        Case 3
                            MaxID = MaxID3
                        Case 4
                            MaxID = MaxID4
                    End Select

                    'スライドした科目コードがあった場合に重複しないかをチェック
                    stSQL = New StringBuilder
                    stSQL.AppendLine("SELECT")
                    stSQL.AppendLine("  科目コード")
                    stSQL.AppendLine("FROM")
                    stSQL.AppendLine("  M_科目")
                    stSQL.AppendLine("WHERE")
                    ' The code text is concatenated into the SQL unquoted, as a number; the digit
                    ' check above keeps this part of the statement well formed.
                    stSQL.AppendLine("  科目コード = " & Me.txtYokinCode.Text)
                    stSQL.AppendLine("  AND 事業区分 = " & BusinessType)
                    Rec2 = New ADODB.Recordset
                    Rec2.Open(stSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                    Try

                        ' Any account of this business type that already holds the code blocks a
                        ' new entry. Exit Function still runs the Finally blocks, closing Rec2 and
                        ' Rec1.
                        If Rec2.EOF = False Then  'すでに存在した場合
                            MsgBox("科目コード " & txtYokinCode.Text & " はすでに使われているため登録できません．", MsgBoxStyle.OkOnly, "登録エラー")
                            Me.txtYokinCode.Focus()
                            Save_Yokin = False
                            Exit Function
                        End If

                        ' With CopyFlag the code must also be free in the next-year database,
                        ' because the same account is written there after the current-year save.
                        If CopyFlag Then
                            '*** 2011/02/25
                            'コピーチェック
                            stDB = New ADODB.Connection
                            ' DBOpen opens a separate connection to the database file named by
                            ' TempMdbName; the Finally below closes it even when the duplicate
                            ' check exits.
                            DBOpen(stDB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TempMdbName)

                            stSQL = New StringBuilder
                            stSQL.AppendLine("SELECT")
                            stSQL.AppendLine("  *")
                            stSQL.AppendLine("FROM")
                            stSQL.AppendLine("  M_科目")
                            stSQL.AppendLine("WHERE")
                            stSQL.AppendLine("  科目コード = " & Me.txtYokinCode.Text)
                            stSQL.AppendLine("  AND 事業区分 = " & BusinessType)

                            stRec = New ADODB.Recordset
                            stRec.Open(stSQL.ToString, stDB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                            Try

                                If stRec.EOF = False Then  'すでに存在した場合
                                    ' The message reads the conflicting row's fixed code and name
                                    ' before the Finally closes stRec, so both appear alongside
                                    ' NextYear.
                                    MsgBox("新年度で科目コード " & txtYokinCode.Text & " はすでに使われているため登録できません．" & vbCr & vbCr & "【新年度(" & NextYear & "年度)】" & vbCr & "固定コード：" & stRec.Fields("固定コード").Value & vbCr & "科目名：" & stRec.Fields("科目名").Value, MsgBoxStyle.OkOnly, "登録エラー")
                                    Save_Yokin = False
                                    txtYokinCode.Focus()
                                    Exit Function
                                End If
                            Finally
                                'データベースを閉じる
                                stRec.Close()
                                ' The recordset is closed before its connection.
                                stDB.Close()
                            End Try
                        End If

                    Finally
                        'データベースを閉じる
                        Rec2.Close()

                    End Try

                    ' A new account row gets its ID from GetMaxID and MaxID as both fixed code and
                    ' display code.
                    Rec1.AddNew()
                    Rec1.Fields("ID").Value = GetMaxID("M_科目", "ID") '採番されたIDを格納

                    '固定コードはMaxIDに保持されている数字を使用する
                    Rec1.Fields("固定コード").Value = MaxID
                    Rec1.Fields("表示コード").Value = MaxID
                Else
                    ''修正の場合
                    'レコードを修正する場合，被らないかをチェック
                    stSQL = New StringBuilder
                    stSQL.AppendLine("SELECT")
                    stSQL.AppendLine("  科目コード")
                    stSQL.AppendLine("FROM")
                    stSQL.AppendLine("  M_科目")
                    stSQL.AppendLine("WHERE")
                    stSQL.AppendLine("  科目コード = " & Me.txtYokinCode.Text)
                    ' In edit mode the row's own fixed code is excluded, so saving with an
                    ' unchanged code passes while a code held by another account is refused.
                    stSQL.AppendLine("  AND 固定コード <> " & _lblKoteiCode_1.Text)
                    stSQL.AppendLine("  AND 事業区分 = " & BusinessType)
                    Rec2 = New ADODB.Recordset
                    Rec2.Open(stSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                    Try

                        If Rec2.EOF = False Then  'すでに存在した場合
                            MsgBox("科目コード " & txtYokinCode.Text & " はすでに使われているため登録できません．", MsgBoxStyle.OkOnly, "登録エラー")
                            Save_Yokin = False
                            txtYokinCode.Focus()
                            Exit Function
                        End If

                    Finally
                        'データベースを閉じる
                        Rec2.Close()

                    End Try

                End If

                'Recフィールド値設定
                Rec1.Fields("科目コード").Value = txtYokinCode.Text
                Rec1.Fields("科目名").Value = Trim(txtYokinKamoku.Text)
                Rec1.Fields("印刷科目名").Value = Trim(txtYokinKamoku.Text)
                Rec1.Fields("種別").Value = 3
                Rec1.Fields("事業区分").Value = BusinessType

                'レコードの初期値設定
                With Rec1
                    ' Fixed starting values for every deposit account saved here, including 親レコード
                    ' False, so the new or edited row itself is not marked as a parent.
                    .Fields("印刷科目").Value = 0
                    .Fields("表示区分").Value = 9
                    .Fields("処理区分").Value = 1
                    .Fields("借貸区分").Value = 0
                    .Fields("消費税区分").Value = 0
                    .Fields("親レコード").Value = False
                    .Fields("月次貸借対照_集計先").Value = 0
                End With
                ' The deposit kind selects the summary account code written to 集計先コード. ShukeiCode
                ' keeps the same code so that the summary account's row can be flagged as a parent
                ' once this row is saved.
                Select Case cmbYokin.SelectedIndex
                    Case 0
                        Rec1.Fields("集計先コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TOUZA_YOKIN
                        ''2006/10/03
                        '*** 増殖分類へ集計
                        ShukeiCode = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TOUZA_YOKIN
                    Case 1
                        Rec1.Fields("集計先コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_FUTU_YOKIN
                        ''2006/10/03
                        '*** 増殖分類へ集計
                        ShukeiCode = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_FUTU_YOKIN
                    Case 2
                        Rec1.Fields("集計先コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TEIKI_YOKIN
                        ''2006/10/03
                        '*** 増殖分類へ集計
                        ShukeiCode = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TEIKI_YOKIN
                    Case 3
                        Rec1.Fields("集計先コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TEIKI_TUMITATE
                        ''2006/10/03
                        '*** 増殖分類へ集計
                        ShukeiCode = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TEIKI_TUMITATE
                    Case 4
                        Rec1.Fields("集計先コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TUTI_YOKIN
                        ''2006/10/03
                        '*** 増殖分類へ集計
                        ShukeiCode = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TUTI_YOKIN
                End Select

                With Rec1
                    .Fields("分類コード").Value = 0
                    .Fields("使用").Value = True
                    .Fields("資金日計表_集計先").Value = 0
                    ' Reading the fixed code back makes MaxID the edited row's own fixed code in
                    ' edit mode; in new mode it is unchanged. Either way, the amount-row lookup
                    ' below uses the right code.
                    MaxID = .Fields("固定コード").Value
                    '2006/07/20
                    .Fields("基準科目").Value = 0
                    '2007/02/22
                    .Fields("本則消費税区分").Value = 0  '0：非課税・不課税取引
                    .Fields("簡易消費税区分").Value = 0  '0：非課税・不課税取引
                    '2013/01/31
                    .Fields("就労フラグ1").Value = 0
                    .Fields("就労フラグ2").Value = 0

                    ' The account row is written here, before the amount and parent updates. Those
                    ' run on separate recordsets, so a failure in them leaves this row already
                    ' saved.
                    .Update() 'データベースを更新
                End With

            Finally
                'データベースを閉じる
                Rec1.Close()
            End Try

            '金額レコード----------------------------------------------------------------
            stSQL = New StringBuilder
            stSQL.AppendLine("SELECT")
            stSQL.AppendLine("  *")
            stSQL.AppendLine("FROM")
            stSQL.AppendLine("  M_科目金額")
            stSQL.AppendLine("WHERE")
            stSQL.AppendLine("  事業区分 = " & BusinessType)
            Rec1 = New ADODB.Recordset
            ' All amount rows of the business type are loaded and then searched with Find rather
            ' than filtered in SQL.
            Rec1.Open(stSQL.ToString, DB, 2, 2)  '接続中のデータベースを操作

            Try
                ' Find starts at the current, first row and leaves the recordset at EOF when no
                ' row has fixed code MaxID.
                Rec1.Find("固定コード = " & MaxID, 0, ADODB.SearchDirectionEnum.adSearchForward)

                ' Only a missing amount row is created, holding just ID, fixed code and business
                ' type. An existing one, as for an edited account, is left as it is, so saving the
                ' same account twice does not duplicate it.
                If Rec1.EOF = True Then
                    Rec1.AddNew()
                    Rec1.Fields("ID").Value = GetMaxID("M_科目金額", "ID") '採番されたIDを格納
                    '固定コードはMaxIDに保持されている数字を使用する
                    Rec1.Fields("固定コード").Value = MaxID
                    Rec1.Fields("事業区分").Value = BusinessType
                    Rec1.Update() 'データベースを更新
                End If
            Finally
                'データベースを閉じる
                Rec1.Close()
            End Try

            '増殖分類金額レコードデータ追加----------------------------------------------------------------
            stSQL = New StringBuilder
            stSQL.AppendLine("SELECT")
            stSQL.AppendLine("  *")
            stSQL.AppendLine("FROM")
            stSQL.AppendLine("  M_科目")
            stSQL.AppendLine("WHERE")
            ' ShukeiCode is the summary account chosen above; its row is looked up by fixed code
            ' within the same business type.
            stSQL.AppendLine("  固定コード = " & ShukeiCode)
            stSQL.AppendLine("  AND 事業区分 = " & BusinessType)
            Rec1 = New ADODB.Recordset
            Rec1.Open(stSQL.ToString, DB, 2, 2)  '接続中のデータベースを操作
            Try
                ' Setting 親レコード on the summary row can repeat harmlessly: a summary account that
                ' is already flagged is simply written True again, and if no such row exists
                ' nothing is changed.
                If Rec1.EOF = False Then
                    '集計先を親レコードに変更
                    Rec1.Fields("親レコード").Value = True
                    Rec1.Update() 'データベースを更新
                End If
            Finally
                'データベースを閉じる
                Rec1.Close()
            End Try
            '----------------------------------------------------------------増殖分類金額レコードデータ追加

            If EditNew = True Then  ''新規の場合
                ' A new account with CopyFlag is also written to the next-year database with the
                ' same fixed code MaxID and account code, so both years refer to it alike; the
                ' duplicate check against that database ran before the current-year write.
                If CopyFlag Then
                    stDB = New ADODB.Connection
                    DBOpen(stDB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TempMdbName)

                    Try
                        stSQL = New StringBuilder
                        stSQL.AppendLine("SELECT")
                        stSQL.AppendLine("  *")
                        stSQL.AppendLine("FROM")
                        stSQL.AppendLine("  M_科目")
                        stSQL.AppendLine("WHERE")
                        stSQL.AppendLine("  事業区分 = " & BusinessType)
                        Rec1 = New ADODB.Recordset
                        ' The recordset is opened on stDB, not DB, so every write in this block
                        ' goes to the next-year database.
                        Rec1.Open(stSQL.ToString, stDB, 2, 2)  '接続中のデータベースを操作

                        Try
                            With Rec1
                                .AddNew()
                                ' The same GetMaxID call supplies the ID here as it does for the
                                ' current-year row.
                                .Fields("ID").Value = GetMaxID("M_科目", "ID") '採番されたIDを格納

                                '固定コードはMaxIDに保持されている数字を使用する
                                .Fields("固定コード").Value = MaxID
                                .Fields("科目コード").Value = Me.txtYokinCode.Text
                                .Fields("表示コード").Value = MaxID

                                'Recフィールド値設定
                                .Fields("科目名").Value = Trim(txtYokinKamoku.Text)
                                .Fields("印刷科目名").Value = Trim(txtYokinKamoku.Text)
                                .Fields("種別").Value = 3
                                .Fields("事業区分").Value = BusinessType

                                'レコードの初期値設定
                                .Fields("印刷科目").Value = 0
                                .Fields("表示区分").Value = 9
                                .Fields("処理区分").Value = 1
                                .Fields("借貸区分").Value = 0
                                .Fields("消費税区分").Value = 0
                                .Fields("親レコード").Value = False
                                .Fields("月次貸借対照_集計先").Value = 0

                                ' Repeats the deposit-kind mapping, so the next-year row points at
                                ' the same summary account and ShukeiCode keeps the same value.
                                Select Case cmbYokin.SelectedIndex
                                    Case 0
                                        .Fields("集計先コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TOUZA_YOKIN
                                        ''2006/10/03
                                        '*** 増殖分類へ集計
                                        ShukeiCode = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TOUZA_YOKIN
                                    Case 1
                                        .Fields("集計先コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_FUTU_YOKIN
                                        ''2006/10/03
                                        '*** 増殖分類へ集計
                                        ShukeiCode = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_FUTU_YOKIN
                                    Case 2
                                        .Fields("集計先コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TEIKI_YOKIN
                                        ''2006/10/03
                                        '*** 増殖分類へ集計
                                        ShukeiCode = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TEIKI_YOKIN
                                    Case 3
                                        .Fields("集計先コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TEIKI_TUMITATE
                                        ''2006/10/03
                                        '*** 増殖分類へ集計
                                        ShukeiCode = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TEIKI_TUMITATE
                                    Case 4
                                        .Fields("集計先コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TUTI_YOKIN
                                        ''2006/10/03
                                        '*** 増殖分類へ集計
                                        ShukeiCode = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TUTI_YOKIN
                                End Select

                                .Fields("分類コード").Value = 0
                                .Fields("使用").Value = True
                                .Fields("資金日計表_集計先").Value = 0
                                ' MaxID is read back from the row just filled, which holds the
                                ' same value, so the amount lookup below uses the same fixed code.
                                MaxID = .Fields("固定コード").Value
                                '2006/07/20
                                .Fields("基準科目").Value = 0
                                '2007/02/22
                                .Fields("本則消費税区分").Value = 0  '0：非課税・不課税取引
                                .Fields("簡易消費税区分").Value = 0  '0：非課税・不課税取引
                                '2013/01/31
                                .Fields("就労フラグ1").Value = 0
                                .Fields("就労フラグ2").Value = 0

                                .Update() 'データベースを更新
                            End With
                        Finally
                            'データベースを閉じる
                            Rec1.Close()
                        End Try

                        '金額レコード----------------------------------------------------------------
                        stSQL = New StringBuilder
                        stSQL.AppendLine("SELECT")
                        stSQL.AppendLine("  *")
                        stSQL.AppendLine("FROM")
                        stSQL.AppendLine("  M_科目金額")
                        stSQL.AppendLine("WHERE")
                        stSQL.AppendLine("  事業区分 = " & BusinessType)
                        Rec1 = New ADODB.Recordset
                        Rec1.Open(stSQL.ToString, stDB, 2, 2)  '接続中のデータベースを操作
                        ' As in the current-year block, an amount row is added only when none in
                        ' the next-year database carries fixed code MaxID.
                        Rec1.Find("固定コード = " & MaxID, 0, ADODB.SearchDirectionEnum.adSearchForward)

                        Try
                            If Rec1.EOF = True Then
                                Rec1.AddNew()
                                Rec1.Fields("ID").Value = GetMaxID("M_科目金額", "ID") '採番されたIDを格納
                                Rec1.Fields("固定コード").Value = MaxID
                                Rec1.Fields("事業区分").Value = BusinessType
                                Rec1.Update() 'データベースを更新
                            End If
                        Finally
                            'データベースを閉じる
                            Rec1.Close()
                        End Try


                        '増殖分類金額レコードデータ追加----------------------------------------------------------------
                        stSQL = New StringBuilder
                        stSQL.AppendLine("SELECT")
                        stSQL.AppendLine("  *")
                        stSQL.AppendLine("FROM")
                        stSQL.AppendLine("  M_科目")
                        stSQL.AppendLine("WHERE")
                        stSQL.AppendLine("  固定コード = " & ShukeiCode)
                        stSQL.AppendLine("  AND 事業区分 = " & BusinessType)
                        Rec1 = New ADODB.Recordset
                        Rec1.Open(stSQL.ToString, stDB, 2, 2)  '接続中のデータベースを操作

                        Try
                            ' The next-year summary account is flagged as a parent in the same
                            ' way.
                            If Rec1.EOF = False Then
                                '集計先を親レコードに変更
                                Rec1.Fields("親レコード").Value = True
                                Rec1.Update() 'データベースを更新
                            End If
                            '----------------------------------------------------------------増殖分類金額レコードデータ追加

                            If NextFlag Then
                                MsgBox("今年度・新年度(" & NextYear & "年度)の預金科目を登録しました．", MsgBoxStyle.Information)
                            Else
                                MsgBox("新年度(" & NextYear & "年度)の預金科目を登録しました．", MsgBoxStyle.Information)
                            End If

                        Finally
                            'データベースを閉じる
                            Rec1.Close()
                        End Try
                    Finally
                        'データベースを閉じる
                        stDB.Close()
                    End Try

                Else
                    '決算処理から呼ばれていた場合は，メッセージを表示
                    If KessanFlag Then
                        If NextFlag Then
                            MsgBox("預金科目を登録しました．", MsgBoxStyle.Information)
                        Else
                            MsgBox("新年度(" & NextYear & "年度)の預金科目を登録しました．", MsgBoxStyle.Information)
                        End If
                    End If
                End If
            Else
                '決算で直接翌年度修正へなだれ込む時は,メッセージを最後に表示
                If EndCheck = False AndAlso KessanFlag Then
                    If NextFlag Then
                        MsgBox("預金科目を修正しました．", MsgBoxStyle.Information)
                    Else
                        MsgBox("新年度(" & NextYear & "年度)の預金科目を修正しました．", MsgBoxStyle.Information)
                    End If
                End If
            End If

            '登録後の処理
            txtYokinCode.Text = ""
            txtYokinKamoku.Text = ""
            cmbYokin.SelectedIndex = -1

            With Me
                ' YokinControl(False) is called after the inputs are cleared and before EditNew
                ' returns to False.
                .YokinControl(False)
            End With
            ' EditNew is reset, so the next save is treated as an edit unless new mode is set
            ' again before it.
            EditNew = False
        End If

        'リストに戻る
        comCancel_Click(comCancel, New System.EventArgs())
        ' SetYokin runs after the cancel handler has returned the form to the list.
        SetYokin()

    End Function

#End Region


End Class
