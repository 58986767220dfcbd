' Holds shared form-size and display-scale state, Win32 declarations for sleeping, positioning
' windows and polling another process's exit code, and a helper that centers a form inside the
' main MDI window's client area.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module STDMod1

    Public Structure T_FormSize
        Dim Left_Renamed As Integer
        Dim Height As Integer
        Dim Top As Integer
        Dim Width As Integer
    End Structure

    Public Const PROCESS_QUERY_INFORMATION As Integer = &H400
    Public Const STATUS_PENDING As Integer = &H103
    ''' <summary>
    ''' GetExitCodeProcess reports STATUS_PENDING (&amp;H103) while a process is running, so
    ''' comparing its result with STILL_ACTIVE separates running from finished. A process that
    ''' itself exits with that code also looks as if it is still running.
    ''' </summary>
    Public Const STILL_ACTIVE As Integer = STATUS_PENDING

    Public lngProcessId As Integer      ' プロセスID
    Public TFormSize As T_FormSize
    Public DispScale As Single          '作成帳票の表示倍率
    Public ShellMoveing As Boolean

    Public Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)

    Public Declare Function SetWindowPos Lib "user32" (ByVal hwnd As Integer, _
        ByVal hWndInsertAfter As Integer, ByVal x As Integer, _
        ByVal Y As Integer, ByVal cx As Integer, _
        ByVal cy As Integer, ByVal wFlags As Integer) As Integer

    Public Declare Function OpenProcess Lib "kernel32" (ByVal dwDesiredAccess As Integer, _
        ByVal bInheritHandle As Integer, ByVal dwProcessId As Integer) As Integer

    Public Declare Function GetExitCodeProcess Lib "kernel32" (ByVal hProcess As Integer, _
           ByRef lpExitCode As Integer) As Integer

    Public Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer


    Public MousePoint_0 As Cursor = Cursors.Default
    Public MousePoint_1 As Cursor = Cursors.WaitCursor

    Public Sub CenteringForm(ByVal form As Form)

        ' Minimized or maximized forms are left where they are.
        If form.WindowState <> FormWindowState.Normal Then Return

        ' Top is (client height minus form height) / 2 after a round trip through twips. For
        ' example, a 600-pixel client area and a 200-pixel form give a Top of 200. A form taller
        ' than the client area gets a negative Top.
        form.Top = VB6.TwipsToPixelsY((VB6.PixelsToTwipsY(MDIFormMain.ClientRectangle.Height) - VB6.PixelsToTwipsY(form.Height)) / 2)
        form.Left = VB6.TwipsToPixelsX((VB6.PixelsToTwipsX(MDIFormMain.ClientRectangle.Width) - VB6.PixelsToTwipsX(form.Width)) / 2)

    End Sub
End Module
