' note:
'  An XMaster record is 150 bytes (assume always):
'    values required:
'      FileNum from Mwd filename index (1-999) (file=mwdpath/F<NNN>.MWD)

Class XMasterFileRecord ' This class is for reading and writing records from Master files (XMASTER)
  ''' <summary>
  ''' The data file name is F, then the file number, then .MWD, so file number 300 gives F300.MWD.
  ''' </summary>
  Private Const FPREFIX As String = "F"
  Private Const FSUFFIX As String = ".MWD"

  Public fileNum As Short
  Public fileType As String ' "D" or "5"

  Public recordLength As Short
  Public recordCount As Short

  Public issueName As String


  Public v28 As Boolean
  Public StartDate As String 'Date
  Public ShortStartDate As Date 'Date
  Public firstDate As Integer
  Public lastDate As Integer
  Public timeFrame As String
  Public idaTime As Short
  Public symbol As String

  Public autorun As Boolean

  Public Sub New()


  End Sub

  Public Sub Initialize(ByRef data() As Byte, ByRef recNum As Short)

    Dim desc As New XMasterFileDescriptor
    ' Record n starts at (n + 1) * 150, past the first 150-byte block. Record 0 begins at byte 150
    ' and record 2 at byte 450.
    Dim LBA As Long = (recNum + 1) * desc.MASTER_RECORD_LENGTH

    Me.fileNum = readShort(data, LBA + desc.FILE_NUM_0)

    timeFrame = Chr(data(LBA + desc.TIME_FRAME))
    ' Only a "D" time frame gives recordLength 28 and recordCount 7. Any other character gives 32
    ' and 8.
    If timeFrame = "D" Then
      recordLength = 28
      recordCount = 7
    Else
      recordLength = 32
      recordCount = 8
    End If

    issueName = readString(data, LBA + desc.ISSUE_NAME_0, desc.ISSUE_NAME_LEN)


    Me.firstDate = readDateCVSLng(data, LBA + desc.FIRST_DATE_0)

    Me.lastDate = readDateCVSLng(data, LBA + desc.LAST_DATE_0)


    ' Reads the same byte as above, so timeFrame keeps the same one-character value.
    Me.timeFrame = readChar(data, LBA + desc.TIME_FRAME)


    Me.symbol = readXString(data, LBA + desc.SYMBOL_0, desc.SYMBOL_LEN)

  End Sub
  Public Function getFileName() As String
    Return FPREFIX & Me.fileNum & FSUFFIX
  End Function

  Private Function readXString(ByRef buffer() As Byte, ByRef offset As Integer, ByRef length As Integer) As String
    Dim myString As String = ""
    Dim j As Integer
    Dim terminate As Boolean
    terminate = False
    ' Copies bytes until the first zero byte. Anything after that byte is ignored even if nonzero,
    ' and the result is trimmed.
    For j = 0 To length - 1 Step 1
      If buffer(offset + j) = 0 Then
        terminate = True
      End If
      If terminate = False Then
        myString = myString & Chr(buffer(offset + j))
      End If
    Next
    Return Trim(myString)
  End Function
  Private Function readChar(ByRef buffer() As Byte, ByRef offset As Integer) As String
    Return Chr(buffer(offset))
  End Function


End Class
