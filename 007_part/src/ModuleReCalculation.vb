' Shares state across the module's parts: a date, a progress bar and label, two decimal totals,
' and a ClassTotalCode reference.
Partial Module ModuleReCalculation
    Dim MyFirstDate As Date
    Dim MyP_Bar As System.Windows.Forms.ProgressBar
    Dim MylblMsg As System.Windows.Forms.Label

    ''' <summary>
    ''' Decimal keeps these running totals exact, without floating-point rounding.
    ''' </summary>
    Private JikiNozoku_TOTAL_L As Decimal   '次期残高、前期残高
    Private JikiNozoku_TOTAL_R As Decimal   '次期残高、前期残高
    Private ParentCode As ClassTotalCode

End Module
