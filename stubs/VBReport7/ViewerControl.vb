' Stands in for the VBReport7 report engine's viewer (AdvanceSoftware.VBReport7.ViewerControl): it shows
' the current page's cells as text ("name<TAB>value"), moves between pages and saves every page as text.
' Printing writes every page as that text to the standard output. Its toolbar (a plain ToolStrip, which
' frmPreview looks for) has page moves, save and print.
Namespace AdvanceSoftware.VBReport7

    Public Class ViewerControl
        Inherits UserControl

        Private ReadOnly view As New TextBox With {.Multiline = True, .ReadOnly = True, .WordWrap = False,
            .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill, .BackColor = Color.White}
        Private ReadOnly tool As New ToolStrip With {.Dock = DockStyle.Top}
        Private ReadOnly pageLabel As New ToolStripLabel
        Private ReadOnly prev As New ToolStripButton("前ページ")
        Private ReadOnly nxt As New ToolStripButton("次ページ")
        Private _document As ReportDocument
        Private _page As Integer = 1
        Private _zoom As Integer = 100

        Public Property ShowSheetName As Boolean = True
        Public Property SaveFileName As String = ""
        Public Property PrintDocumentName As String = ""
        Public ReadOnly Property IsSaved As Boolean
        Public ReadOnly Property ErrorNo As VBReport7.ErrorNo = VBReport7.ErrorNo.None

        Public Sub New()
            Dim save As New ToolStripButton("保存")
            Dim print As New ToolStripButton("印刷")
            AddHandler prev.Click, Sub() ViewPage -= 1
            AddHandler nxt.Click, Sub() ViewPage += 1
            AddHandler save.Click, AddressOf SaveClick
            AddHandler print.Click, Sub() PrintOut(PrintDocumentName)
            tool.Items.AddRange(New ToolStripItem() {prev, pageLabel, nxt, New ToolStripSeparator, save, print})
            Controls.Add(view)
            Controls.Add(tool)
            ShowPage()
        End Sub

        Public Property Document As ReportDocument
            Get
                Return _document
            End Get
            Set(value As ReportDocument)
                _document = value
                _page = 1
                ShowPage()
            End Set
        End Property

        Public Sub Clear()
            Document = Nothing
        End Sub

        Private ReadOnly Property PageCount As Integer
            Get
                Return If(_document Is Nothing, 0, _document.Pages.Count)
            End Get
        End Property

        ''' <summary>The page shown, from 1; a value outside the document is taken to its first or last page.</summary>
        Public Property ViewPage As Integer
            Get
                Return _page
            End Get
            Set(value As Integer)
                _page = Math.Max(1, Math.Min(value, PageCount))
                ShowPage()
            End Set
        End Property

        Public ReadOnly Property EnablePrevButton As Boolean
            Get
                Return _page > 1
            End Get
        End Property

        Public ReadOnly Property EnableNextButton As Boolean
            Get
                Return _page < PageCount
            End Get
        End Property

        ''' <summary>Percent of the normal text size; -1 (whole page) and -2 (page width) show it at 100.</summary>
        Public Property ViewZoom As Integer
            Get
                Return _zoom
            End Get
            Set(value As Integer)
                _zoom = value
                view.Font = New Font(Font.FontFamily, Font.Size * If(value > 0, value, 100) / 100.0F)
            End Set
        End Property

        ''' <summary>Takes the default printer.</summary>
        Public Function SetPrinter(showDialog As Boolean, printerName As String) As Boolean
            Return True
        End Function

        ''' <summary>The stand-in's printer: writes every page's cells to the standard output, as SaveAs writes them.</summary>
        Public Sub PrintOut(Optional title As String = "")
            Console.Out.Write(AllPagesText())
            Console.Out.Flush()
        End Sub

        ''' <summary>Writes every page's cells to the file as text (UTF-8), whatever the version.</summary>
        Public Sub SaveAs(fileName As String, version As xlsVersion)
            IO.File.WriteAllText(fileName, AllPagesText(), System.Text.Encoding.UTF8)
            _IsSaved = True
        End Sub

        ''' <summary>Every page: a "[sheet] n / count" line, then its cells as "name&lt;TAB&gt;value" lines.</summary>
        Private Function AllPagesText() As String
            Dim sb As New System.Text.StringBuilder
            For i As Integer = 0 To PageCount - 1
                sb.Append("[" & _document.Pages(i).Sheet & "] " & (i + 1) & " / " & PageCount & vbCrLf)
                sb.Append(_document.PageText(i))
            Next
            Return sb.ToString()
        End Function

        Private Sub SaveClick(sender As Object, e As EventArgs)
            Using dlg As New SaveFileDialog With {.FileName = SaveFileName, .Filter = "*.xls|*.xls"}
                If dlg.ShowDialog(Me) = DialogResult.OK Then SaveAs(dlg.FileName, xlsVersion.Excel2003)
            End Using
        End Sub

        Private Sub ShowPage()
            prev.Enabled = EnablePrevButton
            nxt.Enabled = EnableNextButton
            pageLabel.Text = If(PageCount = 0, 0, _page) & " / " & PageCount
            If PageCount = 0 Then
                view.Text = ""
            Else
                view.Text = If(ShowSheetName, "[" & _document.Pages(_page - 1).Sheet & "]" & vbCrLf, "") & _document.PageText(_page - 1)
            End If
            view.Select(0, 0)
        End Sub
    End Class

End Namespace
