' Lays out a 192-byte master record as byte offsets and lengths held in public Short fields, all
' set by the constructor. A reader adds these offsets to the start of a record to pick out its
' bytes. Fields ending _0 to _3 mark consecutive bytes of one four-byte value, and each _LEN field
' gives the byte count starting at its matching offset.
Option Strict Off
Option Explicit On
#Region "Imports statements"
Imports VB = Microsoft.VisualBasic
#End Region

Friend Class EMasterFileDescriptor

    ''' <summary>
    ''' Size of each record. Record n starts at (n + 1) * 192 in the record reader, so the first 192
    ''' bytes are never read as a record.
    ''' </summary>
    Public MASTER_RECORD_LENGTH As Short
    'the "F" files have their own separate data base, filename is
    'F<file_num>.dat
    Public NUM_FILES_0 As Short
    Public NUM_FILES_1 As Short
    Public NEXT_FILE_0 As Short
    Public NEXT_FILE_1 As Short
    Public ZEROES_192 As Short
    Public ID_CODE As Short
    Public ID_CODE_LEN As Short
    Public FILE_NUM As Short
    Public FILLER1 As Short
    Public FILLER1_LEN As Short
    Public RECORD_COUNT As Short
    Public FIELDS As Short
    Public FILLER2 As Short
    Public FILLER2_LEN As Short
    Public AUTORUN As Short
    Public FILLER3 As Short
    Public SYMBOL_0 As Short
    Public SYMBOL_LEN As Short
    Public FILLER4 As Short
    Public FILLER4_LEN As Short
    Public ISSUE_NAME_0 As Short
    Public ISSUE_NAME_LEN As Short
    Public FILLER5 As Short
    Public FILLER5_LEN As Short
    Public FIRST_DATE_0 As Short
    Public FIRST_DATE_1 As Short
    Public FIRST_DATE_2 As Short
    Public FIRST_DATE_3 As Short
    Public FILLER6 As Short
    Public FILLER6_LEN As Short
    Public LAST_DATE_0 As Short
    Public LAST_DATE_1 As Short
    Public LAST_DATE_2 As Short
    Public LAST_DATE_3 As Short
    Public FILLER7 As Short
    Public FILLER7_LEN As Short
    Public TIME_FRAME As Short
    Public FILLER8 As Short
    Public FILLER8_LEN As Short
    Public START_TIME As Short
    Public STOP_TIME As Short
    Public FILLER8_5 As Short
    Public FILLER8_5_LEN As Short
    Public FIRST_DATE_LNG_0 As Short
    Public FIRST_DATE_LNG_1 As Short
    Public FIRST_DATE_LNG_2 As Short
    Public FIRST_DATE_LNG_3 As Short
    Public FILLER9 As Short
    Public DIVIDEND_DATE_0 As Short
    Public DIVIDEND_DATE_1 As Short
    Public DIVIDEND_DATE_2 As Short
    Public DIVIDEND_DATE_3 As Short
    Public DIVIDEND_RATE_0 As Short
    Public DIVIDEND_RATE_1 As Short
    Public DIVIDEND_RATE_2 As Short
    Public DIVIDEND_RATE_3 As Short
    Public FILLER10 As Short
    Public FILLER10_LEN As Short

    Public Sub New()

        MASTER_RECORD_LENGTH = 192
        ' These five offsets sit in the leading 192-byte block rather than in a record.
        NUM_FILES_0 = &H0
        NUM_FILES_1 = &H1
        NEXT_FILE_0 = &H2
        NEXT_FILE_1 = &H3
        ZEROES_192 = &H4
        ' From here on, offsets are relative to the start of one record, so ID_CODE and
        ' NUM_FILES_0 can share the value 0 without clashing.
        ID_CODE = &H0
        ID_CODE_LEN = 1
        FILE_NUM = &H2
        FILLER1 = &H3
        FILLER1_LEN = 2
        RECORD_COUNT = &H6
        FIELDS = &H7
        FILLER2 = &H8
        FILLER2_LEN = 1
        AUTORUN = &H9
        FILLER3 = &HA
        ' Symbol text spans 13 bytes, offsets 11 through 23.
        SYMBOL_0 = &HB
        SYMBOL_LEN = 13
        FILLER4 = &H19
        FILLER4_LEN = 6
        ' Issue name spans 16 bytes, offsets 32 through 47.
        ISSUE_NAME_0 = &H20
        ISSUE_NAME_LEN = 16
        FILLER5 = &H31
        FILLER5_LEN = 11
        ' A single byte, which the reader turns into a one-character string.
        TIME_FRAME = &H3C
        FILLER6 = &H3D
        FILLER6_LEN = 3
        ' Four consecutive bytes, 64 to 67; the reader passes only the first offset and reads the
        ' value from there.
        FIRST_DATE_0 = &H40
        FIRST_DATE_1 = &H41
        FIRST_DATE_2 = &H42
        FIRST_DATE_3 = &H43
        FILLER7 = &H45
        FILLER7_LEN = 3
        LAST_DATE_0 = &H48
        LAST_DATE_1 = &H49
        LAST_DATE_2 = &H4A
        LAST_DATE_3 = &H4B
        FILLER8 = &H4D
        FILLER8_LEN = 3
        ' Start and stop times each take four bytes, 80 to 83 and 84 to 87.
        START_TIME = &H50
        STOP_TIME = &H54
        FILLER8_5 = &H58
        FILLER8_5_LEN = 38
        FIRST_DATE_LNG_0 = &H7E
        FIRST_DATE_LNG_1 = &H7F
        FIRST_DATE_LNG_2 = &H80
        FIRST_DATE_LNG_3 = &H81
        FILLER9 = &H83
        DIVIDEND_DATE_0 = &H83
        DIVIDEND_DATE_1 = &H84
        DIVIDEND_DATE_2 = &H85
        DIVIDEND_DATE_3 = &H86
        DIVIDEND_RATE_0 = &H87
        DIVIDEND_RATE_1 = &H88
        DIVIDEND_RATE_2 = &H89
        DIVIDEND_RATE_3 = &H8A
        ' Trailing padding: offset 140 plus 52 bytes ends at 192, the record length.
        FILLER10 = &H8C
        FILLER10_LEN = &H34
    End Sub
End Class
