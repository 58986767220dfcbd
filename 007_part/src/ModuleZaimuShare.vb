' Helpers shared across the module: one reads a single value from an INI-style text file, one
' works out the next numeric ID for a table through ADODB on the connection `DB`, and one checks
' whether a string parses as a date. Each function stands alone; they share no state and need no
' call order.
Option Strict Off
Option Explicit On

Module ModuleZaimuShare

    Public Function GetiniFile(ByRef ClassName As String, ByRef EntryName As String, ByVal FileName As String, ByRef getStr As String) As Integer

        Dim FileB As Integer
        Dim FileN As String
        Dim ComB As Integer
        Dim Commentline As String
        Dim nBuff As String
        Dim EntriB As Integer

        Dim ClassNameFind As Boolean

        ' Return codes: 0 means the value was found, 1 means the file is missing, 2 means the next
        ' section header came after the matched section, and -1 means the entry was not found.
        GetiniFile = 0 'データ取得

        getStr = ""

        If Dir(FileName) = "" Then
            GetiniFile = 1 'ファイルが存在しない
            Exit Function
        End If

        FileB = FreeFile()
        FileN = FileName

        FileOpen(FileB, FileN, OpenMode.Input)

        ClassNameFind = False
        Do While Not EOF(FileB)

            Commentline = LineInput(FileB) 'ラインインプット

            ' Lines are trimmed on both sides, so only a ';' in the first non-blank column marks a
            ' comment.
            nBuff = RTrim(LTrim(Commentline))
            ComB = InStr(nBuff, ";")

            If nBuff <> "" Then 'ブランクでない。

                If ComB <> 1 Then 'コメントでない。

                    If Microsoft.VisualBasic.Left(nBuff, 1) = "[" Then
                        If ClassNameFind = True Then
                            FileClose(FileB)
                            GetiniFile = 2
                            Exit Function
                        Else

                            ' A section matches when the class name appears anywhere in the header
                            ' line, so the brackets need not be part of `ClassName`.
                            If InStr(nBuff, ClassName) <> 0 Then
                                ClassNameFind = True
                            End If

                        End If
                    Else

                        EntriB = InStr(nBuff, "=")
                        ' The key before the first '=' must equal `EntryName` exactly. For
                        ' example, "Mode=1" yields "1", and "Mode = 1" does not match "Mode".
                        If EntriB > 0 AndAlso Microsoft.VisualBasic.Left(nBuff, EntriB - 1) = EntryName Then
                            If ClassNameFind Then
                                '項目がある
                                getStr = Mid(nBuff, EntriB + 1)
                                FileClose(FileB)
                                Exit Function
                            Else
                                '末端まで行った
                                FileClose(FileB)
                                GetiniFile = -1 'データ取得できなかった
                                Exit Function
                            End If
                        End If

                    End If

                End If

            End If

        Loop

        FileClose(FileB)
        ' The end of the file was reached without a match.
        GetiniFile = -1

        Exit Function

    End Function


    Public Function GetMaxID( _
                            ByRef TBName As Object, _
                            ByRef FDName As Object, _
                            Optional ByRef ShortMode As Object = Nothing _
                                                ) As Integer

        Dim MaxID As Integer

        Dim RS As ADODB.Recordset

        Dim SQL As String

        ' This default is returned when the recordset has no row.
        MaxID = 1

        ' Any non-Nothing `ShortMode` value limits the search to rows whose ShortCut is not NULL.
        If ShortMode Is Nothing Then
            SQL = "SELECT MAX(" & FDName & ")  AS MaxCode FROM " & TBName
        Else
            SQL = "SELECT MAX(" & FDName & ") As CodeMax FROM " & TBName & " WHERE ShortCut IS Not NULL"
        End If

        RS = New ADODB.Recordset
        RS.Open(SQL, DB, 0, 1)
        Try
            If RS.EOF = False Then
                If ShortMode Is Nothing Then
                    ' A NULL maximum, such as from an empty table, gives 0 + 1 = 1; a maximum of
                    ' 41 gives 42.
                    MaxID = IIf(IsDBNull(RS.Fields("MaxCode").Value), 0, RS.Fields("MaxCode").Value) + 1
                Else
                    MaxID = IIf(IsDBNull(RS.Fields("CodeMax").Value), 0, RS.Fields("CodeMax").Value) + 1
                End If
            End If
        Finally
            ' The recordset is closed even if reading the field throws.
            RS.Close()
            GetMaxID = MaxID
        End Try
    End Function

    Public Function IsDate(ByVal Expression As String) As Boolean
        Dim Dte As Date
        On Error GoTo InvalidDate

        ' A parse failure jumps to `InvalidDate`, so any string `DateValue` rejects returns False.
        Dte = DateValue(Expression)

        IsDate = True
        Exit Function

InvalidDate:
        IsDate = False
        Exit Function
    End Function

End Module
