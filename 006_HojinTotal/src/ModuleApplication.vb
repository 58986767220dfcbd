' Holds the application-wide state, constants and helpers that the forms and reports share, and
' starts the program. Main allows only one running copy, then runs the MDI main form until it
' closes. The shared fields hold the ADO connection, the current totals group and the Excel export
' settings, so whichever form sets them affects every later reader. The Excel save folder is kept
' in HojinTotal.INI under the roaming application-data folder; the save routine writes it and
' GetIniExcelDirectory reads it back. Two helpers switch on double buffering through reflection
' because the DoubleBuffered property of a control is not public.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Module ModuleApplication
    '---- アプリケーション用モジュール ----
    Public Declare Function SendMessage Lib "user32" Alias "SendMessage" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    Public MaxMDIChild As Boolean = False '子フォームの全画面表示

    '新会計システムとのデータ共有のため
    Public DB As ADODB.Connection
    Public mdbName As String
    Public StartDay As Date
    Public FinalDay As Date

    Public DispYearMode As Integer
    Public SubMenuMode As Integer

    ''' <summary>
    ''' Each of these arrays has 12 slots, indexes 0 through 11.
    ''' </summary>
    Public DataStr(11) As String
    Public OfficeName(11) As String '事業所
    Public BusinessName(11) As String '事業所

    Public Enum enumKaijiBunrui         '会計分類
        Syafuku = 1
        Koueki = 2
        Syueki = 3
        NaibuTorihiki = 4
    End Enum

    Public Enum enumSelectSyukeiGroup   '資格等の集計グループ
        SYUKEI = 0
        SYUROU = 1
    End Enum

    ''' <summary>
    ''' Pairs a KaijiBunrui value with its display name; the constructor casts a plain integer to
    ''' the enum without checking whether that value is defined.
    ''' </summary>
    Public Structure stKaijiBunrui
        Public BunruiID As enumKaijiBunrui
        Public BunruiName As String

        Public Sub New(ByVal _id As Integer, ByVal _name As String)
            BunruiID = CType(_id, enumKaijiBunrui)
            BunruiName = _name
        End Sub
    End Structure

    '====データビューの値変換
    Public KaijiBunrui() As stKaijiBunrui = New stKaijiBunrui() _
            {New stKaijiBunrui(1, "社会福祉事業"), _
            New stKaijiBunrui(2, "公益事業"), _
             New stKaijiBunrui(3, "収益事業"), _
            New stKaijiBunrui(4, "内部取引")}
    ''' <summary>
    ''' GetPrintTitle reads this to choose between the regular group table and the employment group
    ''' table.
    ''' </summary>
    Public SelectSyukeiGroup As enumSelectSyukeiGroup

    Public Const A As Double = 0.001
    Public Const PrintIcon As String = "Ptint.ico"
    Public Const AddNewIcon As String = "New.ico"
    Public Const EntryIcon As String = "Add.ico"
    Public Const DelIcon As String = "Del.ico"
    Public Const ExitIcon As String = "Exit.ico"
    Public Const CancelIcon As String = "Undo.ico"
    '====帳票出力====
    Public XlsReport As AdvanceSoftware.VBReport7.Xls.XlsReport
    Public ExcelOut As Boolean = False
    Public Const PanelsRate As Double = 0.8
    Public ThisAssembly As System.Reflection.Assembly
    Public ExeName As String

    <STAThread()> _
    Public Sub Main()
        ' The process name is taken before the check so that every running copy of the same
        ' executable is counted, this one included.
        Dim curProc As System.Diagnostics.Process = System.Diagnostics.Process.GetCurrentProcess()
        ThisAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        ExeName = ThisAssembly.GetName.Name

        ' A count above one means another copy is already running, so End stops this one before
        ' any form is created.
        If System.Diagnostics.Process.GetProcessesByName(curProc.ProcessName).Length > 1 Then
            MsgBox("既に アプリケーション は起動しています。重複して起動することは出来ません。", MsgBoxStyle.Critical)
            End
        End If

        ' Visual styles must be switched on before the first form is created, so this comes before
        ' Run.
        System.Windows.Forms.Application.EnableVisualStyles()

        ' Run blocks until the main form closes, and the program ends when it returns.
        System.Windows.Forms.Application.Run(New MDIFormMain)

    End Sub

    Public Sub MainFormActive()
        MDIFormMain.PanelLeftMenu.Enabled = True

        ' Resets the background of menu buttons 0 to 3 to the system control colour and enables
        ' the left menu panel again.
        For i As Integer = 0 To 3
            MDIFormMain.ButtonsMenu(i).BackColor = System.Drawing.SystemColors.Control
        Next
    End Sub

    Public Function GetApplicationTitle(ByVal frm As System.Windows.Forms.Form) As String
        Dim p As System.Diagnostics.Process
        ' Walks every process to find the one with this process's ID that has a main window, and
        ' returns that window's title.
        For Each p In System.Diagnostics.Process.GetProcesses()
            If p.Id = System.Diagnostics.Process.GetCurrentProcess().Id AndAlso p.MainWindowHandle <> IntPtr.Zero Then
                Return p.MainWindowTitle
            End If
        Next p
        ' 取得できなかったらFormのTextプロパティをかえす
        Return frm.Text
    End Function

    Public TopForm As MDIFormMain

    Public DataInputCount As Integer = 0 'データ入力フォームの数


    '印刷出力
    Public Const PrintOut_Houjin As Integer = 1
    Public Const PrintOut_Kyoten As Integer = 2
    Public Const PrintOut_KyotenService As Integer = 3
    Public Const PrintOut_Syukei As Integer = 4
    Public Const Info As Integer = 5
    Public Const StdMaster As Integer = 6
    Public Const Mainte As Integer = 7
    Public Const PrintOut_Syuurou As Integer = 8
    Public Const PrintOut_SyukeiNaibu As Integer = 9
    Public Const Save_ZaimuKaiji As Integer = 10 'ICSファイル保存

    Public Sub SetDoubleBuffered(ByVal control As System.Windows.Forms.Control)
        ' The lookup uses the base Control type, so the protected DoubleBuffered property declared
        ' on Control is set whatever the control's runtime type.
        Dim t As Type = GetType(System.Windows.Forms.Control)
        Dim f As System.Reflection.BindingFlags = System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.SetProperty
        t.InvokeMember("DoubleBuffered", f, Nothing, control, New Object() {True})
    End Sub

    ''' <summary>
    ''' 帳票印刷の列の印刷数を数える
    ''' </summary>
    ''' <returns>印刷数</returns>
    ''' <remarks></remarks>
    Public Function GetPrintColCount() As Integer
        Dim result As Integer

        result = 0

        ' Counts entries from the start of KeiriInfo up to the first negative GCode; for GCodes 3,
        ' 5, -1, 7 the result is 2. If no GCode is negative, every entry is counted.
        For i As Integer = 0 To UBound(KeiriInfo)
            If KeiriInfo(i).GCode < 0 Then
                Exit For
            Else
                result = result + 1
            End If
        Next

        Return result
    End Function

    Public Function GetIniExcelDirectory() As String
        Dim result As String = ""

        ' Builds the INI path under the roaming application-data folder; PutIniExcelDirectory and
        ' ExcelReportSave use the same path.
        Dim stAppPath As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\" & "netZaimu"

        Dim retIniFile As String = ""
        ' The stored value is used only when the read returns 0; otherwise an empty string comes
        ' back and the caller keeps the dialog's default folder.
        If (ModuleIniFiles.GetIniFile("ExcelSave", "FolderName", stAppPath & "\HojinTotal.INI", retIniFile) = 0) Then
            'Iniファイルオープンエラーではない場合
            result = retIniFile.Trim()
        End If

        Return result
    End Function

    Public Sub PutIniExcelDirectory(ByVal ExcelFileName As String)
        Dim stAppPath As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\" & "netZaimu"
        ' Only the folder part of the file name is stored, so the next save dialog opens in that
        ' folder.
        Call ModuleIniFiles.PutIniFile("ExcelSave", "FolderName", stAppPath & "\HojinTotal.INI", System.IO.Path.GetDirectoryName(ExcelFileName))
    End Sub

    Public Sub OpenFormClose(ByVal frm As System.Windows.Forms.Form)
        ' When the form is visible it is closed; otherwise any open form that is the default
        ' progress form instance is closed instead.
        If frm.Visible Then
            frm.Close()
        Else
            For Each u As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
                If u Is My.Forms.m_frmProgress Then
                    u.Close()
                End If
            Next
        End If
    End Sub

    Sub ExcelReportSave(ByVal _viewerControl As PPLib.frmPreview)
        Dim saveDlg As New System.Windows.Forms.SaveFileDialog

        Try
            Dim tmp As String = GetIniExcelDirectory()
            ' An empty result from the INI leaves the dialog's own default starting folder in
            ' place.
            If tmp <> "" Then saveDlg.InitialDirectory = tmp
            saveDlg.FileName = ModuleReport.BaseInfo.repTitle(6)
            saveDlg.Filter = "Excel ファイル(*.xls)|*.xls"

            If saveDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                _viewerControl.ViewerControl1.SaveAs(saveDlg.FileName, AdvanceSoftware.VBReport7.xlsVersion.Excel2003)
                ' SaveAs does not wait for the file to be written, so this loop pumps window
                ' messages until the viewer reports it is saved.
                While _viewerControl.ViewerControl1.IsSaved = False
                    If _viewerControl.ViewerControl1.ErrorNo <> AdvanceSoftware.VBReport7.ErrorNo.OK Then
                        ' Leaving on an error skips the INI update and the completion message; the
                        ' Finally block still disposes the dialog.
                        Exit Sub
                    End If
                    System.Windows.Forms.Application.DoEvents()
                End While
                Dim stAppPath As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) & "\" & "netZaimu"
                Call ModuleIniFiles.PutIniFile("ExcelSave", "FolderName", stAppPath & "\HojinTotal.INI", System.IO.Path.GetDirectoryName(saveDlg.FileName))
                System.Windows.Forms.MessageBox.Show("Excel ファイル保存を完了しました。", "Excel ファイル保存", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
            End If
        Finally
            saveDlg.Dispose()
        End Try
    End Sub

    Public Sub EnableDoubleBuffering(ByVal control As System.Windows.Forms.Control)
        Dim dgvType As Type = control.GetType()
        ' Unlike SetDoubleBuffered, this looks up the property on the control's runtime type.
        dgvType.InvokeMember("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.SetProperty, Nothing, control, New Object() {True})
    End Sub

    ''' <summary>
    ''' 文字列sの中の文字ｃの個数を返します
    ''' </summary>
    Public Function CountChar(ByVal s As String, ByVal c As Char) As Integer
        ' Removing every c and comparing lengths gives the count; for "a,b,c" and ',' this is 5 -
        ' 3 = 2.
        Return s.Length - s.Replace(c.ToString, "").Length
    End Function
End Module
