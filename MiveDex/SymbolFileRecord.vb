''' <summary>
''' Decodes one symbol database record from a byte buffer. The record starts at recNum times the
''' version's record length, so record 3 of version 10 begins at byte 420. Issue name, symbol and
''' exchange are read from the descriptor's offsets.
''' </summary>
Public Class SymbolFileRecord
    Public issueName As String
    Public symbol As String
    Public exchange As String
    Public symlistVersion As Integer
    Public Sub New()

    End Sub
    Public Sub Initialize(ByRef data() As Byte, ByRef recNum As Int64, ByVal symbollistversion As Integer)
        Dim LBA As Int64 = Nothing
        Dim desc As New SymbolFileDescriptor(symbollistversion)
        LBA = recNum * desc.SYMBOL_RECORD_LENGTH

        issueName = readString(data, LBA + desc.ISSUE_NAME_0, desc.ISSUE_NAME_LEN)
        symbol = readString(data, LBA + desc.SYMBOL_0, desc.SYMBOL_LEN)
        ' Removes four specific characters from the symbol, so later comparisons see only its
        ' text.
        symbol = Replace(symbol, Chr(&H2), "")
        symbol = Replace(symbol, Chr(&H9), "")
        symbol = Replace(symbol, Chr(&H7C), "")
        symbol = Replace(symbol, ChrW(&H2018), "")
        exchange = readXString(data, LBA + desc.EXCHANGE_0, desc.EXCHANGE_LEN)

    End Sub
End Class
