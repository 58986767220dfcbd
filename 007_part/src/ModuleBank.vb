''' <summary>
''' Maps bank account codes to display names through the BankAccount table, which GetAccountName
''' searches.
''' </summary>
Module ModuleBank
    Public Enum enumBankAccount
        BANK_ACCOUNT_FUTU = 1
        BANK_ACCOUNT_TOZA = 2
        BANK_ACCOUNT_TUTI = 3
        BANK_ACCOUNT_BETTO = 4
        BANK_ACCOUNT_SONOTA = 9
    End Enum

    Public Structure stBankAccount
        Public ID As enumBankAccount
        Public Name As String
        Public Sub New(ByVal _id As enumBankAccount, ByVal _name As String)
            Me.ID = _id
            Me.Name = _name
        End Sub
    End Structure

    ''' <summary>
    ''' Only four codes have entries; BANK_ACCOUNT_SONOTA (9) has none.
    ''' </summary>
    Public BankAccount() As stBankAccount = {
                        New stBankAccount(enumBankAccount.BANK_ACCOUNT_FUTU, "普通"), _
                        New stBankAccount(enumBankAccount.BANK_ACCOUNT_TOZA, "当座"), _
                        New stBankAccount(enumBankAccount.BANK_ACCOUNT_TUTI, "通知"), _
                        New stBankAccount(enumBankAccount.BANK_ACCOUNT_BETTO, "別途")}

    ''' <summary>
    ''' Scans the table in order and stops at the first ID equal to value, so 2 yields 当座; a value
    ''' with no entry, such as 9, returns an empty string.
    ''' </summary>
    Public Function GetAccountName(ByVal value As Object) As String
        Dim name As String = ""
        Dim bank As stBankAccount

        For Each bank In BankAccount
            If value = bank.ID Then
                name = bank.Name
                Exit For
            End If
        Next

        Return name
    End Function
End Module
