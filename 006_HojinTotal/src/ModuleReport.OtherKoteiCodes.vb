' Builds the fixed heading, subtotal and difference rows that frame several report tables: the
' activity statement by business or base section, the balance sheet, the employment-support
' business statement and its cost statement. Each Public_Get…CodeArry routine is called repeatedly
' by its caller and passes rows to InsertKamokuInfo for one stage at a time, as tracked by
' BKMarkCnt. On its closing stage each staged builder pulls kamokuNO back by one.
' SetKamokuInfo_by_Syuukeisaki adds detail accounts rolled up into a given total, but only those
' that carry a nonzero amount. getSisetuInformation parses a comma list of six-digit codes into
' facility and accounting-class pairs, and GetAllGroupData joins group strings from a group master
' table.
Partial Module ModuleReport

    ' 概要：予算書　事業集計表　拠点区分集計表の科目コードを科目マスタより取得する
    '   In：kamokuNO ： 科目コード格納配列のカウントを示す変数
    '   In：BKMarkCnt ： 科目コード格納配列のインデックスを示す変数
    '   In：RS_Remove ： 積立額などの取得時に使用する配列　集計先科目の科目コードをもつ
    '  Out：kamokuNO ： 科目コード格納配列のカウントを示す変数
    '  Out：BKMarkCnt ： 科目コード格納配列のインデックスを示す変数
    Public Sub Public_GetJigyouKoteiCodeArry(ByRef kamokuNO As Integer, ByRef BKMarkCnt As Integer, _
                                                ByRef RS_Remove(,) As ADODB.Recordset, Optional ByVal Kaiji As Boolean = False)

        ' The stage counter is advanced before dispatch, so a caller that starts at 0 gets stage 1
        ' on its first call. Each call emits only the rows for that stage, and stage 7 and above
        ' all fall into the final Else branch.
        BKMarkCnt = BKMarkCnt + 1

        'サービス活動増減の部
        If BKMarkCnt = 1 Then
            ' Pure heading rows pass code 0 with -2 and False. Total and difference rows pass a
            ' 98xxxx code with -1 and True. Single carried-over lines such as 980901 pass 0 and
            ' False.
            Call InsertKamokuInfo(kamokuNO, 0, "＜サービス活動増減の部＞", -2, BKMarkCnt, False, 1)
            Call InsertKamokuInfo(kamokuNO, 0, "（収益の部）", -2, BKMarkCnt, False, 1)

            'サービス活動収益
        ElseIf BKMarkCnt = 2 Then
            Call InsertKamokuInfo(kamokuNO, 980501, "サービス活動収益計 ①", -1, BKMarkCnt, True, 1)
            Call InsertKamokuInfo(kamokuNO, 0, "（費用の部）", -2, BKMarkCnt, False, 1)

            'サービス活動費用
        ElseIf BKMarkCnt = 3 Then
            Call InsertKamokuInfo(kamokuNO, 980502, "サービス活動費用計 ②", -1, BKMarkCnt, True, 1)
            ' The difference row ③ is inserted in the same call as total ②, so it always sits
            ' directly under it with no detail rows in between.
            Call InsertKamokuInfo(kamokuNO, 980500, "サービス活動増減差額 ③=①-②", -1, BKMarkCnt, True, 1)

            'サービス活動外増減の部
            Call InsertKamokuInfo(kamokuNO, 0, "＜サービス活動外増減の部＞", -2, BKMarkCnt, False, 1)
            Call InsertKamokuInfo(kamokuNO, 0, "（収益の部）", -2, BKMarkCnt, False, 1)

            'サービス活動外収益
        ElseIf BKMarkCnt = 4 Then
            Call InsertKamokuInfo(kamokuNO, 980601, "サービス活動外収益計 ④", -1, BKMarkCnt, True, 1)
            Call InsertKamokuInfo(kamokuNO, 0, "（費用の部）", -2, BKMarkCnt, False, 1)

            'サービス活動外費用
        ElseIf BKMarkCnt = 5 Then
            Call InsertKamokuInfo(kamokuNO, 980602, "サービス活動外費用計 ⑤", -1, BKMarkCnt, True, 1)
            Call InsertKamokuInfo(kamokuNO, 980600, "サービス活動外増減差額 ⑥=④-⑤", -1, BKMarkCnt, True, 1)

            'サービス活動増減差額と特別増減前の経常的な収益又は費用(※)の合計額
            '※）退職給付引当資産繰入額等、積立預金取崩収入、施設整備等補助金収入、
            'その他の積立金取崩収入、その他の積立金積立支出、拠点区分間繰入金(収入)
            Call InsertKamokuInfo(kamokuNO, 980700, "経常増減差額 ⑦=③+⑥", -1, BKMarkCnt, True, 1)

            '拠点区分用
            If PrintType = 6 AndAlso Kaiji = False Then
                ' When PrintType is 6 and Kaiji is False, NotPrintFlag is raised after 経常増減差額 ⑦
                ' has been inserted and before the special section starts. Nothing in this module
                ' clears it again.
                NotPrintFlag = True
            End If

            '特別増減の部
            Call InsertKamokuInfo(kamokuNO, 0, "＜特別増減の部＞", -2, BKMarkCnt, False, 1)
            Call InsertKamokuInfo(kamokuNO, 0, "（収益の部）", -2, BKMarkCnt, False, 1)

            '特別収益
        ElseIf BKMarkCnt = 6 Then
            Call InsertKamokuInfo(kamokuNO, 980801, "特別収益計 ⑧", -1, BKMarkCnt, True, 1)
            Call InsertKamokuInfo(kamokuNO, 0, "（費用の部）", -2, BKMarkCnt, False, 1)

            '特別費用
        Else
            ' This branch catches stage 7 and any later stage, and emits rows ⑨ through ⑰ in a
            ' single pass.
            Call InsertKamokuInfo(kamokuNO, 980802, "特別費用計 ⑨", -1, BKMarkCnt, True, 1)

            Call InsertKamokuInfo(kamokuNO, 980800, "特別増減差額 ⑩=⑧-⑨", -1, BKMarkCnt, True, 1)

            '当期活動増減差額(※)
            '※）サービス活動増減差額と特別増減で発生した差額の合計額
            Call InsertKamokuInfo(kamokuNO, 980900, "当期活動増減差額 ⑪=⑦+⑩", -1, BKMarkCnt, True, 1)

            '繰越活動増減差額の部
            Call InsertKamokuInfo(kamokuNO, 0, "＜繰越活動増減差額の部＞", -2, BKMarkCnt, False, 1)
            Call InsertKamokuInfo(kamokuNO, 980901, "前期繰越活動増減差額 ⑫", 0, BKMarkCnt, False, 1)
            '繰越活動増減差額(※)
            '※）上記の当期活動増減差額に、前期までの活動増減差額累計及び基本金取崩額を
            '加減した当期末における繰越活動増減差額の累計額
            Call InsertKamokuInfo(kamokuNO, 980903, "当期末繰越活動増減差額 ⑬=⑪+⑫", -1, BKMarkCnt, True, 1)

            '基本金取崩額
            Call InsertKamokuInfo(kamokuNO, 850000, "基本金取崩額 ⑭", 0, BKMarkCnt, False, 1)
            ' For PrintType -4, 4, 8 or 51, the detail accounts rolled up into 850000 are inserted
            ' directly under the 基本金取崩額 row. For any other print type, only the single ⑭ line
            ' appears.
            If PrintType = -4 OrElse PrintType = 4 OrElse PrintType = 8 OrElse PrintType = 51 Then
                'TGUNA88 2011/03/07 拠点区分間消消し
                '１年のタイミングの違いから、当期未収益または費用には計上されないもの
                Call SetKamokuInfo_by_Syuukeisaki(RS_Remove, 850000, kamokuNO, BKMarkCnt)

            End If

            'その他の積立金取崩額
            Call InsertKamokuInfo(kamokuNO, 870000, "その他の積立金取崩額 ⑮", 0, BKMarkCnt, False, 1)
            If PrintType = -4 OrElse PrintType = 4 OrElse PrintType = 8 OrElse PrintType = 51 Then
                'TGUNA88 2011/03/07 拠点区分間消消し
                '１年のタイミングの違いから、当期未収益または費用には計上されないもの
                Call SetKamokuInfo_by_Syuukeisaki(RS_Remove, 870000, kamokuNO, BKMarkCnt)

            End If

            'その他の積立金積立額
            Call InsertKamokuInfo(kamokuNO, 880000, "その他の積立金積立額 ⑯", 0, BKMarkCnt, False, 1)
            If PrintType = -4 OrElse PrintType = 4 OrElse PrintType = 8 OrElse PrintType = 51 Then
                'TGUNA88 2011/03/07 拠点区分間消消し
                '１年のタイミングの違いから、当期未収益または費用には計上されないもの
                Call SetKamokuInfo_by_Syuukeisaki(RS_Remove, 880000, kamokuNO, BKMarkCnt)

            End If

            '次期繰越活動増減差額
            '当期末繰越活動増減差額と基本金取崩額、その他の積立金取崩額の合計額
            'からその他の積立金積立額を控除した残額
            Call InsertKamokuInfo(kamokuNO, 981000, "次期繰越活動増減差額 ⑰=⑬+⑭+⑮-⑯", -1, BKMarkCnt, True, 1)

            ' The closing stage steps kamokuNO back by one after its last insert, the same step
            ' every staged builder here takes when it finishes.
            kamokuNO = kamokuNO - 1

        End If

    End Sub

    Public Sub Public_GetTaisyakuKoteiCodeArry(ByRef kamokuNO As Integer, ByRef BKMarkCnt As Integer)

        ' The balance sheet uses the same stage scheme. Stages 1 to 7 each add a section heading
        ' or total, and stage 8 and above emit the net-asset rows and the grand total.
        BKMarkCnt = BKMarkCnt + 1

        If BKMarkCnt = 1 Then
            Call InsertKamokuInfo(kamokuNO, 0, "＜資産の部＞", -2, BKMarkCnt, False, 1)
        ElseIf BKMarkCnt = 2 Then
            Call InsertKamokuInfo(kamokuNO, 10000, "流動資産", 0, BKMarkCnt, False, 1)
        ElseIf BKMarkCnt = 3 Then
            Call InsertKamokuInfo(kamokuNO, 50000, "固定資産", 0, BKMarkCnt, False, 1)
        ElseIf BKMarkCnt = 4 Then
            Call InsertKamokuInfo(kamokuNO, 80000, "資産の部合計", -1, BKMarkCnt, True, 1)
            Call InsertKamokuInfo(kamokuNO, 0, "＜負債の部＞", -2, BKMarkCnt, False, 1)
        ElseIf BKMarkCnt = 5 Then
            Call InsertKamokuInfo(kamokuNO, 90000, "流動負債", 0, BKMarkCnt, False, 1)
        ElseIf BKMarkCnt = 6 Then
            Call InsertKamokuInfo(kamokuNO, 100000, "固定負債", 0, BKMarkCnt, False, 1)
        ElseIf BKMarkCnt = 7 Then
            Call InsertKamokuInfo(kamokuNO, 110000, "負債の部合計", -1, BKMarkCnt, True, 1)
            Call InsertKamokuInfo(kamokuNO, 0, "＜純資産の部＞", -2, BKMarkCnt, False, 1)
        Else

            Call InsertKamokuInfo(kamokuNO, 990000, "次期繰越活動増減差額", 0, BKMarkCnt, False, 1)
            Call InsertKamokuInfo(kamokuNO, 990002, " （うち当期活動増減差額）", 0, BKMarkCnt, False, 1)
            Call InsertKamokuInfo(kamokuNO, 990100, "純資産の部合計", -1, BKMarkCnt, True, 1)
            Call InsertKamokuInfo(kamokuNO, 990200, "負債及び純資産の部合計", 0, BKMarkCnt, True, 1)
            kamokuNO = kamokuNO - 1

        End If


    End Sub

    Public Sub Public_GetSyuurouJigyouKoteiCodeArry(ByRef kamokuNO As Integer, ByRef BKMarkCnt As Integer, ByRef KamokuCode As Integer)

        ' This builder does not increment BKMarkCnt itself; it sets the counter explicitly and
        ' also reacts to KamokuCode, the code the caller is handling. Example: for codes 300001,
        ' 300002, 600010, 999999, the first call is stage 0 and adds both headings regardless of
        ' code. The second call (stage 1, 300002) adds nothing. The third call (600010 > 600004)
        ' adds the revenue total and the expense heading and moves to stage 2. The fourth call
        ' adds the closing rows.
        Select Case BKMarkCnt
            Case 0
                Call InsertKamokuInfo(kamokuNO, 0, "＜　収　益　＞", 0, BKMarkCnt, False, 1)
                Call InsertKamokuInfo(kamokuNO, 0, "就労支援事業収益", 0, BKMarkCnt, False, 1)
                BKMarkCnt = 1
            Case 1
                If KamokuCode > 600004 Then
                    Call InsertKamokuInfo(kamokuNO, 300005, "　　　　　就労支援事業活動収益計", 0, BKMarkCnt, False, 1)
                    Call InsertKamokuInfo(kamokuNO, 0, "＜　費　用　＞", 0, BKMarkCnt, False, 1)
                    BKMarkCnt = 2
                End If

            Case Else
                ' In stage 2 or later, 999999 works as the end marker. Any other code adds
                ' nothing, and the final difference row uses code 5.
                If KamokuCode = 999999 Then
                    Call InsertKamokuInfo(kamokuNO, 600004, "　　　　　就労支援事業活動費用計", 0, BKMarkCnt, False, 1)
                    Call InsertKamokuInfo(kamokuNO, 5, "就労支援事業活動増減差額", 0, BKMarkCnt, False, 1)
                    kamokuNO = kamokuNO - 1
                End If

        End Select

    End Sub

    Public Sub Public_GetGenkaKoteiCodeArry(ByRef kamokuNO As Integer, ByRef BKMarkCnt As Integer, ByRef kamokuCode As Integer)

        Dim printBumon As Boolean = True

        ' In stages 1 to 4, each call closes the previous cost section with its period line and
        ' opens the next heading. Stage 5 and above emit the closing block.
        BKMarkCnt = BKMarkCnt + 1
        If BKMarkCnt = 1 Then '材料費
            Call InsertKamokuInfo(kamokuNO, 0, "Ⅰ 材料費", -2, BKMarkCnt, False, 1)
        ElseIf BKMarkCnt = 2 Then
            Call InsertKamokuInfo(kamokuNO, 660011, "　　当期材料費", 0, BKMarkCnt, False, 1)
            Call InsertKamokuInfo(kamokuNO, 0, "Ⅱ 労務費", -2, BKMarkCnt, False, 1)
        ElseIf BKMarkCnt = 3 Then
            Call InsertKamokuInfo(kamokuNO, 660012, "　　当期労務費", 0, BKMarkCnt, False, 1)
            Call InsertKamokuInfo(kamokuNO, 0, "Ⅲ 外注加工費", -2, BKMarkCnt, False, 1)
        ElseIf BKMarkCnt = 4 Then '経費
            Call InsertKamokuInfo(kamokuNO, 660013, "　　当期外注加工費", 0, BKMarkCnt, False, 1)
            Call InsertKamokuInfo(kamokuNO, 0, "Ⅳ 経費", -2, BKMarkCnt, False, 1)
        Else
            Call InsertKamokuInfo(kamokuNO, 660014, "　　当期経費", 0, BKMarkCnt, False, 1)
            '拠点区分によって異なる
            If SyurouBessiNo = 16 Then
                Call InsertKamokuInfo(kamokuNO, 660001, "　　当期就労支援事業製造総費用", 0, BKMarkCnt, False, 1)
            Else
                Call InsertKamokuInfo(kamokuNO, 660001, "　　当期就労支援事業総費用", 0, BKMarkCnt, False, 1)
            End If
            Call InsertKamokuInfo(kamokuNO, 660002, "　　期首仕掛品棚卸高", 0, BKMarkCnt, False, 1)
            Call InsertKamokuInfo(kamokuNO, 2, "　　　　　　合　計", 0, BKMarkCnt, False, 1)
            Call InsertKamokuInfo(kamokuNO, 660003, "　　期末仕掛品棚卸高", 0, BKMarkCnt, False, 1)
            '拠点区分によって異なる
            If SyurouBessiNo = 16 Then
                Call InsertKamokuInfo(kamokuNO, 600032, "　　　当期就労支援事業製造原価", 0, BKMarkCnt, False, 1)
            Else
                Call InsertKamokuInfo(kamokuNO, 600032, "　　　就労支援事業費", 0, BKMarkCnt, False, 1)
            End If

            kamokuNO = kamokuNO - 1

        End If

    End Sub

    Public Sub Public_GetSyuurouHanbaiCodeArry(ByRef kamokuNO As Integer, ByRef BKMarkCnt As Integer)

        ' This is a single unstaged insert: BKMarkCnt is not advanced and kamokuNO is not pulled
        ' back.
        Call InsertKamokuInfo(kamokuNO, 600040, "　　　　就労支援事業販管費合計", 0, BKMarkCnt, False, 1)

    End Sub

    ' 概要：摘要欄に事業名が設定されているデータ(集計先コードに値が設定されている)を設定する
    '：科目コード格納配列(科目名称(文字列)、科目コード(数値)M_科目に定義されている内容)
    '：にデータを挿入する
    '   In:RS_Remove:拠点別区分表の摘要欄に設定された事業情報
    '  In/Out：kamokuNO ： 科目コード格納配列のカウントを示す変数
    '  In/Out：BKMarkCnt ： 科目コード格納配列のインデックスを示す変数
    Private Sub SetKamokuInfo_by_Syuukeisaki(ByRef RS_Remove(,) As ADODB.Recordset, _
                                     ByRef Code As Integer, _
                                     ByRef kamokuNO As Integer, ByRef BKMarkCnt As Integer)


        Dim SYUBETU As Integer '項、大科目、中科目、小科目、細目(0-4)
        Dim SEICHI_CODE As Long '数値
        Dim PLACE_FLGA As Integer '配置区分(0:BS(貸借対照表),1:PL(資金収支計算書)2:Both)
        Dim PrintString As String '摘要名称(移動された摘要名称)

        Dim keisanOK As Boolean

        Dim SQLstr As New System.Text.StringBuilder
        Dim RS As ADODB.Recordset
        Dim n As Integer
        Dim i As Integer

        SQLstr.AppendLine("SELECT")
        SQLstr.AppendLine("  固定コード,")
        SQLstr.AppendLine("  印刷科目名,")
        SQLstr.AppendLine("  種別,")
        SQLstr.AppendLine("  基準科目")
        SQLstr.AppendLine("FROM")
        SQLstr.AppendLine("  M_科目")
        SQLstr.AppendLine("WHERE")
        ' Code is concatenated into the WHERE clause as a number. Ordering by 表示コード makes the
        ' inserted detail rows follow display order.
        SQLstr.AppendLine("  事業集計先コード = " & Code)
        SQLstr.AppendLine("ORDER BY")
        SQLstr.AppendLine("  表示コード")


        RS = New ADODB.Recordset
        ' In ADODB, cursor type 0 and lock type 1 give a forward-only, read-only pass, which is
        ' enough for the single Do Until sweep below.
        RS.Open(SQLstr.ToString, DB, 0, 1)

        Try
            With RS

                If Not .EOF Then

                    Do Until .EOF
                        SEICHI_CODE = .Fields("固定コード").Value
                        PrintString = .Fields("印刷科目名").Value.ToString
                        SYUBETU = .Fields("種別").Value

                        PLACE_FLGA = .Fields("基準科目").Value

                        ' keisanOK is declared once and is not reset per row. When repUsed is true
                        ' it is never set True, so every matched account is inserted. Otherwise it
                        ' starts True, and any nonzero amount found below turns it False, which is
                        ' what triggers insertion.
                        If Not BaseInfo.repUsed Then

                            keisanOK = True

                            If PrintType = 4 Or PrintType = -4 Then
                                ' The filter on TRS(4) is left in place after this method returns.
                                ' The amount compared is 執行予算額の合計 when repKamoku is 2, and
                                ' 前年度残高の合計 in every other case.
                                TRS(4).Filter = "固定コード = " & SEICHI_CODE

                                If TRS(4).EOF = False Then

                                    If BaseInfo.repKamoku = 2 Then
                                        If CLng(TRS(4).Fields("執行予算額の合計").Value) <> 0 Then
                                            keisanOK = False
                                        End If

                                        '決算の場合
                                    Else

                                        '具体的な数値を求める
                                        If CLng(TRS(4).Fields("前年度残高の合計").Value) <> 0 Then
                                            '事業集計先
                                            keisanOK = False
                                        End If

                                    End If

                                End If


                            End If

                        End If

                        If keisanOK Then

                            ' When TRS(4) found no amount, every recordset in the two-dimensional
                            ' RS_Remove array is filtered to this code. CheckYosanPrintType
                            ' decides whether 合計予算 or 合計残高 is read, and the first nonzero value
                            ' stops both loops.
                            For n = 0 To UBound(RS_Remove, 1)

                                For i = 0 To UBound(RS_Remove, 2)
                                    RS_Remove(n, i).Filter = "固定コード = " & SEICHI_CODE

                                    If RS_Remove(n, i).EOF = False Then

                                        Dim jigyou_kingaku As Long = 0
                                        If CheckYosanPrintType() Then
                                            jigyou_kingaku = RS_Remove(n, i).Fields("合計予算").Value
                                        Else
                                            jigyou_kingaku = RS_Remove(n, i).Fields("合計残高").Value
                                        End If
                                        If jigyou_kingaku <> 0 Then
                                            keisanOK = False
                                            Exit For
                                        End If
                                    End If
                                Next i
                                If keisanOK = False Then
                                    Exit For
                                End If
                            Next n

                        End If

                        ' Example: total 850000 has child accounts A and B. A shows 合計残高 120 in
                        ' RS_Remove(0,1) and B is zero everywhere, so only A gets a row. The row
                        ' uses the account's own print name, kind and 基準科目 value, unlike the fixed
                        ' rows, which pass 1.
                        If Not keisanOK Then
                            ' 集計先摘要欄に名称がある場合
                            Call InsertKamokuInfo(kamokuNO, SEICHI_CODE, PrintString, SYUBETU, BKMarkCnt, False, PLACE_FLGA)

                        End If

                        .MoveNext()

                    Loop



                End If

            End With
        Finally
            ' The recordset is closed in Finally, so it is released even if a filter read or
            ' InsertKamokuInfo throws.
            RS.Close()
        End Try

    End Sub

    ' 概要：施設種類の値リストから施設コードと経理区分コードを取得
    '   In ：LineData As String  :施設種類の値
    '   In ：SisetuSort As Boolean　:施設の昇順ソート設定(デフォルトTRUE)
    '   Out：Info() : 施設コードと経理区分コードの配列
    ' 戻値：getSisetuInformation　True:正常終了　False:形式が正しくない値がある
    Public Function getSisetuInformation(ByRef LineData As String, ByRef Info() As SISETU_KEIRI_CODE, Optional ByVal sisetuSort As Boolean = True) As Boolean

        Dim startCnt As Integer
        Dim isLast As Boolean
        Dim gotSisetuInfo As Boolean
        Dim buffStr As String
        Dim startStr As String
        Dim infoCount As Integer

        startStr = LineData
        isLast = False
        gotSisetuInfo = True
        infoCount = 0
        'デコード情報があれば処理を続行
        If Len(startStr) <> 0 Then

            '# is Sorted list
            ReDim Info(Len(startStr) / (3 + 3 + 1) - 1) '(キーコード + 経理区分コード + カンマ)
            Do
                startCnt = InStr(startStr, ",")
                If startCnt <> 0 Then
                    buffStr = Left(startStr, startCnt - 1)
                    startStr = Right(startStr, Len(startStr) - startCnt)
                Else
                    buffStr = startStr
                    isLast = True
                End If

                ' Each piece must be exactly six characters: the first three are the facility code
                ' and the last three the accounting-class code. A six-character piece that is not
                ' numeric is stored as 0/0 and still counts as valid.
                If buffStr.Length = 6 Then
                    Try
                        Info(infoCount).SisetuCode = Integer.Parse(buffStr.Substring(0, 3))
                        Info(infoCount).keiriCode = Integer.Parse(buffStr.Substring(3, 3))
                    Catch
                        Info(infoCount).SisetuCode = 0
                        Info(infoCount).keiriCode = 0
                    End Try
                Else
                    ' A piece of any other length ends parsing and makes the function return
                    ' False. Example: a trailing comma in "001002," leaves an empty last piece.
                    ' Slots after the bad piece keep whatever ReDim left in them.
                    gotSisetuInfo = False
                    isLast = True
                End If

                infoCount = infoCount + 1

            Loop Until isLast

            'ソートする
            If sisetuSort Then
                ' The pairs are sorted with CompareSisetu unless the caller passes sisetuSort =
                ' False.
                Dim icp As IComparer = New CompareSisetu
                Array.Sort(Info, icp)
            End If
        Else
            '施設情報がない場合 科目：合算
            ReDim Info(0)

            Info(0).SisetuCode = 0
            Info(0).keiriCode = 0
        End If

        Return gotSisetuInfo
    End Function

    Public Function GetAllGroupData(ByRef SyubetuType As Integer) As String

        GetAllGroupData = ""

        Dim RS As ADODB.Recordset
        Dim SQLstr As New System.Text.StringBuilder

        SQLstr.AppendLine("SELECT")
        SQLstr.AppendLine("  Code,")
        SQLstr.AppendLine("  用紙サイズ,")
        SQLstr.AppendLine("  グループデータ,")
        SQLstr.AppendLine("  種別,")
        SQLstr.AppendLine("  表示順番")
        SQLstr.AppendLine("FROM")

        ' The source table is M_グループ就労 when SelectSyukeiGroup is SYUROU, and M_グループ otherwise. The
        ' WHERE clause then keeps only rows of the requested 種別 that have a nonnegative Code, a
        ' paper size other than -1, and group data other than '000000'.
        If SelectSyukeiGroup = enumSelectSyukeiGroup.SYUROU Then
            SQLstr.AppendLine("  M_グループ就労")
        Else
            SQLstr.AppendLine("  M_グループ")
        End If


        SQLstr.AppendLine("WHERE")
        SQLstr.AppendLine("  Code >= 0")
        SQLstr.AppendLine("  AND 用紙サイズ <> -1")
        SQLstr.AppendLine("  AND グループデータ <> '000000'")
        SQLstr.AppendLine("  AND 種別 = " & SyubetuType.ToString)
        SQLstr.AppendLine("ORDER BY")
        SQLstr.AppendLine("  表示順番")

        RS = New ADODB.Recordset
        RS.Open(SQLstr.ToString, DB, 0, 1)

        Try
            Do While RS.EOF = False
                ' Group strings are joined in 表示順番 order with a comma after each one, and the last
                ' comma is trimmed afterwards. If no rows match, the result stays an empty string.
                GetAllGroupData = GetAllGroupData & RS.Fields("グループデータ").Value.ToString
                GetAllGroupData = GetAllGroupData & ","
                RS.MoveNext()
            Loop
            If GetAllGroupData <> "" Then
                GetAllGroupData = Left(GetAllGroupData, Len(GetAllGroupData) - 1)
            End If
        Finally
            RS.Close()
            RS = Nothing
        End Try

    End Function


End Module
