' Shows a generated report in an embedded viewer control and adds its own paging, printing, Excel
' saving and zoom controls around it. Callers set DocumentTitle, EnableSave and TotalPage before
' the form loads, because the Load handler copies them into the window caption, save file name,
' print job name, Save button and page label. Paging from the buttons, the PageUp/PageDown keys
' and the page text box all move the viewer's ViewPage and then rebuild the "n / total" label. The
' beforePage field remembers the last accepted page, so bad typed input can be undone. Title-bar
' actions cannot move or maximize the window, and as an MDI child it fills the parent's client
' area when first shown.
Imports System.Windows.Forms.ToolStripItemDisplayStyle
Imports System.Windows.Forms.ToolStripItemImageScaling
Imports System.Windows.Forms.ToolStripItemAlignment
Imports AdvanceSoftware.VBReport7

Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging

Partial Public Class frmPreview

    ''' <summary>
    ''' Used as the window caption, the default save file name and the print job name, so it must be
    ''' set before Load runs.
    ''' </summary>
    Private _documentTitle As String = ""
    Private _enabeSave As Boolean = True
    ''' <summary>
    ''' Upper bound for typed page numbers and the denominator of the page label; left at 0, Next
    ''' starts disabled and every typed page is rejected.
    ''' </summary>
    Private _totalPage As Integer = 0


    Public Property DocumentTitle() As String
        Get
            Return (_documentTitle)
        End Get
        Set(ByVal value As String)
            _documentTitle = value
        End Set
    End Property

    Public Property EnableSave() As Boolean
        Get
            Return (_enabeSave)
        End Get
        Set(ByVal value As Boolean)
            _enabeSave = value
        End Set
    End Property

    Public Property TotalPage() As Integer
        Get
            Return (_totalPage)
        End Get
        Set(ByVal value As Integer)
            _totalPage = value
        End Set
    End Property

    ''' <summary>
    ''' Swallows two window messages so the user cannot drag or maximize the preview; every other
    ''' message goes to the base handler.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)

        Const WM_SYSCOMMAND As Integer = &H112&
        Const WM_NCLBUTTONDBLCLK As Integer = &HA3&
        Const SC_MOVE As Integer = &HF010&

        '---*---*---*---*---*---*---*---*---*---*---*---*
        '*******  メッセージキャンセル（無効）　***********
        '---*---*---*---*---*---*---*---*---*---*---*---*
        'ウィンドウ移動
        If m.Msg = WM_SYSCOMMAND And (m.WParam.ToInt32 And &HFFF0) = SC_MOVE Then
            ' The system uses the low four bits of a WM_SYSCOMMAND wParam, so they are masked off
            ' with &HFFF0 before comparing to SC_MOVE; returning without calling the base drops
            ' the move.
            Exit Sub
        End If
        '最大化
        If m.Msg = WM_NCLBUTTONDBLCLK Then
            ' A double-click on the non-client area, such as the title bar, would otherwise toggle
            ' maximize; dropping it keeps the size set in Shown.
            Exit Sub
        End If


        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' フォームキーダウン 2008/10/14
    ''' </summary>
    Private Sub frmPreview_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' PageUp and PageDown mirror btnPrev and btnNext, but also store the resulting page in
        ' beforePage, so a later Leave on the text box falls back to this page rather than an
        ' older one.
        Select Case e.KeyCode
            Case Keys.Prior
                If ViewerControl1.EnablePrevButton Then
                    ViewerControl1.ViewPage -= 1
                End If
                beforePage = ViewerControl1.ViewPage
                Me.textPage.Text = beforePage.ToString + " / " + _totalPage.ToString
                btnPrev.Enabled = ViewerControl1.EnablePrevButton
                btnNext.Enabled = ViewerControl1.EnableNextButton
            Case Keys.Next
                If ViewerControl1.EnableNextButton Then
                    ViewerControl1.ViewPage += 1
                End If
                beforePage = ViewerControl1.ViewPage
                Me.textPage.Text = beforePage.ToString + " / " + _totalPage.ToString
                btnPrev.Enabled = ViewerControl1.EnablePrevButton
                btnNext.Enabled = ViewerControl1.EnableNextButton
        End Select

    End Sub


    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub frmPreview_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Adds the separator and close button only to the first child whose exact type is
        ' ToolStrip; a derived toolstrip type fails the Is comparison, and Exit For stops a second
        ' button being added.
        For Each con As Control In ViewerControl1.Controls
            If con.GetType Is GetType(ToolStrip) Then
                'ToolStripにセパレータとボタンを追加する

                'セパレータを作成して追加する
                Dim separator As New ToolStripSeparator
                DirectCast(con, ToolStrip).Items.Add(separator)
                'ボタンを作成する
                Dim newButton As New ToolStripButton("閉じる(&X)", My.Resources.imageClose)
                '縦長表示したいときに指定
                newButton.ImageAlign = ContentAlignment.MiddleCenter
                newButton.ImageTransparentColor = Color.White
                '上詰めの時レイアウトがおかしくなる問題の対応
                newButton.TextAlign = ContentAlignment.MiddleCenter
                'Clickイベントハンドラを追加
                AddHandler newButton.Click, AddressOf btnClose_Click
                'ToolStripにボタンを追加する
                DirectCast(con, ToolStrip).Items.Add(newButton)

                Exit For
            End If
        Next
        ViewerControl1.SaveFileName = Me.DocumentTitle
        Me.PanelTop.Visible = False
        Me.Text = _documentTitle
        '印刷一覧を設定する
        Me.ViewerControl1.PrintDocumentName = _documentTitle
        Me.btnSave.Visible = _enabeSave
        ' The initial button states come from TotalPage rather than the viewer's own flags, e.g.
        ' page 1 of 3 leaves Prev disabled and Next enabled.
        If ViewerControl1.ViewPage > 1 Then
            btnPrev.Enabled = True
        Else
            btnPrev.Enabled = False
        End If
        If ViewerControl1.ViewPage < _totalPage Then
            btnNext.Enabled = True
        Else
            btnNext.Enabled = False
        End If
        beforePage = ViewerControl1.ViewPage
        Me.textPage.Text = beforePage.ToString + " / " + _totalPage.ToString
    End Sub

    Private Sub frmPreview_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim mdic As MdiClient = GetMdiClient(Me.MdiParent)
        ' Only applies when the form is an MDI child; placing it at 0,0 with the client
        ' rectangle's size makes it cover the parent's whole workspace once.
        If Not mdic Is Nothing Then
            Me.Location = New Point(0, 0)
            Me.Size = mdic.ClientRectangle.Size
        End If
    End Sub

    ''' <summary>
    ''' Returns the first MdiClient among the form's direct child controls, or Nothing when the form
    ''' is Nothing or has none.
    ''' </summary>
    Public Function GetMdiClient(ByVal f As System.Windows.Forms.Form) As MdiClient
        If Not f Is Nothing Then
            For Each control As Control In f.Controls
                If TypeOf (control) Is MdiClient Then
                    Return control
                End If
            Next
            Return (Nothing)
        Else
            Return (Nothing)
        End If

    End Function

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        With Me.PrintDialog1

            ' PrintOut runs only when SetPrinter returns True, and it receives the document title.
            If ViewerControl1.SetPrinter(True, "") Then
                ViewerControl1.PrintOut(Me._documentTitle)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Depth-first walk in which each control is followed by all of its descendants, so a panel
    ''' holding a button yields the panel, the button, then the panel's next sibling.
    ''' </summary>
    Public Function GetAllControls(ByVal top As Control) As Control()
        Dim cons As New ArrayList
        Dim con As Control
        For Each con In top.Controls
            cons.Add(con)
            cons.AddRange(GetAllControls(con))
        Next con
        Return DirectCast(cons.ToArray(GetType(Control)), Control())
    End Function

    Private Sub btnPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrev.Click
        If ViewerControl1.EnablePrevButton Then
            ViewerControl1.ViewPage -= 1
        End If
        Me.textPage.Text = ViewerControl1.ViewPage.ToString + " / " + _totalPage.ToString
        btnPrev.Enabled = ViewerControl1.EnablePrevButton
        btnNext.Enabled = ViewerControl1.EnableNextButton
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        If ViewerControl1.EnableNextButton Then
            ViewerControl1.ViewPage += 1
        End If
        Me.textPage.Text = ViewerControl1.ViewPage.ToString + " / " + _totalPage.ToString
        btnPrev.Enabled = ViewerControl1.EnablePrevButton
        btnNext.Enabled = ViewerControl1.EnableNextButton
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If btnSave.Enabled Then
            SaveFileDialog1.Filter = "Microsoft Excel ﾌﾞｯｸ(*.xls)|*.xls"

            SaveFileDialog1.FileName = Me.Text
            If SaveFileDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                ' Repainting before and after the save lets the form redraw the area under the
                ' closed dialog before SaveAs runs and again once it returns.
                Me.Refresh()
                ViewerControl1.SaveAs(SaveFileDialog1.FileName, xlsVersion.Excel2003)
                Me.Refresh()
            End If
        End If
    End Sub

    Private Sub textPage_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles textPage.Enter
        ' The box normally reads like "3 / 5", which is not numeric, so beforePage is usually left
        ' alone here; the box then shows the bare page number for editing.
        If IsNumeric(textPage.Text) Then
            beforePage = CInt(textPage.Text)
        End If
        textPage.Text = ViewerControl1.ViewPage.ToString
    End Sub

    Private Sub textPage_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles textPage.Leave
        ' Accepts only whole numbers from 1 to _totalPage and falls back to beforePage otherwise,
        ' e.g. with 5 pages and beforePage 3, typing 9 leaves the viewer on page 3 and the label
        ' reading "3 / 5".
        If IsNumeric(textPage.Text) AndAlso (CInt(textPage.Text) >= 1 And CInt(textPage.Text) <= _totalPage) Then
            beforePage = CInt(textPage.Text)
        End If
        ViewerControl1.ViewPage = beforePage
        textPage.Text = beforePage.ToString + " / " + _totalPage.ToString
    End Sub

    Private Sub textPage_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textPage.KeyPress
        e.Handled = IsKeyNumeric(e.KeyChar)
        ' Character 13 is the Enter key, which applies the typed page the same way as Leave while
        ' the box keeps focus.
        If Asc(e.KeyChar) = 13 Then
            If IsNumeric(textPage.Text) AndAlso (CInt(textPage.Text) >= 1 And CInt(textPage.Text) <= _totalPage) Then
                beforePage = CInt(textPage.Text)
            End If
            ViewerControl1.ViewPage = beforePage
            textPage.Text = beforePage.ToString + " / " + _totalPage.ToString
        End If

    End Sub

    Private Sub btnZoom100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZoom100.Click
        ViewerControl1.ViewZoom = 100
    End Sub

    Private Sub btnZoomFit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZoomFit.Click
        ViewerControl1.ViewZoom = -1
    End Sub

    Private Sub btnWidthFit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWidthFit.Click
        ViewerControl1.ViewZoom = -2
    End Sub


    ''' <summary>
    ''' Last accepted page number, shared by the key, text box and Load handlers as the page to fall
    ''' back to.
    ''' </summary>
    Dim beforePage As Integer
    Private Sub frmPreview_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Me.Dispose()
    End Sub
End Class
