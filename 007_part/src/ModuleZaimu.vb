Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Text
Imports Microsoft.Win32
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module ModuleZaimu

    ''' <summary>
    ''' Starts False at load and, as the trailing note says, True marks a database error. As a
    ''' shared module field, a True value stays set for every later reader until some code puts it
    ''' back to False.
    ''' </summary>
    Public DBError As Boolean = False 'True:DBエラー
    ''' <summary>
    ''' Same True-means-error convention as DBError, held in its own flag so the two can carry
    ''' different states at the same time.
    ''' </summary>
    Public DB_BankError As Boolean = False 'True:DBエラー

    Public IkkatuMonthUpdate As Boolean = False

    Public KaikeiCount As Integer
    Public KaikeiNo As Integer

    ''' <summary>
    ''' A fixed code far above the 300000 limit that SetParentKamoku uses when choosing accounts to
    ''' walk, so an account stored with this code never starts a walk there.
    ''' </summary>
    Public Const TempNewKamokuCode As Integer = 999999998

    ''' <summary>
    ''' Main sets this True during startup, before the single-instance check and any database work,
    ''' so later readers see True unless something has cleared it.
    ''' </summary>
    Public ErrHandle As Boolean

    Public UserType As Integer

    ''' <summary>
    ''' A plain code-and-name pair. As a Structure with Dim members, a new instance has Code 0 and
    ''' Name Nothing until they are assigned.
    ''' </summary>
    Public Structure T_KeiriInf
        Dim Code As Integer
        Dim Name As String
    End Structure

    ''' <summary>
    ''' Holds the folder that contains Zaimu.INI and the data. Main fills it from the per-user
    ''' setting or from the folder chosen in frmGetData. Every INI read in this module joins it with
    ''' "\Zaimu.INI", so it must be set before GetShisetuName or the user check run.
    ''' </summary>
    Public Data_Folder As String
    Public IniFileName As String

    ''' <summary>
    ''' Full path of the database file. CompactDB deletes the file at this path, copies the
    ''' compacted file into it and reopens DB on it, so this must hold the same path that DB was
    ''' opened on.
    ''' </summary>
    Public mdbName As String
    Public BankMasterPath As String

    'データ取り出しに使用
    Public GetDataCancel As Boolean

    Public Temp_OptIndex As Integer

    Public MainFormName As System.Windows.Forms.Form

    ''' <summary>
    ''' Shared main connection. The queries in this module run on it, except GetMaxID_K, which takes
    ''' its connection as SDB. CompactDB closes it and reopens it through DBOpen.
    ''' </summary>
    Public DB As ADODB.Connection
    Public DB_Bank As ADODB.Connection

    ''' <summary>
    ''' The two values DBSelectStatus can hold: NowDB is 0 and NextDB is 1.
    ''' </summary>
    Public Enum enumDBSelect As Integer
        NowDB = 0
        NextDB = 1
    End Enum

    ''' <summary>
    ''' JinendoKousin is declared as Integer rather than as this enum, so its values are compared as
    ''' plain numbers: Kousin_3 as 0 and Kousin_2 as 1.
    ''' </summary>
    Public Enum enumJinendoKousin As Integer
        Kousin_3 = 0
        Kousin_2 = 1
    End Enum

    ''' <summary>
    ''' Values run from 0 to 4 in declaration order. Anything stored as a plain number depends on
    ''' that order, so new members belong at the end.
    ''' </summary>
    Public Enum enumKamokuReturnCode As Integer
        UsChildOnly = 0
        UsParentChild = 1
        UsKanjyouOnly = 2
        UsHojyoOnly = 3
        UsInputOnly = 4
    End Enum

    Public DBSelectStatus As enumDBSelect
    Public TempMdbName As String

    Public YearHandle As Boolean

    Public MenuType As Integer

    ''' <summary>
    ''' Screen position and tab state, shared through the single Kamoku field below. Because this is
    ''' a Structure, assigning Kamoku to a local copies all four fields, and changes to the copy do
    ''' not reach the shared field.
    ''' </summary>
    Public Structure T_Kamoku
        Dim Left_Renamed As Integer
        Dim Top As Integer
        Dim Tab_Renamed As Integer
        Dim TabChange As Boolean
    End Structure
    Public Kamoku As T_Kamoku

    Public SearchMode As Integer

    ''' <summary>
    ''' Left_Renamed is Short while Top is Integer, so only the left position is limited to 32767.
    ''' </summary>
    Public Structure T_Tekiyou
        Dim Code As Integer
        Dim Name As String
        Dim Left_Renamed As Short
        Dim Top As Integer
    End Structure
    Public Tekiyou As T_Tekiyou

    Public Structure T_Calendar
        Dim Left_Renamed As Integer
        Dim Top As Integer
    End Structure
    Public TCalendar As T_Calendar

    ''' <summary>
    ''' SendSelectedCode is held as text, unlike the Integer codes that the lookups in this module
    ''' take, so it must be converted before it is passed to them.
    ''' </summary>
    Public Structure T_KamokuEdit
        Dim SendSelectedCode As String
        Dim InsertRow As Integer
        Dim SelectedRow As Integer
        Dim UpDate As Boolean
        Dim EditMode As Boolean
        Dim BusinessType As Integer
    End Structure

    Public KaikeiName As String
    Public OperateYear As Integer
    Public OperateMonth As Integer

    Public ReportYear As Integer
    Public DispReportYear As String

    Public StartDate As Date
    Public EndDate As Date

    ''' <summary>
    ''' Declared As Object, so with Option Strict Off any control or value fits here and member
    ''' calls on it are bound at run time. A misspelt member is found only when that line runs.
    ''' </summary>
    Public SendControl1 As Object
    Public SendControl2 As Object
    Public SendControl3 As Object
    Public SendControl4 As Object
    Public SendControl5 As Object

    Public YosanInputMode As Integer

    ''' <summary>
    ''' DateFormat reads this value: 0 gives the Gregorian text, and any other value makes
    ''' DateFormat return an empty string.
    ''' </summary>
    Public AppDateDisp As Integer

    Public KamokuEdit As T_KamokuEdit

    Public MibaraiKeiri As Boolean
    Public MibaraiKeiriKubun As Integer

    Public SubMenuMode As Integer

    Public MotocyouStop As Boolean

    Public FirstDay As Date
    Public FinalDay As Date

    ''' <summary>
    ''' The business type used by most queries here, which add 事業区分 = BusinessType to their WHERE
    ''' clause. Setting it switches all of them to another set of accounts at once. GetKanjyouName,
    ''' KamokuToKotei and GetTotalCode take a parameter of the same name, which hides this field
    ''' inside them.
    ''' </summary>
    Public BusinessType As Integer
    Public BusinessName As String

    Public AutoDenpyo As Boolean
    Public SelesTax As Boolean
    ''' <summary>
    ''' GetTaxIndex switches on this value. 0, 1 and 2 select the list orders built by SetNotTax,
    ''' SetHonsokuKazei and SetKaniKazei, and any other value makes GetTaxIndex return 0 for every
    ''' code.
    ''' </summary>
    Public SelectedTaxCode As Integer
    Public LastMonthDenpyo As Boolean

    Public PersonalYosan As Boolean

    ''' <summary>
    ''' In SetHonsokuKazei and GetTaxIndex mode 1, True selects the longer list. That list adds the
    ''' 1111 to 1163 entries and uses two spaces after two-digit codes.
    ''' </summary>
    Public KazeiKubunUser As Boolean 'ユーザーが設定する課税区分

    Public InpDenType As Integer

    Public KessanFlag As Boolean

    Public BankCommitType As Integer
    Public JinendoKousin As Integer

    Public SendCodeData As Integer

    ''' <summary>
    ''' The parentheses are mixed, a full-width one opening and a half-width one closing, with
    ''' full-width spaces inside. Text compared with these constants must use exactly the same
    ''' characters.
    ''' </summary>
    Public Const SYUNYU As String = "（ 収　入 )"
    Public Const SISYUTU As String = "（ 支　出 )"

    ''' <summary>
    ''' TempTotalCode and TempFlag form a one-slot queue for a pending roll-up code. GetTotalCode
    ''' fills it when an account has two different targets, and the next GetTotalCodeSikin call
    ''' empties it. As module fields, they can be overwritten by any GetTotalCode call made in
    ''' between.
    ''' </summary>
    Public TempTotalCode As Integer
    Public TempFlag As Boolean

    Public Date_Mode As Integer

    ''' <summary>
    ''' Main passes the current folder to frmGetData through GetDataPath and reads the chosen folder
    ''' back from it after the dialog closes. GetData_Mode is set to 0 before each showing.
    ''' </summary>
    Public GetDataPath As String
    Public GetData_Mode As Integer

    ''' <summary>
    ''' ArrPaperSize has slots 0 to 4; Main fills 0 to 3.
    ''' </summary>
    Public ArrPaperSize(4) As String

    ''' <summary>
    ''' Upper bounds in Visual Basic array declarations are inclusive, so both arrays have 86 slots,
    ''' indexes 0 to 85.
    ''' </summary>
    Public A_DataStr(85) As Integer
    Public A_BusinessName(85) As String

    ''' <summary>
    ''' PubStrData and StrData have rows 0 to MAX_LINES and 20 columns each.
    ''' </summary>
    Public Const MAX_LINES As Integer = 64
    ''' <summary>
    ''' The literal 64 equals MAX_LINES but is written out, so changing the constant does not resize
    ''' these arrays.
    ''' </summary>
    Public PubStrData(64, 19) As String
    Public StrData(64, 19) As String

    ''' <summary>
    ''' SetZandaka does not use this field; it takes its progress bar as the optional TargetProBar
    ''' argument.
    ''' </summary>
    Public TargetProgressBar As ProgressBar

    Public MsgCode As Integer

    Public MotocyouHandl As Boolean
    Public MibaraiCode As Integer
    Public SonotaMibaraiCode As Integer

    '仮払処理用-------------------------------------------------------------------------------------------------------------------------

    Public SmrA_Str(15) As String
    ''' <summary>
    ''' Each SmrA and SmrB array has slots 0 to 15. SetSmr indexes them by account position;
    ''' SetSmrTotal indexes them by page.
    ''' </summary>
    Public SmrA_1(15) As Decimal
    Public SmrA_2(15) As Decimal
    Public SmrA_3(15) As Decimal
    Public SmrA_4(15) As Decimal
    Public SmrA_5(15) As Decimal
    Public SmrA_6(15) As Decimal
    ''' <summary>
    ''' SetSmr and SetSmrTotal write values only to SmrA_1 to SmrA_4 and SmrB_1 to SmrB_4. The
    ''' routines here only zero the other arrays up to SmrX_15, in SetSmr.
    ''' </summary>
    Public SmrA_7(15) As Decimal
    Public SmrA_8(15) As Decimal
    Public SmrA_9(15) As Decimal
    Public SmrA_10(15) As Decimal
    Public SmrA_11(15) As Decimal
    Public SmrA_12(15) As Decimal
    Public SmrA_13(15) As Decimal
    Public SmrA_14(15) As Decimal
    Public SmrA_15(15) As Decimal

    ''' <summary>
    ''' Same layout as the SmrA set, for the accounts whose 事業集計先コード is 880000. SetSmr and
    ''' SetSmrTotal index it exactly as they index SmrA.
    ''' </summary>
    Public SmrB_Str(15) As String
    Public SmrB_1(15) As Decimal
    Public SmrB_2(15) As Decimal
    Public SmrB_3(15) As Decimal
    Public SmrB_4(15) As Decimal
    Public SmrB_5(15) As Decimal
    Public SmrB_6(15) As Decimal
    Public SmrB_7(15) As Decimal
    Public SmrB_8(15) As Decimal
    Public SmrB_9(15) As Decimal
    Public SmrB_10(15) As Decimal
    Public SmrB_11(15) As Decimal
    Public SmrB_12(15) As Decimal
    Public SmrB_13(15) As Decimal
    Public SmrB_14(15) As Decimal
    Public SmrB_15(15) As Decimal

    '仮払処理用-------------------------------------------------------------------------------------------------------------------------

    Public MachineName As String = Environment.MachineName

    Public ThisAssembly As System.Reflection.Assembly
    ''' <summary>
    ''' Main sets ExeName to the assembly name. It is the application key for GetSetting and
    ''' SaveSetting of DATA_FOLDER, APP_PATH and MENU_TYPE, so an assembly with another name reads
    ''' and writes a separate set of settings.
    ''' </summary>
    Public ExeName As String

    ''' <summary>
    ''' Set only when Main turned the switch mode on; it decides whether the mode is turned back off
    ''' at exit.
    ''' </summary>
    Private UseLegacySwitchMode As String = False

    Public IsNextDB As Boolean = False

    ''' <summary>IMEのバグ回避</summary>
    Public Sub Main()
        ' The check below runs on Windows 8 or later. When the fifth byte of UserPreferencesMask
        ' has bit &H80 clear, the language bar legacy switch mode is turned on through PowerShell.
        ' The flag is remembered so RestoreUseLegacySwitchMode can undo the change at exit. Any
        ' failure, including a missing value, is swallowed so startup goes on.
        Try
            ' Windows 8以降はCapsLock対策が必要（IMEのバグ）
            If IsWindows8Over() Then
                Dim regeditKey As Microsoft.Win32.RegistryKey
                ' CreateSubKey opens the key for writing and creates it if it is missing.
                regeditKey = Registry.CurrentUser.CreateSubKey("Control Panel\Desktop")
                If regeditKey IsNot Nothing Then
                    Dim obj() As Byte = CType(regeditKey.GetValue("UserPreferencesMask"), Byte())
                    ' The key is closed as soon as the value is read, before PowerShell starts, so
                    ' the registry handle is not held while the setting changes.
                    regeditKey.Close()
                    ' The length check guards the byte read; a value shorter than six bytes skips
                    ' the change.
                    If obj.Length > 5 AndAlso (obj(4) And &H80) = 0 Then
                        ' 現在は非表示の場合(Bypassされない状態)
                        UseLegacySwitchMode = True
                        ' Shell starts PowerShell in a hidden window and returns at once without
                        ' waiting, so startup carries on while the setting is being applied.
                        Shell("PowerShell Set-WinLanguageBarOption -UseLegacySwitchMode", AppWinStyle.Hide)
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
        ' Registered so the setting is restored however the message loop ends.
        AddHandler System.Windows.Forms.Application.ApplicationExit, AddressOf OnApplicationExit

        Dim CurrentDir As String

        Dim UserExist As Boolean

        Dim Found As Boolean
        Dim I As Integer

        Dim Buff As String = ""
        Dim RtnCode As Integer

        Dim ClassName As String
        Dim EntryName As String

        ' CurrentDir holds the process name, not a folder.
        CurrentDir = Process.GetCurrentProcess.ProcessName

        ' Called before any window or message box appears, so every form and dialog shown from
        ' here on gets the themed look.
        System.Windows.Forms.Application.EnableVisualStyles()

        ' Reset before the folder check, so the loop below and the later login branch react only
        ' to a cancel made during this start.
        GetDataCancel = False

        ThisAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        ExeName = ThisAssembly.GetName().Name

        ErrHandle = True

        ' Single-instance rule: any other process with the same name blocks startup, and End stops
        ' this process at once.
        If Process.GetProcessesByName(CurrentDir).Length > 1 Then
            ' The test compares process names only, so a second copy started from another folder
            ' also lands here.
            MsgBox("既に アプリケーション は起動しています。" & _
                                       "重複して起動することは出来ません。", MsgBoxStyle.Critical, "財務会計")
            End
        End If

        ' Slot 4 is not filled here and stays Nothing.
        ArrPaperSize(0) = "-"
        ArrPaperSize(1) = "A4縦"
        ArrPaperSize(2) = "A4横"
        ArrPaperSize(3) = "A3横"

        ' The data folder defaults to Data under the application folder and is stored per user
        ' under ExeName.
        Data_Folder = GetSetting(ExeName, "FILES", "DATA_FOLDER", My.Application.Info.DirectoryPath & "\Data")

        ' A folder that exists is accepted without a check for Zaimu.INI; that file is tested only
        ' for a folder picked in the dialog.
        If Not System.IO.Directory.Exists(Data_Folder) Then

            MsgBox("データフォルダが見つかりませんでした。" & vbCr & _
                               "データベース、設定ファイルが存在しているフォルダを指定してください。", MsgBoxStyle.Critical)

            ' GetDataPath starts as the missing folder. If the dialog returns without changing it,
            ' the Dir test fails and the dialog opens again.
            GetDataPath = Data_Folder

            GetData_Mode = 0
            GetDataCancel = False

            ' ShowDialog blocks until frmGetData closes. Its DialogResult is not read; the outcome
            ' comes from GetDataPath and GetDataCancel.
            frmGetData.ShowDialog()

            Found = False

            ' Loops until the chosen folder contains Zaimu.INI or GetDataCancel turns True. Only a
            ' folder that has Zaimu.INI is saved back. The dialog's choice is read from
            ' GetDataPath.
            Do While Not (Found Or GetDataCancel)

                ' Dir returns "" when the file is absent.
                Buff = Dir(GetDataPath & "\Zaimu.INI", FileAttribute.Normal)

                If Buff = "" Then

                    MsgBox("指定されたフォルダ内のデータベース、又は初期化ファイルは認識できませんでした。", MsgBoxStyle.Critical)

                    GetData_Mode = 0
                    ' The loop tests again after this dialog closes. Data_Folder changes only on
                    ' the success branch, so a cancel leaves it at the missing folder.
                    frmGetData.ShowDialog()

                Else

                    Data_Folder = GetDataPath
                    ' Written under the same FILES and DATA_FOLDER keys read above, so the next
                    ' start finds the folder without the dialog.
                    SaveSetting(ExeName, "FILES", _
                                            "DATA_FOLDER", Data_Folder)

                    Found = True

                    Exit Do

                End If

            Loop

        End If

        ' MENU_TYPE defaults to 1 when it has not been stored.
        MenuType = CShort(GetSetting(ExeName, "OPTION", "MENU_TYPE", 1))

        UserExist = False
        ' frmUser opens only when none of the sections User0 to User9 has a UserName. GetiniFile
        ' clears Buff on every call, so the earlier Dir result does not carry over.
        For I = 0 To 9

            ClassName = "User" & CStr(I)
            EntryName = "UserName"
            ' RtnCode is not tested; only whether Buff comes back non-empty decides whether a user
            ' exists.
            RtnCode = GetiniFile(ClassName, EntryName, _
                            Data_Folder & "\Zaimu.INI", Buff)

            If Buff <> "" Then
                UserExist = True
                Exit For
            End If

        Next I

        If UserExist = False Then
            ' Opened modally. The DoEvents after it lets pending window messages run before the
            ' settings write and the login dialog.
            frmUser.ShowDialog()
            System.Windows.Forms.Application.DoEvents()
        End If

        ' APP_PATH is rewritten on every start.
        SaveSetting(ExeName, "FILES", _
                    "APP_PATH", My.Application.Info.DirectoryPath)

        ' The main window runs only after a successful login; a cancelled login restores the
        ' switch mode and leaves Main.
        If GetDataCancel = False Then
            ' Only DialogResult.OK opens the main window. Any other result, including closing the
            ' login window, takes the Else branch.
            If frmLogIn.ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' Application.Run returns only after MDIForm1 has closed, so Main finishes after
                ' the main window is gone.
                System.Windows.Forms.Application.Run(New MDIForm1)

            Else

                RestoreUseLegacySwitchMode()

            End If

        Else

            MessageBox.Show("データベースの場所が取得できなかったため終了します。", _
                            "財務会計", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)

            ' Restored here because the message loop never started on this path.
            RestoreUseLegacySwitchMode()

            System.Windows.Forms.Application.Exit()
        End If

    End Sub

    ''' <summary>
    ''' Added as the ApplicationExit handler near the start of Main. This handler and the two direct
    ''' calls in Main all go through RestoreUseLegacySwitchMode.
    ''' </summary>
    Public Sub OnApplicationExit(ByVal sender As Object, ByVal e As System.EventArgs)
        RestoreUseLegacySwitchMode()
    End Sub

    ''' <summary>
    ''' Runs Set-WinLanguageBarOption without the UseLegacySwitchMode switch, which turns the mode
    ''' back off. UseLegacySwitchMode is not reset afterwards, so each later call sends the command
    ''' again. Exceptions are swallowed, so exit is never stopped here.
    ''' </summary>
    Public Sub RestoreUseLegacySwitchMode()
        Try
            ' The change is undone only when this session turned the switch mode on.
            If UseLegacySwitchMode Then
                Shell("PowerShell Set-WinLanguageBarOption", AppWinStyle.Hide)
            End If
        Catch ex As Exception
        End Try
    End Sub

    '会計区分ＩＤを取得
    Public Function GetMaxID_K( _
                        ByRef TBName As String, _
                        ByRef FDName As String, _
                        ByRef SDB As ADODB.Connection _
                            ) As Integer

        ' Returns the next free value of FDName within the current BusinessType: the highest value
        ' plus 1, or 1 when there are no rows. For example, a highest value of 12 gives 13. TBName
        ' and FDName go into the SQL text as they are, so they must be a table name and a column
        ' name.
        Dim MaxID As Integer
        Dim SQL As StringBuilder
        Dim RS As ADODB.Recordset

        MaxID = 1

        SQL = New StringBuilder

        SQL.AppendLine("SELECT")
        ' FDName goes inside MAX() without brackets, so a column name with spaces or symbols must
        ' arrive already bracketed. The same holds for TBName on the FROM line.
        SQL.AppendLine("  MAX(" & FDName & ") AS MaxCode")
        SQL.AppendLine("FROM")
        SQL.AppendLine(TBName)
        SQL.AppendLine("WHERE")
        ' This is the module-level BusinessType, since the function has no parameter of that name.
        ' The numbering is per business type, so two business types can reach the same value.
        SQL.AppendLine("  事業区分 = " & BusinessType.ToString)


        RS = New ADODB.Recordset
        ' Cursor type 0 and lock type 1 are ADO's forward-only and read-only settings, which is
        ' enough to read the single aggregate row. Most lookups below open their recordsets the
        ' same way.
        RS.Open(SQL.ToString, SDB, 0, 1)

        Try
            ' MAX always returns one row, NULL when nothing matches, so this branch runs even for
            ' an empty table.
            If RS.EOF = False Then
                MaxID = IIf(IsDBNull(RS.Fields("MaxCode").Value), 0, RS.Fields("MaxCode").Value) + 1
            End If
        Finally
            ' Closed in Finally, so the recordset is released even when reading the field throws.
            RS.Close()
        End Try

        GetMaxID_K = MaxID

    End Function

    '固定コードから科目名を返す
    Public Function GetKanjyouName(ByVal K_Code As Integer, ByRef BusinessType As Integer) As String

        ' The BusinessType parameter hides the module-level one. A code of 0 returns "" without a
        ' query, and an unknown code or a NULL name also gives "".
        Dim RS As ADODB.Recordset
        Dim SQL As StringBuilder

        If IsDBNull(K_Code) = True Or K_Code = 0 Then

            GetKanjyouName = ""

        Else

            SQL = New StringBuilder
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  固定コード,")
            SQL.AppendLine("  科目名")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_科目")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  固定コード = " & K_Code.ToString)

            ' Filters on the parameter, so a caller can look up a name under a business type other
            ' than the current one.
            SQL.AppendLine("  AND 事業区分 = " & BusinessType.ToString)

            RS = New ADODB.Recordset
            RS.Open(SQL.ToString, DB, 0, 1)

            Try
                If RS.EOF = False Then
                    GetKanjyouName = If(IsDBNull(RS.Fields("科目名").Value) = True, "", CStr(RS.Fields("科目名").Value))
                Else
                    GetKanjyouName = ""
                End If

            Finally
                RS.Close()
            End Try

        End If

    End Function

    '科目コードから科目名を返す
    Public Function GetKanjyouName_K(ByRef K_Code As Integer) As String

        ' Looks up by 科目コード, not 固定コード, within the module-level BusinessType; an unknown code
        ' returns "".
        Dim RS As ADODB.Recordset
        Dim SQL As StringBuilder

        If IsDBNull(K_Code) Then

            GetKanjyouName_K = " "

        Else

            SQL = New StringBuilder
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  科目コード,")
            SQL.AppendLine("  科目名")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_科目")
            SQL.AppendLine("WHERE")
            ' K_Code is ByRef but is only read, so the caller's variable is not changed.
            SQL.AppendLine("  科目コード = " & K_Code.ToString)

            SQL.AppendLine("  AND 事業区分 = " & BusinessType.ToString)

            RS = New ADODB.Recordset
            RS.Open(SQL.ToString, DB, 0, 1)

            Try
                If RS.EOF = False Then
                    ' Unlike GetKanjyouName, there is no NULL check on 科目名 here; the field value
                    ' is assigned straight to the String result.
                    GetKanjyouName_K = RS.Fields("科目名").Value
                Else
                    GetKanjyouName_K = ""
                End If
            Finally
                RS.Close()
            End Try

        End If

    End Function

    '科目コードから固定コードを返す
    Public Function KamokuToKotei(ByRef K_Code As Object, ByRef BusinessType As Short) As Integer

        ' Empty input returns 0 without a query. An unknown code shows a message box and also
        ' returns 0. A non-empty K_Code must be numeric for CDec.
        Dim RS As ADODB.Recordset
        Dim SQL As StringBuilder

        KamokuToKotei = 0

        If IsDBNull(K_Code) = True Or K_Code = "" Then
            Exit Function
        End If

        SQL = New StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  科目コード,")
        SQL.AppendLine("  固定コード")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_科目")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  科目コード = " & CDec(K_Code).ToString)
        ' BusinessType here is a Short parameter, narrower than the module's Integer field.
        SQL.AppendLine("  AND 事業区分 = " & BusinessType.ToString)

        RS = New ADODB.Recordset
        RS.Open(SQL.ToString, DB, 0, 1)

        Try
            If RS.EOF = False Then
                KamokuToKotei = RS.Fields("固定コード").Value
            Else
                ' The message box comes from inside the lookup, so every caller that passes an
                ' unknown code shows the same dialog before it gets 0.
                MsgBox("科目が存在しません。", MsgBoxStyle.Critical)
            End If
        Finally
            RS.Close()
        End Try

    End Function

    '固定コードから科目コードを返す
    Public Function KoteiToKamoku(ByRef K_Code As Integer) As Integer

        ' Returns 0 when the account is missing or its 科目コード is NULL.
        Dim RS As ADODB.Recordset
        Dim SQL As StringBuilder

        KoteiToKamoku = 0

        If IsDBNull(K_Code) Or CStr(K_Code) = "" Then
            Exit Function
        End If

        SQL = New StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  科目コード")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_科目")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  固定コード = " & K_Code.ToString)

        ' Uses the module BusinessType, since this function takes none.
        SQL.AppendLine("  AND 事業区分 = " & BusinessType.ToString)

        RS = New ADODB.Recordset
        ' Cursor type 1 is ADO's keyset cursor, where most lookups here use 0; only one row is
        ' read either way.
        RS.Open(SQL.ToString, DB, 1, 1)

        Try
            If RS.EOF = False Then
                KoteiToKamoku = IIf(IsDBNull(RS.Fields("科目コード").Value) = True, 0, RS.Fields("科目コード").Value)
            End If
        Finally
            RS.Close()
        End Try

    End Function

    '資金集計先コードを取得
    Public Function GetTotalCodeSikin(ByRef K_Code As Integer, ByRef RS As ADODB.Recordset) As Integer

        ' Walks a two-parent roll-up one step per call. When the previous call here or in
        ' GetTotalCode queued a code, that code is returned and the queue is cleared without
        ' looking at K_Code. For example, 集計先コード 100 with 事業集計先コード 200 gives 200 on the first call
        ' and 100 on the next. RS must hold 固定コード, 集計先コード and 事業集計先コード. When the search leaves RS
        ' at EOF, the result is 0.
        Dim KCode As Integer
        Dim SZCode As Integer

        If TempFlag Then
            GetTotalCodeSikin = TempTotalCode
            TempTotalCode = 0
            TempFlag = False
        Else
            ' RS is searched instead of running a query, so it must already hold the accounts of
            ' the intended business type. The position left by the search stays on the caller's
            ' recordset.
            ADOFindFirst(RS, "固定コード = " & K_Code.ToString)
            If Not RS.EOF Then
                KCode = IIf(IsDBNull(RS.Fields("集計先コード").Value), 0, RS.Fields("集計先コード").Value)
                SZCode = IIf(IsDBNull(RS.Fields("事業集計先コード").Value), 0, RS.Fields("事業集計先コード").Value)
                ' KCode = SZCode covers an account that names the same code in both columns; it
                ' counts as one target and nothing is queued. For example, 300 in both columns
                ' returns 300.
                If SZCode = 0 Or KCode = SZCode Then
                    GetTotalCodeSikin = KCode
                    TempTotalCode = 0
                    TempFlag = False
                Else
                    GetTotalCodeSikin = SZCode
                    TempTotalCode = KCode
                    TempFlag = True
                End If
            Else
                ' This branch runs only when TempFlag is already False, so the queue stays empty.
                GetTotalCodeSikin = 0
            End If
        End If

    End Function

    '集計先コードを取得
    Public Function GetTotalCode(ByVal K_Code As Integer, ByVal BusinessType As Integer, Optional ByRef ReKamokuCode As Integer = 0) As Integer

        ' Returns the account that K_Code rolls up into within BusinessType. That is 集計先コード when
        ' 事業集計先コード is 0 or the same, otherwise 事業集計先コード. When both are set and differ, 集計先コード is
        ' also queued in TempTotalCode with TempFlag set, and the next GetTotalCodeSikin call
        ' returns it. This side effect happens for every caller, including the hierarchy walks in
        ' SetParentKamoku and RyudoKamoku. An unknown account returns 0 and leaves ReKamokuCode
        ' unchanged.
        Dim RS As ADODB.Recordset
        Dim SQL As StringBuilder

        SQL = New StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  固定コード,")
        SQL.AppendLine("  科目コード,")
        SQL.AppendLine("  集計先コード,")
        SQL.AppendLine("  事業集計先コード,")
        SQL.AppendLine("  事業区分,")
        SQL.AppendLine("  分類コード,")
        SQL.AppendLine("  処理区分")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_科目")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  事業区分 = " & BusinessType.ToString)
        SQL.AppendLine("  AND 固定コード = " & K_Code.ToString)

        RS = New ADODB.Recordset
        RS.Open(SQL.ToString, DB, 1, 1)

        Try

            If RS.EOF = False Then

                Dim KCode, SZCode As Long

                KCode = IIf(IsDBNull(RS.Fields("集計先コード").Value), 0, RS.Fields("集計先コード").Value)
                SZCode = IIf(IsDBNull(RS.Fields("事業集計先コード").Value), 0, RS.Fields("事業集計先コード").Value)

                ' ReKamokuCode receives 科目コード whenever the account exists, with NULL giving 0.
                ' Callers that leave the argument out have the value discarded.
                ReKamokuCode = IIf(IsDBNull(RS.Fields("科目コード").Value), 0, RS.Fields("科目コード").Value)

                ' With no 事業 target, or with both columns equal, 集計先コード is returned and nothing is
                ' queued. For example, 集計先コード 300 with 事業集計先コード 0 returns 300.
                If SZCode = 0 Or KCode = SZCode Then
                    GetTotalCode = KCode
                ElseIf KCode = SZCode Then

                ElseIf KCode = 0 Then
                    ' Reached only when 事業集計先コード is set and 集計先コード is 0; nothing is queued.
                    GetTotalCode = SZCode
                Else
                    ' When both targets are set and differ, the 事業 target is returned now and
                    ' 集計先コード waits in the queue. For example, 集計先コード 400 with 事業集計先コード 500 returns
                    ' 500 and queues 400.
                    GetTotalCode = SZCode
                    TempTotalCode = KCode
                    TempFlag = True
                End If

            Else
                ' The 0 returned for an unknown account is also what ends the upward walks in
                ' SetParentKamoku and RyudoKamoku.
                GetTotalCode = 0
            End If

        Finally
            RS.Close()
        End Try

    End Function

    '親科目を返す
    Public Function GetParentkamoku(ByRef K_Code As Integer) As String

        ' Returns the name only for accounts with 種別 1 or more; any other account gives "".
        Dim RS As ADODB.Recordset
        Dim SQL As StringBuilder

        SQL = New StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  固定コード,")
        SQL.AppendLine("  科目名")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_科目")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  種別 >= 1")
        SQL.AppendLine("  AND M_科目.固定コード = " & K_Code.ToString)

        SQL.AppendLine("  AND 事業区分 = " & BusinessType.ToString)

        RS = New ADODB.Recordset
        RS.Open(SQL.ToString, DB, 0, 1)

        Try
            If RS.EOF = False Then
                ' No NULL check on 科目名 here, unlike GetKanjyouName; the value goes straight to the
                ' String result.
                GetParentkamoku = RS.Fields("科目名").Value
            Else
                GetParentkamoku = ""
            End If
        Finally
            RS.Close()
        End Try

    End Function

    '子科目の有無を返す
    Public Function GetHaveChildren(ByRef K_Code As Integer) As Boolean
        ' Returns True when any account of the current BusinessType names K_Code in 集計先コード. The 事業
        ' and 収支 targets are not checked.
        Dim RS As ADODB.Recordset
        Dim SQL As StringBuilder

        SQL = New StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  集計先コード,")
        SQL.AppendLine("  事業区分")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_科目")
        SQL.AppendLine("WHERE")
        ' One matching row is enough, and rows are not counted. Since 使用 is not filtered, an
        ' account marked not in use still counts as a child.
        SQL.AppendLine("  集計先コード = " & K_Code.ToString)

        SQL.AppendLine("  AND 事業区分 = " & BusinessType.ToString)

        RS = New ADODB.Recordset
        RS.Open(SQL.ToString, DB, 0, 1)

        Try
            If RS.EOF = False Then
                GetHaveChildren = True
            Else
                GetHaveChildren = False
            End If
        Finally
            RS.Close()
        End Try

    End Function

    '課税インデックスを取得
    Public Function GetTaxIndex(ByRef TaxStr As String) As Short

        ' Maps a stored tax code to the position of its entry in the combo list for the current
        ' mode. SelectedTaxCode 1 follows SetHonsokuKazei, with the order chosen by
        ' KazeiKubunUser. SelectedTaxCode 2 follows SetKaniKazei, and indexes 0 to 3 of mode 0
        ' follow SetNotTax. Reordering any of those lists needs the same change here. A group code
        ' shares the index of its first rate; for example, 11 and 1101 both give 4 in mode 1.
        ' Non-numeric text and codes with no case give 0.
        Dim TCode As Short
        Dim TaxCode As Short

        GetTaxIndex = 0

        ' IsNumeric also accepts text such as "1.5", which CShort then rounds, giving 2.
        ' Surrounding spaces are accepted too.
        If Not IsNumeric(TaxStr) Then
            Exit Function
        End If

        ' Numeric text outside the Short range raises OverflowException from CShort.
        TaxCode = CShort(TaxStr)

        Select Case SelectedTaxCode
            Case 0
                ' Mode 0 maps 0, 99, 98, 97 and 91 to 0 through 4, in that order. Any other code
                ' keeps the starting 0.
                Select Case TaxCode
                    Case 0
                        GetTaxIndex = 0
                    Case 99
                        GetTaxIndex = 1
                    Case 98
                        GetTaxIndex = 2
                    Case 97
                        GetTaxIndex = 3
                    Case 91
                        GetTaxIndex = 4
                End Select
            Case 1
                ' The KazeiKubunUser order is 00 to 03, the 110x rates, three rates for each of
                ' 111 to 116, 31, the 51, 61 and 71 rates, and then 81, 90, 99, 98, 97 and 91.
                ' Indexes 0 to 40 follow that order; for example, 1142 gives 17.
                If KazeiKubunUser Then
                    TCode = TaxCode
                    Select Case TCode
                        Case 0
                            GetTaxIndex = 0
                        Case 1
                            GetTaxIndex = 1
                        Case 2
                            GetTaxIndex = 2
                        Case 3
                            GetTaxIndex = 3
                        Case 11
                            GetTaxIndex = 4

                        Case 1101
                            GetTaxIndex = 4
                        Case 1102
                            GetTaxIndex = 5
                        Case 1103
                            GetTaxIndex = 6

                        Case 111
                            GetTaxIndex = 7

                        Case 1111
                            GetTaxIndex = 7
                        Case 1112
                            GetTaxIndex = 8
                        Case 1113
                            GetTaxIndex = 9

                        Case 112
                            GetTaxIndex = 10

                        Case 1121
                            GetTaxIndex = 10
                        Case 1122
                            GetTaxIndex = 11
                        Case 1123
                            GetTaxIndex = 12

                        Case 113
                            GetTaxIndex = 13

                        Case 1131
                            GetTaxIndex = 13
                        Case 1132
                            GetTaxIndex = 14
                        Case 1133
                            GetTaxIndex = 15

                        Case 114
                            GetTaxIndex = 16

                        Case 1141
                            GetTaxIndex = 16
                        Case 1142
                            GetTaxIndex = 17
                        Case 1143
                            GetTaxIndex = 18

                        Case 115
                            GetTaxIndex = 19

                        Case 1151
                            GetTaxIndex = 19
                        Case 1152
                            GetTaxIndex = 20
                        Case 1153
                            GetTaxIndex = 21

                        Case 116
                            GetTaxIndex = 22

                        Case 1161
                            GetTaxIndex = 22
                        Case 1162
                            GetTaxIndex = 23
                        Case 1163
                            GetTaxIndex = 24

                        Case 31
                            GetTaxIndex = 25
                        Case 51

                            GetTaxIndex = 26
                        Case 5101
                            GetTaxIndex = 26
                        Case 5102
                            GetTaxIndex = 27
                        Case 5103
                            GetTaxIndex = 28

                        Case 61

                            GetTaxIndex = 29
                        Case 6101
                            GetTaxIndex = 29
                        Case 6102
                            GetTaxIndex = 30
                        Case 6103
                            GetTaxIndex = 31

                        Case 71

                            GetTaxIndex = 32
                        Case 7101
                            GetTaxIndex = 32
                        Case 7102
                            GetTaxIndex = 33
                        Case 7103
                            GetTaxIndex = 34

                        Case 81
                            GetTaxIndex = 35
                        Case 90
                            GetTaxIndex = 36
                        Case 99
                            GetTaxIndex = 37
                        Case 98
                            GetTaxIndex = 38
                        Case 97
                            GetTaxIndex = 39
                        Case 91
                            GetTaxIndex = 40
                    End Select
                Else
                    ' Without KazeiKubunUser the list has 23 entries: 00 to 03, the 110x rates,
                    ' 31, the 51, 61 and 71 rates, and 81 to 91. Codes 111 to 1163 have no case
                    ' here and give 0.
                    TCode = TaxCode
                    Select Case TCode
                        Case 0
                            GetTaxIndex = 0
                        Case 1
                            GetTaxIndex = 1
                        Case 2
                            GetTaxIndex = 2
                        Case 3
                            GetTaxIndex = 3
                        Case 11
                            GetTaxIndex = 4
                        Case 1101
                            GetTaxIndex = 4
                        Case 1102
                            GetTaxIndex = 5
                        Case 1103
                            GetTaxIndex = 6
                        Case 31
                            GetTaxIndex = 7
                        Case 51
                            GetTaxIndex = 8
                        Case 5101
                            GetTaxIndex = 8
                        Case 5102
                            GetTaxIndex = 9
                        Case 5103
                            GetTaxIndex = 10

                        Case 61

                            GetTaxIndex = 11
                        Case 6101
                            GetTaxIndex = 11
                        Case 6102
                            GetTaxIndex = 12
                        Case 6103
                            GetTaxIndex = 13

                        Case 71

                            GetTaxIndex = 14
                        Case 7101
                            GetTaxIndex = 14
                        Case 7102
                            GetTaxIndex = 15
                        Case 7103
                            GetTaxIndex = 16

                        Case 81
                            GetTaxIndex = 17
                        Case 90
                            GetTaxIndex = 18
                        Case 99
                            GetTaxIndex = 19
                        Case 98
                            GetTaxIndex = 20
                        Case 97
                            GetTaxIndex = 21
                        Case 91
                            GetTaxIndex = 22
                    End Select
                End If
            Case 2
                ' Mode 2 follows SetKaniKazei. 00 is at 0, the 1111 to 1163 rates at 1 to 18, 31
                ' at 19 and 05 at 20. The group codes 51, 61 and 71 are at 21 to 23, and 81 to 91
                ' at 24 to 29. Rate codes such as 5101 have no case here and give 0.
                Select Case TaxCode
                    Case 0
                        GetTaxIndex = 0

                    Case 111
                        GetTaxIndex = 1

                    Case 1111
                        GetTaxIndex = 1
                    Case 1112
                        GetTaxIndex = 2
                    Case 1113
                        GetTaxIndex = 3

                    Case 112
                        GetTaxIndex = 4

                    Case 1121
                        GetTaxIndex = 4
                    Case 1122
                        GetTaxIndex = 5
                    Case 1123
                        GetTaxIndex = 6

                    Case 113
                        GetTaxIndex = 7

                    Case 1131
                        GetTaxIndex = 7
                    Case 1132
                        GetTaxIndex = 8
                    Case 1133
                        GetTaxIndex = 9

                    Case 114
                        GetTaxIndex = 10

                    Case 1141
                        GetTaxIndex = 10
                    Case 1142
                        GetTaxIndex = 11
                    Case 1143
                        GetTaxIndex = 12

                    Case 115
                        GetTaxIndex = 13

                    Case 1151
                        GetTaxIndex = 13
                    Case 1152
                        GetTaxIndex = 14
                    Case 1153
                        GetTaxIndex = 15

                    Case 116
                        GetTaxIndex = 16

                    Case 1161
                        GetTaxIndex = 16
                    Case 1162
                        GetTaxIndex = 17
                    Case 1163
                        GetTaxIndex = 18

                    Case 31
                        GetTaxIndex = 19
                    ' Code 5 appears only in this mode, matching the 05 entry that only
                    ' SetKaniKazei adds.
                    Case 5
                        GetTaxIndex = 20
                    Case 51

                        GetTaxIndex = 21
                    Case 61

                        GetTaxIndex = 22
                    Case 71

                        GetTaxIndex = 23
                    Case 81
                        GetTaxIndex = 24
                    Case 90
                        GetTaxIndex = 25
                    Case 99
                        GetTaxIndex = 26
                    Case 98
                        GetTaxIndex = 27
                    Case 97
                        GetTaxIndex = 28
                    Case 91
                        GetTaxIndex = 29
                End Select
        End Select

    End Function

    '課税コードを取得
    Public Function GetTaxCode(ByRef TaxStr As String) As Integer

        ' Turns a combo entry back into its numeric code. Text that matches none of the branches
        ' gives 0, because BackCode starts at 0.
        Dim BackCode As Integer

        Dim TaxCode As String

        ' Trim drops only the outer spaces. Padding between the code and the colon stays, so most
        ' two-digit codes are tested in both a one-space and a two-space form.
        TaxCode = Trim(TaxStr)

        ' The two-space form comes from the KazeiKubunUser list in SetHonsokuKazei, and the
        ' one-space form from the other lists. Both give the same code.
        If TaxCode = "00  :未使用" Then

        ElseIf TaxCode = "00 :未使用" Then

            BackCode = 0

        ElseIf TaxCode = "01  :課税支出に係る特定収入" Then
            BackCode = 1

        ElseIf TaxCode = "01 :課税支出に係る特定収入" Then

            BackCode = 1

        ElseIf TaxCode = "02  :使途不特定の特定収入" Then
            BackCode = 2

        ElseIf TaxCode = "02 :使途不特定の特定収入" Then

            BackCode = 2

        ElseIf TaxCode = "03  :特定収入以外の収入" Then
            BackCode = 3

        ElseIf TaxCode = "03 :特定収入以外の収入" Then

            BackCode = 3
        ElseIf TaxCode = "05  :不課税" Then
            BackCode = 5

        ElseIf TaxCode = "05 :不課税" Then

            BackCode = 5
        ElseIf TaxCode = "11  :課税収入" Then
            BackCode = 11

        ElseIf TaxCode = "11 :課税収入" Then

            BackCode = 11
        ElseIf TaxCode = "111 :課税収入（１種事業）" Or TaxCode = "  111:課税収入（１種事業）" Then

            BackCode = 111

        ElseIf TaxCode = "112 :課税収入（２種事業）" Or TaxCode = "  112:課税収入（２種事業）" Then

            BackCode = 112

        ElseIf TaxCode = "113 :課税収入（３種事業）" Or TaxCode = "  113:課税収入（３種事業）" Then

            BackCode = 113

        ElseIf TaxCode = "114 :課税収入（４種事業）" Or TaxCode = "  114:課税収入（４種事業）" Then

            BackCode = 114

        ElseIf TaxCode = "115 :課税収入（５種事業）" Or TaxCode = "  115:課税収入（５種事業）" Then

            BackCode = 115

        ElseIf TaxCode = "116 :課税収入（６種事業）" Or TaxCode = "  116:課税収入（６種事業）" Then

            BackCode = 116

        ElseIf TaxCode = "31  :非課税収入" Then
            BackCode = 31

        ElseIf TaxCode = "31 :非課税収入" Then

            BackCode = 31
        ElseIf TaxCode = "51  :課税売上に係る課税支出" Then
            BackCode = 51

        ElseIf TaxCode = "51 :課税売上に係る課税支出" Then

            BackCode = 51
        ElseIf TaxCode = "5101:課税売上に係る課税支出（８％）" Then

            BackCode = 5101
        ElseIf TaxCode = "5102:課税売上に係る課税支出（１０％）" Then

            BackCode = 5102
        ElseIf TaxCode = "5103:課税売上に係る課税支出（軽減８％）" Then

            BackCode = 5103
        ElseIf TaxCode = "61  :非課税売上に係る課税支出" Then
            BackCode = 61

        ElseIf TaxCode = "61 :非課税売上に係る課税支出" Then

            BackCode = 61
        ElseIf TaxCode = "6101:非課税売上に係る課税支出（８％）" Then

            BackCode = 6101
        ElseIf TaxCode = "6102:非課税売上に係る課税支出（１０％）" Then

            BackCode = 6102
        ElseIf TaxCode = "6103:非課税売上に係る課税支出（軽減８％）" Then

            BackCode = 6103
        ElseIf TaxCode = "71  :共通課税支出" Then
            BackCode = 71

        ElseIf TaxCode = "71 :共通課税支出" Then

            BackCode = 71
        ElseIf TaxCode = "7101:共通課税支出（８％）" Then

            BackCode = 7101
        ElseIf TaxCode = "7102:共通課税支出（１０％）" Then

            BackCode = 7102
        ElseIf TaxCode = "7103:共通課税支出（軽減８％）" Then

            BackCode = 7103
        ElseIf TaxCode = "81  :課税支出外" Then
            BackCode = 81

        ElseIf TaxCode = "81 :課税支出外" Then

            BackCode = 81
        ElseIf TaxCode = "90  :課税区分が未確定取引" Then
            BackCode = 90

        ElseIf TaxCode = "90 :課税区分が未確定取引" Then

            BackCode = 90
        ElseIf TaxCode = "99 :内部取引(サービス区分間)" Or TaxCode = "99  :内部取引(サービス区分間)" Then

            BackCode = 99
        ElseIf TaxCode = "98  :内部取引(拠点区分間)" Then
            BackCode = 98

        ElseIf TaxCode = "98 :内部取引(拠点区分間)" Then

            BackCode = 98
        ElseIf TaxCode = "97  :内部取引(事業区分間)" Then
            BackCode = 97

        ElseIf TaxCode = "97 :内部取引(事業区分間)" Then

            BackCode = 97
        ElseIf TaxCode = "91  :内部取引" Then
            BackCode = 91

        ElseIf TaxCode = "91 :内部取引" Then

            BackCode = 91
        ElseIf TaxCode = "1101:課税収入(８％)" Then
            BackCode = 1101
        ElseIf TaxCode = "1102:課税収入(１０％)" Then
            BackCode = 1102
        ElseIf TaxCode = "1103:課税収入(軽減８％)" Then
            BackCode = 1103
        ElseIf TaxCode = "1111:課税収入(１種-８％)" Then
            BackCode = 1111
        ElseIf TaxCode = "1112:課税収入(１種-１０％)" Then
            BackCode = 1112
        ElseIf TaxCode = "1113:課税収入(１種-軽減８％)" Then
            BackCode = 1113
        ElseIf TaxCode = "1121:課税収入(２種-８％)" Then
            BackCode = 1121
        ElseIf TaxCode = "1122:課税収入(２種-１０％)" Then
            BackCode = 1122
        ElseIf TaxCode = "1123:課税収入(２種-軽減８％)" Then
            BackCode = 1123
        ElseIf TaxCode = "1131:課税収入(３種-８％)" Then
            BackCode = 1131
        ElseIf TaxCode = "1132:課税収入(３種-１０％)" Then
            BackCode = 1132
        ElseIf TaxCode = "1133:課税収入(３種-軽減８％)" Then
            BackCode = 1133
        ElseIf TaxCode = "1141:課税収入(４種-８％)" Then
            BackCode = 1141
        ElseIf TaxCode = "1142:課税収入(４種-１０％)" Then
            BackCode = 1142
        ElseIf TaxCode = "1143:課税収入(４種-軽減８％)" Then
            BackCode = 1143
        ElseIf TaxCode = "1151:課税収入(５種-８％)" Then
            BackCode = 1151
        ElseIf TaxCode = "1152:課税収入(５種-１０％)" Then
            BackCode = 1152
        ElseIf TaxCode = "1153:課税収入(５種-軽減８％)" Then
            BackCode = 1153
        ElseIf TaxCode = "1161:課税収入(６種-８％)" Then
            BackCode = 1161
        ElseIf TaxCode = "1162:課税収入(６種-１０％)" Then
            BackCode = 1162
        ElseIf TaxCode = "1163:課税収入(６種-軽減８％)" Then
            BackCode = 1163
        End If

        ' Unmatched text, such as a blank combo, returns 0, the same value as the 00 entry, so the
        ' result alone cannot tell the two apart.
        GetTaxCode = BackCode

    End Function

    '親科目の設定
    Public Sub SetParentKamoku()
        ' Rebuilds the 親レコード flag for the current BusinessType in three passes. First it clears
        ' the flag. Then it marks every code named as a roll-up target. Finally it walks each leaf
        ' account up its chain and marks every ancestor.
        Dim RS1 As ADODB.Recordset
        Dim RS2 As ADODB.Recordset
        Dim SQL As StringBuilder
        Dim OtherKCode As Integer
        Dim OtherKNo As Integer
        Dim KotString As Integer

        SQL = New StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  M_科目.親レコード")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_科目")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  M_科目.事業区分=" & BusinessType.ToString)

        ' Jet accepts True as a literal for the Yes/No column 使用.
        SQL.AppendLine("  AND M_科目.使用=True")

        RS2 = New ADODB.Recordset
        ' Only in-use accounts are cleared; unused accounts keep whatever flag they had.
        RS2.Open(SQL.ToString, DB, 2, 2)

        Try
            Do While RS2.EOF = False
                ' Each row is written back as it is passed. Cursor and lock type 2 are ADO's
                ' dynamic cursor and pessimistic locking, which let rows be updated in place.
                RS2.Fields("親レコード").Value = False
                RS2.Update()
                RS2.MoveNext()
            Loop
        Finally
            RS2.Close()
        End Try

        SQL = New StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_科目")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  事業区分=" & BusinessType.ToString)

        RS1 = New ADODB.Recordset
        ' A client-side cursor lets Filter use the 固定コード index made by Optimize. RS1 includes
        ' unused accounts, so an unused target can still be marked.
        RS1.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ' RS1 is filtered once per code through the second and third passes. Each Filter replaces
        ' the previous one, so EOF always refers to the code just set.
        RS1.Open(SQL.ToString, DB, 2, 2)
        RS1.Fields("固定コード").Properties("Optimize").Value = True

        SQL = New StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  M_科目.集計先コード,")
        SQL.AppendLine("  M_科目.収支集計先コード,")
        SQL.AppendLine("  M_科目.事業集計先コード")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_科目")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  (M_科目.事業区分 = " & BusinessType & ")")
        SQL.AppendLine("AND")
        SQL.AppendLine("  (M_科目.使用 = True)")
        ' GROUP BY reduces the scan to distinct target triples, so each combination is visited
        ' once.
        SQL.AppendLine("GROUP BY")
        SQL.AppendLine("  M_科目.集計先コード,")
        SQL.AppendLine("  M_科目.収支集計先コード,")
        SQL.AppendLine("  M_科目.事業集計先コード;")

        RS2 = New ADODB.Recordset
        RS2.Open(SQL.ToString, DB, 0, 1)

        Try
            If RS2.EOF = False Then

                Do While RS2.EOF = False

                    ' A NULL target is skipped. A target of 0 is filtered like any other code and
                    ' marks a row only if one has 固定コード 0.
                    If IsDBNull(RS2.Fields("集計先コード").Value) = False Then

                        ' A filter on a code that is not present leaves RS1 at EOF, and the mark
                        ' is skipped.
                        RS1.Filter = "固定コード = " & RS2.Fields("集計先コード").Value

                        ' EOF here means no account of this business type has the target code.
                        If RS1.EOF = False Then
                            RS1.Fields("親レコード").Value = True
                            RS1.Update()
                        End If

                    End If

                    ' 収支集計先コード is marked here although GetTotalCode never follows it, so the third
                    ' pass does not climb above an account reached only through this column.
                    If IsDBNull(RS2.Fields("収支集計先コード").Value) = False Then

                        RS1.Filter = "固定コード = " & RS2.Fields("収支集計先コード").Value

                        If RS1.EOF = False Then
                            RS1.Fields("親レコード").Value = True
                            RS1.Update()
                        End If

                    End If

                    If IsDBNull(RS2.Fields("事業集計先コード").Value) = False Then

                        RS1.Filter = "固定コード = " & RS2.Fields("事業集計先コード").Value

                        If RS1.EOF = False Then
                            RS1.Fields("親レコード").Value = True
                            RS1.Update()
                        End If

                    End If

                    RS2.MoveNext()

                Loop

            End If
        Finally
            RS2.Close()
        End Try

        SQL = New StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_科目")
        SQL.AppendLine("WHERE")
        ' Only codes below 300000 that are in use and not yet marked are walked as leaves.
        SQL.AppendLine("  M_科目.固定コード < " & 300000)

        SQL.AppendLine("  AND M_科目.使用 = True")

        SQL.AppendLine("  AND M_科目.親レコード = False")

        SQL.AppendLine("  AND M_科目.事業区分 = " & BusinessType.ToString)

        SQL.AppendLine("ORDER BY")
        ' The walk order does not change the outcome, because marking an account twice leaves it
        ' marked.
        SQL.AppendLine("  M_科目.固定コード;")

        RS2 = New ADODB.Recordset
        RS2.Open(SQL.ToString, DB, 0, 1)

        Try
            Do While RS2.EOF = False
                ' The key is converted once with CInt; the rest of the walk handles codes as
                ' Integer.
                OtherKCode = CInt(RS2.Fields("固定コード").Value)
                ' Each GetTotalCode step in this walk can set TempFlag; see GetTotalCode.
                OtherKNo = GetTotalCode(OtherKCode, BusinessType)

                Try
                    ' The first target of each leaf is marked before the loop climbs further.
                    RS1.Filter = "固定コード=" & CStr(OtherKNo)
                    If Not RS1.EOF Then
                        RS1.Fields("親レコード").Value = True
                        RS1.Update()
                        ' Each step asks GetTotalCode for the next target, and the loop stops at
                        ' 0. For example, leaf 1010 with the chain 1000, 100 and then 0 marks 1000
                        ' and 100. For an account with two different targets, only the 事業 target
                        ' is followed; its plain target was already marked in the second pass.
                        Do Until OtherKNo = 0
                            KotString = OtherKNo
                            OtherKNo = GetTotalCode(OtherKNo, BusinessType)
                            ' An account whose target is itself would repeat forever, so the walk
                            ' warns and stops here.
                            If OtherKNo = KotString Then
                                MsgBox("固定コードと集計先コードが同じです 固定コード:" & KotString, MsgBoxStyle.Exclamation)
                                Exit Do
                            End If
                            RS1.Filter = "固定コード=" & CStr(OtherKNo)
                            If Not RS1.EOF Then
                                RS1.Fields("親レコード").Value = True
                                RS1.Update()
                            End If
                        Loop
                    End If
                Catch ex As Exception
                    ' A failure on one chain is written to the console, and the loop goes on with
                    ' the next account.
                    Console.Write(ex.Message)
                End Try

                RS2.MoveNext()
            Loop

        Finally
            ' RS1 is closed here so it stays open through both later passes.
            RS1.Close()
            RS2.Close()
        End Try

    End Sub

    '和暦/洋暦の設定
    Public Function DateFormat(ByRef AD_Date As Object) As String

        ' With AppDateDisp 0, the date is shown as Gregorian year, month and day with no zero
        ' padding; every other value returns "".
        Dim BackDate As String

        BackDate = ""

        If AppDateDisp = 0 Then
            BackDate = VB6.Format(AD_Date, "yyyy年M月d日")
        Else
            If AppDateDisp = 1 Then
            End If
        End If

        DateFormat = BackDate

    End Function

    '施設名を取得
    'フッタ－に表示
    Public Function GetShisetuName() As String

        ' Reads ShisetuName from the CoData section of Zaimu.INI; returns "" when it is missing.
        Dim GetData As String
        Dim ClassName As String
        Dim EntryName As String

        Dim RtnCode As Integer

        GetData = ""

        ClassName = "CoData"
        EntryName = "ShisetuName"
        ' The path is built from Data_Folder, so this reads the right file only after Main has
        ' settled the data folder. RtnCode is not checked.
        RtnCode = GetiniFile(ClassName, EntryName, _
                             Data_Folder & "\Zaimu.INI", GetData)

        GetShisetuName = GetData

    End Function

    '帳簿名を取得
    '帳簿のデフォルト設定
    Public Function GetKeiriName() As String
        ' Returns 区分名 of the current BusinessType in M_施設経理区分, or "" when there is no row.
        Dim RS As ADODB.Recordset
        Dim SQL As StringBuilder

        GetKeiriName = ""

        SQL = New StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_施設経理区分")
        SQL.AppendLine("WHERE")
        ' Code in M_施設経理区分 holds the same numbers as BusinessType.
        SQL.AppendLine("  Code = " & BusinessType.ToString)

        RS = New ADODB.Recordset
        RS.Open(SQL.ToString, DB, 0, 1)

        Try
            If RS.EOF = False Then
                GetKeiriName = RS.Fields("区分名").Value
            End If
        Finally
            RS.Close()
        End Try

    End Function

    '帳簿名を取得
    '帳簿のデフォルト設定
    Public Function GetKeiriName(ByVal KeiriID As Integer) As String
        ' Same lookup for an explicit KeiriID.
        Dim RS As ADODB.Recordset
        Dim SQL As StringBuilder

        GetKeiriName = ""

        SQL = New StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_施設経理区分")
        SQL.AppendLine("WHERE")
        ' Overload resolution picks this version whenever an argument is given, so a caller can
        ' name a business type other than the current one.
        SQL.AppendLine("  Code = " & KeiriID.ToString)

        RS = New ADODB.Recordset
        RS.Open(SQL.ToString, DB, 0, 1)

        Try
            If RS.EOF = False Then
                GetKeiriName = RS.Fields("区分名").Value
            End If
        Finally
            RS.Close()
        End Try

    End Function

    '帳簿名を取得
    '帳簿のデフォルト設定
    Public Function GetKeiriNameShort(ByVal KeiriID As Integer) As String
        ' Returns 印刷タイトル instead of 区分名, or "" when there is no row.
        Dim RS As ADODB.Recordset
        Dim SQL As StringBuilder

        GetKeiriNameShort = ""

        SQL = New StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_施設経理区分")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  Code = " & KeiriID.ToString)

        RS = New ADODB.Recordset
        RS.Open(SQL.ToString, DB, 0, 1)

        Try
            If RS.EOF = False Then
                ' 印刷タイトル is a separate column from 区分名, so this text can differ from what
                ' GetKeiriName returns for the same ID.
                GetKeiriNameShort = RS.Fields("印刷タイトル").Value
            End If
        Finally
            RS.Close()
        End Try

    End Function

    '就労科目使用をチェック
    Public Function GetKeiriSyuurouFlag() As Boolean
        Dim RS As ADODB.Recordset
        Dim SQL As StringBuilder

        ' NULL becomes 0 in the query, and only the value 1 gives True.
        GetKeiriSyuurouFlag = False

        SQL = New StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  IIf(IsNull(就労科目使用),0,就労科目使用) AS 就労科目使用")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_施設経理区分")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  Code = " & BusinessType.ToString)

        RS = New ADODB.Recordset
        RS.Open(SQL.ToString, DB, 0, 1)

        Try
            If RS.EOF = False Then
                If CInt(RS.Fields("就労科目使用").Value) = 1 Then
                    GetKeiriSyuurouFlag = True
                ElseIf CInt(RS.Fields("就労科目使用").Value) = 0 Then
                    GetKeiriSyuurouFlag = False
                End If
            End If
        Finally
            RS.Close()
        End Try

    End Function

    '（）の表示調整
    Public Function DispPrice(ByVal TargetStr As Object) As String

        ' Text without "(" gets a trailing space: "1,000" becomes "1,000 " while "(1,000)" is
        ' unchanged, so both have one character after the last digit. NULL is shown as "0 ".
        Dim Price As String

        Price = IIf(IsDBNull(TargetStr), 0, TargetStr)

        ' The binary compare keeps a full-width （ from counting as "(", so only the half-width
        ' form suppresses the space.
        If InStr(Price, "(", CompareMethod.Binary) = 0 Then
            Price = Price & " "
        End If

        DispPrice = Price

    End Function

    '  (xxxxx)コードの取り出し

    Public Function DelKakko(ByRef TargetStr As String) As String
        ' Returns the text between the first "(" and the next ")", trimmed and followed by a
        ' space, so "Cash (1010)" gives "1010 ". Text with no parentheses comes back trimmed with
        ' the space added.
        Dim TargetPos As Short
        Dim Moji As String

        Moji = Trim(IIf(IsDBNull(TargetStr), 0, TargetStr))
        TargetPos = InStr(Moji, "(", CompareMethod.Binary)
        If TargetPos <> 0 Then
            ' Right keeps everything after the first "(". In "Cash (1010)" the "(" is at position
            ' 6 of 11 characters, which leaves the five characters "1010)".
            Moji = Right(Moji, Len(Moji) - TargetPos)
        End If
        TargetPos = InStr(Moji, ")", CompareMethod.Binary)
        If TargetPos <> 0 Then
            ' Left then cuts before the first ")", at position 5 of "1010)", which leaves "1010".
            Moji = Left(Moji, TargetPos - 1)
        End If
        DelKakko = Trim(Moji) & " "
    End Function

    Private Sub CreateQueryKingaku(ByRef Z_Update As ADODB.Command, ByRef Z_Insert As ADODB.Command)
    End Sub

    '指定されたデータの位置を検索する
    Public Function FindRecordPos(ByRef value As Object(,), ByVal searchData As Integer, ByVal nowPos As Integer) As Object
        Dim startIndex As Integer

        ' Returns Nothing when no column of row 0 holds searchData.
        FindRecordPos = Nothing

        ' The search wraps. It scans row 0 from the column after nowPos to the end, then from
        ' column 0 up to the column before nowPos. The column at nowPos itself is skipped, so
        ' repeated calls step through the matches: with matches at columns 2 and 5, nowPos 2 gives
        ' 5 and nowPos 5 gives 2.
        startIndex = nowPos
        If nowPos > value.GetLength(1) - 1 Then
            startIndex = 0
        End If
        For i As Integer = startIndex + 1 To value.GetLength(1) - 1
            ' value holds Objects, so under Option Strict Off this comparison is late bound.
            If value(0, i) = searchData Then
                FindRecordPos = i
                Exit Function
            End If
        Next

        For i As Integer = 0 To startIndex - 1
            If value(0, i) = searchData Then
                FindRecordPos = i
                Exit Function
            End If
        Next

    End Function

    '残高更新処理
    Public Sub SetZandaka(ByRef TargetYear As Integer, ByRef TargetMonth As Integer, ByVal JigyouKubun As Integer, Optional ByRef TargetProBar As ProgressBar = Nothing)

        ' Closes one month for JigyouKubun. Each account in M_科目 gets a new H_残高 row stamped with
        ' TargetYear and TargetMonth, and its running row in M_科目金額 absorbs the month's totals
        ' from Q_現在残高 and T_集計; T_集計 is then deleted for that business type. RS_Kamoku drives the
        ' loop, RS_Temp supplies the month, RS_T holds the running totals and RS_Zan takes the new
        ' history rows.
        Dim RS_Kamoku As Recordset
        Dim RS_Temp As Recordset
        Dim RS_T As Recordset
        Dim RS_Zan As Recordset

        Dim SQL As StringBuilder

        Dim TargetCount As Integer
        Dim NewID As Integer

        Dim ZandakaType As Integer

        ' KKari_T and KKashi_T hold this account's totals for the month from Q_現在残高. Both are set
        ' back to 0 at the start of each pass.
        Dim KKashi_T As Decimal '前月までの貸方
        Dim KKari_T As Decimal '前月までの借方

        ' One Decimal per tax column, named after its code. Each is set in both branches of the
        ' per-account If.
        Dim Kazei01 As Decimal
        Dim Kazei02 As Decimal
        Dim Kazei03 As Decimal
        Dim Kazei11 As Decimal
        Dim Kazei31 As Decimal
        Dim Kazei51 As Decimal
        Dim Kazei61 As Decimal
        Dim Kazei71 As Decimal
        Dim Kazei81 As Decimal
        Dim Kazei90 As Decimal
        Dim Kazei99 As Decimal
        Dim Kazei98 As Decimal
        Dim Kazei97 As Decimal
        Dim Kazei91 As Decimal
        Dim Kazei111 As Decimal
        Dim Kazei112 As Decimal
        Dim Kazei113 As Decimal
        Dim Kazei114 As Decimal
        Dim Kazei115 As Decimal
        Dim Kazei116 As Decimal
        Dim Kazei05 As Decimal
        Dim Kazei1101 As Decimal
        Dim Kazei1102 As Decimal
        Dim Kazei1103 As Decimal
        Dim Kazei1111 As Decimal
        Dim Kazei1112 As Decimal
        Dim Kazei1113 As Decimal
        Dim Kazei1121 As Decimal
        Dim Kazei1122 As Decimal
        Dim Kazei1123 As Decimal
        Dim Kazei1131 As Decimal
        Dim Kazei1132 As Decimal
        Dim Kazei1133 As Decimal
        Dim Kazei1141 As Decimal
        Dim Kazei1142 As Decimal
        Dim Kazei1143 As Decimal
        Dim Kazei1151 As Decimal
        Dim Kazei1152 As Decimal
        Dim Kazei1153 As Decimal
        Dim Kazei1161 As Decimal
        Dim Kazei1162 As Decimal
        Dim Kazei1163 As Decimal

        Dim Kazei5108 As Decimal
        Dim Kazei51010 As Decimal
        Dim Kazei51K8 As Decimal

        Dim Kazei6108 As Decimal
        Dim Kazei61010 As Decimal
        Dim Kazei61K8 As Decimal

        Dim Kazei7108 As Decimal
        Dim Kazei71010 As Decimal
        Dim Kazei71K8 As Decimal

        SQL = New StringBuilder

        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_科目")
        SQL.AppendLine("WHERE")
        ' Every account of the business type is read, in use or not, so each one gets an H_残高 row.
        SQL.AppendLine("  事業区分 = " & JigyouKubun.ToString)

        RS_Kamoku = New Recordset
        RS_Kamoku.Open(SQL.ToString(), DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

        SQL = New StringBuilder

        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_科目金額")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  事業区分 = " & JigyouKubun.ToString)

        RS_T = New Recordset
        ' Server-side cursor; RS_T is searched and updated in place for every account.
        RS_T.CursorLocation = 2
        RS_T.Open(SQL.ToString(), DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)

        SQL = New StringBuilder

        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  H_残高")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  事業区分=" & JigyouKubun.ToString)

        RS_Zan = New Recordset
        ' Opened only to append; the existing H_残高 rows of the business type are not read.
        RS_Zan.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)

        Set_H_ZandakaFields(RS_Zan)

        ' Moving to the end and back makes RecordCount available before it sizes the progress bar.
        ' An empty account list fails here, because MoveLast needs a record.
        RS_Kamoku.MoveLast()
        RS_Kamoku.MoveFirst()

        ' TargetProBar is optional; without one no progress is shown.
        If Not TargetProBar Is Nothing Then
            TargetProBar.Maximum = RS_Kamoku.RecordCount
            TargetProBar.Value = 0
        End If

        SQL = New StringBuilder

        SQL.AppendLine("SELECT")
        ' Q_現在残高 exposes both M_科目.固定コード and T_集計.固定コード, so those columns keep their table prefix.
        ' The search below uses the M_科目 one.
        SQL.AppendLine("  Q_現在残高.M_科目.固定コード,")
        SQL.AppendLine("  Q_現在残高.事業区分,")
        SQL.AppendLine("  Q_現在残高.Year,")
        SQL.AppendLine("  Q_現在残高.Month,")
        SQL.AppendLine("  Q_現在残高.借方計の合計,")
        SQL.AppendLine("  Q_現在残高.式借方合計,")
        SQL.AppendLine("  Q_現在残高.貸方計の合計,")
        SQL.AppendLine("  Q_現在残高.式貸方合計,")
        SQL.AppendLine("  Q_現在残高.処理区分,")
        SQL.AppendLine("  Q_現在残高.T_集計.固定コード,")
        SQL.AppendLine("  Q_現在残高.式現在残高,")
        SQL.AppendLine("  T_集計.未使用_00,")
        SQL.AppendLine("  T_集計.課税支出に係る特定収入_01,")
        SQL.AppendLine("  T_集計.使金不特定の特定収入_02,")
        SQL.AppendLine("  T_集計.特定収入以外の収入_03,")
        SQL.AppendLine("  T_集計.課税売上_11,")
        SQL.AppendLine("  T_集計.非課税売上_31,")
        SQL.AppendLine("  T_集計.課税売上に係る課税仕入_51,")
        SQL.AppendLine("  T_集計.非課税売上に係る課税仕入_61,")
        SQL.AppendLine("  T_集計.共通課税仕入_71,")
        SQL.AppendLine("  T_集計.課税支出外_81,")
        SQL.AppendLine("  T_集計.課税区分が未確定取引_90,")
        SQL.AppendLine("  T_集計.内部取引_99,")
        SQL.AppendLine("  T_集計.内部取引_98,")
        SQL.AppendLine("  T_集計.内部取引_97,")
        SQL.AppendLine("  T_集計.内部取引_91,")
        SQL.AppendLine("  T_集計.課税収入_111,")
        SQL.AppendLine("  T_集計.課税収入_112,")
        SQL.AppendLine("  T_集計.課税収入_113,")
        SQL.AppendLine("  T_集計.課税収入_114,")
        SQL.AppendLine("  T_集計.課税収入_115,")
        SQL.AppendLine("  T_集計.課税収入_116,")
        SQL.AppendLine("  T_集計.不課税_05,")
        SQL.AppendLine("  T_集計.課税収入_1101,")
        SQL.AppendLine("  T_集計.課税収入_1102,")
        SQL.AppendLine("  T_集計.課税収入_1103,")
        SQL.AppendLine("  T_集計.課税収入_1111,")
        SQL.AppendLine("  T_集計.課税収入_1112,")
        SQL.AppendLine("  T_集計.課税収入_1113,")
        SQL.AppendLine("  T_集計.課税収入_1121,")
        SQL.AppendLine("  T_集計.課税収入_1122,")
        SQL.AppendLine("  T_集計.課税収入_1123,")
        SQL.AppendLine("  T_集計.課税収入_1131,")
        SQL.AppendLine("  T_集計.課税収入_1132,")
        SQL.AppendLine("  T_集計.課税収入_1133,")
        SQL.AppendLine("  T_集計.課税収入_1141,")
        SQL.AppendLine("  T_集計.課税収入_1142,")
        SQL.AppendLine("  T_集計.課税収入_1143,")
        SQL.AppendLine("  T_集計.課税収入_1151,")
        SQL.AppendLine("  T_集計.課税収入_1152,")
        SQL.AppendLine("  T_集計.課税収入_1153,")
        SQL.AppendLine("  T_集計.課税収入_1161,")
        SQL.AppendLine("  T_集計.課税収入_1162,")
        SQL.AppendLine("  T_集計.課税収入_1163,")
        SQL.AppendLine("  T_集計.課税売上に係る課税仕入_51_8,")
        SQL.AppendLine("  T_集計.課税売上に係る課税仕入_51_10,")
        SQL.AppendLine("  T_集計.課税売上に係る課税仕入_51_K8,")
        SQL.AppendLine("  T_集計.非課税売上に係る課税仕入_61_8,")
        SQL.AppendLine("  T_集計.非課税売上に係る課税仕入_61_10,")
        SQL.AppendLine("  T_集計.非課税売上に係る課税仕入_61_K8,")
        SQL.AppendLine("  T_集計.共通課税仕入_71_8,")
        SQL.AppendLine("  T_集計.共通課税仕入_71_10,")
        SQL.AppendLine("  T_集計.共通課税仕入_71_K8")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  Q_現在残高")
        ' The LEFT JOIN keeps accounts that have no T_集計 row for this business type. Their tax
        ' columns come back NULL and are counted as 0 below.
        SQL.AppendLine("  LEFT JOIN T_集計 ON Q_現在残高.T_集計.固定コード = T_集計.固定コード AND Q_現在残高.事業区分 = T_集計.事業区分")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  Q_現在残高.事業区分=" & JigyouKubun.ToString)

        RS_Temp = New Recordset

        ' A client-side cursor is needed for the Optimize property below. That property builds a
        ' local index on 固定コード so each per-account search does not scan the whole result.
        RS_Temp.CursorLocation = 3

        RS_Temp.Open(SQL.ToString(), DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
        RS_Temp.Fields("M_科目.固定コード").Properties("Optimize").Value = True

        '現在のＩＤの最終番号を取り出す
        NewID = GetMaxID("H_残高", "ID")

        Try

            Do While RS_Kamoku.EOF = False

                Try

                    '各計算項目の初期化
                    KKari_T = 0
                    KKashi_T = 0

                    ' 処理区分 gives the sign of the balance movement. Any other value leaves
                    ' ZandakaType as it was for the previous account (0 before the first one).
                    If RS_Kamoku.Fields("処理区分").Value = -1 Then
                        ZandakaType = -1
                    ElseIf RS_Kamoku.Fields("処理区分").Value = 1 Then
                        ZandakaType = 1
                    End If

                    ' AddNew starts the H_残高 row before the lookups, and the Update at the end of
                    ' the pass saves it; an error in between goes to the Catch. TargetCount is a
                    ' local Integer that starts at 0, so the first row's ID is NewID itself and
                    ' each later row takes one more.
                    RS_Zan.AddNew()

                    ' IDs are the highest ID in the whole H_残高 table, across all business types,
                    ' plus a running count. For example, a highest ID of 120 gives the new rows
                    ' 121, 122 and so on.
                    RS_Zan.Fields("ID").Value = NewID + TargetCount

                    RS_Zan.Fields("固定コード").Value = RS_Kamoku.Fields("固定コード").Value
                    RS_Zan.Fields("科目名").Value = RS_Kamoku.Fields("科目名").Value
                    RS_Zan.Fields("事業区分").Value = JigyouKubun
                    RS_Zan.Fields("Year").Value = TargetYear
                    RS_Zan.Fields("Month").Value = TargetMonth

                    ' EOF after the search means Q_現在残高 has no row for this account, and the Else
                    ' branch writes zeros.
                    RS_Temp = ADOFindFirst(RS_Temp, "M_科目.固定コード = " & RS_Kamoku.Fields("固定コード").Value.ToString)

                    If RS_Temp.EOF = False Then
                        '当月借方合計
                        KKari_T = If(IsDBNull(RS_Temp.Fields("借方計の合計").Value), 0, RS_Temp.Fields("借方計の合計").Value)

                        '当月貸方合計
                        KKashi_T = If(IsDBNull(RS_Temp.Fields("貸方計の合計").Value), 0, RS_Temp.Fields("貸方計の合計").Value)

                        RS_Zan.Fields("月借方合計").Value = KKari_T
                        RS_Zan.Fields("月貸方合計").Value = KKashi_T

                        ' When M_科目金額 has no row yet for the account, the Else below adds one.
                        RS_T = ADOFindFirst(RS_T, "固定コード = " & RS_Kamoku.Fields("固定コード").Value.ToString)

                        If RS_T.EOF = False Then

                            ' The order of these steps matters. 累計 already includes this month
                            ' here, but 残高 is read before RS_T is advanced below, so H_残高 gets the
                            ' month's opening balance. Doing the RS_T update first would store the
                            ' closing balance instead.
                            RS_Zan.Fields("借方累計").Value = If(IsDBNull(RS_T.Fields("借方累計").Value), 0, RS_T.Fields("借方累計").Value) + KKari_T

                            RS_Zan.Fields("貸方累計").Value = If(IsDBNull(RS_T.Fields("貸方累計").Value), 0, RS_T.Fields("貸方累計").Value) + KKashi_T

                            RS_Zan.Fields("残高").Value = If(IsDBNull(RS_T.Fields("残高").Value), 0, RS_T.Fields("残高").Value)

                        Else

                            ' A new M_科目金額 row starts with NULL amounts, which the NULL checks
                            ' below count as 0. In this case the H_残高 row gets no 累計 or 残高 values.
                            RS_T.AddNew()
                            RS_T.Fields("固定コード").Value = RS_Kamoku.Fields("固定コード").Value
                            RS_T.Fields("事業区分").Value = JigyouKubun

                        End If

                        ' 残高 moves by (debit − credit) × ZandakaType. With 処理区分 1, a debit of
                        ' 5,000 and a credit of 2,000 add 3,000; with −1 the same entries subtract
                        ' 3,000.
                        RS_T.Fields("残高").Value = If(IsDBNull(RS_T.Fields("残高").Value), 0, RS_T.Fields("残高").Value) + _
                                                    KKari_T * ZandakaType - _
                                                    KKashi_T * ZandakaType

                        ' 借方計 and 貸方計 are overwritten with this month only, while the 累計 fields
                        ' keep adding up.
                        RS_T.Fields("借方計").Value = KKari_T
                        RS_T.Fields("貸方計").Value = KKashi_T
                        ' These start from the same stored 累計 that the H_残高 row used above, so
                        ' after this pass M_科目金額 and the new H_残高 row hold equal 累計 values.
                        RS_T.Fields("借方累計").Value = If(IsDBNull(RS_T.Fields("借方累計").Value), 0, RS_T.Fields("借方累計").Value) + KKari_T
                        RS_T.Fields("貸方累計").Value = If(IsDBNull(RS_T.Fields("貸方累計").Value), 0, RS_T.Fields("貸方累計").Value) + KKashi_T

                        ' Each tax column is this month's T_集計 amount plus the running total
                        ' already in M_科目金額. The sum is written both back to M_科目金額 and to the new
                        ' H_残高 row. NULL on either side counts as 0.
                        Kazei01 = If(IsDBNull(RS_Temp.Fields("課税支出に係る特定収入_01").Value), 0, CDec(RS_Temp.Fields("課税支出に係る特定収入_01").Value)) + _
                            If(IsDBNull(RS_T.Fields("課税支出に係る特定収入_01").Value), 0, CDec(RS_T.Fields("課税支出に係る特定収入_01").Value))

                        Kazei02 = If(IsDBNull(RS_Temp.Fields("使金不特定の特定収入_02").Value), 0, CDec(RS_Temp.Fields("使金不特定の特定収入_02").Value)) + _
                            If(IsDBNull(RS_T.Fields("使金不特定の特定収入_02").Value), 0, CDec(RS_T.Fields("使金不特定の特定収入_02").Value))

                        Kazei03 = If(IsDBNull(RS_Temp.Fields("特定収入以外の収入_03").Value), 0, CDec(RS_Temp.Fields("特定収入以外の収入_03").Value)) + _
                            If(IsDBNull(RS_T.Fields("特定収入以外の収入_03").Value), 0, CDec(RS_T.Fields("特定収入以外の収入_03").Value))

                        Kazei11 = If(IsDBNull(RS_Temp.Fields("課税売上_11").Value), 0, CDec(RS_Temp.Fields("課税売上_11").Value)) + _
                            If(IsDBNull(RS_T.Fields("課税売上_11").Value), 0, CDec(RS_T.Fields("課税売上_11").Value))

                        Kazei31 = If(IsDBNull(RS_Temp.Fields("非課税売上_31").Value), 0, CDec(RS_Temp.Fields("非課税売上_31").Value)) + _
                            If(IsDBNull(RS_T.Fields("非課税売上_31").Value), 0, CDec(RS_T.Fields("非課税売上_31").Value))

                        Kazei51 = If(IsDBNull(RS_Temp.Fields("課税売上に係る課税仕入_51").Value), 0, CDec(RS_Temp.Fields("課税売上に係る課税仕入_51").Value)) + _
                            If(IsDBNull(RS_T.Fields("課税売上に係る課税仕入_51").Value), 0, CDec(RS_T.Fields("課税売上に係る課税仕入_51").Value))

                        Kazei61 = If(IsDBNull(RS_Temp.Fields("非課税売上に係る課税仕入_61").Value), 0, CDec(RS_Temp.Fields("非課税売上に係る課税仕入_61").Value)) + _
                            If(IsDBNull(RS_T.Fields("非課税売上に係る課税仕入_61").Value), 0, CDec(RS_T.Fields("非課税売上に係る課税仕入_61").Value))

                        Kazei71 = If(IsDBNull(RS_Temp.Fields("共通課税仕入_71").Value), 0, CDec(RS_Temp.Fields("共通課税仕入_71").Value)) + _
                            If(IsDBNull(RS_T.Fields("共通課税仕入_71").Value), 0, CDec(RS_T.Fields("共通課税仕入_71").Value))

                        Kazei81 = If(IsDBNull(RS_Temp.Fields("課税支出外_81").Value), 0, CDec(RS_Temp.Fields("課税支出外_81").Value)) + _
                            If(IsDBNull(RS_T.Fields("課税支出外_81").Value), 0, CDec(RS_T.Fields("課税支出外_81").Value))

                        Kazei90 = If(IsDBNull(RS_Temp.Fields("課税区分が未確定取引_90").Value), 0, CDec(RS_Temp.Fields("課税区分が未確定取引_90").Value)) + _
                            If(IsDBNull(RS_T.Fields("課税区分が未確定取引_90").Value), 0, CDec(RS_T.Fields("課税区分が未確定取引_90").Value))

                        Kazei99 = If(IsDBNull(RS_Temp.Fields("内部取引_99").Value), 0, CDec(RS_Temp.Fields("内部取引_99").Value)) + _
                            If(IsDBNull(RS_T.Fields("内部取引_99").Value), 0, CDec(RS_T.Fields("内部取引_99").Value))

                        Kazei98 = If(IsDBNull(RS_Temp.Fields("内部取引_98").Value), 0, CDec(RS_Temp.Fields("内部取引_98").Value)) + _
                            If(IsDBNull(RS_T.Fields("内部取引_98").Value), 0, CDec(RS_T.Fields("内部取引_98").Value))

                        Kazei97 = If(IsDBNull(RS_Temp.Fields("内部取引_97").Value), 0, CDec(RS_Temp.Fields("内部取引_97").Value)) + _
                            If(IsDBNull(RS_T.Fields("内部取引_97").Value), 0, CDec(RS_T.Fields("内部取引_97").Value))

                        Kazei91 = If(IsDBNull(RS_Temp.Fields("内部取引_91").Value), 0, CDec(RS_Temp.Fields("内部取引_91").Value)) + _
                            If(IsDBNull(RS_T.Fields("内部取引_91").Value), 0, CDec(RS_T.Fields("内部取引_91").Value))

                        Kazei111 = If(IsDBNull(RS_Temp.Fields("課税収入_111").Value), 0, CDec(RS_Temp.Fields("課税収入_111").Value)) + _
                                            If(IsDBNull(RS_T.Fields("課税収入_111").Value), 0, CDec(RS_T.Fields("課税収入_111").Value))

                        Kazei112 = If(IsDBNull(RS_Temp.Fields("課税収入_112").Value), 0, CDec(RS_Temp.Fields("課税収入_112").Value)) + _
                                            If(IsDBNull(RS_T.Fields("課税収入_112").Value), 0, CDec(RS_T.Fields("課税収入_112").Value))

                        Kazei113 = If(IsDBNull(RS_Temp.Fields("課税収入_113").Value), 0, CDec(RS_Temp.Fields("課税収入_113").Value)) + _
                                            If(IsDBNull(RS_T.Fields("課税収入_113").Value), 0, CDec(RS_T.Fields("課税収入_113").Value))

                        Kazei114 = If(IsDBNull(RS_Temp.Fields("課税収入_114").Value), 0, CDec(RS_Temp.Fields("課税収入_114").Value)) + _
                                            If(IsDBNull(RS_T.Fields("課税収入_114").Value), 0, CDec(RS_T.Fields("課税収入_114").Value))

                        Kazei115 = If(IsDBNull(RS_Temp.Fields("課税収入_115").Value), 0, CDec(RS_Temp.Fields("課税収入_115").Value)) + _
                                            If(IsDBNull(RS_T.Fields("課税収入_115").Value), 0, CDec(RS_T.Fields("課税収入_115").Value))

                        Kazei116 = If(IsDBNull(RS_Temp.Fields("課税収入_116").Value), 0, CDec(RS_Temp.Fields("課税収入_116").Value)) + _
                                            If(IsDBNull(RS_T.Fields("課税収入_116").Value), 0, CDec(RS_T.Fields("課税収入_116").Value))

                        Kazei05 = If(IsDBNull(RS_Temp.Fields("不課税_05").Value), 0, CDec(RS_Temp.Fields("不課税_05").Value)) + _
                                            If(IsDBNull(RS_T.Fields("不課税_05").Value), 0, CDec(RS_T.Fields("不課税_05").Value))

                        Kazei1101 = If(IsDBNull(RS_Temp.Fields("課税収入_1101").Value), 0, CDec(RS_Temp.Fields("課税収入_1101").Value)) + _
                                            If(IsDBNull(RS_T.Fields("課税収入_1101").Value), 0, CDec(RS_T.Fields("課税収入_1101").Value))

                        Kazei1102 = If(IsDBNull(RS_Temp.Fields("課税収入_1102").Value), 0, CDec(RS_Temp.Fields("課税収入_1102").Value)) + _
                                            If(IsDBNull(RS_T.Fields("課税収入_1102").Value), 0, CDec(RS_T.Fields("課税収入_1102").Value))

                        Kazei1103 = If(IsDBNull(RS_Temp.Fields("課税収入_1103").Value), 0, CDec(RS_Temp.Fields("課税収入_1103").Value)) + _
                                            If(IsDBNull(RS_T.Fields("課税収入_1103").Value), 0, CDec(RS_T.Fields("課税収入_1103").Value))

                        Kazei1111 = If(IsDBNull(RS_Temp.Fields("課税収入_1111").Value), 0, CDec(RS_Temp.Fields("課税収入_1111").Value)) + _
                                            If(IsDBNull(RS_T.Fields("課税収入_1111").Value), 0, CDec(RS_T.Fields("課税収入_1111").Value))

                        Kazei1112 = If(IsDBNull(RS_Temp.Fields("課税収入_1112").Value), 0, CDec(RS_Temp.Fields("課税収入_1112").Value)) + _
                                            If(IsDBNull(RS_T.Fields("課税収入_1112").Value), 0, CDec(RS_T.Fields("課税収入_1112").Value))

                        Kazei1113 = If(IsDBNull(RS_Temp.Fields("課税収入_1113").Value), 0, CDec(RS_Temp.Fields("課税収入_1113").Value)) + _
                                            If(IsDBNull(RS_T.Fields("課税収入_1113").Value), 0, CDec(RS_T.Fields("課税収入_1113").Value))

                        Kazei1121 = If(IsDBNull(RS_Temp.Fields("課税収入_1121").Value), 0, CDec(RS_Temp.Fields("課税収入_1121").Value)) + _
                                            If(IsDBNull(RS_T.Fields("課税収入_1121").Value), 0, CDec(RS_T.Fields("課税収入_1121").Value))

                        Kazei1122 = If(IsDBNull(RS_Temp.Fields("課税収入_1122").Value), 0, CDec(RS_Temp.Fields("課税収入_1122").Value)) + _
                                            If(IsDBNull(RS_T.Fields("課税収入_1122").Value), 0, CDec(RS_T.Fields("課税収入_1122").Value))

                        Kazei1123 = If(IsDBNull(RS_Temp.Fields("課税収入_1123").Value), 0, CDec(RS_Temp.Fields("課税収入_1123").Value)) + _
                                            If(IsDBNull(RS_T.Fields("課税収入_1123").Value), 0, CDec(RS_T.Fields("課税収入_1123").Value))

                        Kazei1131 = If(IsDBNull(RS_Temp.Fields("課税収入_1131").Value), 0, CDec(RS_Temp.Fields("課税収入_1131").Value)) + _
                                            If(IsDBNull(RS_T.Fields("課税収入_1131").Value), 0, CDec(RS_T.Fields("課税収入_1131").Value))

                        Kazei1132 = If(IsDBNull(RS_Temp.Fields("課税収入_1132").Value), 0, CDec(RS_Temp.Fields("課税収入_1132").Value)) + _
                                            If(IsDBNull(RS_T.Fields("課税収入_1132").Value), 0, CDec(RS_T.Fields("課税収入_1132").Value))

                        Kazei1133 = If(IsDBNull(RS_Temp.Fields("課税収入_1133").Value), 0, CDec(RS_Temp.Fields("課税収入_1133").Value)) + _
                                            If(IsDBNull(RS_T.Fields("課税収入_1133").Value), 0, CDec(RS_T.Fields("課税収入_1133").Value))

                        Kazei1141 = If(IsDBNull(RS_Temp.Fields("課税収入_1141").Value), 0, CDec(RS_Temp.Fields("課税収入_1141").Value)) + _
                                            If(IsDBNull(RS_T.Fields("課税収入_1141").Value), 0, CDec(RS_T.Fields("課税収入_1141").Value))

                        Kazei1142 = If(IsDBNull(RS_Temp.Fields("課税収入_1142").Value), 0, CDec(RS_Temp.Fields("課税収入_1142").Value)) + _
                                            If(IsDBNull(RS_T.Fields("課税収入_1142").Value), 0, CDec(RS_T.Fields("課税収入_1142").Value))

                        Kazei1143 = If(IsDBNull(RS_Temp.Fields("課税収入_1143").Value), 0, CDec(RS_Temp.Fields("課税収入_1143").Value)) + _
                                            If(IsDBNull(RS_T.Fields("課税収入_1143").Value), 0, CDec(RS_T.Fields("課税収入_1143").Value))

                        Kazei1151 = If(IsDBNull(RS_Temp.Fields("課税収入_1151").Value), 0, CDec(RS_Temp.Fields("課税収入_1151").Value)) + _
                                            If(IsDBNull(RS_T.Fields("課税収入_1151").Value), 0, CDec(RS_T.Fields("課税収入_1151").Value))

                        Kazei1152 = If(IsDBNull(RS_Temp.Fields("課税収入_1152").Value), 0, CDec(RS_Temp.Fields("課税収入_1152").Value)) + _
                                            If(IsDBNull(RS_T.Fields("課税収入_1152").Value), 0, CDec(RS_T.Fields("課税収入_1152").Value))

                        Kazei1153 = If(IsDBNull(RS_Temp.Fields("課税収入_1153").Value), 0, CDec(RS_Temp.Fields("課税収入_1153").Value)) + _
                                            If(IsDBNull(RS_T.Fields("課税収入_1153").Value), 0, CDec(RS_T.Fields("課税収入_1153").Value))

                        Kazei1161 = If(IsDBNull(RS_Temp.Fields("課税収入_1161").Value), 0, CDec(RS_Temp.Fields("課税収入_1161").Value)) + _
                                            If(IsDBNull(RS_T.Fields("課税収入_1161").Value), 0, CDec(RS_T.Fields("課税収入_1161").Value))

                        Kazei1162 = If(IsDBNull(RS_Temp.Fields("課税収入_1162").Value), 0, CDec(RS_Temp.Fields("課税収入_1162").Value)) + _
                                            If(IsDBNull(RS_T.Fields("課税収入_1162").Value), 0, CDec(RS_T.Fields("課税収入_1162").Value))

                        Kazei1163 = If(IsDBNull(RS_Temp.Fields("課税収入_1163").Value), 0, CDec(RS_Temp.Fields("課税収入_1163").Value)) + _
                                            If(IsDBNull(RS_T.Fields("課税収入_1163").Value), 0, CDec(RS_T.Fields("課税収入_1163").Value))

                        Kazei5108 = If(IsDBNull(RS_Temp.Fields("課税売上に係る課税仕入_51_8").Value), 0, CDec(RS_Temp.Fields("課税売上に係る課税仕入_51_8").Value)) + _
                                            If(IsDBNull(RS_T.Fields("課税売上に係る課税仕入_51_8").Value), 0, CDec(RS_T.Fields("課税売上に係る課税仕入_51_8").Value))

                        Kazei51010 = If(IsDBNull(RS_Temp.Fields("課税売上に係る課税仕入_51_10").Value), 0, CDec(RS_Temp.Fields("課税売上に係る課税仕入_51_10").Value)) + _
                                            If(IsDBNull(RS_T.Fields("課税売上に係る課税仕入_51_10").Value), 0, CDec(RS_T.Fields("課税売上に係る課税仕入_51_10").Value))

                        Kazei51K8 = If(IsDBNull(RS_Temp.Fields("課税売上に係る課税仕入_51_K8").Value), 0, CDec(RS_Temp.Fields("課税売上に係る課税仕入_51_K8").Value)) + _
                                            If(IsDBNull(RS_T.Fields("課税売上に係る課税仕入_51_K8").Value), 0, CDec(RS_T.Fields("課税売上に係る課税仕入_51_K8").Value))

                        Kazei6108 = If(IsDBNull(RS_Temp.Fields("非課税売上に係る課税仕入_61_8").Value), 0, CDec(RS_Temp.Fields("非課税売上に係る課税仕入_61_8").Value)) + _
                                            If(IsDBNull(RS_T.Fields("非課税売上に係る課税仕入_61_8").Value), 0, CDec(RS_T.Fields("非課税売上に係る課税仕入_61_8").Value))

                        Kazei61010 = If(IsDBNull(RS_Temp.Fields("非課税売上に係る課税仕入_61_10").Value), 0, CDec(RS_Temp.Fields("非課税売上に係る課税仕入_61_10").Value)) + _
                                            If(IsDBNull(RS_T.Fields("非課税売上に係る課税仕入_61_10").Value), 0, CDec(RS_T.Fields("非課税売上に係る課税仕入_61_10").Value))

                        Kazei61K8 = If(IsDBNull(RS_Temp.Fields("非課税売上に係る課税仕入_61_K8").Value), 0, CDec(RS_Temp.Fields("非課税売上に係る課税仕入_61_K8").Value)) + _
                                            If(IsDBNull(RS_T.Fields("非課税売上に係る課税仕入_61_K8").Value), 0, CDec(RS_T.Fields("非課税売上に係る課税仕入_61_K8").Value))

                        Kazei7108 = If(IsDBNull(RS_Temp.Fields("共通課税仕入_71_8").Value), 0, CDec(RS_Temp.Fields("共通課税仕入_71_8").Value)) + _
                                            If(IsDBNull(RS_T.Fields("共通課税仕入_71_8").Value), 0, CDec(RS_T.Fields("共通課税仕入_71_8").Value))

                        Kazei71010 = If(IsDBNull(RS_Temp.Fields("共通課税仕入_71_10").Value), 0, CDec(RS_Temp.Fields("共通課税仕入_71_10").Value)) + _
                                            If(IsDBNull(RS_T.Fields("共通課税仕入_71_10").Value), 0, CDec(RS_T.Fields("共通課税仕入_71_10").Value))

                        Kazei71K8 = If(IsDBNull(RS_Temp.Fields("共通課税仕入_71_K8").Value), 0, CDec(RS_Temp.Fields("共通課税仕入_71_K8").Value)) + _
                                            If(IsDBNull(RS_T.Fields("共通課税仕入_71_K8").Value), 0, CDec(RS_T.Fields("共通課税仕入_71_K8").Value))

                        ' Written back into M_科目金額, so the next month's call adds on top of these
                        ' sums.
                        RS_T.Fields("課税支出に係る特定収入_01").Value = Kazei01
                        RS_T.Fields("使金不特定の特定収入_02").Value = Kazei02
                        RS_T.Fields("特定収入以外の収入_03").Value = Kazei03
                        RS_T.Fields("課税売上_11").Value = Kazei11
                        RS_T.Fields("非課税売上_31").Value = Kazei31
                        RS_T.Fields("課税売上に係る課税仕入_51").Value = Kazei51
                        RS_T.Fields("非課税売上に係る課税仕入_61").Value = Kazei61
                        RS_T.Fields("共通課税仕入_71").Value = Kazei71
                        RS_T.Fields("課税支出外_81").Value = Kazei81
                        RS_T.Fields("課税区分が未確定取引_90").Value = Kazei90
                        RS_T.Fields("内部取引_99").Value = Kazei99
                        RS_T.Fields("内部取引_98").Value = Kazei98
                        RS_T.Fields("内部取引_97").Value = Kazei97
                        RS_T.Fields("内部取引_91").Value = Kazei91
                        RS_T.Fields("課税収入_111").Value = Kazei111
                        RS_T.Fields("課税収入_112").Value = Kazei112
                        RS_T.Fields("課税収入_113").Value = Kazei113
                        RS_T.Fields("課税収入_114").Value = Kazei114
                        RS_T.Fields("課税収入_115").Value = Kazei115
                        RS_T.Fields("課税収入_116").Value = Kazei116
                        RS_T.Fields("不課税_05").Value = Kazei05
                        RS_T.Fields("課税収入_1101").Value = Kazei1101
                        RS_T.Fields("課税収入_1102").Value = Kazei1102
                        RS_T.Fields("課税収入_1103").Value = Kazei1103
                        RS_T.Fields("課税収入_1111").Value = Kazei1111
                        RS_T.Fields("課税収入_1112").Value = Kazei1112
                        RS_T.Fields("課税収入_1113").Value = Kazei1113
                        RS_T.Fields("課税収入_1121").Value = Kazei1121
                        RS_T.Fields("課税収入_1122").Value = Kazei1122
                        RS_T.Fields("課税収入_1123").Value = Kazei1123
                        RS_T.Fields("課税収入_1131").Value = Kazei1131
                        RS_T.Fields("課税収入_1132").Value = Kazei1132
                        RS_T.Fields("課税収入_1133").Value = Kazei1133
                        RS_T.Fields("課税収入_1141").Value = Kazei1141
                        RS_T.Fields("課税収入_1142").Value = Kazei1142
                        RS_T.Fields("課税収入_1143").Value = Kazei1143
                        RS_T.Fields("課税収入_1151").Value = Kazei1151
                        RS_T.Fields("課税収入_1152").Value = Kazei1152
                        RS_T.Fields("課税収入_1153").Value = Kazei1153
                        RS_T.Fields("課税収入_1161").Value = Kazei1161
                        RS_T.Fields("課税収入_1162").Value = Kazei1162
                        RS_T.Fields("課税収入_1163").Value = Kazei1163
                        RS_T.Fields("課税売上に係る課税仕入_51_8").Value = Kazei5108
                        RS_T.Fields("課税売上に係る課税仕入_51_10").Value = Kazei51010
                        RS_T.Fields("課税売上に係る課税仕入_51_K8").Value = Kazei51K8
                        RS_T.Fields("非課税売上に係る課税仕入_61_8").Value = Kazei6108
                        RS_T.Fields("非課税売上に係る課税仕入_61_10").Value = Kazei61010
                        RS_T.Fields("非課税売上に係る課税仕入_61_K8").Value = Kazei61K8
                        RS_T.Fields("共通課税仕入_71_8").Value = Kazei7108
                        RS_T.Fields("共通課税仕入_71_10").Value = Kazei71010
                        RS_T.Fields("共通課税仕入_71_K8").Value = Kazei71K8
                        ' This saves M_科目金額 before the H_残高 row is saved below, so the running
                        ' totals are written first.
                        RS_T.Update()

                    Else

                        ' An account with no row in Q_現在残高 gets an all-zero H_残高 row, and its
                        ' M_科目金額 row is left untouched.
                        RS_Zan.Fields("借方累計").Value = 0
                        RS_Zan.Fields("貸方累計").Value = 0
                        RS_Zan.Fields("月借方合計").Value = 0
                        RS_Zan.Fields("月貸方合計").Value = 0
                        RS_Zan.Fields("残高").Value = 0

                        ' Zeroing every tax variable keeps the previous account's amounts out of
                        ' this account's H_残高 row.
                        Kazei01 = 0
                        Kazei02 = 0
                        Kazei03 = 0
                        Kazei11 = 0
                        Kazei31 = 0
                        Kazei51 = 0
                        Kazei61 = 0
                        Kazei71 = 0
                        Kazei81 = 0
                        Kazei90 = 0
                        Kazei99 = 0
                        Kazei98 = 0
                        Kazei97 = 0
                        Kazei91 = 0
                        Kazei111 = 0
                        Kazei112 = 0
                        Kazei113 = 0
                        Kazei114 = 0
                        Kazei115 = 0
                        Kazei116 = 0
                        Kazei05 = 0
                        Kazei1101 = 0
                        Kazei1102 = 0
                        Kazei1103 = 0
                        Kazei1111 = 0
                        Kazei1112 = 0
                        Kazei1113 = 0
                        Kazei1121 = 0
                        Kazei1122 = 0
                        Kazei1123 = 0
                        Kazei1131 = 0
                        Kazei1132 = 0
                        Kazei1133 = 0
                        Kazei1141 = 0
                        Kazei1142 = 0
                        Kazei1143 = 0
                        Kazei1151 = 0
                        Kazei1152 = 0
                        Kazei1153 = 0
                        Kazei1161 = 0
                        Kazei1162 = 0
                        Kazei1163 = 0
                        Kazei5108 = 0
                        Kazei51010 = 0
                        Kazei51K8 = 0
                        Kazei6108 = 0
                        Kazei61010 = 0
                        Kazei61K8 = 0
                        Kazei7108 = 0
                        Kazei71010 = 0
                        Kazei71K8 = 0
                    End If

                    ' Both branches reach this point, so every H_残高 row gets the full set of tax
                    ' columns.
                    RS_Zan.Fields("課税支出に係る特定収入_01").Value = Kazei01
                    RS_Zan.Fields("使金不特定の特定収入_02").Value = Kazei02
                    RS_Zan.Fields("特定収入以外の収入_03").Value = Kazei03
                    RS_Zan.Fields("課税売上_11").Value = Kazei11
                    RS_Zan.Fields("非課税売上_31").Value = Kazei31
                    RS_Zan.Fields("課税売上に係る課税仕入_51").Value = Kazei51
                    RS_Zan.Fields("非課税売上に係る課税仕入_61").Value = Kazei61
                    RS_Zan.Fields("共通課税仕入_71").Value = Kazei71
                    RS_Zan.Fields("課税支出外_81").Value = Kazei81
                    RS_Zan.Fields("課税区分が未確定取引_90").Value = Kazei90
                    RS_Zan.Fields("内部取引_99").Value = Kazei99
                    RS_Zan.Fields("内部取引_98").Value = Kazei98
                    RS_Zan.Fields("内部取引_97").Value = Kazei97
                    RS_Zan.Fields("内部取引_91").Value = Kazei91
                    RS_Zan.Fields("課税収入_111").Value = Kazei111
                    RS_Zan.Fields("課税収入_112").Value = Kazei112
                    RS_Zan.Fields("課税収入_113").Value = Kazei113
                    RS_Zan.Fields("課税収入_114").Value = Kazei114
                    RS_Zan.Fields("課税収入_115").Value = Kazei115
                    RS_Zan.Fields("課税収入_116").Value = Kazei116
                    RS_Zan.Fields("不課税_05").Value = Kazei05
                    RS_Zan.Fields("課税収入_1101").Value = Kazei1101
                    RS_Zan.Fields("課税収入_1102").Value = Kazei1102
                    RS_Zan.Fields("課税収入_1103").Value = Kazei1103
                    RS_Zan.Fields("課税収入_1111").Value = Kazei1111
                    RS_Zan.Fields("課税収入_1112").Value = Kazei1112
                    RS_Zan.Fields("課税収入_1113").Value = Kazei1113
                    RS_Zan.Fields("課税収入_1121").Value = Kazei1121
                    RS_Zan.Fields("課税収入_1122").Value = Kazei1122
                    RS_Zan.Fields("課税収入_1123").Value = Kazei1123
                    RS_Zan.Fields("課税収入_1131").Value = Kazei1131
                    RS_Zan.Fields("課税収入_1132").Value = Kazei1132
                    RS_Zan.Fields("課税収入_1133").Value = Kazei1133
                    RS_Zan.Fields("課税収入_1141").Value = Kazei1141
                    RS_Zan.Fields("課税収入_1142").Value = Kazei1142
                    RS_Zan.Fields("課税収入_1143").Value = Kazei1143
                    RS_Zan.Fields("課税収入_1151").Value = Kazei1151
                    RS_Zan.Fields("課税収入_1152").Value = Kazei1152
                    RS_Zan.Fields("課税収入_1153").Value = Kazei1153
                    RS_Zan.Fields("課税収入_1161").Value = Kazei1161
                    RS_Zan.Fields("課税収入_1162").Value = Kazei1162
                    RS_Zan.Fields("課税収入_1163").Value = Kazei1163
                    RS_Zan.Fields("課税売上に係る課税仕入_51_8").Value = Kazei5108
                    RS_Zan.Fields("課税売上に係る課税仕入_51_10").Value = Kazei51010
                    RS_Zan.Fields("課税売上に係る課税仕入_51_K8").Value = Kazei51K8
                    RS_Zan.Fields("非課税売上に係る課税仕入_61_8").Value = Kazei6108
                    RS_Zan.Fields("非課税売上に係る課税仕入_61_10").Value = Kazei61010
                    RS_Zan.Fields("非課税売上に係る課税仕入_61_K8").Value = Kazei61K8
                    RS_Zan.Fields("共通課税仕入_71_8").Value = Kazei7108
                    RS_Zan.Fields("共通課税仕入_71_10").Value = Kazei71010
                    RS_Zan.Fields("共通課税仕入_71_K8").Value = Kazei71K8
                    RS_Zan.Update()

                    RS_Kamoku.MoveNext()

                    TargetCount = TargetCount + 1

                    ' Keeps Value within Maximum; TargetCount never exceeds RecordCount.
                    If Not TargetProBar Is Nothing AndAlso TargetProBar.Value < TargetProBar.Maximum Then
                        TargetProBar.Value = TargetCount
                    End If

                    ' DoEvents lets the progress bar repaint while the loop runs.
                    Application.DoEvents()

                Catch ex As Exception
                    ' Throw still runs the Finally block that closes the recordsets, but it
                    ' skips the T_集計 delete below. When one account fails, T_集計 keeps its rows.
                    Throw
                End Try

            Loop

        Finally
            ' Closing the recordsets also releases the pessimistic locks held on M_科目金額 and H_残高.
            RS_Kamoku.Close()
            RS_T.Close()
            RS_Temp.Close()
            RS_Zan.Close()

            RS_Kamoku = Nothing
            RS_T = Nothing
            RS_Temp = Nothing
            RS_Zan = Nothing


        End Try

        ' T_集計 for this business type is cleared only after every account has been processed,
        ' because its amounts have just been folded into the running totals.
        SQL = New StringBuilder

        ' Jet accepts DELETE * FROM; the star does not change which rows are deleted.
        SQL.AppendLine("DELETE")
        SQL.AppendLine(" *")
        SQL.AppendLine("FROM")
        SQL.AppendLine(" T_集計")
        SQL.AppendLine("WHERE")
        SQL.AppendLine(" 事業区分=" & JigyouKubun.ToString)

        ' Runs directly on DB, and only when the loop has finished without an exception.
        DB.Execute(SQL.ToString)

    End Sub

    '残高
    Public Function PubGetZandaka(ByVal KoteiCode As Integer, ByRef BusiType As Short) As Decimal

        Dim RS_Total As ADODB.Recordset
        Dim SQL As StringBuilder
        Dim TotalZan As Decimal
        Dim ProcessKubun As Short

        ' Returns 式現在残高 from Q_現在残高 for one account and business type, or 0 when there is no row.
        TotalZan = 0

        SQL = New StringBuilder

        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  Q_現在残高")
        SQL.AppendLine("WHERE")
        ' The WHERE uses M_科目.固定コード and M_科目金額.事業区分 as the Q_現在残高 query exposes them, so it
        ' depends on those column names.
        SQL.AppendLine("  M_科目.固定コード=" & KoteiCode.ToString)
        SQL.AppendLine("  AND M_科目金額.事業区分=" & BusiType.ToString)

        RS_Total = New ADODB.Recordset
        RS_Total.Open(SQL.ToString, DB, 1, 1)

        Try
            If RS_Total.EOF = False Then
                TotalZan = RS_Total.Fields("式現在残高").Value
                ProcessKubun = RS_Total.Fields("処理区分").Value

            End If
        Finally
            RS_Total.Close()
        End Try

        PubGetZandaka = TotalZan

    End Function

    'データベースを最適化
    Public Sub DelUnUse()
        ' Deletes every row of RPT_グループ集計, across all business types, whose 金額_0 to 金額_10 are all
        ' 0 or NULL. All eleven columns must exist.
        Dim allBlank As Boolean
        Dim FieldName As String
        Dim I As Short
        Dim RS_Group As ADODB.Recordset
        Dim SQL As StringBuilder

        SQL = New StringBuilder

        SQL.AppendLine("SELECT")
        SQL.AppendLine(" *")
        SQL.AppendLine("FROM")
        SQL.AppendLine(" RPT_グループ集計;")

        RS_Group = New ADODB.Recordset
        ' Cursor and lock type 2 are ADO's dynamic cursor and pessimistic locking, which let rows
        ' be deleted while the loop moves through them.
        RS_Group.Open(SQL.ToString, DB, 2, 2)

        Try
            Do Until RS_Group.EOF
                allBlank = True
                For I = 0 To 10
                    FieldName = "金額_" & CStr(I)
                    ' For example, a row with 金額_3 = 500 is kept, and a row whose eleven amounts
                    ' are all 0 or NULL is deleted.
                    If IIf(IsDBNull(RS_Group.Fields(FieldName).Value), 0, RS_Group.Fields(FieldName).Value) <> 0 Then
                        allBlank = False
                        Exit For
                    End If
                Next
                If allBlank Then
                    ' Delete removes the current row, and the MoveNext after it steps past the
                    ' deleted row.
                    RS_Group.Delete()
                End If
                RS_Group.MoveNext()
            Loop
        Finally
            RS_Group.Close()
        End Try

    End Sub

    '仮払処理用
    Public Sub SetSmr(ByRef RS_S As ADODB.Recordset, ByRef HandleMode As Short)

        ' Loads the accounts that roll up into 870000 into SmrA and those that roll up into 880000
        ' into SmrB, each in 表示コード order. The slot index is the account's position in that order,
        ' and an account missing from RS_S leaves its slot empty. At most 16 accounts per group
        ' fit the arrays.
        Dim FdStr(3) As String
        Dim Counter As Short
        Dim RS_Temp As Recordset
        Dim SQL As StringBuilder

        ' Both groups are cleared first, so slots this call does not fill cannot show values from
        ' an earlier call.
        For Counter = 0 To 15
            SmrA_Str(Counter) = ""
            SmrB_Str(Counter) = ""
        Next Counter

        For Counter = 0 To 15
            SmrA_1(Counter) = 0
            SmrA_2(Counter) = 0
            SmrA_3(Counter) = 0
            SmrA_4(Counter) = 0
            SmrA_5(Counter) = 0
            SmrA_6(Counter) = 0
            SmrA_7(Counter) = 0
            SmrA_8(Counter) = 0
            SmrA_9(Counter) = 0
            SmrA_10(Counter) = 0
            SmrA_11(Counter) = 0
            SmrA_12(Counter) = 0
            SmrA_13(Counter) = 0
            SmrA_14(Counter) = 0
            SmrA_15(Counter) = 0

            SmrB_1(Counter) = 0
            SmrB_2(Counter) = 0
            SmrB_3(Counter) = 0
            SmrB_4(Counter) = 0
            SmrB_5(Counter) = 0
            SmrB_6(Counter) = 0
            SmrB_7(Counter) = 0
            SmrB_8(Counter) = 0
            SmrB_9(Counter) = 0
            SmrB_10(Counter) = 0
            SmrB_11(Counter) = 0
            SmrB_12(Counter) = 0
            SmrB_13(Counter) = 0
            SmrB_14(Counter) = 0
            SmrB_15(Counter) = 0

        Next Counter

        ' HandleMode 0 fills the four columns from the formula fields; 1 puts 前年度残高 into all four.
        Select Case HandleMode
            Case 0
                FdStr(0) = "式残高"
                FdStr(1) = "式借方計"
                FdStr(2) = "式貸方計"
                FdStr(3) = "式当月残"
            Case 1
                FdStr(0) = "前年度残高"
                FdStr(1) = "前年度残高"
                FdStr(2) = "前年度残高"
                FdStr(3) = "前年度残高"
        End Select

        SQL = New StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine(" *")
        SQL.AppendLine("FROM")
        SQL.AppendLine(" M_科目")
        SQL.AppendLine("WHERE")
        ' Only 事業集計先コード is matched, so an account that names 870000 only in 集計先コード is not
        ' included.
        SQL.AppendLine(" 事業集計先コード=870000")
        SQL.AppendLine("AND")
        SQL.AppendLine(" 事業区分=" & CStr(BusinessType))
        SQL.AppendLine("AND")
        SQL.AppendLine(" 使用=True")
        SQL.AppendLine("ORDER BY")
        SQL.AppendLine(" 表示コード;")

        RS_Temp = New Recordset
        RS_Temp.Open(SQL.ToString, DB, 0, 1)

        Try
            If RS_Temp.EOF = False Then
                ' For example, if the second account of the group has no RS_S row, slot 1 stays
                ' empty and the third account goes to slot 2.
                Counter = 0

                Do
                    ' RS_S is left filtered on the last code looked up, so callers that reuse it
                    ' must reset Filter.
                    RS_S.Filter = "固定コード=" & RS_Temp.Fields("固定コード").Value
                    If RS_S.EOF = False Then

                        ' The stored label is 印刷科目名, not 科目名.
                        SmrA_Str(Counter) = RS_Temp.Fields("印刷科目名").Value

                        SmrA_1(Counter) = IIf(IsDBNull(RS_S.Fields(FdStr(0)).Value), 0, RS_S.Fields(FdStr(0)).Value)
                        SmrA_2(Counter) = IIf(IsDBNull(RS_S.Fields(FdStr(1)).Value), 0, RS_S.Fields(FdStr(1)).Value)
                        SmrA_3(Counter) = IIf(IsDBNull(RS_S.Fields(FdStr(2)).Value), 0, RS_S.Fields(FdStr(2)).Value)
                        SmrA_4(Counter) = IIf(IsDBNull(RS_S.Fields(FdStr(3)).Value), 0, RS_S.Fields(FdStr(3)).Value)

                    End If
                    RS_Temp.MoveNext()
                    Counter = Counter + 1
                Loop Until RS_Temp.EOF
            End If
        Finally
            RS_Temp.Close()
        End Try

        SQL = New StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine(" *")
        SQL.AppendLine("FROM")
        SQL.AppendLine(" M_科目")
        SQL.AppendLine("WHERE")
        SQL.AppendLine(" 事業集計先コード=880000")
        SQL.AppendLine("AND")
        SQL.AppendLine(" 事業区分=" & BusinessType)
        SQL.AppendLine("AND")
        SQL.AppendLine(" 使用=True")
        SQL.AppendLine("ORDER BY")
        SQL.AppendLine(" 表示コード;")

        RS_Temp = New Recordset
        RS_Temp.Open(SQL.ToString, DB, 0, 1)

        Try
            If RS_Temp.EOF = False Then
                Counter = 0
                Do
                    RS_S.Filter = "固定コード=" & RS_Temp.Fields("固定コード").Value
                    If RS_S.EOF = False Then
                        SmrB_Str(Counter) = RS_Temp.Fields("印刷科目名").Value


                        SmrB_1(Counter) = IIf(IsDBNull(RS_S.Fields(FdStr(0)).Value), 0, RS_S.Fields(FdStr(0)).Value)
                        SmrB_2(Counter) = IIf(IsDBNull(RS_S.Fields(FdStr(1)).Value), 0, RS_S.Fields(FdStr(1)).Value)
                        SmrB_3(Counter) = IIf(IsDBNull(RS_S.Fields(FdStr(2)).Value), 0, RS_S.Fields(FdStr(2)).Value)
                        SmrB_4(Counter) = IIf(IsDBNull(RS_S.Fields(FdStr(3)).Value), 0, RS_S.Fields(FdStr(3)).Value)

                    End If
                    RS_Temp.MoveNext()
                    Counter = Counter + 1
                Loop Until RS_Temp.EOF
            End If
        Finally
            RS_Temp.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Unlike SetSmr, this routine clears nothing first, so slots it does not write keep their
    ''' earlier values.
    ''' </summary>
    Public Sub SetSmrTotal(ByRef RS_S As ADODB.Recordset, ByRef FD As Short, ByRef mode As Boolean)

        ' Fills one page column. The first four accounts of each group go to SmrX_1 to SmrX_4 at
        ' index FD + 1, so FD may be 0 to 14. Names are stored for every account. With mode True,
        ' 式現在残高 is read from a joined recordset keyed by M_科目.固定コード; with False, the balance is
        ' computed here.
        Dim fieldName As String
        Dim Counter As Short, Page As Short
        Dim RS_Temp As Recordset
        Dim SQL As StringBuilder

        ' Page is FD + 1, so FD 0 writes index 1 and this routine never writes index 0.
        Page = FD + 1

        If mode Then fieldName = "M_科目.固定コード" Else fieldName = "固定コード"

        SQL = New StringBuilder

        SQL.AppendLine("SELECT")
        SQL.AppendLine(" *")
        SQL.AppendLine("FROM")
        SQL.AppendLine(" M_科目")
        SQL.AppendLine("WHERE")
        SQL.AppendLine(" 事業集計先コード=870000")
        SQL.AppendLine("AND")
        SQL.AppendLine(" 事業区分=" & BusinessType)
        SQL.AppendLine("AND")
        SQL.AppendLine(" 使用=True")
        SQL.AppendLine("ORDER BY")
        SQL.AppendLine(" 表示コード;")

        RS_Temp = New Recordset
        RS_Temp.Open(SQL.ToString, DB, 0, 1)

        Try
            If RS_Temp.EOF = False Then
                ' Counter starts at 1 here, not 0 as in SetSmr, so Counter − 1 is the name slot
                ' and Counter picks SmrA_1 to SmrA_4.
                Counter = 1
                Do
                    RS_S.Filter = fieldName & "=" & RS_Temp.Fields("固定コード").Value
                    If RS_S.EOF = False Then

                        SmrA_Str(Counter - 1) = RS_Temp.Fields("印刷科目名").Value

                        If mode Then
                            Select Case Counter
                                Case 1
                                    SmrA_1(Page) = RS_S.Fields("式現在残高").Value
                                Case 2
                                    SmrA_2(Page) = RS_S.Fields("式現在残高").Value
                                Case 3
                                    SmrA_3(Page) = RS_S.Fields("式現在残高").Value
                                Case 4
                                    SmrA_4(Page) = RS_S.Fields("式現在残高").Value
                            End Select
                        Else
                            Select Case Counter
                                Case 1
                                    ' The balance is 残高 + (月借方合計 − 月貸方合計) × 処理区分. For example, 残高
                                    ' 10,000, a debit of 3,000, a credit of 1,000 and 処理区分 1 give
                                    ' 12,000.
                                    SmrA_1(Page) = RS_S.Fields("残高").Value + RS_S.Fields("月借方合計").Value * RS_S.Fields("処理区分").Value - RS_S.Fields("月貸方合計").Value * RS_S.Fields("処理区分").Value
                                Case 2
                                    SmrA_2(Page) = RS_S.Fields("残高").Value + RS_S.Fields("月借方合計").Value * RS_S.Fields("処理区分").Value - RS_S.Fields("月貸方合計").Value * RS_S.Fields("処理区分").Value
                                Case 3
                                    SmrA_3(Page) = RS_S.Fields("残高").Value + RS_S.Fields("月借方合計").Value * RS_S.Fields("処理区分").Value - RS_S.Fields("月貸方合計").Value * RS_S.Fields("処理区分").Value
                                Case 4
                                    SmrA_4(Page) = RS_S.Fields("残高").Value + RS_S.Fields("月借方合計").Value * RS_S.Fields("処理区分").Value - RS_S.Fields("月貸方合計").Value * RS_S.Fields("処理区分").Value
                            End Select
                        End If

                    End If

                    RS_Temp.MoveNext()
                    Counter = Counter + 1

                Loop Until RS_Temp.EOF
            End If
        Finally
            RS_Temp.Close()
        End Try

        SQL = New StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine(" *")
        SQL.AppendLine("FROM")
        SQL.AppendLine(" M_科目")
        SQL.AppendLine("WHERE")
        SQL.AppendLine(" 事業集計先コード=880000")
        SQL.AppendLine("AND")
        SQL.AppendLine(" 事業区分=" & BusinessType)
        SQL.AppendLine("AND")
        SQL.AppendLine(" 使用=True")
        SQL.AppendLine("ORDER BY")
        SQL.AppendLine(" 表示コード;")

        RS_Temp = New Recordset
        RS_Temp.Open(SQL.ToString, DB, 0, 1)

        Try
            If RS_Temp.EOF = False Then
                Counter = 1
                Do
                    ' RS_S keeps the last filter after the routine returns, as in SetSmr.
                    RS_S.Filter = fieldName & "=" & RS_Temp.Fields("固定コード").Value
                    If RS_S.EOF = False Then
                        SmrB_Str(Counter - 1) = RS_Temp.Fields("印刷科目名").Value
                        If mode Then
                            Select Case Counter
                                Case 1
                                    SmrB_1(Page) = RS_S.Fields("式現在残高").Value
                                Case 2
                                    SmrB_2(Page) = RS_S.Fields("式現在残高").Value
                                Case 3
                                    SmrB_3(Page) = RS_S.Fields("式現在残高").Value
                                Case 4
                                    SmrB_4(Page) = RS_S.Fields("式現在残高").Value
                            End Select
                        Else
                            Select Case Counter
                                Case 1
                                    SmrB_1(Page) = RS_S.Fields("残高").Value + RS_S.Fields("月借方合計").Value * RS_S.Fields("処理区分").Value - RS_S.Fields("月貸方合計").Value * RS_S.Fields("処理区分").Value
                                Case 2
                                    SmrB_2(Page) = RS_S.Fields("残高").Value + RS_S.Fields("月借方合計").Value * RS_S.Fields("処理区分").Value - RS_S.Fields("月貸方合計").Value * RS_S.Fields("処理区分").Value
                                Case 3
                                    SmrB_3(Page) = RS_S.Fields("残高").Value + RS_S.Fields("月借方合計").Value * RS_S.Fields("処理区分").Value - RS_S.Fields("月貸方合計").Value * RS_S.Fields("処理区分").Value
                                Case 4
                                    SmrB_4(Page) = RS_S.Fields("残高").Value + RS_S.Fields("月借方合計").Value * RS_S.Fields("処理区分").Value - RS_S.Fields("月貸方合計").Value * RS_S.Fields("処理区分").Value
                            End Select
                        End If
                    End If

                    RS_Temp.MoveNext()
                    Counter = Counter + 1

                Loop Until RS_Temp.EOF
            End If
        Finally
            RS_Temp.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Declared against the ANSI entry point FindExecutableA, so the String arguments are
    ''' marshalled as ANSI text. The third argument is the buffer the result is written into.
    ''' </summary>
    Public Declare Function FindExecutable Lib "Shell32" _
                        Alias "FindExecutableA" _
                        (ByVal IpFile As String, _
                         ByVal IpDirectory As String, _
                         ByVal IpResule As String) As Integer

    Public Function ExecuteExt(ByRef FileName As String, ByRef Directory As String) As String
        ' Returns the program associated with FileName through FindExecutable. The path is cut at
        ' the first "/", and each NUL becomes a space. The 256-character buffer keeps its length,
        ' so the result is padded with spaces and needs trimming. The locals are Static, so one
        ' buffer is shared by all calls.
        Static Rtnc As Integer
        Static ExePath As New VB6.FixedLengthString(256)
        Static L_Pos As Short
        Static i As Long
        Dim Tmp_ExecuteExt As String
        Tmp_ExecuteExt = ""

        ' The 256-character fixed-length value supplies the output buffer, and the return code
        ' goes to Rtnc.
        Rtnc = FindExecutable(FileName, Directory, ExePath.Value)

        L_Pos = InStr(1, ExePath.Value, "/", CompareMethod.Binary)
        If L_Pos <> 0 Then
            ExePath.Value = Left(ExePath.Value, L_Pos - 1)
        End If

        ' The loop covers the whole buffer, which stays 256 characters unless a "/" shortened it.
        For i = 1 To Len(ExePath.Value)
            If Asc(Mid(ExePath.Value, i, 1)) = 0 Then
                Tmp_ExecuteExt = Tmp_ExecuteExt & " "
            Else
                Tmp_ExecuteExt = Tmp_ExecuteExt & Mid(ExePath.Value, i, 1)

            End If
        Next i

        ExecuteExt = Tmp_ExecuteExt

    End Function

    'Gusszの抽出_20130704
    Public Sub GetGUSSZ(ByRef MyBusinessType As Short, ByRef Result_L As Decimal, ByRef Result_R As Decimal, ByRef TargetYear As Integer, ByRef TargetMonth As Integer)
        ' Sums this month's vouchers posted against 990310, counting only lines whose other
        ' account rolls up to 10000 or 90000. Result_L adds 借方金額 where 990310 is the credit side.
        ' Result_R adds 貸方金額 where 990310 is the debit side. A line with 990310 on both sides goes
        ' through the first branch only.
        Dim SQL As StringBuilder
        Dim RS_Miden As ADODB.Recordset
        Dim RS_Kamoku As ADODB.Recordset
        Dim KamCode As Integer

        Result_L = 0
        Result_R = 0
        SQL = New StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  M_仕訳伝票.伝票日付,")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_仕訳伝票Sub")
        ' The LEFT JOIN keeps lines with no matching header, but their 伝票日付 is then NULL and the
        ' date test drops them.
        SQL.AppendLine("  LEFT JOIN M_仕訳伝票 ON (M_仕訳伝票Sub.伝票No = M_仕訳伝票.詳細コード)")
        SQL.AppendLine("  AND (M_仕訳伝票Sub.事業区分 = M_仕訳伝票.事業区分)")
        SQL.AppendLine("WHERE")
        ' The parentheses make the OR bind before the 事業区分 and date conditions, so both conditions
        ' apply whichever side holds 990310.
        SQL.AppendLine("  (((M_仕訳伝票Sub.借方固定コード)=990310)")
        SQL.AppendLine("  OR ((M_仕訳伝票Sub.貸方固定コード)=990310))")
        SQL.AppendLine("  AND ((M_仕訳伝票Sub.事業区分)=" & MyBusinessType.ToString & ")")
        ' Format 'yyyy/m' has no zero padding, which matches TargetMonth.ToString; month 4
        ' compares as "/4", not "/04".
        SQL.AppendLine("  AND ((Format$([伝票日付],'yyyy/m')='" & TargetYear.ToString & "/" & TargetMonth.ToString & "'))")
        RS_Miden = New ADODB.Recordset
        RS_Miden.Open(SQL.ToString, DB, 0, 1)
        Try
            If RS_Miden.EOF = False Then

                SQL = New StringBuilder

                SQL.AppendLine("SELECT")
                SQL.AppendLine("  *")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  M_科目")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  事業区分=" & MyBusinessType.ToString)
                SQL.AppendLine("ORDER BY")
                SQL.AppendLine("  固定コード")

                RS_Kamoku = New ADODB.Recordset
                RS_Kamoku.Open(SQL.ToString, DB, 0, 1)
                Try
                    Do While RS_Miden.EOF = False
                        If RS_Miden.Fields("貸方固定コード").Value = 990310 Then
                            KamCode = RS_Miden.Fields("借方固定コード").Value
                            ' RyudoKamoku runs one GetTotalCode query per level for each line, so
                            ' the cost grows with both the number of lines and the depth of the
                            ' chain.
                            If RyudoKamoku(RS_Kamoku, KamCode, MyBusinessType) Then
                                Result_L = Result_L + IIf(IsDBNull(RS_Miden.Fields("借方金額").Value), 0, RS_Miden.Fields("借方金額").Value)
                            End If
                        ElseIf RS_Miden.Fields("借方固定コード").Value = 990310 Then
                            KamCode = RS_Miden.Fields("貸方固定コード").Value
                            If RyudoKamoku(RS_Kamoku, KamCode, MyBusinessType) Then
                                Result_R = Result_R + If(IsDBNull(RS_Miden.Fields("貸方金額").Value), 0, RS_Miden.Fields("貸方金額").Value)
                            End If
                        End If
                        RS_Miden.MoveNext()
                    Loop
                Finally
                    RS_Kamoku.Close()
                End Try
            End If
        Finally
            RS_Miden.Close()
        End Try
    End Sub

    Private Function RyudoKamoku(ByRef RS As Recordset, ByRef CheckCode As Integer, ByRef MyBusinessType As Short) As Boolean
        ' Returns True when some ancestor of CheckCode, not CheckCode itself, is 10000 or 90000.
        ' The walk ends at a code with no target (0).
        Dim TotalCode As Integer

        RyudoKamoku = False
        TotalCode = GetTotalCode(CheckCode, MyBusinessType)
        Do While TotalCode <> 0
            ' For example, the chain 1020, 1000, 10000 returns True at the second step, while
            ' 2020, 2000, 0 returns False.
            If TotalCode = 10000 Or TotalCode = 90000 Then
                RyudoKamoku = True
                Exit Do
            End If
            TotalCode = GetTotalCode(TotalCode, MyBusinessType)
        Loop
    End Function

    Public Sub CompactDB()
        ' Replaces the database file with CompactDB.MDB from the application folder, which must
        ' already exist there, and then reopens DB. DB is closed first so the file can be deleted.
        ' The original is deleted before the copy, so a failed copy leaves no file at mdbName.
        DB.Close()

        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\CompactDB.MDB") Then
            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\TCompactDB.MDB")
        End If

        ' File.Delete raises no error when the file is already gone.
        System.IO.File.Delete(mdbName)

        FileCopy(My.Application.Info.DirectoryPath & "\CompactDB.MDB", mdbName)

        ' Reopened through DBOpen so the raised lock limit applies to the new connection too. The
        ' connection string names the Jet 4.0 provider directly.
        DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdbName)

        ' The compacted copy is removed only after DB has reopened, so only the file at mdbName
        ' remains.
        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\CompactDB.MDB") Then
            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\CompactDB.MDB")
        End If

    End Sub

    ''' <summary>
    ''' Holds whatever SetNotTax, SetHonsokuKazei or SetKaniKazei last put in. GetTaxIndex assumes
    ''' the list that matches SelectedTaxCode.
    ''' </summary>
    Public ArryTaxType As New ArrayList

    Public Sub SetNotTax()
        ' ArryTaxType is shared. Each Set routine clears and refills it, and GetTaxIndex mode 0
        ' relies on the first four positions here.
        ArryTaxType.Clear()
        ' Position 0 must stay the 00 entry, because GetTaxIndex maps code 0 to index 0 in every
        ' mode.
        ArryTaxType.Add("00 :未使用")
        ArryTaxType.Add("99 :内部取引(サービス区分間)")
        ArryTaxType.Add("98 :内部取引(拠点区分間)")
        ArryTaxType.Add("97 :内部取引(事業区分間)")
    End Sub

    Public Sub SetHonsokuKazei()
        ' The entry texts must stay in step with GetTaxCode, and their positions with GetTaxIndex
        ' mode 1 in the matching KazeiKubunUser branch.
        ArryTaxType.Clear()
        If KazeiKubunUser Then
            ' Two-digit codes here have two spaces before the colon, a form that GetTaxCode also
            ' accepts.
            ArryTaxType.Add("00  :未使用")
            ArryTaxType.Add("01  :課税支出に係る特定収入")
            ArryTaxType.Add("02  :使途不特定の特定収入")
            ArryTaxType.Add("03  :特定収入以外の収入")

            ArryTaxType.Add("1101:課税収入(８％)")
            ArryTaxType.Add("1102:課税収入(１０％)")
            ArryTaxType.Add("1103:課税収入(軽減８％)")

            ArryTaxType.Add("1111:課税収入(１種-８％)")
            ArryTaxType.Add("1112:課税収入(１種-１０％)")
            ArryTaxType.Add("1113:課税収入(１種-軽減８％)")

            ArryTaxType.Add("1121:課税収入(２種-８％)")
            ArryTaxType.Add("1122:課税収入(２種-１０％)")
            ArryTaxType.Add("1123:課税収入(２種-軽減８％)")

            ArryTaxType.Add("1131:課税収入(３種-８％)")
            ArryTaxType.Add("1132:課税収入(３種-１０％)")
            ArryTaxType.Add("1133:課税収入(３種-軽減８％)")

            ArryTaxType.Add("1141:課税収入(４種-８％)")
            ArryTaxType.Add("1142:課税収入(４種-１０％)")
            ArryTaxType.Add("1143:課税収入(４種-軽減８％)")

            ArryTaxType.Add("1151:課税収入(５種-８％)")
            ArryTaxType.Add("1152:課税収入(５種-１０％)")
            ArryTaxType.Add("1153:課税収入(５種-軽減８％)")

            ArryTaxType.Add("1161:課税収入(６種-８％)")
            ArryTaxType.Add("1162:課税収入(６種-１０％)")
            ArryTaxType.Add("1163:課税収入(６種-軽減８％)")

            ArryTaxType.Add("31  :非課税収入")

            ArryTaxType.Add("5101:課税売上に係る課税支出（８％）")
            ArryTaxType.Add("5102:課税売上に係る課税支出（１０％）")
            ArryTaxType.Add("5103:課税売上に係る課税支出（軽減８％）")

            ArryTaxType.Add("6101:非課税売上に係る課税支出（８％）")
            ArryTaxType.Add("6102:非課税売上に係る課税支出（１０％）")
            ArryTaxType.Add("6103:非課税売上に係る課税支出（軽減８％）")

            ArryTaxType.Add("7101:共通課税支出（８％）")
            ArryTaxType.Add("7102:共通課税支出（１０％）")
            ArryTaxType.Add("7103:共通課税支出（軽減８％）")

            ArryTaxType.Add("81  :課税支出外")
            ArryTaxType.Add("90  :課税区分が未確定取引")
            ArryTaxType.Add("99  :内部取引(サービス区分間)")
            ArryTaxType.Add("98  :内部取引(拠点区分間)")
            ArryTaxType.Add("97  :内部取引(事業区分間)")
            ArryTaxType.Add("91  :内部取引")


        Else
            ArryTaxType.Add("00 :未使用")
            ArryTaxType.Add("01 :課税支出に係る特定収入")
            ArryTaxType.Add("02 :使途不特定の特定収入")
            ArryTaxType.Add("03 :特定収入以外の収入")

            ArryTaxType.Add("1101:課税収入(８％)")
            ArryTaxType.Add("1102:課税収入(１０％)")
            ArryTaxType.Add("1103:課税収入(軽減８％)")

            ArryTaxType.Add("31 :非課税収入")

            ArryTaxType.Add("5101:課税売上に係る課税支出（８％）")
            ArryTaxType.Add("5102:課税売上に係る課税支出（１０％）")
            ArryTaxType.Add("5103:課税売上に係る課税支出（軽減８％）")

            ArryTaxType.Add("6101:非課税売上に係る課税支出（８％）")
            ArryTaxType.Add("6102:非課税売上に係る課税支出（１０％）")
            ArryTaxType.Add("6103:非課税売上に係る課税支出（軽減８％）")

            ArryTaxType.Add("7101:共通課税支出（８％）")
            ArryTaxType.Add("7102:共通課税支出（１０％）")
            ArryTaxType.Add("7103:共通課税支出（軽減８％）")

            ArryTaxType.Add("81 :課税支出外")
            ArryTaxType.Add("90 :課税区分が未確定取引")
            ArryTaxType.Add("99 :内部取引(サービス区分間)")
            ArryTaxType.Add("98 :内部取引(拠点区分間)")
            ArryTaxType.Add("97 :内部取引(事業区分間)")
            ArryTaxType.Add("91 :内部取引")
        End If


    End Sub

    Public Sub SetKaniKazei()
        ' Positions here correspond to GetTaxIndex mode 2.
        ArryTaxType.Clear()
        ArryTaxType.Add("00 :未使用")

        ArryTaxType.Add("1111:課税収入(１種-８％)")
        ArryTaxType.Add("1112:課税収入(１種-１０％)")
        ArryTaxType.Add("1113:課税収入(１種-軽減８％)")

        ArryTaxType.Add("1121:課税収入(２種-８％)")
        ArryTaxType.Add("1122:課税収入(２種-１０％)")
        ArryTaxType.Add("1123:課税収入(２種-軽減８％)")

        ArryTaxType.Add("1131:課税収入(３種-８％)")
        ArryTaxType.Add("1132:課税収入(３種-１０％)")
        ArryTaxType.Add("1133:課税収入(３種-軽減８％)")

        ArryTaxType.Add("1141:課税収入(４種-８％)")
        ArryTaxType.Add("1142:課税収入(４種-１０％)")
        ArryTaxType.Add("1143:課税収入(４種-軽減８％)")

        ArryTaxType.Add("1151:課税収入(５種-８％)")
        ArryTaxType.Add("1152:課税収入(５種-１０％)")
        ArryTaxType.Add("1153:課税収入(５種-軽減８％)")

        ArryTaxType.Add("1161:課税収入(６種-８％)")
        ArryTaxType.Add("1162:課税収入(６種-１０％)")
        ArryTaxType.Add("1163:課税収入(６種-軽減８％)")

        ArryTaxType.Add("31 :非課税収入")
        ArryTaxType.Add("05 :不課税")

        ArryTaxType.Add("51 :課税売上に係る課税支出")


        ArryTaxType.Add("61 :非課税売上に係る課税支出")

        ArryTaxType.Add("71 :共通課税支出")

        ArryTaxType.Add("81 :課税支出外")
        ArryTaxType.Add("90 :課税区分が未確定取引")
        ArryTaxType.Add("99 :内部取引(サービス区分間)")
        ArryTaxType.Add("98 :内部取引(拠点区分間)")
        ArryTaxType.Add("97 :内部取引(事業区分間)")
        ArryTaxType.Add("91 :内部取引")

    End Sub

    Public Function ToRoundUp(ByVal dValue As Double, _
                              ByVal iDigits As Integer) _
                              As Double 'Returns double rounded up

        ' Rounds away from zero at iDigits decimal places: (1.231, 2) gives 1.24, (-1.231, 2)
        ' gives -1.24, and (1234, -2) gives 1300. Zero stays zero.
        Dim dCoef As Double

        ' Math.Pow gives 100 for 2 digits and 0.01 for −2. The scaled value is rounded and then
        ' scaled back.
        dCoef = System.Math.Pow(10, iDigits)

        If dValue > 0 Then
            ToRoundUp = System.Math.Ceiling(dValue * dCoef) / dCoef
        Else
            ToRoundUp = System.Math.Floor(dValue * dCoef) / dCoef
        End If
    End Function

    Public Const PRINT_TEKIYO_SUFFIX As String = "月分一括支払処理"

    ''' <summary>
    ''' Used by both DBOpen overloads. A connection opened directly with Open keeps the provider's
    ''' default.
    ''' </summary>
    Private Const MAX_LOCKS_PER_FILE As Long = 50000

    Public Sub DBOpen(ByRef openDB As ADODB.Connection, ByVal cnnctionStr As String)
        ' Raises the Jet lock limit for this connection after it opens, so large batches of row
        ' updates such as SetZandaka stay within it.
        openDB.Open(cnnctionStr)
        openDB.Properties("Jet OLEDB:Max Locks Per File").Value = MAX_LOCKS_PER_FILE
    End Sub

    ''' <summary>
    ''' ByVal still passes the same Connection object, since it is a reference type, so the caller's
    ''' connection is the one opened.
    ''' </summary>
    Public Sub DBOpen(ByVal openDB As ADODB.Connection)
        ' Same lock setting for a connection whose string is already set.
        openDB.Open()
        openDB.Properties("Jet OLEDB:Max Locks Per File").Value = MAX_LOCKS_PER_FILE
    End Sub

End Module
