''' <summary>
''' Gives byte offsets and lengths for the fields of one symbol database record, chosen by list
''' version. Version 9 uses 128-byte records and version 10 uses 140-byte records, with the same
''' field positions in both. Any other version leaves every value zero.
''' </summary>
Class SymbolFileDescriptor
    Public SYMBOL_RECORD_LENGTH As Short

    Public ISSUE_NAME_0 As Short
    Public ISSUE_NAME_LEN As Short
    Public SYMBOL_0 As Short
    Public SYMBOL_LEN As Short
    Public EXCHANGE_0 As Short
    Public EXCHANGE_LEN As Short

    Public Sub New(ByVal symbollistversion As Integer)


        If symbollistversion = 9 Then
            SYMBOL_RECORD_LENGTH = 128

            ISSUE_NAME_0 = 12
            ISSUE_NAME_LEN = 17
            SYMBOL_0 = 58
            SYMBOL_LEN = 9
            EXCHANGE_0 = 73
            EXCHANGE_LEN = 7
        ElseIf symbollistversion = 10 Then
            SYMBOL_RECORD_LENGTH = 140

            ISSUE_NAME_0 = 12
            ISSUE_NAME_LEN = 17
            SYMBOL_0 = 58
            SYMBOL_LEN = 9
            EXCHANGE_0 = 73
            EXCHANGE_LEN = 7
        End If
    End Sub

End Class
