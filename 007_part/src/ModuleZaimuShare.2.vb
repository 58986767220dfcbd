' Shared helpers for the Windows Forms screens. Settings are read from and written to INI files
' through the kernel32 profile functions, and ReloadIniFile turns the CoData entries of Zaimu.INI
' into global settings. Free or next IDs come from scanning a table's sorted ID column over the
' ADODB connection DB. Window bounds pass through the shared TFormSize: GetFormSize fills it from
' the registry, and SetFormSize writes whatever it holds at that moment. StandByApp waits on the
' process whose ID a caller has already stored in lngProcessId.
Imports ADODB
Imports System.Text
Imports Microsoft.VisualBasic.Compatibility.VB6

Module ModuleZaimuShare

  '2014/02/10 (Add)
  Public Structure T_FormSize
    ''' <summary>
    ''' Short fields limit each stored bound to -32768..32767, and GetFormSize converts registry
    ''' text back with CShort.
    ''' </summary>
    Dim Left_Renamed As Short
    Dim Height As Short
    Dim Top As Short
    Dim Width As Short
  End Structure

  '//ﾒﾆｭｰﾎﾞﾀﾝｽﾄｱ構造体変数宣言
  Public Structure stMenuButton

    Dim Button As System.Windows.Forms.Button    'ﾎﾞﾀﾝｵﾌﾞｼﾞｪｸﾄｽﾄｱ
    Dim FormName As String              'ﾌｫｰﾑ名ｽﾄｱ
    ''' <summary>
    ''' Held as Object so any kind of value can travel with the button.
    ''' </summary>
    Dim Parameter As Object
  End Structure

  '//ﾒﾆｭｰ用構造体ﾒﾝﾊﾞｰ索引
  Public MenuButtons(14) As stMenuButton

  Public MenuButton As New stMenuButton

  Public FormJudgment As System.Windows.Forms.Form

  ''' <summary>
  ''' Shared buffer between GetFormSize and SetFormSize. Set it from the form before calling
  ''' SetFormSize, and read it after calling GetFormSize.
  ''' </summary>
  Public TFormSize As T_FormSize    'ウィンドウサイズの'2014/02/10 (Add)

  Public TargetForm As System.Windows.Forms.Form

  Public Const PROCESS_QUERY_INFORMATION As Integer = 1024
  Public Const STATUS_PENDING As Integer = &H103
  ''' <summary>
  ''' &amp;H103 is 259, the value GetExitCodeProcess reports while a process is still running.
  ''' StandByApp tests the same number as a literal.
  ''' </summary>
  Public Const STILL_ACTIVE As Integer = STATUS_PENDING
  ''' <summary>
  ''' Must be set to the target process ID before StandByApp is called.
  ''' </summary>
  Public lngProcessId As Integer

  <System.Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="SendMessage", CharSet:=System.Runtime.InteropServices.CharSet.Auto)>
  Public Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As IntPtr
  End Function
  Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)

  ''' <summary>
  ''' ANSI entry point. The result is the number of characters copied into lpReturnedString, so 0
  ''' covers both a missing key and an empty value.
  ''' </summary>
  Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpApplicationName As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpKeyName As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer
  Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpApplicationName As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpKeyName As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpString As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer
  Declare Function SetWindowPos Lib "user32" (ByVal hwnd As Integer, ByVal hWndInsertAfter As Integer, ByVal x As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer

  Declare Function OpenProcess Lib "kernel32" (ByVal dwDesiredAccess As Integer, ByVal bInheritHandle As Integer, ByVal dwProcessId As Integer) As Integer
  Declare Function GetExitCodeProcess Lib "kernel32" (ByVal hProcess As Integer, ByRef lpExitCode As Integer) As Integer
  Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer

  '//■■■■■関数一覧■■■■■
  '//
  '//  GetiniFile          //INIﾌｧｲﾙからの呼び出し(GetPrivateProfileString代わり)
  '//  PutiniFile          //INIﾌｧｲﾙへの保存(WritePrivateProfileString代わり)
  '//  GetID               //使っていない番号を取得
  '//  GetOverdir          //パス末尾必要なし
  '//  SetFormSize         //フォーム位置保存
  '//  GetFormSize         //フォーム位置復元

  Public MousePoint_0 As System.Windows.Forms.Cursor = System.Windows.Forms.Cursors.Default
  Public MousePoint_1 As System.Windows.Forms.Cursor = System.Windows.Forms.Cursors.WaitCursor

  Public DispScale As Single

  '***************************************************************************
  '*  機能    :INIファイルから値を取得                                       *
  '*  渡し値  :lpszSection:検索対象のﾌﾟﾛﾌｧｲﾙｾｸｼｮﾝ名                        *
  '*          :lpszKey    :検索対象のｷｰ名                                    *
  '*          :lpszFile   :プロファイルのフルパス                            *
  '*  返り値  :取得した値                                                    *
  '***************************************************************************


  Public Function GetiniFile(ByRef lpszSection As String, ByRef lpszKey As String, ByVal lpszFile As String, ByRef rbuff As String) As Short

    Dim lpReturnedString As String
    Dim v_Ret As Short
    v_Ret = 0

    GetiniFile = 1

    ' 255-character buffer. The API fills it and ends the text with a null character, so longer
    ' values are cut short.
    lpReturnedString = Space(255)
    v_Ret = GetPrivateProfileString(lpszSection, lpszKey, "", lpReturnedString, Len(lpReturnedString), lpszFile)

    ' A non-zero character count gives result 0 and the text before the first null. A missing or
    ' empty key gives result 1 and an empty rbuff, so a caller's reused buffer never keeps an
    ' earlier value.
    If v_Ret Then

      GetiniFile = 0
      rbuff = ""
      rbuff = Left(lpReturnedString, InStr(lpReturnedString, Chr(0)) - 1)

    Else

      rbuff = ""

    End If

  End Function

  '***************************************************************************
  '*  機能    :INIファイルに値を保存                                         *
  '*  渡し値  :lpszSection:保存するﾌﾟﾛﾌｧｲﾙｾｸｼｮﾝ名・数値                  *
  '*          :lpszKey    :保存先のｷｰ名                                      *
  '*          :lpszFile   :プロファイルのフルパス                            *
  '*  返り値  :成否                                                          *
  '*  備考    :最大5秒の待ちループが入る                                     *
  '*          :場合によってはキャレットが表示されません                      *
  '***************************************************************************
  Public Function PutiniFile(ByRef lpszSection As String, ByRef lpszKey As String, ByVal lpszFile As String, ByRef rbuff As String) As Short

    Dim i As Short
    Dim v_Ret As Short
    v_Ret = 0

    PutiniFile = 1
    ' Up to ten attempts with 500 ms between failures, about five seconds in all. The return value
    ' is 0 on the first success and stays 1 if every attempt fails. The sleep blocks the calling
    ' thread.
    For i = 1 To 10

      v_Ret = WritePrivateProfileString(lpszSection, lpszKey, rbuff, lpszFile)

      If v_Ret Then
        PutiniFile = 0
        Exit For
      Else
        '//MDIｱｸﾃｨﾌﾞ時は注意!!
        System.Threading.Thread.Sleep(500)
      End If
    Next

  End Function

  ''' <summary>
  ''' Returns the smallest positive ID not present, counting up from 1 against the sorted column.
  ''' For values 1,2,4, ID 1 and 2 match, 3 differs from 4, and 3 is returned. Values 1,2,3 give 4,
  ''' and an empty table gives 1. If the first value is 5, then 1 is returned immediately.
  ''' </summary>
  Public Function GetUnUsedMinID(ByRef TableName As Object, ByRef FieldName As String) As Integer

    Dim sql As New System.Text.StringBuilder
    Dim rs As ADODB.Recordset
    Dim ID As Integer

    sql.AppendLine("SELECT")
    sql.AppendLine(FieldName)
    sql.AppendLine("FROM")
    sql.AppendLine(TableName)
    sql.AppendLine("ORDER BY")
    sql.AppendLine(FieldName)

    rs = New ADODB.Recordset()
    rs.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

    Try
      ID = 1
      While Not rs.EOF

        If ID <> rs.Fields(FieldName).Value Then
          Exit While
        End If

        ID = ID + 1
        rs.MoveNext()
      End While
    Finally
      rs.Close()
    End Try

    ' Reached after the Finally has closed the recordset.
    Return ID

  End Function

  '***************************************************************************
  '*  機能    :使っていない番号を取得                                        *
  '*  渡し値  :Tablename :対象のテーブル名                                   *
  '*          :FieldName :目的のIDフィールドのフィールド名                   *
  '*  返り値  :使用されていないID                                            *
  '***************************************************************************
  Public Function GetID(ByRef TableName As Object, ByRef FieldName As String) As Integer

    Dim sql As New System.Text.StringBuilder
    Dim rs As ADODB.Recordset
    Dim WID As Integer
    Dim WID2 As Integer

    sql.AppendLine("SELECT")
    sql.AppendLine(FieldName)
    sql.AppendLine("FROM")
    sql.AppendLine(TableName)
    sql.AppendLine("ORDER BY")
    sql.AppendLine(FieldName)

    rs = New ADODB.Recordset()
    rs.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

    Try
      If Not rs.EOF Then
        WID = rs.Fields(FieldName).Value
        rs.MoveNext()
        If Not rs.EOF Then
          WID2 = rs.Fields(FieldName).Value

        ElseIf WID = 1 Then                    '一回で終わってしまった場合。
          Return WID + 1
        Else
          Return 1
        End If

        Do Until rs.EOF


          If WID2 - WID > 1 Then
            Return WID + 1
          Else
            WID = WID2
            rs.MoveNext()

            ' The last row was consumed without a gap, so the next ID follows the maximum.
            If rs.EOF Then
              Return WID + 1
            Else
              WID2 = rs.Fields(FieldName).Value
            End If
          End If

        Loop
      Else
        Return 1
      End If
    Finally
      rs.Close()
    End Try

  End Function

  '***************************************************************************
  '*  機能    :最大ID番号                                                    *
  '*  返り値  :取得した値                                                    *
  '***************************************************************************
  Public Function GetMaxID(ByVal TableName As Object, ByRef FieldName As String) As Integer

    Dim sql As New System.Text.StringBuilder
    Dim rs As ADODB.Recordset

    sql.AppendLine("SELECT")
    sql.AppendLine("  MAX(" & FieldName & ") AS MaxCode")
    sql.AppendLine("FROM")
    sql.AppendLine(TableName)

    rs = New ADODB.Recordset()
    rs.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

    Try
      If Not rs.EOF Then
        ' MAX of an empty table is NULL and is treated as 0, so the result is 1. Otherwise it is
        ' the maximum plus one, for example 41 becomes 42.
        Return IIf(IsDBNull(rs.Fields("MaxCode").Value), 0, rs.Fields("MaxCode").Value) + 1
      Else
        Return 1
      End If
    Finally
      rs.Close()
    End Try

  End Function

  '////////////////////////////////////////////////////
  '//
  '//名称  : 最大ID番号（種類別）
  '//
  '//戻り値: 成功ならば、設定値
  '//
  '////////////////////////////////////////////////////
  Public Function GetMaxID(ByVal TableName As Object, ByRef FieldName As String, ByVal Where As String, ByVal BusinessType As Integer) As Integer

    Dim sql As New System.Text.StringBuilder
    Dim rs As ADODB.Recordset

    sql.AppendLine("SELECT")
    sql.AppendLine("  MAX(" & FieldName & ") AS MaxCode")
    sql.AppendLine("FROM")
    sql.AppendLine(TableName)
    sql.AppendLine("WHERE")
    ' The column is qualified by the table name and compared with a number. For table T, Where
    ' "Kind" and BusinessType 2, this produces "T.Kind = 2", so the next ID is counted within that
    ' kind only.
    sql.AppendLine("  " & TableName & "." & Where & " = " & BusinessType)

    rs = New ADODB.Recordset()
    rs.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

    Try
      If Not rs.EOF Then
        Return IIf(IsDBNull(rs.Fields("MaxCode").Value), 0, rs.Fields("MaxCode").Value) + 1
      Else
        Return 1
      End If
    Finally
      rs.Close()
    End Try

  End Function

  '***************************************************************************
  '*  機能    :ディレクトリ取得                                              *
  '***************************************************************************/
  Public Sub GetOverDir(ByRef PathName As String)

    Dim WORK_PATH_NAME As String
    Dim WORK_POINT As Short

    WORK_PATH_NAME = PathName

    ' Cuts the last backslash and everything after it, changing the caller's variable.
    ' "C:\a\b.exe" becomes "C:\a", and a path with no backslash is left unchanged.
    WORK_POINT = InStrRev(WORK_PATH_NAME, "\")
    If WORK_POINT > 0 Then PathName = Left(WORK_PATH_NAME, WORK_POINT - 1)

  End Sub

  Public Sub SetFormSize(ByRef TargetFormID As String)

    Dim ComName As String
    Dim RetLng As Short

    ' Each form has its own key under HKEY_USERS\.Default, keyed by TargetFormID, with the four
    ' bounds stored as REG_SZ text.
    ComName = ".Default\Software\VB and VBA Program Settings\Zaimu\FILE_Size\" & TargetFormID

    RetLng = RegSetValue(hKeyConstants.HKEY_USERS, ComName, "Top", RegTypeConstants.REG_SZ, CStr(TFormSize.Top))
    RetLng = RegSetValue(hKeyConstants.HKEY_USERS, ComName, "Left", RegTypeConstants.REG_SZ, CStr(TFormSize.Left_Renamed))
    RetLng = RegSetValue(hKeyConstants.HKEY_USERS, ComName, "Height", RegTypeConstants.REG_SZ, CStr(TFormSize.Height))
    RetLng = RegSetValue(hKeyConstants.HKEY_USERS, ComName, "Width", RegTypeConstants.REG_SZ, CStr(TFormSize.Width))

  End Sub


  Public Sub GetFormSize(ByRef TargetFormID As String)

    Dim ComName As String

    ComName = ".Default\Software\VB and VBA Program Settings\Zaimu\FILE_Size\" & TargetFormID

    ' Missing values default to "0", so a form that was never saved gets all-zero bounds.
    ' Non-numeric or out-of-range text makes CShort throw.
    TFormSize.Top = CShort(RegGetValue(hKeyConstants.HKEY_USERS, ComName, "Top", RegTypeConstants.REG_SZ, "0"))
    TFormSize.Left_Renamed = CShort(RegGetValue(hKeyConstants.HKEY_USERS, ComName, "Left", RegTypeConstants.REG_SZ, "0"))
    TFormSize.Height = CShort(RegGetValue(hKeyConstants.HKEY_USERS, ComName, "Height", RegTypeConstants.REG_SZ, "0"))
    TFormSize.Width = CShort(RegGetValue(hKeyConstants.HKEY_USERS, ComName, "Width", RegTypeConstants.REG_SZ, "0"))

  End Sub

  '///会計年度の最大値に設定／最小を1998に設定　（不整値は年度をいじった時に影響を及ぼす）

  Public Sub SetUpDown(ByRef Value As System.Windows.Forms.NumericUpDown)

    ' The range runs from 1998 up to the current operating year held in OperateYear.
    Value.Maximum = OperateYear
    Value.Minimum = 1998

  End Sub

  ''' <summary>
  ''' True only while StandByApp is polling, so other code can tell that a launched program is still
  ''' being waited on.
  ''' </summary>
  Public ShellMoveing As Boolean

  '//アプリケーションがスタンバイ（終了）になるまで待機する。
  Public Sub StandByApp(ByRef EXEName As String)

    Dim RetHwnd As Integer
    Dim RCode As Integer
    Dim SuccessCode As Integer

    ' The query-only access right is all GetExitCodeProcess needs. A zero handle skips the wait.
    RetHwnd = OpenProcess(PROCESS_QUERY_INFORMATION, 0, lngProcessId)

    If RetHwnd Then
      ShellMoveing = True
      ' Polls until the exit code is no longer 259, the still-running value. DoEvents keeps the
      ' forms repainting and handling input meanwhile, so they can re-enter code while
      ' ShellMoveing is True.
      Do
        SuccessCode = GetExitCodeProcess(RetHwnd, RCode)
        System.Windows.Forms.Application.DoEvents()
      Loop While RCode = 259 '259はプロセスがまだ終了していない事を示す

      ShellMoveing = False
    End If

    SuccessCode = CloseHandle(RetHwnd)

  End Sub

  Public Sub SetComboBox(ByRef TargetCmb As System.Windows.Forms.ComboBox, ByRef TargetListIndex As Short)

    Dim iX As Short

    With TargetCmb

      ' Selects the first item whose GetItemData value equals TargetListIndex. If nothing matches,
      ' the current selection is left unchanged.
      For iX = 0 To .Items.Count - 1
        If GetItemData(TargetCmb, iX) = TargetListIndex Then
          .SelectedIndex = iX
          Exit For
        End If
      Next

    End With

  End Sub

  Public Function GetListIndex(ByRef TargetCmb As System.Windows.Forms.ComboBox, ByRef TargetListIndex As Short) As Short

    Dim iX As Short

    With TargetCmb

      ' Returns the position of the first item whose GetItemData value equals TargetListIndex.
      ' With no match the function's default value of 0 is returned, which is indistinguishable
      ' from a match at position 0.
      For iX = 0 To .Items.Count - 1
        If GetItemData(TargetCmb, iX) = TargetListIndex Then
          GetListIndex = iX
          Exit For
        End If
      Next

    End With


  End Function

  Public Sub ColorGrid(ByRef TargetGrid As System.Windows.Forms.DataGridView, ByRef TargetColor As Integer)

    Dim x As Integer
    Dim y As Integer

    With TargetGrid

      ' Grids with zero or one row are left uncoloured.
      If TargetGrid.RowCount <= 1 Then
        Exit Sub
      End If

      For y = 0 To TargetGrid.RowCount - 1

        ' Even rows (0, 2, 4, and so on) take TargetColor, read as an OLE colour value, and odd
        ' rows are reset to white, giving a striped grid.
        If y Mod 2 = 0 Then
          For x = 0 To TargetGrid.ColumnCount - 1
            TargetGrid.Rows(y).DefaultCellStyle.BackColor = System.Drawing.ColorTranslator.FromOle(TargetColor)
          Next
        Else
          For x = 0 To TargetGrid.ColumnCount - 1
            TargetGrid.Rows(y).DefaultCellStyle.BackColor = System.Drawing.Color.White
          Next
        End If

      Next

    End With

  End Sub

  Public Sub ColorGridRow(ByRef row As Integer, ByRef TargetGrid As System.Windows.Forms.DataGridViewRow, ByRef TargetColor As Integer)
    Dim x As Integer

    '偶数行に着色
    If row Mod 2 = 0 Then
      For x = 0 To TargetGrid.Cells.Count - 1
        TargetGrid.DefaultCellStyle.BackColor = System.Drawing.ColorTranslator.FromOle(TargetColor)
      Next
    End If
  End Sub

  Public Sub ColorGridRow(ByRef rows As System.Windows.Forms.DataGridViewRow, ByRef color As Integer)
    Dim x As Integer
    ' Paints the whole row through its default cell style, whatever the row number.
    For x = 0 To rows.Cells.Count - 1
      rows.DefaultCellStyle.BackColor = System.Drawing.ColorTranslator.FromOle(color)
    Next
  End Sub

  Public Sub BackColorGridRow(ByRef TargetGrid As System.Windows.Forms.DataGridViewRow, ByRef TargetColor As Integer)

    Dim x As Integer

    For x = 0 To TargetGrid.Cells.Count - 1
      TargetGrid.DefaultCellStyle.BackColor = System.Drawing.ColorTranslator.FromOle(TargetColor)
    Next

  End Sub

  ''' <summary>
  ''' Counts the single-character positions equal to SearchStr. "a,b,c" with "," gives 2, a
  ''' multi-character SearchStr never matches, and an empty source gives 0.
  ''' </summary>
  Public Function StrCount(ByRef SourceStr As Object, ByRef SearchStr As Object) As Short

    Dim iCnt As Short
    Dim iPos As Short

    StrCount = 0
    iPos = 1

    If SourceStr = "" Then Exit Function

    Do Until iPos > Len(SourceStr)
      If Mid(SourceStr, iPos, 1) = SearchStr Then
        StrCount = StrCount + 1
      End If

      iPos = iPos + 1
    Loop

  End Function

  Public Function TrimNullChar(ByRef TargetStr As String) As String
    ' Keeps only the text before the first null character, for example a padded buffer returned by
    ' an API call. Text without a null is returned as it is.
    If InStr(TargetStr, Chr(0)) > 0 Then
      TrimNullChar = Left(TargetStr, InStr(TargetStr, Chr(0)) - 1)
    Else
      TrimNullChar = TargetStr
    End If

  End Function

  '//ファイルの再ロード
  Public Sub ReloadIniFile()

    '//最初の会計期の初日
    Dim hozon As String = ""
    ' Every setting below comes from section CoData of Zaimu.INI in Data_Folder. hozon is reused
    ' for each read, and GetiniFile blanks it whenever a key is missing.
    Dim inifilezainame As String = Data_Folder + "\Zaimu.INI"

    Dim v_Ret As Integer

    'iniファイルの読み込み
    v_Ret = GetiniFile("CoData", "FirstDay", inifilezainame, hozon)
    If IsDate(hozon) Then
      FirstDay = hozon
    Else
      ' Default fiscal year starting on April 1. A current month of April or later uses this year,
      ' and January to March uses the previous year, so February of year Y gives Y-1/4/1.
      If Now.Month > 3 Then
        FirstDay = CStr(Now.Year) & "/4/1"
      Else
        FirstDay = CStr(Now.Year - 1) & "/4/1"
      End If
    End If

    'iniファイルの読み込み
    v_Ret = GetiniFile("CoData", "FinalDay", inifilezainame, hozon)
    If IsDate(hozon) Then
      FinalDay = hozon
    Else
      ' Default end is one year after FirstDay minus a day, so Y/4/1 becomes Y+1/3/31.
      FinalDay = FirstDay.AddYears(1).AddDays(-1)
    End If

    '//予算入力方式（締後・月次）
    v_Ret = GetiniFile("CoData", "YosanInput", inifilezainame, hozon)
    ' Any value other than "0" or "1" leaves YosanInputMode as it was before the reload.
    If hozon = "0" Then
      YosanInputMode = 0
    ElseIf hozon = "1" Then
      YosanInputMode = 1
    End If

    '//当期帳票出力モード
    v_Ret = GetiniFile("CoData", "ReportYear", inifilezainame, hozon)
    ' A blank or "0" selects 0, and any other text selects 1.
    If hozon = "0" Or Trim(hozon) = "" Then
      ReportYear = 0
    Else
      ReportYear = 1
    End If

    '//仕訳自動反映の設定ロード
    v_Ret = GetiniFile("CoData", "AutoDenpyo", inifilezainame, hozon)
    ' Values other than "0", blank or "1" leave AutoDenpyo unchanged.
    If hozon = "0" Or hozon = "" Then
      AutoDenpyo = False
    ElseIf hozon = "1" Then
      AutoDenpyo = True

    End If

    '//入力伝票数
    v_Ret = GetiniFile("CoData", "InpDenType", inifilezainame, hozon)
    If hozon = "1" Then
      InpDenType = 1
    Else
      InpDenType = 0
    End If

    v_Ret = GetiniFile("CoData", "BankCommitType", inifilezainame, hozon)
    If hozon = "1" Then
      BankCommitType = 1
    Else
      BankCommitType = 0
    End If


    '//消費税利用フラグの読み込み
    v_Ret = GetiniFile("CoData", "SelesTax", inifilezainame, hozon)
    ' SelesTax is set to True whatever the INI says. The entry only chooses the tax code and which
    ' Set routine runs, and a value outside 0 to 2 changes neither.
    SelesTax = True
    If hozon = "0" Or hozon = "" Then
      SelectedTaxCode = 0
      SetNotTax()
    ElseIf hozon = "1" Then
      SelectedTaxCode = 1
      SetHonsokuKazei()
    ElseIf hozon = "2" Then
      SelectedTaxCode = 2
      SetKaniKazei()
    End If

    '//消費税ユーザー設定(個別)の読み込み
    v_Ret = GetiniFile("CoData", "PersonalYosan", inifilezainame, hozon)
    If hozon = "0" Or hozon = "" Then
      KazeiKubunUser = False
    ElseIf hozon = "1" Then
      KazeiKubunUser = True
    End If


    '//未払経理処理の読み込み
    v_Ret = GetiniFile("CoData", "UseMibarai", inifilezainame, hozon)
    Try
      ' Any non-zero number enables the setting. Blank or non-numeric text makes CInt throw, and
      ' the Catch then enables it, so a missing key means True.
      MibaraiKeiri = CInt(hozon) <> 0
    Catch ex As Exception
      MibaraiKeiri = True
    End Try

    '//未払経理区分の読み込み
    MibaraiKeiriKubun = -1
    If MibaraiKeiri = True Then
      v_Ret = GetiniFile("CoData", "MibaraiKubun", inifilezainame, hozon)
      Try
        MibaraiKeiriKubun = CInt(hozon)
      Catch ex As Exception
      End Try
    End If

    '//人件費システムの自動更新
    v_Ret = GetiniFile("CoData", "JinendoKousin", inifilezainame, hozon)
    Try
      ' Only 1 gives 1. Any other number, or text that is not a number, falls back to 0.
      If CInt(hozon) = 0 Then
        JinendoKousin = 0
      ElseIf CInt(hozon) = 1 Then
        JinendoKousin = 1
      Else
        JinendoKousin = 0
      End If
    Catch ex As Exception
      JinendoKousin = 0
    End Try

    '//一括読み込み時の月度更新
    v_Ret = GetiniFile("CoData", "IkkatuMonthUpdate", inifilezainame, hozon)
    Try
      ' Any non-zero number turns the update on. A value of 0, a missing key or non-numeric text
      ' leaves it off.
      If CInt(hozon) = 0 Then
        IkkatuMonthUpdate = False
      Else
        IkkatuMonthUpdate = True
      End If
    Catch ex As Exception
      IkkatuMonthUpdate = False
    End Try

  End Sub

End Module
