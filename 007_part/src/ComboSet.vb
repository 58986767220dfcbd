' Lets DataGridView combo cells hold ComboItemClass objects while showing and parsing them as
' plain text.
Imports System.ComponentModel

Public Class CustomComboBoxCell
    Inherits DataGridViewComboBoxCell
    'def format tostring to .value
    'set .value return obj ComboItemClass instance 

    Public Sub New()
        ' Do nothing
    End Sub

    ''' <summary>
    ''' DirectCast needs formattedValue to be a String or Nothing; building the item from that text
    ''' is left to ComboItemClass.FromFormatted.
    ''' </summary>
    Public Overrides Function ParseFormattedValue(formattedValue As Object, cellStyle As DataGridViewCellStyle, formattedValueTypeConverter As TypeConverter, valueTypeConverter As TypeConverter) As Object
        '表格初始化全違背格式，需處理
        Dim rtn As String = DirectCast(formattedValue, String)
        Return ComboItemClass.FromFormatted(rtn)
    End Function

    ''' <summary>
    ''' value must be Nothing or a ComboItemClass, or the CType cast throws.
    ''' </summary>
    Protected Overrides Function GetFormattedValue(value As Object, rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle, valueTypeConverter As TypeConverter, formattedValueTypeConverter As TypeConverter, context As DataGridViewDataErrorContexts) As Object
        '表格中的格式為text
        '設置表格內顯示格式
        '所以只需要回傳一般字串就好

        Dim rtn As ComboItemClass = CType(value, ComboItemClass)
        ' An empty cell shows as an empty string rather than failing on ToString.
        If value Is Nothing Then
            value = ""
        Else
            value = rtn.ToString
        End If

        Return value

    End Function

End Class

Public Class CustomTextBoxCell
    Inherits DataGridViewTextBoxCell

    Public Sub New()
        ' Do nothing
    End Sub


End Class
