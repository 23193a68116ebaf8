' Stand-in for the DevIL.NET wrapper (not served): LoadBitmap only, decoding through DevIL's own
' library, libIL (Debian's libdevil1c2).
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Namespace Global.DevIL

    Public Class DevIL
        Private Const IL_ORIGIN_SET As Integer = &H600
        Private Const IL_ORIGIN_UPPER_LEFT As Integer = &H602
        Private Const IL_BGRA As Integer = &H80E1
        Private Const IL_UNSIGNED_BYTE As Integer = &H1401
        Private Const IL_IMAGE_WIDTH As Integer = &HDE4
        Private Const IL_IMAGE_HEIGHT As Integer = &HDE5

        Private Declare Ansi Sub ilInit Lib "libIL.so.1" ()
        Private Declare Ansi Sub ilGenImages Lib "libIL.so.1" (ByVal num As Integer, ByRef images As Integer)
        Private Declare Ansi Sub ilBindImage Lib "libIL.so.1" (ByVal image As Integer)
        Private Declare Ansi Sub ilDeleteImages Lib "libIL.so.1" (ByVal num As Integer, ByRef images As Integer)
        Private Declare Ansi Function ilEnable Lib "libIL.so.1" (ByVal mode As Integer) As Byte
        Private Declare Ansi Function ilOriginFunc Lib "libIL.so.1" (ByVal mode As Integer) As Byte
        Private Declare Ansi Function ilLoadImage Lib "libIL.so.1" (ByVal fileName As String) As Byte
        Private Declare Ansi Function ilConvertImage Lib "libIL.so.1" (ByVal format As Integer, ByVal type As Integer) As Byte
        Private Declare Ansi Function ilGetInteger Lib "libIL.so.1" (ByVal mode As Integer) As Integer
        Private Declare Ansi Function ilGetData Lib "libIL.so.1" () As IntPtr
        Private Declare Ansi Function ilGetError Lib "libIL.so.1" () As Integer

        Private Shared Initialized As Boolean = False

        Public Shared Function LoadBitmap(ByVal filename As String) As Bitmap
            If Not Initialized Then
                ilInit()
                ilEnable(IL_ORIGIN_SET)
                ilOriginFunc(IL_ORIGIN_UPPER_LEFT)
                Initialized = True
            End If
            Dim image As Integer
            ilGenImages(1, image)
            ilBindImage(image)
            Try
                If ilLoadImage(filename.Replace("\"c, IO.Path.DirectorySeparatorChar)) = 0 OrElse ilConvertImage(IL_BGRA, IL_UNSIGNED_BYTE) = 0 Then
                    Throw New IO.IOException("DevIL could not load " & filename & " (error " & ilGetError() & ")")
                End If
                Dim bmp As New Bitmap(ilGetInteger(IL_IMAGE_WIDTH), ilGetInteger(IL_IMAGE_HEIGHT), PixelFormat.Format32bppArgb)
                Dim bits As BitmapData = bmp.LockBits(New Rectangle(0, 0, bmp.Width, bmp.Height), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb)
                Dim pixels(bmp.Width * bmp.Height * 4 - 1) As Byte
                Marshal.Copy(ilGetData(), pixels, 0, pixels.Length)
                For row As Integer = 0 To bmp.Height - 1
                    Marshal.Copy(pixels, row * bmp.Width * 4, bits.Scan0 + row * bits.Stride, bmp.Width * 4)
                Next
                bmp.UnlockBits(bits)
                Return bmp
            Finally
                ilDeleteImages(1, image)
            End Try
        End Function
    End Class

End Namespace
