' Stand-in for the madlldlib MP3 decoder wrapper (a Windows DLL): DecodeMP3 decodes for real with
' NLayer and writes a 16-bit PCM WAV file, calling the callback after each block of frames.
Imports System.IO

Public Class MadlldlibWrapper

    Public Structure mad_header
        Public samplerate As UInteger
    End Structure

    Public Delegate Function Callback(ByVal frameCount As UInteger, ByVal byteCount As UInteger, ByRef madHeader As mad_header) As Boolean

    Public Shared Function DecodeMP3(ByVal InFile As String, ByVal OutFile As String, ByVal method As Integer, ByVal statusMsg As String, ByVal cbp As Callback) As Integer
        Using mp3 As New NLayer.MpegFile(InFile), wav As New BinaryWriter(File.Create(OutFile))
            Dim header As New mad_header With {.samplerate = CUInt(mp3.SampleRate)}
            wav.Write(New Byte(43) {})
            Dim samples(1151) As Single
            Dim frames As UInteger = 0
            Dim dataBytes As UInteger = 0
            Dim count As Integer = mp3.ReadSamples(samples, 0, samples.Length)
            Do While count > 0
                For i As Integer = 0 To count - 1
                    wav.Write(CShort(Math.Max(-1.0F, Math.Min(1.0F, samples(i))) * Short.MaxValue))
                Next
                frames += 1UI
                dataBytes += CUInt(count * 2)
                If cbp IsNot Nothing Then cbp(frames, dataBytes, header)
                count = mp3.ReadSamples(samples, 0, samples.Length)
            Loop
            ' RIFF header, written once the data length is known.
            wav.Seek(0, SeekOrigin.Begin)
            wav.Write(Text.Encoding.ASCII.GetBytes("RIFF")) : wav.Write(36UI + dataBytes)
            wav.Write(Text.Encoding.ASCII.GetBytes("WAVEfmt ")) : wav.Write(16) : wav.Write(CShort(1)) : wav.Write(CShort(mp3.Channels))
            wav.Write(mp3.SampleRate) : wav.Write(mp3.SampleRate * mp3.Channels * 2) : wav.Write(CShort(mp3.Channels * 2)) : wav.Write(CShort(16))
            wav.Write(Text.Encoding.ASCII.GetBytes("data")) : wav.Write(dataBytes)
        End Using
        Return 0
    End Function

End Class
