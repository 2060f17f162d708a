''' <summary>
''' Handles setup and creation of new Metafiles (Securities). And allows referencing of Securities by name.
''' </summary>
''' <remarks></remarks>
Public Class Portfolio
    ''' <summary>
    ''' Stocks holds Metafile objects in load order: MASTER/EMASTER pairs first, then XMASTER
    ''' entries, then any added by NewSecurity. dir always ends in a backslash.
    ''' </summary>
    Dim dir As String
    Dim Stocks As New ArrayList
    ''' <summary>
    ''' Create a new Portfolio object at the given directory path
    ''' </summary>
    ''' <param name="Path">Path to portfolio's Metafiles and Master files (usually pretty empty)</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Path As String)
        ' An empty Path throws here, before the existence check. The trailing backslash lets file
        ' names be appended directly, so C:\data gives C:\data\MASTER.
        If Path.Chars(Path.Length - 1) <> "\" Then Path = Path & "\"
        If Not IO.Directory.Exists(Path) Then
            Throw New Exception("Path does not exist: " & Path)
        End If
        dir = Path
        ' Without both MASTER and EMASTER the portfolio starts empty, and XMASTER is never read.
        If IO.File.Exists(Path & "MASTER") AndAlso IO.File.Exists(Path & "EMASTER") Then
            ' Master file exists, load it
            Dim buff As Byte(), buff2 As Byte()

            Dim MasterDescriptor As New MasterFileDescriptor
            Dim EMasterDescriptor As New EMasterFileDescriptor

            buff = ReadFile(Path & "MASTER")
            Dim count As Integer = buff.Length / MasterDescriptor.MASTER_RECORD_LENGTH - 1
            Dim MR(count - 1) As MasterFileRecord
            For i As Integer = 0 To count - 1
                Dim r As New MasterFileRecord
                MR(i) = r
                r.Initialize(buff, i)
            Next

            buff2 = ReadFile(Path & "EMASTER")
            count = buff2.Length / EMasterDescriptor.MASTER_RECORD_LENGTH - 1
            Dim MR2(count - 1) As EMasterFileRecord
            For i As Integer = 0 To count - 1
                Dim record As New EMasterFileRecord
                MR2(i) = record
                record.Initialize(buff2, i)
            Next

            ' Records are paired by position and the count comes from EMASTER, so MASTER must hold
            ' at least as many records. Extra MASTER records are not loaded.
            For i As Integer = 0 To count - 1
                Dim metafile As New Metafile(dir & MR(i).getFileName, MR(i), MR2(i))
                Stocks.Add(metafile)
            Next

            If IO.File.Exists(dir & "XMASTER") Then
                Dim buff3 As Byte()

                Dim XMasterDescriptor As New XMasterFileDescriptor

                buff3 = ReadFile(Path & "XMASTER")
                ' A 750-byte XMASTER gives 750 / 150 - 1 = 4 records, read from offsets 150 to
                ' 600.
                count = buff3.Length / XMasterDescriptor.MASTER_RECORD_LENGTH - 1
                Dim XMR(count - 1) As XMasterFileRecord
                For i As Integer = 0 To count - 1
                    Dim r As New XMasterFileRecord
                    XMR(i) = r
                    r.Initialize(buff3, i)
                Next
                For i As Integer = 0 To count - 1
                    Dim metafile As New Metafile(dir & XMR(i).getFileName, XMR(i))
                    Stocks.Add(metafile)
                Next
            End If

        End If
    End Sub
   ''' <summary>
   ''' Create a new Metafile (Security)
   ''' </summary>
   ''' <param name="Symbol">Symbol for new Security</param>
   ''' <param name="Desc">Description</param>
   ''' <param name="interval">"D" for daily, "I" for 5-min Intraday.</param>
   ''' <returns>New Metafile object handle</returns>
   ''' <remarks></remarks>
    Public Function NewSecurity(ByVal Symbol As String, ByVal Desc As String, ByVal interval As String) As Metafile
        ' The lowest file number no loaded security uses, so a gap left by a deleted security is
        ' taken again. With 1 to 255 in use, the next file is 256 and goes to XMASTER.
        Dim fileNum As Integer = 1
        While Stocks.Cast(Of Metafile).Any(Function(stock) stock.FileNum = fileNum)
            fileNum += 1
        End While
        If fileNum <= 255 Then
            ' Simple Master files (supports up to 255 files)
            Dim buff(53 - 1) As Byte
            WriteTo(buff, dir, "MASTER", 1, False)
            ReDim buff(192 - 1)
            WriteTo(buff, dir, "EMASTER", 1, False)
        Else
            ' XMaster file - Masks for up to 999 files
            Dim buff() As Byte = {&H5D, &HFE, &H58, &H4D, &HC8, 0, 70, &H98, &H98, 75, &HF3, +0, +0, +0, +&HF3, +0, +0, +0, +&HF3, +1, +0, +0, +0, +185, 222, 7, &HE0, 207, 4, &H10, &HD0, &HCF, 04, &H10, &H24, &HE7, &HC1, &HD, &HA0, &H16, 2, 16, &HE0, &HCF, 04, &H10, 0, 0, 0, 0, &HB0, &H85, 4, 16, &H2C, &HE7, &HC1, &HD, &HB0, 14, 3, 16, &H1C, _
185, &HDE, 7, &HD6, 15, 3, &H10, &HFF, 255, 255, 255, 78, &H56, 0, &H10, &H30, &H1D, &H95, 5, &H7C, &H99, &HB7, &H74, &HE4, &H76, &HB9, &H74, &H51, &HDB, &H81, &H81, +0, +0, +0, +0, _
   &H2C, &H66, &HC1, +0, 4, +0, +0, +0, &H7C, &H99, &HB7, &H74, &HA5, 6, &HC8, &H74, +0, +0, +0, +0, &H4C, &HE9, &HC1, &HD, &H6B, &H6D, &H62, +0, +0, +0, +0, +0, &H90, &HE8, &H96, 8, +0, +0, +0, +0, +0, +0, +0, +0, &HDC, &HE7, &HC1, &HD, +0, +0, +0, +0}

            ' The same fixed block is written for every security past 255. It does not vary with
            ' Symbol, Desc or fileNum.
            WriteTo(buff, dir, "XMASTER", 1, False)
        End If
        ' The master blocks are written before Save. If Save throws, they stay on disk while
        ' Stocks is unchanged.
        Dim m As New Metafile(dir, Symbol, Desc, interval, fileNum)
        m.Save(True)
        Stocks.Add(m)
        Return m
    End Function
    ''' <summary>
    ''' Check if a Security of the given symbol exists in this Portfolio
    ''' </summary>
    ''' <param name="symbol"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Exists(ByVal symbol As String) As Boolean
        Dim i As Integer = 0
        While i <= Stocks.Count - 1
            ' The comparison is case-insensitive via ToUpper. A Nothing symbol throws.
            If Stocks(i).symbol.toupper = symbol.ToUpper Then Return True
            i += 1
        End While
        Return False
    End Function
    ''' <summary>
    ''' Get Security (Metafile) object handle for given symbol.
    ''' </summary>
    ''' <param name="symbol">Symbol name of Security</param>
    ''' <value>Metafile object, or null if not found.</value>
    ''' <returns>Metafile object handle (null if not found)</returns>
    ''' <remarks>Metafile object, or null if not found.</remarks>
    Default Public ReadOnly Property Security(ByVal symbol As String) As Metafile
        Get
            Dim i As Integer = 0
            While i <= Stocks.Count - 1
                ' The first match in load order wins, so a MASTER entry hides a duplicate symbol
                ' from XMASTER.
                If Stocks(i).symbol.tolower = symbol.ToLower Then Return CType(Stocks(i), Metafile)
                i += 1
            End While
            Return Nothing
        End Get
    End Property

End Class
