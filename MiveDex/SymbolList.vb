''' <summary>
''' Loads a whole symbol database from a directory, then collects the distinct exchange names found
''' in it. The constructor reads the file, picks the record layout from its version, and decodes
''' each record through SymbolFileRecord before building the exchange list. Both properties return
''' the stored arrays themselves, so changes a caller makes to them are seen here.
''' </summary>
Public Class SymbolList
    Private records() As SymbolFileRecord
    Private ExchangeList() As String
    Public Sub New(ByVal Path As String)
        Dim buff As Byte()

        If Path.Chars(Path.Length - 1) <> "\" Then Path = Path & "\"
        If Not IO.Directory.Exists(Path) Then
            Throw New Exception("Path does not exist: " & Path)
        End If

        ' Fails unless at least one of the two database files is present.
        If Not IO.File.Exists(Path & "SymbolDatabase90.dta") And Not IO.File.Exists(Path & "SymbolDatabase10.dta") Then
            Throw New Exception("SymbolDatabase90.dta or SymbolDatabase10.dta does not exist at this path: " & Path)
        End If

        Dim version As Integer
        ' When both files exist, the version 9 file is used; version 10 is read only when version
        ' 9 is missing.
        If Not IO.File.Exists(Path & "SymbolDatabase90.dta") Then
            buff = ReadFile(Path & "SymbolDatabase10.dta")
            version = 10
        Else
            buff = ReadFile(Path & "SymbolDatabase90.dta")
            version = 9
        End If
        Dim desc As New SymbolFileDescriptor(version)

        ' A 1280-byte version 9 file gives 1280 / 128 = 10 records, at offsets 0 to 1152.
        Dim count As Integer = buff.Length \ desc.SYMBOL_RECORD_LENGTH
        ' With a file shorter than one record, count is 0, and ReDim to -1 gives an empty array.
        ReDim records(count - 1)
        Dim i As Int64
        For i = 0 To count - 1
            records(i) = New SymbolFileRecord
            records(i).Initialize(buff, i, version)
        Next

        ' Builds the distinct exchanges in first-seen order. nextSlot always equals ExchangeList.Length,
        ' the next free slot. With no records, ExchangeList stays Nothing.
        Dim nextSlot As Int64 = 0
        Dim d As Int64
        Dim found As Boolean
        Dim j As Int64
        For d = 0 To count - 1
            If ExchangeList Is Nothing Then
                ReDim ExchangeList(0)
                ExchangeList(nextSlot) = records(d).exchange
                nextSlot = nextSlot + 1
            Else
                found = False
                For j = 0 To ExchangeList.Length - 1
                    If ExchangeList(j) = records(d).exchange Then
                        found = True
                        ' Setting j to the last index ends the search at the first match.
                        j = ExchangeList.Length - 1
                    End If
                Next
                If found = False Then
                    ' Grows the array by one slot and keeps the earlier entries, so nextSlot
                    ' points at the new last slot.
                    ReDim Preserve ExchangeList(ExchangeList.Length)
                    ExchangeList(nextSlot) = records(d).exchange
                    nextSlot = nextSlot + 1
                End If
            End If

        Next

    End Sub
    Public ReadOnly Property SExchangeList() As String()
        Get
            Return ExchangeList
        End Get
    End Property
    Public ReadOnly Property GetSymbolList() As SymbolFileRecord()
        Get
            Return records
        End Get
    End Property

End Class
