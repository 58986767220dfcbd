' Stands in for the VBReport7 report engine (AdvanceSoftware.VBReport7.Xls): it reads no template and
' renders nothing. Each page keeps the cells written to it, by name ("**var", "A1", "A1:B2"), in order.
Namespace AdvanceSoftware.VBReport7.Xls

    Public Class XlsReport
        Public Property FileName As String
        Public Property SheetName As String = ""
        Public Property ExcelMode As Boolean
        Public ReadOnly Property Report As ReportPart
        Public ReadOnly Property Page As PagePart
        Public ReadOnly Property Document As ReportDocument = New ReportDocument
        Public ReadOnly Property ErrorNo As VBReport7.ErrorNo = VBReport7.ErrorNo.None
        Public ReadOnly Property ErrorMessage As String = ""
        Friend Current As ReportPage

        Public Sub New()
            Report = New ReportPart(Me)
            Page = New PagePart(Me)
        End Sub

        ''' <summary>A cell by template name or address; dx, dy move it by columns and rows.</summary>
        Public Function Cell(name As String, Optional dx As Integer = 0, Optional dy As Integer = 0) As CellRef
            Dim x, y As Integer
            If (dx <> 0 OrElse dy <> 0) AndAlso ParseA1(name, x, y) AndAlso Not name.Contains(":") Then
                name = A1(x + dx, y + dy)
            ElseIf dx <> 0 OrElse dy <> 0 Then
                name &= "(" & dx & "," & dy & ")"
            End If
            If Current Is Nothing Then NewPage(SheetName)
            Dim c As CellRef = Current.Cells.Find(Function(e) e.Name = name)
            If c Is Nothing Then
                c = New CellRef(name)
                Current.Cells.Add(c)
            End If
            Return c
        End Function

        ''' <summary>The range from column x1, row y1 to x2, y2 (0-based).</summary>
        Public Function Pos(x1 As Integer, y1 As Integer, x2 As Integer, y2 As Integer) As CellRef
            Return Cell(If(x1 = x2 AndAlso y1 = y2, A1(x1, y1), A1(x1, y1) & ":" & A1(x2, y2)))
        End Function

        ''' <summary>With no template no variable has a place on the sheet: (-1, -1).</summary>
        Public Function GetVarNamePos(name As String, index As Integer) As Point
            Return New Point(-1, -1)
        End Function

        ''' <summary>Drops the address cells of rows row .. row+count-1 (0-based) and moves the rows below up.</summary>
        Public Sub RowDelete(row As Integer, Optional count As Integer = 1)
            If Current Is Nothing Then Exit Sub
            Current.Cells.RemoveAll(Function(c) c.Row >= row AndAlso c.Row < row + count)
            MoveRows(row + count, -count)
        End Sub

        Public Sub RowInsert(row As Integer, count As Integer)
            If Current IsNot Nothing Then MoveRows(row, count)
        End Sub

        Public Sub Dispose()
            Current = Nothing
        End Sub

        Private Sub MoveRows(fromRow As Integer, delta As Integer)
            For Each c As CellRef In Current.Cells
                If c.Row >= fromRow Then
                    Dim parts As String() = c.Name.Split(":"c)
                    For i As Integer = 0 To parts.Length - 1
                        Dim x, y As Integer
                        ParseA1(parts(i), x, y)
                        parts(i) = A1(x, y + delta)
                    Next
                    c.Name = String.Join(":", parts)
                End If
            Next
        End Sub

        Friend Sub NewPage(sheet As String)
            If Current Is Nothing OrElse Current.Cells.Count > 0 Then
                Current = New ReportPage(sheet)
                Document.Pages.Add(Current)
            Else
                Current.Sheet = sheet
            End If
        End Sub

        ''' <summary>"A1" style address of column x, row y (0-based).</summary>
        Friend Shared Function A1(x As Integer, y As Integer) As String
            If x < 0 OrElse y < 0 Then Return "R" & (y + 1) & "C" & (x + 1)
            Dim col As String = ""
            x += 1
            Do While x > 0
                col = ChrW(AscW("A"c) + (x - 1) Mod 26) & col
                x = (x - 1) \ 26
            Loop
            Return col & (y + 1)
        End Function

        ''' <summary>Reads an "A1" address into column x, row y (0-based); False for a template name.</summary>
        Friend Shared Function ParseA1(name As String, ByRef x As Integer, ByRef y As Integer) As Boolean
            Dim m = System.Text.RegularExpressions.Regex.Match(name, "^([A-Z]+)([0-9]+)(:|$)")
            If Not m.Success Then Return False
            x = 0
            For Each ch As Char In m.Groups(1).Value
                x = x * 26 + (AscW(ch) - AscW("A"c) + 1)
            Next
            x -= 1
            y = CInt(m.Groups(2).Value) - 1
            Return True
        End Function

        Public Class ReportPart
            Private ReadOnly r As XlsReport
            Friend Sub New(report As XlsReport)
                r = report
            End Sub

            ''' <summary>A new document, so one handed to a viewer before keeps its pages.</summary>
            Public Sub Start()
                r._Document = New ReportDocument
                r.Current = Nothing
            End Sub

            ''' <summary>The output goes to the in-memory document; there is no file to open.</summary>
            Public Sub File()
            End Sub

            Public Sub [End]()
                r.Current = Nothing
            End Sub
        End Class

        Public Class PagePart
            Private ReadOnly r As XlsReport
            Public ReadOnly Property Attr As PageAttr

            Friend Sub New(report As XlsReport)
                r = report
                Attr = New PageAttr(report)
            End Sub

            Public Sub Start(sheet As String, pageNo As String)
                r.NewPage(sheet)
            End Sub

            Public Sub [End]()
                r.Current = Nothing
            End Sub

            ''' <summary>Rows fromRow..toRow of the template again: a new page of the same sheet.</summary>
            Public Sub Repeat(fromRow As Integer, toRow As Integer)
                r.NewPage(LastSheet())
            End Sub

            Public Sub [Next](newPage As Boolean)
                r.NewPage(LastSheet())
            End Sub

            Public ReadOnly Property TotalCount As Integer
                Get
                    Return r.Document.Pages.Count
                End Get
            End Property

            ''' <summary>The current page's sheet name.</summary>
            Public Property Name As String
                Get
                    Return LastSheet()
                End Get
                Set(value As String)
                    If r.Current Is Nothing Then r.NewPage(value)
                    r.Current.Sheet = value
                End Set
            End Property

            Private Function LastSheet() As String
                If r.Current IsNot Nothing Then Return r.Current.Sheet
                If r.Document.Pages.Count > 0 Then Return r.Document.Pages(r.Document.Pages.Count - 1).Sheet
                Return r.SheetName
            End Function
        End Class

        Public Class PageAttr
            Private ReadOnly r As XlsReport
            Friend Sub New(report As XlsReport)
                r = report
            End Sub

            ''' <summary>Left, centre and right footer of the current page.</summary>
            Public Sub Footer(left As String, center As String, right As String)
                If r.Current Is Nothing Then r.NewPage(r.SheetName)
                r.Current.Footer = {left, center, right}
            End Sub
        End Class
    End Class

    Public Class CellRef
        Friend Name As String
        Public Property Value As Object
        Public Property RowHeight As Single
        Public ReadOnly Property Attr As New CellAttr(Nothing)

        Friend Sub New(name As String)
            Me.Name = name
        End Sub

        ''' <summary>The 0-based row of an address cell; -1 for a template name.</summary>
        Friend ReadOnly Property Row As Integer
            Get
                Dim x, y As Integer
                Return If(XlsReport.ParseA1(Name, x, y), y, -1)
            End Get
        End Property
    End Class

    Public Class CellAttr
        Public Property BackColor As xlColor
        Public Property Format As String
        Public Property MergeCells As Boolean
        Public Property HorizontalAlignment As VBReport7.HorizontalAlignment
        Public Property ShrinkToFit As Boolean
        Public Property FontName As String
        Public Property FontPoint As Single
        Friend ReadOnly Lines As New Dictionary(Of String, KeyValuePair(Of BorderStyle, xlColor))

        Public Sub New(report As XlsReport)
        End Sub

        Public Sub LineTop(style As BorderStyle, color As xlColor)
            Lines("Top") = New KeyValuePair(Of BorderStyle, xlColor)(style, color)
        End Sub

        Public Sub LineBottom(style As BorderStyle, color As xlColor)
            Lines("Bottom") = New KeyValuePair(Of BorderStyle, xlColor)(style, color)
        End Sub

        Public Sub LineRight(style As BorderStyle, color As xlColor)
            Lines("Right") = New KeyValuePair(Of BorderStyle, xlColor)(style, color)
        End Sub
    End Class

End Namespace
