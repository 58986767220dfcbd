' Holds standalone shared helpers with no state passing between them; any code in the project can
' call them unqualified because they live in a Module.
Imports System.Globalization

Module ModulePublic

    Public LineColor As System.Drawing.Color = Color.FromArgb(255, 253, 253)

    Public Function strGengo(value As Date) As String
        Dim GengoName() As String = {"明治", "大正", "昭和", "平成", "令和"}
        Dim StrFmt As String
        ' Braces are not date format characters, so they pass through unchanged as placeholders
        ' for String.Format. The slash becomes the culture's date separator.
        StrFmt = value.ToString("{0}{1}/MM/dd")
        Dim jc As New JapaneseCalendar()
        ' GetEra counts from 1 in the order of the names array, so subtracting one picks the name.
        ' For example, era 5, year 3 yields "令和3/MM/dd" with the month and day filled in.
        Return String.Format(StrFmt, GengoName(jc.GetEra(value) - 1), jc.GetYear(value))
    End Function

    '/*********************************************************************/
    'System.Windows.Forms.Control のダブルバッファを有効にする
    '*********************************************************************/
    ''' <summary>
    ''' コントロールのダブルバッファを有効にする
    ''' </summary>
    Public Sub EnableDoubleBuffering(ByVal control As System.Windows.Forms.Control)
        'DoubleBufferedプロパティを有効にする
        control.GetType().InvokeMember("DoubleBuffered", System.Reflection.BindingFlags.SetProperty _
    Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic, Nothing, control, New Object() {True})
    End Sub


    Public ReadOnly Property UserFolder As String
        Get
            ' Resolves to the current user's roaming application-data folder.
            Return System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData)
        End Get
    End Property

End Module
