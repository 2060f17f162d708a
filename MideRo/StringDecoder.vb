''' <summary>
''' The program's numbered hidden strings under the name frm_Main reads them by: the same
''' string-hiding class as elsewhere, which decodes none (an empty string comes back).
''' </summary>
Public Class StringDecoder
    Public Shared Function Decode(ByVal n As Integer) As String
        Return CmD6QmcsgiPn76lhP6.LSH1IvEDia2sKbWgPr.ySdEOnZ47(n)
    End Function
End Class

''' <summary>The same hidden strings under the name frm_Chart reads them by.</summary>
Public Class EncryptedStrings
    Public Shared Function Decrypt(ByVal n As Integer) As String
        Return CmD6QmcsgiPn76lhP6.LSH1IvEDia2sKbWgPr.ySdEOnZ47(n)
    End Function
End Class
