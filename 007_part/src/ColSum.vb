' Holds one row of values: several string codes and names, a Decimal amount and a page number,
' with no behavior of its own.
Option Strict On
Option Explicit On

Public Class ColSum
    Public Property PrtMiNo As String
    Public Property KeiriKubun As String
    Public Property KeiriKubunMei As String
    Public Property RowKoteiCode_L As String
    Public Property RowKamokuCode_L As String
    Public Property RowKamokuMei_L As String
    Public Property Kingaku As Decimal
    Public Property PageNo As String

End Class
