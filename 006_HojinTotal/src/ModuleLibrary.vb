' Small Windows Forms helpers that detect another running copy of the program, centre a child form
' over its MDI parent, and find a form's MdiClient control.
Option Strict Off
Option Explicit On

Module ModuleLibrary

    '起動チェック
    Public Function PrevInstance() As Boolean
        Dim myProcessName As String = Process.GetCurrentProcess.ProcessName

        ' The current process counts itself, so more than one process with this name means another
        ' copy is running.
        If Process.GetProcessesByName(myProcessName).Length > 1 Then
            Return True
        Else
            Return False
        End If
    End Function

    'MDI子画面を中央に表示するメソッド
    Public Sub SetMDIScreenCenter(ByVal mdi As System.Windows.Forms.Form, _
                                  ByVal child As System.Windows.Forms.Form)

        If TypeOf mdi Is System.Windows.Forms.Form And _
            TypeOf child Is System.Windows.Forms.Form Then
            'しっかりMDIの場合のみ(^^ゞ

            Dim cWidth As Integer
            Dim cHeight As Integer

            'MDIの横幅縦幅MDI子画面横幅縦幅から計算
            cWidth = (mdi.Width - child.Width) / 2
            cHeight = (mdi.Height - child.Height) / 2

            'MDI子画面を中央に表示
            child.Left = cWidth
            child.Top = cHeight

        End If

    End Sub

    'フォーム上に現れているMdiClientを取得する
    Public Function GetMdiClient(ByVal f As Form) As MdiClient
        If Not f Is Nothing Then
            For Each c As Control In f.Controls
                If TypeOf c Is MdiClient Then
                    Return DirectCast(c, MdiClient)
                End If
            Next
        End If
        ' Reached when f is Nothing or none of its direct controls is an MdiClient.
        Return Nothing
    End Function

End Module
