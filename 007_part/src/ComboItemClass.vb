' Pairs an Id with a Name for combo box entries, where ToString writes them as "Id:Name" and
' FromFormatted splits that text back into a new instance.
Option Strict On

''' <summary>
''' コンボボックス用
''' </summary>
Public Class ComboItemClass
    ''' <summary>
    ''' 名前
    ''' </summary>
    Public Property Name() As String
    ''' <summary>
    ''' Id
    ''' </summary>
    Public Property Id() As String

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="id">コンボボックスに設定するID</param>
    ''' <param name="name">コンボボックスに設定する値</param>
    Sub New(ByVal id As String, ByVal name As String)
        Me.Id = id
        Me.Name = name
    End Sub

    ''' <summary>
    ''' 「ID:名前」の形式で返す
    ''' </summary>
    Public Overrides Function ToString() As String

        ' Reads as (Id = "") = False, so text is produced when either part is non-empty; Id "01"
        ' with empty Name gives "01:", and both empty give "".
        If Id = "" = False Or Name = "" = False Then
            Return String.Format("{0}:{1}", Id, Name)
        End If
        Return ""

    End Function

    ''' <summary>
    ''' コンボボックスより対象判断。
    ''' </summary>
    ''' <remarks>「ID:名前」の形式に合っている場合は新しいインスタンスを呼び出し元へ返す</remarks>
    Public Shared Function FromFormatted(ByVal value As String) As ComboItemClass
        If value Is Nothing = False Then
            Dim array() As String
            array = value.Split(CChar(":"))

            ' "01:Cash" gives Id "01" and Name "Cash"; text with no colon, or with a colon inside
            ' the name, gives Nothing.
            If array.Length = 2 Then
                Return New ComboItemClass(array(0), array(1))
            End If
        End If
        Return Nothing
    End Function
End Class
