''' <summary>
''' Holds byte positions for the XMASTER file: the header's file-count and next-file fields, and,
''' within each 150-byte record, where the symbol, issue name, time frame, file number and date
''' fields sit. Names ending in _0 to _3 mark consecutive bytes of one multi-byte field. FILLER
''' entries mark spans that have no named meaning here. Every position is set once by the
''' constructor.
''' </summary>
Class XMasterFileDescriptor
  ''' <summary>
  ''' 150 is both the record size and the size of the block that XMasterFileRecord skips, since it
  ''' reads record n at (n + 1) * 150.
  ''' </summary>
  Public MASTER_RECORD_LENGTH As Short
  Public NUM_FILES_0 As Short ' almost duplicate but  NNUM_FILES are not adjusted when file removed
  Public NUM_FILES_1 As Short
  Public NNUM_FILES_0 As Short
  Public NNUM_FILES_1 As Short
  Public NEXT_FILE_0 As Short
  Public NEXT_FILE_1 As Short
  Public ZEROES_49 As Short
  Public FILLER_1 As Short
  Public SYMBOL_0 As Short
  Public SYMBOL_LEN As Short
  Public ISSUE_NAME_0 As Short
  Public ISSUE_NAME_LEN As Short

  Public FILLER_2 As Short
  Public FILLER_3 As Short
  Public FILLER_4 As Short
  Public FILLER_4_LEN As Short
  Public FILLER_5 As Short
  Public FILLER_6 As Short
  Public FILLER_6_LEN As Short
  Public TIME_FRAME As Short
  Public FILLER_7 As Short
  Public FILLER_7_LEN As Short
  Public FILE_NUM_0 As Short
  Public FILE_NUM_1 As Short
  Public FILLER_8 As Short
  Public FILLER_8_LEN As Short
  Public FIELDS As Short
  Public FILLER_10 As Short
  Public FILLER_10_LEN As Short
  Public START_DATE_0 As Short
  Public START_DATE_1 As Short
  Public START_DATE_2 As Short
  Public START_DATE_3 As Short

  Public SHORT_START_DATE_0 As Short
  Public SHORT_START_DATE_1 As Short
  Public SHORT_START_DATE_2 As Short
  Public FILLER_11 As Short
  Public FILLER_11_LEN As Short
  Public FIRST_DATE_0 As Short
  Public FIRST_DATE_1 As Short
  Public FIRST_DATE_2 As Short
  Public FIRST_DATE_3 As Short
  Public LAST_DATE_0 As Short
  Public LAST_DATE_1 As Short
  Public LAST_DATE_2 As Short
  Public LAST_DATE_3 As Short

  Public FILLER_12 As Short
  Public FILLER_12_LEN As Short

  Public LLAST_DATE_0 As Short
  Public LLAST_DATE_1 As Short
  Public LLAST_DATE_2 As Short
  Public LLAST_DATE_3 As Short
  Public FILLER_13 As Short
  Public FILLER_13_LEN As Short
  Public Sub New()

    MASTER_RECORD_LENGTH = 150
    ' Offsets 10 to 19 fall within the first 150-byte block, before any record.
    NUM_FILES_0 = 10
    NUM_FILES_1 = 11
    NNUM_FILES_0 = 14
    NNUM_FILES_1 = 15
    NEXT_FILE_0 = 18
    NEXT_FILE_1 = 19

    FILLER_1 = 0

    ' The symbol covers bytes 1 to 14 of a record, and the issue name covers bytes 16 to 59.
    SYMBOL_0 = 1
    SYMBOL_LEN = 14
    ISSUE_NAME_0 = 16
    ISSUE_NAME_LEN = 44
    FILLER_2 = 40
    FILLER_3 = 41
    FILLER_4 = 42
    FILLER_4_LEN = 3
    FILLER_5 = 46
    FILLER_6 = 47
    FILLER_6_LEN = 13
    TIME_FRAME = 62
    FILLER_7 = 63
    FILLER_7_LEN = 1
    ' The file number is read as a Short starting at byte 65, and it names the record's data file.
    FILE_NUM_0 = 65
    FILE_NUM_1 = 66

    FILLER_8 = 67
    FILLER_8_LEN = 2

    FIELDS = 70
    FILLER_10 = 71
    FILLER_10_LEN = 7
    START_DATE_0 = 80: START_DATE_1 = 81: START_DATE_2 = 82: START_DATE_3 = 83
    SHORT_START_DATE_0 = 84: SHORT_START_DATE_1 = 85: SHORT_START_DATE_2 = 86
    FILLER_11 = 87
    FILLER_11_LEN = 16
    ' Each date takes four bytes: the first date is bytes 104 to 107 and the last date is 108 to
    ' 111, each read from its _0 byte.
    FIRST_DATE_0 = 104: FIRST_DATE_1 = 105: FIRST_DATE_2 = 106: FIRST_DATE_3 = 107
    LAST_DATE_0 = 108: LAST_DATE_1 = 109: LAST_DATE_2 = 110: LAST_DATE_3 = 111
    FILLER_12 = 112
    FILLER_12_LEN = 3
    LLAST_DATE_0 = 116: LLAST_DATE_1 = 117: LLAST_DATE_2 = 118: LLAST_DATE_3 = 119

    FILLER_13 = 120
    FILLER_13_LEN = 29
  End Sub
End Class
