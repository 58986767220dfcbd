' Lists the Access .mdb files in the folder of the current database, one grid row per file, and
' reconnects the shared DB connection to the row the user picks. Load checks the INI's KanjyouType
' sections for a database whose file exists under Data_Folder and uses its uppercased base name as
' a filter on file names. For each matching file it reads the earliest operating year through
' GetOperateYear and builds a period from the INI's FirstDay and FinalDay. The rows are then
' sorted newest first with CustomComparer. Execute (also reached by double-click) switches mdbName
' and DB, refreshes the menu form and closes, restoring mdbName if the file cannot be opened.
Imports VB = Microsoft.VisualBasic
Imports ADODB

Partial Friend Class frmSys_DataSelect
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Cell positions of each grid row; COL_INDEX holds the plain year string that leads the sort,
  ''' COL_DATABASE the full file path.
  ''' </summary>
  Private Enum enumGrid
    COL_INDEX = 0
    COL_YEAR = 1
    COL_PERIOD = 2
    COL_DATABASE = 3
  End Enum

  ''' <summary>
  ''' Set by comExecute when the chosen path is not found in the current connection string, so
  ''' DB_Update runs only when switching to a different file.
  ''' </summary>
  Dim ChangeDB As Boolean


  Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
    Me.Close()
  End Sub

  Private Sub comExecute_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comExecute.Click
    Dim row As DataGridViewRow = gridList.CurrentRow
    Dim index As Integer
    Dim stBackup As String

    ChangeDB = False
    ' Kept so that a missing or unreadable selection leaves the previously active database in
    ' mdbName.
    stBackup = mdbName
    If gridList.CurrentCell Is Nothing Then
      Exit Sub
    End If
    index = gridList.CurrentCell.RowIndex

    mdbName = CStr(gridList.Item(enumGrid.COL_DATABASE, index).Value)
    If mdbName <> "" And System.IO.File.Exists(mdbName) Then

      ' The connection string begins with "Provider=", so a path found in it never sits at index
      ' 0; a result below 1 therefore means the file differs from the one now open.
      If DB.ConnectionString.IndexOf(mdbName) < 1 Then
        ChangeDB = True
      End If

      ' The same DB object is reopened, so it is closed before DBOpen connects it to the new file.
      DB.Close()

      '新たなDBへ接続
      'プロバイダ(Provider)を設定
      'ＯＬＥのDBへ接続

      DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdbName)

      frmSimpleMenu.cmbKeiriType_SelectedIndexChanged(Nothing, New System.EventArgs())
      Me.Close()

      ' DB_Update runs after the form has closed and only for a changed database.
      If ChangeDB = True Then
        DB_Update(DB)
      End If
    Else

      MsgBox("指定されたデータは開けませんでした。", vbCritical, Me.Text)
      ''前の状態に戻す
      mdbName = stBackup
      Exit Sub
    End If
  End Sub

  Private Sub frmSys_DataSelect_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
    Dim ExeFolder As String
    Dim strFile As String
    Dim strExt As String
    Dim i As Integer
    Dim RetInt As Integer
    Dim stname As String = ""
    Dim RtnDtYMD As stReturnWareki    '年月日_日付構造体
    Dim stToday As DateTime  '新処理日付
    Dim str計上期間 As String  '計上期間を求めるために

    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

    Me.gridList.SuspendLayout()


    Try
      Dim Temp As String

      Temp = ""
      ' Sections KanjyouType0 to KanjyouType9 are read in order; the last whose file exists
      ' decides Temp, which then filters the listed files.
      For i = 0 To 9
        System.Windows.Forms.Application.DoEvents()
        RetInt = GetiniFile("KanjyouType" & i, "DatabaseName", Data_Folder & "\Zaimu.INI", stname)
        stname = TrimNullChar(stname)
        If System.IO.File.Exists(Data_Folder & stname) Then
          Temp = StrConv(System.IO.Path.ChangeExtension(System.IO.Path.GetFileName(stname), Nothing), VbStrConv.Uppercase)
        End If
      Next i

      Me.gridList.Rows.Clear()

      ' Candidates come only from the folder of the database currently in use.
      ExeFolder = System.IO.Path.GetDirectoryName(mdbName)

      Dim aryFiles As String()

      '指定されたフォルダの中にあるすべてのファイル名を取得する
      aryFiles = System.IO.Directory.GetFiles(ExeFolder, "*", System.IO.SearchOption.TopDirectoryOnly).Where(Function(x) x.EndsWith(".mdb", StringComparison.OrdinalIgnoreCase)).ToArray()

      Dim st As String

      Try
        For Each strFile In aryFiles
          If strFile <> "." And strFile <> ".." Then
            strExt = StrConv(System.IO.Path.GetExtension(strFile), VbStrConv.Uppercase)
            ' Both sides are uppercased, so both the extension check and the Temp match ignore
            ' case.
            If strExt = ".MDB" And StrConv(System.IO.Path.GetFileName(strFile), VbStrConv.Uppercase).IndexOf(Temp) >= 0 Then
              '次期にコンバートしたデータを含む以外を対象とする
              If StrConv(System.IO.Path.GetFileName(strFile), VbStrConv.Uppercase) <> "DB_NEXT_KAIKEI.MDB" Then

                Try
                  ' Opens each file separately; any error while building the row sends that file
                  ' to the Catch, so it is left out of the grid.
                  Dim y As Short = Me.GetOperateYear(strFile)
                  '内部計算用年度
                  st = CStr(y)

                  Dim row As New DataGridViewRow

                  'グリッドの全てのセルを作成
                  row.CreateCells(Me.gridList)

                  row.Cells(enumGrid.COL_INDEX).Value = st.ToString

                  '表示上の年度
                  Dim stYear As String = ""
                  ' ReportYear 0 shows an era year, 1 a western year with 年度; any other value
                  ' leaves the cell blank.
                  If ReportYear = 0 Then
                    stYear = SeirekiToWarekiYear(CDate(st.ToString & "/1/1"))
                  ElseIf ReportYear = 1 Then
                    stYear = st.ToString & "年度"
                  End If

                  row.Cells(enumGrid.COL_YEAR).Value = stYear

                  '計上期間を求める
                  str計上期間 = ""    '計上開始年月
                  RetInt = GetiniFile("CoData", "FirstDay", Data_Folder & "\Zaimu.INI", stname)
                  stToday = DateTime.Parse(stname)
                  If ReportYear = 0 Then
                    'str計上期間の書式変更
                    RtnDtYMD = SeirekiToWarekiStructure(CInt(st * 10000 + stToday.Month * 100 + stToday.Day))
                    ' The yymmdd value is split by integer division; 50401 gives 5, 4 and 1, each
                    ' padded to width 2.
                    str計上期間 = RtnDtYMD.Kanji & (RtnDtYMD.yymmdd \ 10000).ToString.PadLeft(2) & "年" & (RtnDtYMD.yymmdd \ 100 Mod 100).ToString.PadLeft(2) & "月" & (RtnDtYMD.yymmdd Mod 100).ToString.PadLeft(2) & "日"
                  ElseIf ReportYear = 1 Then
                    str計上期間 = st.ToString & "年" & stToday.Month.ToString.PadLeft(2) & "月" & stToday.Day.ToString.PadLeft(2) & "日"
                  End If

                  Dim str計上終了 As String = ""    '計上終了年月
                  RetInt = GetiniFile("CoData", "FinalDay", Data_Folder & "\Zaimu.INI", stname)
                  stToday = DateTime.Parse(stname)
                  If ReportYear = 0 Then
                    'str計上期間の書式変更
                    RtnDtYMD = SeirekiToWarekiStructure(CInt((st + 1) * 10000 + stToday.Month * 100 + stToday.Day))
                    str計上終了 = RtnDtYMD.Kanji & (RtnDtYMD.yymmdd \ 10000).ToString.PadLeft(2) & "年" & (RtnDtYMD.yymmdd \ 100 Mod 100).ToString.PadLeft(2) & "月" & (RtnDtYMD.yymmdd Mod 100).ToString.PadLeft(2) & "日"
                  ElseIf ReportYear = 1 Then
                    str計上終了 = (st + 1).ToString & "年" & stToday.Month.ToString.PadLeft(2) & "月" & stToday.Day.ToString.PadLeft(2) & "日"
                  End If

                  row.Cells(enumGrid.COL_PERIOD).Value = str計上期間 & " ～ " & str計上終了

                  row.Cells(enumGrid.COL_DATABASE).Value = strFile  '使用するデータベース名

                  Me.gridList.Rows.Add(row)

                Catch ex As Exception

                  Console.Write(ex.Message)
                End Try

              End If
            End If

          End If
        Next

        ' The first cell holds the year, so the newest year is listed first.
        Me.gridList.Sort(New CustomComparer(SortOrder.Descending))

        ' Leaving here still runs the outer Finally, which resumes layout and restores the cursor.
        Exit Sub

      Catch ex As Exception
        Console.Write(ex.Message)

      End Try

    Finally
      Me.gridList.ResumeLayout()
      System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Try

  End Sub

  ''' <summary>
  ''' Returns the smallest Year in M_月次締, or 0 when no row comes back or the value is NULL; it uses
  ''' its own connection, so DB stays as it is.
  ''' </summary>
  Private Function GetOperateYear(ByRef TargetFile As String) As Short
    Dim sSql As String
    Dim rs As ADODB.Recordset
    Dim connect As ADODB.Connection

    GetOperateYear = 0
    connect = New ADODB.Connection

    DBOpen(connect, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TargetFile)

    Try
      sSql = New System.Text.StringBuilder().AppendLine("SELECT").AppendLine("  MIN(M_月次締.Year) AS Yearの最小").AppendLine("FROM").AppendLine("  M_月次締").ToString()
      rs = New ADODB.Recordset()
      ' A single aggregate row is read once, so a forward-only, read-only cursor is enough.
      rs.Open(sSql, connect, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

      Try
        If Not rs.EOF Then
          GetOperateYear = CShort(IIf(IsDBNull(rs.Fields("Yearの最小").Value), 0, rs.Fields("Yearの最小").Value))
        End If

      Finally
        ' The nested Finally blocks close the recordset first and then the connection, even when
        ' reading fails.
        rs.Close()

      End Try

    Finally
      connect.Close()

    End Try

  End Function

  Private Sub gridList_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridList.CellDoubleClick

    ' Double-clicking a row takes the same path as the Execute button.
    comExecute.PerformClick()

  End Sub

  Private Sub frmSys_DataSelect_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
  End Sub
End Class

''' <summary>
''' Orders grid rows by comparing cells from the first column onward; the first unequal pair
''' decides, and the sign is flipped for descending order.
''' </summary>
Public Class CustomComparer
  Implements IComparer
  Private sOrder As Integer

  Private valueComparer As Comparer

  Public Sub New(order As SortOrder)

    Me.sOrder = CInt(IIf(order = SortOrder.Descending, -1, 1))    ' 降順なら-1、昇順なら1
    Me.valueComparer = New Comparer(System.Globalization.CultureInfo.CurrentCulture)
  End Sub

  Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
    Dim result As Integer = 0
    Dim firstRow As DataGridViewRow = DirectCast(x, DataGridViewRow)
    Dim secondRow As DataGridViewRow = DirectCast(y, DataGridViewRow)

    ' カラムごとに値の比較
    For i As Integer = 0 To firstRow.Cells.Count - 1
      ' Values are compared with the current culture's rules, so the year strings compare as text.
      result = valueComparer.Compare(firstRow.Cells(i).Value, secondRow.Cells(i).Value)
      If result <> 0 Then
        Exit For
      End If
    Next

    ' xが小さい場合、結果は負の数なため符号を反対にする。その値を1とか-1掛ける
    Return result * sOrder

  End Function
End Class
