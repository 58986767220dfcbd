Option Strict Off
Option Explicit On

''' <summary>
''' 科目データの更新日時の警告（Form1.comStart_Click から呼ばれる）
''' はい = 続行、いいえ = 中止
''' </summary>
Friend Class FormWarning
    Inherits System.Windows.Forms.Form

    Private lblMessage As New Label
    Private lblDate As New Label
    Private WithEvents comYes As New Button
    Private WithEvents comNo As New Button

    ''' <summary>
    ''' Both dates are read only by the Load handler, so the caller must set them before showing the
    ''' form. A change made later won't reach the label.
    ''' </summary>
    Public KamokuFileDate As Date           '科目データの日付
    Public DatabaseKamokuDate As Date       '現在使用科目の日付

    Public Sub New()
        MyBase.New()
        Me.Text = "科目の生成"
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ClientSize = New System.Drawing.Size(420, 170)
        lblMessage.SetBounds(12, 12, 396, 40)
        lblDate.SetBounds(12, 56, 396, 60)
        comYes.SetBounds(228, 128, 88, 30)
        comYes.Text = "はい(&Y)"
        ' A click on this button closes the dialog, and ShowDialog returns Yes, which the caller
        ' treats as the signal to continue.
        comYes.DialogResult = System.Windows.Forms.DialogResult.Yes
        comNo.SetBounds(320, 128, 88, 30)
        comNo.Text = "いいえ(&N)"
        comNo.DialogResult = System.Windows.Forms.DialogResult.No
        Me.Controls.AddRange(New Control() {lblMessage, lblDate, comYes, comNo})
        ' Enter and Esc both give No, so a stray keypress cancels. Only a click on はい or Alt+Y
        ' returns Yes.
        Me.AcceptButton = comNo
        Me.CancelButton = comNo
    End Sub

    ''' <summary>
    ''' Message and MessageColor read and write the top label directly.
    ''' </summary>
    Public Property Message() As String
        Get
            Return lblMessage.Text
        End Get
        Set(ByVal value As String)
            lblMessage.Text = value
        End Set
    End Property

    Public Property MessageColor() As Color
        Get
            Return lblMessage.ForeColor
        End Get
        Set(ByVal value As Color)
            lblMessage.ForeColor = value
        End Set
    End Property

    ''' <summary>
    ''' An unset Date field shows here as 0001/01/01 00:00:00.
    ''' </summary>
    Private Sub FormWarning_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        lblDate.Text = "科目データ　　　：" & KamokuFileDate.ToString("yyyy/MM/dd HH:mm:ss") & vbCrLf & _
                       "現在使用科目　　：" & DatabaseKamokuDate.ToString("yyyy/MM/dd HH:mm:ss") & vbCrLf & vbCrLf & _
                       "科目の生成を実行しますか？"
    End Sub

End Class
