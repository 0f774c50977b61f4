Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Module TracingOutlineModule

    ''' <summary>
    ''' Reads the pixels of a bitmap once and then answers colour questions about them. The bytes
    ''' are in 32 bits per pixel ARGB order as GDI+ stores them (blue, green, red, alpha), four
    ''' bytes per pixel, row after row.
    ''' </summary>
    Public Class TraceOulineClass
        Public MyRGBValues As Byte()
        Private BitmapWidth As Integer
        Private BitmapHeight As Integer

        ''' <summary>
        ''' Returns the raw pixel bytes of bmp and remembers its size for GetColorAtXYCorridinate.
        ''' </summary>
        Public Function GetBitmapColorBytes(ByVal bmp As Bitmap) As Byte()
            BitmapWidth = bmp.Width
            BitmapHeight = bmp.Height
            Dim rect As New Rectangle(0, 0, bmp.Width, bmp.Height)
            Dim bmpData As BitmapData = bmp.LockBits(rect, ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
            ' With four bytes per pixel every row is exactly Width * 4 bytes long.
            Dim Bytes(bmp.Width * bmp.Height * 4 - 1) As Byte
            Marshal.Copy(bmpData.Scan0, Bytes, 0, Bytes.Length)
            bmp.UnlockBits(bmpData)
            Return Bytes
        End Function

        ''' <summary>
        ''' The average colour of the w by h block of pixels whose top-left pixel is (x, y), read
        ''' from MyRGBValues. With w = h = 1 it is the colour of that one pixel. Pixels outside the
        ''' bitmap are left out; a block entirely outside gives Color.Empty.
        ''' </summary>
        Public Function GetColorAtXYCorridinate(ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer) As Color
            Dim SumA, SumR, SumG, SumB, Count As Integer
            For j = y To y + h - 1
                For i = x To x + w - 1
                    If i >= 0 And i < BitmapWidth And j >= 0 And j < BitmapHeight Then
                        Dim Offset As Integer = (j * BitmapWidth + i) * 4
                        SumB += MyRGBValues(Offset)
                        SumG += MyRGBValues(Offset + 1)
                        SumR += MyRGBValues(Offset + 2)
                        SumA += MyRGBValues(Offset + 3)
                        Count += 1
                    End If
                Next
            Next
            If Count = 0 Then Return Color.Empty
            Return Color.FromArgb(CInt(SumA / Count), CInt(SumR / Count), CInt(SumG / Count), CInt(SumB / Count))
        End Function
    End Class

End Module
