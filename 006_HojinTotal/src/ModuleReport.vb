' Holds report state as public module fields that other report code reads and writes: settings
' arrays, recordsets, totals and flags. Public_GetSisetuRecord goes through facility and
' accounting-code pairs in order and builds one SQL query for each consecutive run of equal
' SisetuCode. Each query is HeadSQL, then the OR-joined conditions, then FootSQL. It is opened as
' a read-only client-side ADO recordset on DB and stored in row RSCount of RS.
Option Strict Off
Option Explicit On

Imports System.Text
Imports ADODB

Partial Module ModuleReport

    Public AccountingFlag As Boolean

    Public RepKeiriInfoArray As New ArrayList()  '帳票出力用設定配列
    Public KeiriInfo() As REP_KEIRI_INFO '帳票用=====

    Public BaseInfo As REP_PUBLIC_INFO
    Public DataDetailCount As Integer

    Public KamokuInfo() As kamokuKingaku

    Public ReportViewerType As Integer

    Public HiddenMessage As String
    Public HiddenWord As Integer
    Public Const HWORD_CANCEL As Integer = -1
    Public Const HWORD_CODE As Integer = 1
    Public Const rsA4Vart As Integer = 6
    Public Const rsA3Hori As Integer = 15
    Public Const MEISAI_COLOR As Integer = 14342874
    Public Const KEIRI_SQL_MAX As Integer = 30
    Public ThousandFigures As Integer
    Public RepKeiriInfo As stRepKeiriInfo
    Public KamokuJouhou As stKamokuJyouhou
    Public Syunyu As stSyunyu
    Public Shisyutu As stShisyutu
    Public StandardInfo() As String
    Public KRS As Recordset
    Public URS() As Recordset
    Public TRS() As Recordset
    Public PrintType As Integer
    Public PrintFormat As Integer

    Public TaxKubun As Integer      ' 消費税区分　　１：内税、　２：外税
    Public KazeiKubun As Integer    ' 課税区分　　１：課税事務所、　２：免税事務所

    Public NotPrintFlag As Boolean

    Public GenkaList_Total1 As Long
    Public GenkaList_Total2 As Long
    Public TotalPrintFlag As Boolean
    Public KamokuJouhouArray As New ArrayList()
    Public SyunyuArray As New ArrayList()
    Public ShisyutuArray As New ArrayList()
    Public KazeiMeisaiList As New ArrayList()
    Public InPrice As Long = 0
    Public OutPrice As Long = 0
    Public SyurouBessiNo As Integer = 0
    '************************************************************************************
    Public Sub Public_GetSisetuRecord(ByRef Info() As SISETU_KEIRI_CODE,
                                        ByRef RS(,) As Recordset,
                                        ByRef HeadSQL As String,
                                        ByRef FootSQL As String,
                                        ByRef RSCount As Integer,
                                        ByRef RS_MAX As Integer)

        Dim W_SQL As StringBuilder
        Dim i As Integer
        Dim j As Integer = 0
        Dim sCriteria As String
        ' The -1 starting value makes the first entry open a new group.
        Dim w_tmp_Code2 As Integer = -1

        ' The second dimension starts at one column per entry, the most groups possible, and is
        ' trimmed at the end.
        ReDim Preserve RS(RS_MAX, UBound(Info))

        ' Only neighbouring equal SisetuCode values share a query, so codes 10,20,10 give three
        ' queries rather than two.
        For i = 0 To UBound(Info)
            '新しい経理コードの時インデックスを更新
            If w_tmp_Code2 <> Info(i).SisetuCode Then
                w_tmp_Code2 = Info(i).SisetuCode
                sCriteria = HeadSQL
                '施設Codeが変わるまで
                While (w_tmp_Code2 = Info(i).SisetuCode)
                    ' CheckYosanPrintType decides whether the conditions name M_予算 or M_残高
                    ' columns, so the surrounding SQL has to contain that table.
                    If CheckYosanPrintType() Then
                        sCriteria = sCriteria & " (M_予算.施設Code = " & Info(i).SisetuCode.ToString()
                        sCriteria = sCriteria & " AND M_予算.事業区分 = " & Info(i).keiriCode.ToString() & ")"
                        sCriteria = sCriteria & " OR"
                    Else
                        sCriteria = sCriteria & " (M_残高.施設Code = " & Info(i).SisetuCode.ToString()
                        sCriteria = sCriteria & " AND M_残高.事業区分 = " & Info(i).keiriCode.ToString() & ")"
                        sCriteria = sCriteria & " OR"
                    End If
                    ' Advancing i here consumes the group, and the count check stops at the end of
                    ' the array.
                    i = i + 1
                    If i >= Info.Count Then
                        Exit While
                    End If
                End While
                ' Steps back so that Next lands on the first entry of the next group. For codes
                ' 10,10,20 the While exits at i=2, i becomes 1, and Next moves to 2.
                i = i - 1
                ' Removes the trailing " OR" left after the last condition.
                sCriteria = Left(sCriteria, Len(sCriteria) - 3)
                sCriteria = sCriteria & FootSQL

                W_SQL = New StringBuilder()
                W_SQL.AppendLine(sCriteria)

                RS(RSCount, j) = New Recordset
                ' With a client cursor, setting Optimize on 固定コード builds a local index for later
                ' Find or Filter on that column.
                RS(RSCount, j).CursorLocation = CursorLocationEnum.adUseClient

                With RS(RSCount, j)
                    .Open(W_SQL.ToString, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                    .Fields("固定コード").Properties("Optimize").Value = True
                End With
                j = j + 1
            End If
        Next

        ' Trims the columns to the j queries actually opened, so UBound gives the last used one.
        ReDim Preserve RS(RS_MAX, j - 1)
    End Sub
End Module
