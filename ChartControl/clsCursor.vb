''' <summary>
''' Makes a cursor from a bitmap with the hot spot given to SetHotSpot, by writing the bitmap as a
''' one-image .cur file (32-bit colour and an all-clear mask) and loading that.
''' </summary>
Public Class clsCursor
    Private m_HotSpot As Point

    Public Sub SetHotSpot(ByVal x As Integer, ByVal y As Integer)
        m_HotSpot = New Point(x, y)
    End Sub

    Public Function CreateCursor(ByVal bmp As Bitmap) As Cursor
        Dim w As Integer = bmp.Width
        Dim h As Integer = bmp.Height
        Dim maskSize As Integer = ((w + 31) \ 32) * 4 * h
        Dim ms As New IO.MemoryStream
        Dim bw As New IO.BinaryWriter(ms)
        ' Header: reserved, type 2 (cursor), one image; then its entry with the hot spot, the data
        ' size and the data offset (6 + 16 = 22).
        bw.Write(0S) : bw.Write(2S) : bw.Write(1S)
        bw.Write(CByte(w Mod 256)) : bw.Write(CByte(h Mod 256)) : bw.Write(0S)
        bw.Write(CShort(m_HotSpot.X)) : bw.Write(CShort(m_HotSpot.Y))
        bw.Write(40 + w * h * 4 + maskSize) : bw.Write(22)
        ' BITMAPINFOHEADER: the height counts the colour rows and the mask rows.
        bw.Write(40) : bw.Write(w) : bw.Write(h * 2) : bw.Write(1S) : bw.Write(32S)
        bw.Write(0) : bw.Write(w * h * 4 + maskSize) : bw.Write(0) : bw.Write(0) : bw.Write(0) : bw.Write(0)
        ' Rows go bottom-up.
        For y As Integer = h - 1 To 0 Step -1
            For x As Integer = 0 To w - 1
                bw.Write(bmp.GetPixel(x, y).ToArgb())
            Next
        Next
        bw.Write(New Byte(maskSize - 1) {})
        bw.Flush()
        ms.Position = 0
        Return New Cursor(ms)
    End Function
End Class
