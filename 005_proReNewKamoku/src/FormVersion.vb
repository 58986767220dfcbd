Option Strict Off
Option Explicit On

''' <summary>
''' バージョン情報（Form1 のメニュー「バージョン情報」から呼ばれる）
''' </summary>
Friend Class FormVersion
    Inherits System.Windows.Forms.Form

    Private lblVersion As New Label
    Private WithEvents comOK As New Button

    Public Sub New()
        MyBase.New()
        Me.Text = "バージョン情報"
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ClientSize = New System.Drawing.Size(320, 120)
        lblVersion.SetBounds(12, 12, 296, 60)
        lblVersion.Text = My.Application.Info.Title & vbCrLf & "Version " & My.Application.Info.Version.ToString & vbCrLf & My.Application.Info.Copyright
        comOK.SetBounds(220, 80, 88, 30)
        comOK.Text = "OK"
        ' Giving the button a DialogResult makes a click close the dialog and ShowDialog return OK
        ' without a Click handler, and AcceptButton lets Enter do the same.
        comOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Controls.AddRange(New Control() {lblVersion, comOK})
        Me.AcceptButton = comOK
    End Sub

End Class
