' Lets a TabControl hide and show tab pages by keeping every page it had at construction with a
' visibility flag, and rebuilding the control's page collection from that list whenever a flag
' changes, so shown pages always keep their original order.
Option Strict Off
Option Explicit On
Imports System.Windows.Forms

Public Class ClassTabPageManager

    Private Class TabPageInfo

        Public TabPage As TabPage
        Public Visible As Boolean

        Public Sub New(ByVal page As TabPage, ByVal v As Boolean)
            Me.TabPage = page
            Me.Visible = v
        End Sub
    End Class

    Private _tabPageInfos As TabPageInfo() = Nothing
    Private _tabControl As TabControl = Nothing

    Public Sub New(ByVal crl As TabControl)

        _tabControl = crl
        ReDim _tabPageInfos(_tabControl.TabPages.Count - 1)

        For i As Integer = 0 To _tabControl.TabPages.Count - 1
            _tabPageInfos(i) = New TabPageInfo(_tabControl.TabPages(i), True)
        Next

    End Sub

    ''' <summary>
    ''' index is the page's position at construction, not its current position in the control.
    ''' </summary>
    Public Sub ChangeTabPageVisible(ByVal index As Integer, ByVal v As Boolean)

        '同じなら何もしない
        If (_tabPageInfos(index).Visible = v) Then
            Exit Sub
        End If

        '処理する
        _tabPageInfos(index).Visible = v

        _tabControl.SuspendLayout()

        '全てのタブページを削除してから
        _tabControl.TabPages.Clear()

        For i As Integer = 0 To _tabPageInfos.Length - 1
            If (_tabPageInfos(i).Visible) Then
                _tabControl.TabPages.Add(_tabPageInfos(i).TabPage)
            End If
        Next

        _tabControl.ResumeLayout()

    End Sub

End Class
