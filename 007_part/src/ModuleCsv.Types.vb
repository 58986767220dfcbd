' Declares private structures that group Year/Month figures, balance totals and budget amounts as
' Long values, an enum indexing the CSV file kinds, and a helper that turns a field value into a
' Long.
Option Strict Off
Option Explicit On

Partial Module ModuleCsv

    Private Structure stKeijouTaxIN
        Dim Year As Integer
        Dim Month As Integer
        Dim Keijou As ModuleTax.stKaniKazeiInput
    End Structure

    ''' <summary>
    ''' Members number from 0 upward in declaration order, so KANI_ZEI_IN is 7.
    ''' </summary>
    Public Enum enumCsvFile
        SISETU = 0
        GETUJI
        YOSAN
        KAMOKU
        ZENNENDO
        ZEI_IN
        ZEI_OUT
        KANI_ZEI_IN
    End Enum

    Private Structure stZandaka
        Dim ZenGetuZan As Long
        Dim Total_L As Long
        Dim Total_R As Long
        Dim TougetuZan As Long
        Dim Tax99Sum As Long
        Dim Tax98Sum As Long
        Dim Tax97Sum As Long
        Dim Tax91Sum As Long
        Dim Tax99Sagaku As Long
        Dim Tax98Sagaku As Long
        Dim Tax97Sagaku As Long
        Dim Tax91Sagaku As Long
    End Structure
    Private Structure stGetujiZandaka
        Dim Syunyu As stZandaka
        Dim Sisyutu As stZandaka
    End Structure

    Private Structure stYosan
        Dim Yosan As Long
        Dim Tax91Yosan As Long
        Dim Tax99Yosan As Long
        Dim Tax98Yosan As Long
        Dim Tax97Yosan As Long
    End Structure

    ''' <summary>
    ''' Returns 0 for DBNull or non-numeric input. Numeric input passes through CDec and is then
    ''' narrowed to Long with round-half-to-even, so "12.5" becomes 12. Values outside the Long
    ''' range throw OverflowException.
    ''' </summary>
    Function NullYen(ByRef Value As Object) As Long

        If IsDBNull(Value) = True Then
            NullYen = 0
        ElseIf IsNumeric(Value) = True Then
            NullYen = CDec(Value)
        Else
            NullYen = 0
        End If
    End Function

End Module
