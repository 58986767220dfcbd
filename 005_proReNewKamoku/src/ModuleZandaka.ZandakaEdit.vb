Option Strict Off
Option Explicit On

Imports ADODB
Partial Module ModuleZandaka

    '残高を編集する
    'J0458
    Public Sub ZandakaEdit(ByVal cmd_kamoku_kingaku As ADODB.Command, ByVal KeiriKubun As stKeiriKubun, ByVal P_Bar As System.Windows.Forms.ProgressBar, ByVal lblMsg As System.Windows.Forms.Label)
        ' Runs three passes, BS, CS and PL, for one accounting division. Each pass walks every
        ' row's target code up the account hierarchy and rewrites each level either from its child
        ' sums or, for a difference account, from an income/expense pair. The PL pass then derives
        ' 980903, 981000, 990000, 990100 and 990200 from fixed code pairs.
        Dim cmd_child_sum As ADODB.Command
        ' cmd_child_sum, cmd_owner and cmd_update are rebuilt at the start of each pass from
        ' KeiriKubun and the pass type, so all three belong to the same pass. cmd_select and
        ' cmd_select_sagaku are commands held outside this method. They are not created here, and
        ' each use overwrites their parameters.
        Dim cmd_owner As ADODB.Command
        Dim cmd_update As ADODB.Command
        ' cmd_select only points at one of the three prepared selects, cmd_select_bs,
        ' cmd_select_cs or cmd_select_pl. It is never built or disposed of in this method.
        Dim cmd_select As ADODB.Command
        ' R holds the rows of the current pass. sagaku serves the parent lookups inside the walk
        ' and, later, the pair lookups of the PL tail. sagaku_pair serves the pair lookups for
        ' difference accounts and for the funds totals. Each is closed in its own Finally before
        ' the variable is reused.
        Dim R As ADODB.Recordset
        Dim sagaku As ADODB.Recordset
        Dim sagaku_pair As ADODB.Recordset
        'J0298
        Dim rec As ADODB.Recordset
        Dim cnt As Long
        ' CheckCode_Bf keeps the last target code that was walked, and CheckCode_Next holds the
        ' current row's code. Both are Integer, so the target-code columns are converted when they
        ' are read.
        Dim CheckCode_Bf As Integer
        Dim CheckCode_Next As Integer
        ' Kotei_Code is the level the walk is on. The value 0 means the walk is over, whichever of
        ' the four stop conditions produced it.
        Dim Kotei_Code As Integer
        ' In VB.NET the As clause covers the whole list, so both Syunyu_Code and Shisyutu_Code are
        ' Integer. They hold the income and expense codes of a difference account for the current
        ' level only.
        Dim Syunyu_Code, Shisyutu_Code As Integer

        Dim st_zen_zandaka As stKisyuZandaka
        ' st_zen_zandaka_Pl collects the figures written to 980903 and 981000 in the PL tail.
        ' st_zen_zandaka_Cs starts from them and carries the running totals on to 990000, 990100
        ' and 990200.
        Dim st_zen_zandaka_Pl As stKisyuZandaka
        Dim st_zen_zandaka_Cs As stKisyuZandaka

        Dim iKamokuCnt As Integer
        ' The loop visits every Integer value from enumKamokuType.BS to enumKamokuType.PL and
        ' passes it to each Create function as the pass type. The tail check for the literal 2
        ' further down relies on PL having that value.
        For iKamokuCnt = enumKamokuType.BS To enumKamokuType.PL

            '----------------------------------------------------------------------------------
            '　子勘定科目が設定されているコードの集計対象額の合計額または前年度残高を取得する　'
            '----------------------------------------------------------------------------------
            cmd_child_sum = CreateZandakaChildSum(KeiriKubun, iKamokuCnt)

            '----------------------------------------------------------------------------------
            '　所属勘定科目コードを取得するSQL 文　'
            '----------------------------------------------------------------------------------
            cmd_owner = CreateKamokuOwnerCode(KeiriKubun, iKamokuCnt)

            '----------------------------------------------------------------------------------
            '　残高等を設定するUPDATE文　'
            '----------------------------------------------------------------------------------
            cmd_update = CreateUpdateZandaka(KeiriKubun, iKamokuCnt)

            ' Each pass reads its rows from its own prepared select. The target-code column read
            ' in the row loop must therefore be one that this select returns.
            If iKamokuCnt = enumKamokuType.BS Then 'BS
                cmd_select = cmd_select_bs
            ElseIf iKamokuCnt = enumKamokuType.CS Then 'CS
                cmd_select = cmd_select_cs
            Else 'PL
                cmd_select = cmd_select_pl
            End If
            ' KeiriKubun.Code is passed as it is here, while the pair lookups pass it through
            ' ToString. The value stays on the shared select after the method returns.
            cmd_select.Parameters("@事業区分").Value = KeiriKubun.Code

            R = New ADODB.Recordset
            ' Execute returns an open recordset, which replaces the one created on the line above.
            ' The rows are then read in order with MoveNext until EOF.
            R = cmd_select.Execute
            ' R is closed in Finally even when an update throws; every inner recordset is closed
            ' the same way.
            Try
                If iKamokuCnt = enumKamokuType.BS Then 'BS
                    lblMsg.Text = "貸借期首残高の編集中..."
                ElseIf iKamokuCnt = enumKamokuType.CS Then 'CS
                    lblMsg.Text = "資金収支前年度残高の編集中..."
                Else
                    lblMsg.Text = "事業活動前年度残高の編集中..."
                End If
                ' DoEvents lets the label repaint before the long loop; it also lets the form
                ' handle other input while this runs.
                Application.DoEvents()
                ' Each pass starts with Value, Minimum and Maximum all at 0. Value is set first,
                ' while the old range still holds.
                P_Bar.Value = 0 'プログレスバー値セット J0298
                P_Bar.Minimum = 0
                P_Bar.Maximum = 0
                cnt = 0
                CheckCode_Bf = -1
                ' The loop runs once per row of R. A row that repeats the previous target code
                ' only moves the cursor on.
                While Not R.EOF

                    ' The column must match the pass: BS, CS and PL each aggregate into their own
                    ' target-code column, read from the select chosen above.
                    If iKamokuCnt = enumKamokuType.BS Then 'BS
                        ' With Option Strict Off the field converts implicitly to Integer. A NULL
                        ' in this column cannot convert and throws, and the Finally at the end
                        ' still closes R.
                        CheckCode_Next = R.Fields("集計先コード").Value
                    ElseIf iKamokuCnt = enumKamokuType.CS Then 'CS
                        CheckCode_Next = R.Fields("収支集計先コード").Value
                    ElseIf iKamokuCnt = enumKamokuType.PL Then 'PL
                        CheckCode_Next = R.Fields("事業集計先コード").Value
                    End If

                    ' Only consecutive repeats are skipped. A target code that appears again after
                    ' a different one is walked again. The -1 start value makes the first row
                    ' always run.
                    If CheckCode_Bf <> CheckCode_Next Then
                        ' The code is recorded before the walk starts, so the next row is compared
                        ' with this row's code even if the walk exits early. Example: target codes
                        ' 5, 5, 7, 5 in that order give three walks, for the first 5, for 7 and
                        ' for the last 5.
                        CheckCode_Bf = CheckCode_Next

                        ' The walk starts at the row's own target code, so that code is the first
                        ' one rewritten. A target of 0 skips the walk entirely. Example: target A
                        ' has parent B, and B has no owner row. A is written, then B, then the
                        ' owner lookup gives 0 and the Do loop ends.
                        Kotei_Code = CheckCode_Next
                        Do Until Kotei_Code = 0

                            ' The same child-sum command is used at every level, and only its
                            ' target-code parameter changes. The row it returns supplies the
                            ' figures for an ordinary level. For difference accounts and for
                            ' 981000, it only decides whether the walk goes on.
                            cmd_child_sum.Parameters("@集計先コード").Value = Kotei_Code

                            ' Each level gets a new rec, which the Finally below closes before the
                            ' next level is queried.
                            rec = cmd_child_sum.Execute
                            Try

                                ' If there is no child-sum row, the walk stops here. This code and
                                ' every ancestor above it keep their old figures, difference
                                ' accounts included.
                                If Not rec.EOF Then

                                    st_zen_zandaka = New stKisyuZandaka

                                    ' Reset before every check so that codes from an earlier level
                                    ' are never reused.
                                    Syunyu_Code = -1
                                    Shisyutu_Code = -1

                                    ' A difference account gets income minus expense on every
                                    ' column, with NULL counted as 0. Example: income 1,000 and
                                    ' expense 800 give 200; income NULL and expense 50 give -50.
                                    If CheckSagakuCode(Kotei_Code, Syunyu_Code, Shisyutu_Code) = True Then
                                        ' cmd_select_sagaku is shared by every pair lookup in this
                                        ' method. All three parameters are set before each
                                        ' Execute, so nothing left over from the previous lookup
                                        ' is used.
                                        cmd_select_sagaku.Parameters("@事業区分").Value = KeiriKubun.Code.ToString()
                                        cmd_select_sagaku.Parameters("@収入コード").Value = Syunyu_Code
                                        cmd_select_sagaku.Parameters("@支出コード").Value = Shisyutu_Code
                                        sagaku_pair = cmd_select_sagaku.Execute

                                        Try
                                            ' If the pair query returns no row, nothing is written
                                            ' for this level, but the walk still climbs to its
                                            ' parent.
                                            If Not sagaku_pair.EOF Then

                                                    ' The difference account itself is written, through
                                                    ' the current pass's update command, using the same
                                                    ' parameter names as an ordinary level.
                                                    cmd_update.Parameters("@固定コード").Value = Kotei_Code
                                                    ' CLng rounds any fractional value to the nearest
                                                    ' whole number, with ties going to the even one,
                                                    ' before the subtraction. The same conversion is
                                                    ' used in every pair calculation in this method.
                                                    cmd_update.Parameters("@残高").Value = (If(IsDBNull(sagaku_pair.Fields("収入.前年度残高").Value) = True, 0, CLng(sagaku_pair.Fields("収入.前年度残高").Value)) - If(IsDBNull(sagaku_pair.Fields("支出.前年度残高").Value) = True, 0, CLng(sagaku_pair.Fields("支出.前年度残高").Value)))
                                                    cmd_update.Parameters("@前年度内部取引_99").Value = (If(IsDBNull(sagaku_pair.Fields("収入.前年度内部取引_99").Value) = True, 0, CLng(sagaku_pair.Fields("収入.前年度内部取引_99").Value)) - If(IsDBNull(sagaku_pair.Fields("支出.前年度内部取引_99").Value) = True, 0, CLng(sagaku_pair.Fields("支出.前年度内部取引_99").Value)))
                                                    cmd_update.Parameters("@前年度内部取引_98").Value = (If(IsDBNull(sagaku_pair.Fields("収入.前年度内部取引_98").Value) = True, 0, CLng(sagaku_pair.Fields("収入.前年度内部取引_98").Value)) - If(IsDBNull(sagaku_pair.Fields("支出.前年度内部取引_98").Value) = True, 0, CLng(sagaku_pair.Fields("支出.前年度内部取引_98").Value)))
                                                    cmd_update.Parameters("@前年度内部取引_97").Value = (If(IsDBNull(sagaku_pair.Fields("収入.前年度内部取引_97").Value) = True, 0, CLng(sagaku_pair.Fields("収入.前年度内部取引_97").Value)) - If(IsDBNull(sagaku_pair.Fields("支出.前年度内部取引_97").Value) = True, 0, CLng(sagaku_pair.Fields("支出.前年度内部取引_97").Value)))
                                                    cmd_update.Parameters("@前年度内部取引_91").Value = (If(IsDBNull(sagaku_pair.Fields("収入.前年度内部取引_91").Value) = True, 0, CLng(sagaku_pair.Fields("収入.前年度内部取引_91").Value)) - If(IsDBNull(sagaku_pair.Fields("支出.前年度内部取引_91").Value) = True, 0, CLng(sagaku_pair.Fields("支出.前年度内部取引_91").Value)))
                                                    ' After this write, control falls through to the
                                                    ' parent lookup as it does for a summed level. The
                                                    ' parent is then recomputed from the child sums,
                                                    ' which include this new figure.
                                                    cmd_update.Execute()

                                            End If
                                        Finally
                                            sagaku_pair.Close()
                                        End Try

                                    ElseIf Kotei_Code = 981000 Then
                                        ' This branch is reached only when a row's own target is
                                        ' 981000 and CheckSagakuCode returned False, because the
                                        ' climb is cut before it can land on 981000. It writes
                                        ' 980903, not 981000, from the 980900/980901 pair added
                                        ' together. Example: 500 and -100 give 400.
                                        cmd_select_sagaku.Parameters("@事業区分").Value = KeiriKubun.Code.ToString()
                                        cmd_select_sagaku.Parameters("@収入コード").Value = 980900
                                        cmd_select_sagaku.Parameters("@支出コード").Value = 980901
                                        sagaku_pair = cmd_select_sagaku.Execute

                                        Try
                                            If Not sagaku_pair.EOF Then
                                            ' The write goes through the current pass's update
                                            ' command, so on a BS or CS pass 980903 is written
                                            ' with that pass's statement. If no row comes back,
                                            ' 980903 keeps its old figures.
                                            cmd_update.Parameters("@固定コード").Value = 980903
                                            cmd_update.Parameters("@残高").Value = (If(IsDBNull(sagaku_pair.Fields("収入.前年度残高").Value) = True, 0, CLng(sagaku_pair.Fields("収入.前年度残高").Value)) + If(IsDBNull(sagaku_pair.Fields("支出.前年度残高").Value) = True, 0, CLng(sagaku_pair.Fields("支出.前年度残高").Value)))
                                            cmd_update.Parameters("@前年度内部取引_99").Value = (If(IsDBNull(sagaku_pair.Fields("収入.前年度内部取引_99").Value) = True, 0, CLng(sagaku_pair.Fields("収入.前年度内部取引_99").Value)) + If(IsDBNull(sagaku_pair.Fields("支出.前年度内部取引_99").Value) = True, 0, CLng(sagaku_pair.Fields("支出.前年度内部取引_99").Value)))
                                            cmd_update.Parameters("@前年度内部取引_98").Value = (If(IsDBNull(sagaku_pair.Fields("収入.前年度内部取引_98").Value) = True, 0, CLng(sagaku_pair.Fields("収入.前年度内部取引_98").Value)) + If(IsDBNull(sagaku_pair.Fields("支出.前年度内部取引_98").Value) = True, 0, CLng(sagaku_pair.Fields("支出.前年度内部取引_98").Value)))
                                            cmd_update.Parameters("@前年度内部取引_97").Value = (If(IsDBNull(sagaku_pair.Fields("収入.前年度内部取引_97").Value) = True, 0, CLng(sagaku_pair.Fields("収入.前年度内部取引_97").Value)) + If(IsDBNull(sagaku_pair.Fields("支出.前年度内部取引_97").Value) = True, 0, CLng(sagaku_pair.Fields("支出.前年度内部取引_97").Value)))
                                            cmd_update.Parameters("@前年度内部取引_91").Value = (If(IsDBNull(sagaku_pair.Fields("収入.前年度内部取引_91").Value) = True, 0, CLng(sagaku_pair.Fields("収入.前年度内部取引_91").Value)) + If(IsDBNull(sagaku_pair.Fields("支出.前年度内部取引_91").Value) = True, 0, CLng(sagaku_pair.Fields("支出.前年度内部取引_91").Value)))
                                            cmd_update.Execute()
                                            End If
                                        Finally
                                            sagaku_pair.Close()
                                        End Try

                                    Else
                                        ' An ordinary level is written directly from the child-sum
                                        ' row read above, keyed by the code of the level.
                                        cmd_update.Parameters("@固定コード").Value = Kotei_Code

                                        ' The literal 0 selects the BS pass, which writes the
                                        ' opening-balance sum; the other passes write the
                                        ' prior-year sum.
                                        If iKamokuCnt = 0 Then
                                            cmd_update.Parameters("@残高").Value = rec.Fields("期首残高の合計").Value
                                        Else
                                            cmd_update.Parameters("@残高").Value = rec.Fields("前年度残高の合計").Value
                                        End If

                                        ' The four internal-transaction sums are copied as they
                                        ' are read. Unlike the pair branches, there is no step
                                        ' here that turns NULL into 0.
                                        cmd_update.Parameters("@前年度内部取引_99").Value = rec.Fields("前年度内部取引_99の合計").Value
                                        cmd_update.Parameters("@前年度内部取引_98").Value = rec.Fields("前年度内部取引_98の合計").Value
                                        cmd_update.Parameters("@前年度内部取引_97").Value = rec.Fields("前年度内部取引_97の合計").Value
                                        cmd_update.Parameters("@前年度内部取引_91").Value = rec.Fields("前年度内部取引_91の合計").Value

                                        ' This write happens at every ordinary level the walk
                                        ' reaches. An ancestor shared by many target codes is
                                        ' therefore rewritten once per walk that passes through
                                        ' it, each time from the child sums as they stand at that
                                        ' moment.
                                        cmd_update.Execute()
                                    End If

                                    ' Each level is written before its parent code is looked up,
                                    ' so the walk runs bottom-up, from the row's target to the
                                    ' top.
                                    cmd_owner.Parameters("@固定コード").Value = Kotei_Code
                                    ' The owner command returns the parent code of the level just
                                    ' handled. The recordset variable sagaku is only borrowed here
                                    ' to hold that result.
                                    sagaku = cmd_owner.Execute
                                    Try
                                        If Not sagaku.EOF Then
                                            ' A NULL parent or a missing owner row gives 0, which
                                            ' ends the Do loop.
                                            Kotei_Code = If(IsDBNull(sagaku.Fields("集計先コード").Value), 0, CInt(sagaku.Fields("集計先コード").Value))
                                        Else
                                            ' If this code has no owner row, it was the top of its
                                            ' chain and the walk ends after this level.
                                            Kotei_Code = 0
                                        End If
                                    Finally
                                        ' The recordset is closed before the stop check, so the
                                        ' next level's parent lookup can reuse the variable.
                                        sagaku.Close()
                                    End Try

                                    ' Climbing stops at 980402 and 981000, so the walk never
                                    ' rewrites either total. On the PL pass, 981000 is written
                                    ' after the row loop instead.
                                    If Kotei_Code = 980402 OrElse Kotei_Code = 981000 Then
                                        Kotei_Code = 0
                                    End If
                                Else
                                    Exit Do
                                End If

                            Finally
                                ' Exit Do inside this Try still runs the Finally, so rec is also
                                ' closed on the early-exit path.
                                rec.Close()
                            End Try

                        Loop

                    End If

                    ' The cursor moves on only after the walk for this row, if there was one, has
                    ' finished.
                    R.MoveNext()
                End While

                ' This tail runs on the PL pass only, after every row of R has been walked.
                If iKamokuCnt = 2 Then '前年度繰越活動増減差額 = PL
                    '------------------  PL ---------------------------------
                    st_zen_zandaka_Pl = New stKisyuZandaka
                    ' 980903 is written again here from the same 980900/980901 sum that the 981000
                    ' branch uses. On the PL pass, its final figures therefore do not depend on
                    ' whether any row targets 981000. The running totals start from the values
                    ' given by New.
                    cmd_select_sagaku.Parameters("@事業区分").Value = KeiriKubun.Code.ToString()
                    cmd_select_sagaku.Parameters("@収入コード").Value = 980900 ' 前期繰越活動増減差額
                    cmd_select_sagaku.Parameters("@支出コード").Value = 980901
                    ' sagaku is reused for these pair lookups. Every parent lookup from the row
                    ' loop has already been closed.
                    sagaku = cmd_select_sagaku.Execute
                    Try
                        If Not sagaku.EOF Then

                            ' Here the two sides are added, not subtracted as for difference
                            ' accounts. If the 980900/980901 query returns no row, every field
                            ' keeps its value from New and 980903 is not written.
                            st_zen_zandaka_Pl.Zandaka = (If(IsDBNull(sagaku.Fields("収入.前年度残高").Value) = True, 0, CLng(sagaku.Fields("収入.前年度残高").Value)) +
                                                         If(IsDBNull(sagaku.Fields("支出.前年度残高").Value) = True, 0, CLng(sagaku.Fields("支出.前年度残高").Value)))

                            st_zen_zandaka_Pl.Naibu_99 = (If(IsDBNull(sagaku.Fields("収入.前年度内部取引_99").Value) = True, 0, CLng(sagaku.Fields("収入.前年度内部取引_99").Value)) +
                                                         If(IsDBNull(sagaku.Fields("支出.前年度内部取引_99").Value) = True, 0, CLng(sagaku.Fields("支出.前年度内部取引_99").Value)))
                            st_zen_zandaka_Pl.Naibu_98 = (If(IsDBNull(sagaku.Fields("収入.前年度内部取引_98").Value) = True, 0, CLng(sagaku.Fields("収入.前年度内部取引_98").Value)) +
                                                         If(IsDBNull(sagaku.Fields("支出.前年度内部取引_98").Value) = True, 0, CLng(sagaku.Fields("支出.前年度内部取引_98").Value)))
                            st_zen_zandaka_Pl.Naibu_97 = (If(IsDBNull(sagaku.Fields("収入.前年度内部取引_97").Value) = True, 0, CLng(sagaku.Fields("収入.前年度内部取引_97").Value)) +
                                                         If(IsDBNull(sagaku.Fields("支出.前年度内部取引_97").Value) = True, 0, CLng(sagaku.Fields("支出.前年度内部取引_97").Value)))
                            st_zen_zandaka_Pl.Naibu_91 = (If(IsDBNull(sagaku.Fields("収入.前年度内部取引_91").Value) = True, 0, CLng(sagaku.Fields("収入.前年度内部取引_91").Value)) +
                                                         If(IsDBNull(sagaku.Fields("支出.前年度内部取引_91").Value) = True, 0, CLng(sagaku.Fields("支出.前年度内部取引_91").Value)))

                            ' 980903 is written through the PL update command, which is still the
                            ' one built for this pass.
                            cmd_update.Parameters("@固定コード").Value = 980903
                            cmd_update.Parameters("@残高").Value = st_zen_zandaka_Pl.Zandaka
                            cmd_update.Parameters("@前年度内部取引_99").Value = st_zen_zandaka_Pl.Naibu_99
                            cmd_update.Parameters("@前年度内部取引_98").Value = st_zen_zandaka_Pl.Naibu_98
                            cmd_update.Parameters("@前年度内部取引_97").Value = st_zen_zandaka_Pl.Naibu_97
                            cmd_update.Parameters("@前年度内部取引_91").Value = st_zen_zandaka_Pl.Naibu_91
                            cmd_update.Execute()

                        End If
                    Finally
                        sagaku.Close()
                    End Try
                    '-------------------  PL ---------------------------------

                    '------------------  内部取引消去(+) ---------------------------------
                    cmd_select_sagaku.Parameters("@事業区分").Value = KeiriKubun.Code.ToString()
                    ' Both sides of this pair are added to the running total.
                    cmd_select_sagaku.Parameters("@収入コード").Value = 850000
                    ' The 850000/870000 sums are added on top of the 980903 figures. If the first
                    ' lookup found no row, they are added to the values given by New.
                    cmd_select_sagaku.Parameters("@支出コード").Value = 870000
                    sagaku = cmd_select_sagaku.Execute
                    Try
                        If Not sagaku.EOF Then

                            ' Each of the five columns is accumulated separately. A NULL on either
                            ' side counts as 0, so one side on its own still contributes.
                            st_zen_zandaka_Pl.Zandaka = st_zen_zandaka_Pl.Zandaka + (If(IsDBNull(sagaku.Fields("収入.前年度残高").Value) = True, 0, CLng(sagaku.Fields("収入.前年度残高").Value)) +
                                                         If(IsDBNull(sagaku.Fields("支出.前年度残高").Value) = True, 0, CLng(sagaku.Fields("支出.前年度残高").Value)))

                            st_zen_zandaka_Pl.Naibu_99 = st_zen_zandaka_Pl.Naibu_99 + (If(IsDBNull(sagaku.Fields("収入.前年度内部取引_99").Value) = True, 0, CLng(sagaku.Fields("収入.前年度内部取引_99").Value)) +
                                                         If(IsDBNull(sagaku.Fields("支出.前年度内部取引_99").Value) = True, 0, CLng(sagaku.Fields("支出.前年度内部取引_99").Value)))
                            st_zen_zandaka_Pl.Naibu_98 = st_zen_zandaka_Pl.Naibu_98 + (If(IsDBNull(sagaku.Fields("収入.前年度内部取引_98").Value) = True, 0, CLng(sagaku.Fields("収入.前年度内部取引_98").Value)) +
                                                         If(IsDBNull(sagaku.Fields("支出.前年度内部取引_98").Value) = True, 0, CLng(sagaku.Fields("支出.前年度内部取引_98").Value)))
                            st_zen_zandaka_Pl.Naibu_97 = st_zen_zandaka_Pl.Naibu_97 + (If(IsDBNull(sagaku.Fields("収入.前年度内部取引_97").Value) = True, 0, CLng(sagaku.Fields("収入.前年度内部取引_97").Value)) +
                                                         If(IsDBNull(sagaku.Fields("支出.前年度内部取引_97").Value) = True, 0, CLng(sagaku.Fields("支出.前年度内部取引_97").Value)))
                            st_zen_zandaka_Pl.Naibu_91 = st_zen_zandaka_Pl.Naibu_91 + (If(IsDBNull(sagaku.Fields("収入.前年度内部取引_91").Value) = True, 0, CLng(sagaku.Fields("収入.前年度内部取引_91").Value)) +
                                                         If(IsDBNull(sagaku.Fields("支出.前年度内部取引_91").Value) = True, 0, CLng(sagaku.Fields("支出.前年度内部取引_91").Value)))
                        End If
                    Finally
                        sagaku.Close()
                    End Try
                    '-------------------  PL ---------------------------------

                    '------------------  内部取引消去(-) ---------------------------------
                    cmd_select_sagaku.Parameters("@事業区分").Value = KeiriKubun.Code.ToString()
                    ' The same code is passed for both sides; only the income columns are read,
                    ' and they are subtracted from the total.
                    cmd_select_sagaku.Parameters("@収入コード").Value = 880000
                    cmd_select_sagaku.Parameters("@支出コード").Value = 880000
                    sagaku = cmd_select_sagaku.Execute
                    Try
                        If Not sagaku.EOF Then

                            ' Each column subtracts only its own income-side value, read through
                            ' the same NULL-to-0 step as the additions above.
                            st_zen_zandaka_Pl.Zandaka = st_zen_zandaka_Pl.Zandaka - (If(IsDBNull(sagaku.Fields("収入.前年度残高").Value) = True, 0, CLng(sagaku.Fields("収入.前年度残高").Value)))

                            st_zen_zandaka_Pl.Naibu_99 = st_zen_zandaka_Pl.Naibu_99 - (If(IsDBNull(sagaku.Fields("収入.前年度内部取引_99").Value) = True, 0, CLng(sagaku.Fields("収入.前年度内部取引_99").Value)))
                            st_zen_zandaka_Pl.Naibu_98 = st_zen_zandaka_Pl.Naibu_98 - (If(IsDBNull(sagaku.Fields("収入.前年度内部取引_98").Value) = True, 0, CLng(sagaku.Fields("収入.前年度内部取引_98").Value)))
                            st_zen_zandaka_Pl.Naibu_97 = st_zen_zandaka_Pl.Naibu_97 - (If(IsDBNull(sagaku.Fields("収入.前年度内部取引_97").Value) = True, 0, CLng(sagaku.Fields("収入.前年度内部取引_97").Value)))
                            st_zen_zandaka_Pl.Naibu_91 = st_zen_zandaka_Pl.Naibu_91 - (If(IsDBNull(sagaku.Fields("収入.前年度内部取引_91").Value) = True, 0, CLng(sagaku.Fields("収入.前年度内部取引_91").Value)))
                        End If
                    Finally
                        sagaku.Close()
                    End Try
                    '-------------------  PL ---------------------------------

                    cmd_update.Parameters("@固定コード").Value = 981000
                    ' 981000 gets (980900 + 980901) + (850000 + 870000) minus the 880000 income
                    ' side. Example: 500 + (-100) + 30 + 20 - 10 = 440. Any lookup that finds no
                    ' row adds nothing.
                    cmd_update.Parameters("@残高").Value = st_zen_zandaka_Pl.Zandaka
                    ' 981000 is written on every PL pass, even when none of the three lookups
                    ' returns a row.
                    cmd_update.Parameters("@前年度内部取引_99").Value = st_zen_zandaka_Pl.Naibu_99
                    cmd_update.Parameters("@前年度内部取引_98").Value = st_zen_zandaka_Pl.Naibu_98
                    cmd_update.Parameters("@前年度内部取引_97").Value = st_zen_zandaka_Pl.Naibu_97
                    cmd_update.Parameters("@前年度内部取引_91").Value = st_zen_zandaka_Pl.Naibu_91
                    ' This is the last write made through the PL update command; the next
                    ' statement replaces it.
                    cmd_update.Execute()

                    ' From here on, updates go through the BS statement, so 990000, 990100 and
                    ' 990200 are written with it even on the PL pass. Everything for 981000 must
                    ' be set before this swap. The For loop builds a fresh update command at the
                    ' start of each pass.
                    cmd_update = CreateUpdateZandaka(KeiriKubun, enumKamokuType.BS)
                    ' The funds-flow totals start from the 981000 figures.
                    st_zen_zandaka_Cs = st_zen_zandaka_Pl
                    '----------------------------------------------------------------------------------
                    '資金収支（支出）増減の部（カ） 	
                    '他会計繰入金支出  J0458
                    '----------------------------------------------------------------------------------
                    cmd_update.Parameters("@固定コード").Value = 990000
                    ' 990000 takes the 981000 figures unchanged.
                    cmd_update.Parameters("@残高").Value = st_zen_zandaka_Cs.Zandaka
                    ' 990000 is written through the BS update command created just above, with the
                    ' same five parameter names.
                    cmd_update.Parameters("@前年度内部取引_99").Value = st_zen_zandaka_Cs.Naibu_99
                    cmd_update.Parameters("@前年度内部取引_98").Value = st_zen_zandaka_Cs.Naibu_98
                    cmd_update.Parameters("@前年度内部取引_97").Value = st_zen_zandaka_Cs.Naibu_97
                    cmd_update.Parameters("@前年度内部取引_91").Value = st_zen_zandaka_Cs.Naibu_91
                    cmd_update.Execute()

                    '資金収支（収入）増減の部（イ） 	
                    '他会計繰入金収入  J0297
                    cmd_select_sagaku.Parameters("@事業区分").Value = KeiriKubun.Code.ToString()
                    ' Both sides are added, as for 850000/870000.
                    cmd_select_sagaku.Parameters("@収入コード").Value = 120000
                    ' From here on, the running totals are kept in st_zen_zandaka_Cs. 990000 has
                    ' already been written, so these additions reach only 990100 and 990200.
                    cmd_select_sagaku.Parameters("@支出コード").Value = 130000
                    sagaku_pair = cmd_select_sagaku.Execute
                    Try
                        ' If no row comes back, the totals stay at the 990000 figures, and 990100
                        ' is still written below.
                        If Not sagaku_pair.EOF Then

                            st_zen_zandaka_Cs.Zandaka = st_zen_zandaka_Cs.Zandaka + _
                                                        (If(IsDBNull(sagaku_pair.Fields("収入.前年度残高").Value) = True, 0, CLng(sagaku_pair.Fields("収入.前年度残高").Value)) _
                                                        + If(IsDBNull(sagaku_pair.Fields("支出.前年度残高").Value) = True, 0, CLng(sagaku_pair.Fields("支出.前年度残高").Value)))

                            st_zen_zandaka_Cs.Naibu_99 = st_zen_zandaka_Cs.Naibu_99 + _
                                                         (If(IsDBNull(sagaku_pair.Fields("収入.前年度内部取引_99").Value) = True, 0, CLng(sagaku_pair.Fields("収入.前年度内部取引_99").Value)) _
                                                        + If(IsDBNull(sagaku_pair.Fields("支出.前年度内部取引_99").Value) = True, 0, CLng(sagaku_pair.Fields("支出.前年度内部取引_99").Value)))
                            st_zen_zandaka_Cs.Naibu_98 = st_zen_zandaka_Cs.Naibu_98 + _
                                                         (If(IsDBNull(sagaku_pair.Fields("収入.前年度内部取引_98").Value) = True, 0, CLng(sagaku_pair.Fields("収入.前年度内部取引_98").Value)) _
                                                        + If(IsDBNull(sagaku_pair.Fields("支出.前年度内部取引_98").Value) = True, 0, CLng(sagaku_pair.Fields("支出.前年度内部取引_98").Value)))
                            st_zen_zandaka_Cs.Naibu_97 = st_zen_zandaka_Cs.Naibu_97 + _
                                                         (If(IsDBNull(sagaku_pair.Fields("収入.前年度内部取引_97").Value) = True, 0, CLng(sagaku_pair.Fields("収入.前年度内部取引_97").Value)) _
                                                        + If(IsDBNull(sagaku_pair.Fields("支出.前年度内部取引_97").Value) = True, 0, CLng(sagaku_pair.Fields("支出.前年度内部取引_97").Value)))
                            st_zen_zandaka_Cs.Naibu_91 = st_zen_zandaka_Cs.Naibu_91 + _
                                                         (If(IsDBNull(sagaku_pair.Fields("収入.前年度内部取引_91").Value) = True, 0, CLng(sagaku_pair.Fields("収入.前年度内部取引_91").Value)) _
                                                        + If(IsDBNull(sagaku_pair.Fields("支出.前年度内部取引_91").Value) = True, 0, CLng(sagaku_pair.Fields("支出.前年度内部取引_91").Value)))

                        End If
                    Finally
                        sagaku_pair.Close()
                    End Try

                    cmd_select_sagaku.Parameters("@事業区分").Value = KeiriKubun.Code.ToString()
                    ' Only the income columns of 140000 are added.
                    cmd_select_sagaku.Parameters("@収入コード").Value = 140000
                    cmd_select_sagaku.Parameters("@支出コード").Value = 140000
                    sagaku_pair = cmd_select_sagaku.Execute
                    Try
                        ' A missing 140000 row adds nothing, and the totals go on to 990100
                        ' unchanged.
                        If Not sagaku_pair.EOF Then

                            st_zen_zandaka_Cs.Zandaka = st_zen_zandaka_Cs.Zandaka + _
                                                        (If(IsDBNull(sagaku_pair.Fields("収入.前年度残高").Value) = True, 0, CLng(sagaku_pair.Fields("収入.前年度残高").Value)))

                            st_zen_zandaka_Cs.Naibu_99 = st_zen_zandaka_Cs.Naibu_99 + _
                                                         (If(IsDBNull(sagaku_pair.Fields("収入.前年度内部取引_99").Value) = True, 0, CLng(sagaku_pair.Fields("収入.前年度内部取引_99").Value)))
                            st_zen_zandaka_Cs.Naibu_98 = st_zen_zandaka_Cs.Naibu_98 + _
                                                         (If(IsDBNull(sagaku_pair.Fields("収入.前年度内部取引_98").Value) = True, 0, CLng(sagaku_pair.Fields("収入.前年度内部取引_98").Value)))
                            st_zen_zandaka_Cs.Naibu_97 = st_zen_zandaka_Cs.Naibu_97 + _
                                                         (If(IsDBNull(sagaku_pair.Fields("収入.前年度内部取引_97").Value) = True, 0, CLng(sagaku_pair.Fields("収入.前年度内部取引_97").Value)))
                            st_zen_zandaka_Cs.Naibu_91 = st_zen_zandaka_Cs.Naibu_91 + _
                                                         (If(IsDBNull(sagaku_pair.Fields("収入.前年度内部取引_91").Value) = True, 0, CLng(sagaku_pair.Fields("収入.前年度内部取引_91").Value)))

                        End If
                    Finally
                        sagaku_pair.Close()
                    End Try
                    ' 990100 gets 990000 plus the 120000, 130000 and 140000 figures. Continuing
                    ' the example: 440 + 5 + 7 + 3 = 455.
                    cmd_update.Parameters("@固定コード").Value = 990100
                    ' 990100 is written on every PL pass, with whatever the 120000/130000 and
                    ' 140000 lookups added to the 990000 figures.
                    cmd_update.Parameters("@残高").Value = st_zen_zandaka_Cs.Zandaka
                    cmd_update.Parameters("@前年度内部取引_99").Value = st_zen_zandaka_Cs.Naibu_99
                    cmd_update.Parameters("@前年度内部取引_98").Value = st_zen_zandaka_Cs.Naibu_98
                    cmd_update.Parameters("@前年度内部取引_97").Value = st_zen_zandaka_Cs.Naibu_97
                    cmd_update.Parameters("@前年度内部取引_91").Value = st_zen_zandaka_Cs.Naibu_91
                    cmd_update.Execute()


                    '収支差額（収入）J0458
                    cmd_select_sagaku.Parameters("@事業区分").Value = KeiriKubun.Code.ToString()
                    ' The 110000 income figures are added only to the parameters, so
                    ' st_zen_zandaka_Cs keeps the 990100 figures. If the query returns no row,
                    ' 990200 is not written at all.
                    cmd_select_sagaku.Parameters("@収入コード").Value = 110000
                    cmd_select_sagaku.Parameters("@支出コード").Value = 110000
                    sagaku_pair = cmd_select_sagaku.Execute
                    Try
                        If Not sagaku_pair.EOF Then

                            cmd_update.Parameters("@固定コード").Value = 990200
                            ' Continuing the example with 45 from 110000: 455 + 45 gives 990200 =
                            ' 500.
                            cmd_update.Parameters("@残高").Value = st_zen_zandaka_Cs.Zandaka + (If(IsDBNull(sagaku_pair.Fields("収入.前年度残高").Value) = True, 0, CLng(sagaku_pair.Fields("収入.前年度残高").Value)))
                            ' Each column adds the matching 110000 income column to the 990100
                            ' figure, with NULL counted as 0.
                            cmd_update.Parameters("@前年度内部取引_99").Value = st_zen_zandaka_Cs.Naibu_99 + (If(IsDBNull(sagaku_pair.Fields("収入.前年度内部取引_99").Value) = True, 0, CLng(sagaku_pair.Fields("収入.前年度内部取引_99").Value)))
                            cmd_update.Parameters("@前年度内部取引_98").Value = st_zen_zandaka_Cs.Naibu_98 + (If(IsDBNull(sagaku_pair.Fields("収入.前年度内部取引_98").Value) = True, 0, CLng(sagaku_pair.Fields("収入.前年度内部取引_98").Value)))
                            cmd_update.Parameters("@前年度内部取引_97").Value = st_zen_zandaka_Cs.Naibu_97 + (If(IsDBNull(sagaku_pair.Fields("収入.前年度内部取引_97").Value) = True, 0, CLng(sagaku_pair.Fields("収入.前年度内部取引_97").Value)))
                            cmd_update.Parameters("@前年度内部取引_91").Value = st_zen_zandaka_Cs.Naibu_91 + (If(IsDBNull(sagaku_pair.Fields("収入.前年度内部取引_91").Value) = True, 0, CLng(sagaku_pair.Fields("収入.前年度内部取引_91").Value)))
                            ' This is the last write of the PL pass. The BS update command built
                            ' for the tail is left in cmd_update when the pass ends.
                            cmd_update.Execute()

                        End If
                    Finally
                        sagaku_pair.Close()
                    End Try

                End If
            Finally
                ' On the PL pass, R is closed only after the tail as well, so its cursor stays
                ' open until 990200 has been handled.
                R.Close()
            End Try

        Next

    End Sub

End Module
