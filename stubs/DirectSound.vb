' Stand-in for Managed DirectX's DirectSound (Microsoft.DirectX.DirectSound): only what Form1 calls.
' There is no sound card here: Play and Stop print a line, and the microphone is the raw bytes of
' the file that the environment variable SOUNDINPUT_MIC names, then silence.
Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' Empty here; the real method sets the device's cooperative level for the given window.
''' </summary>
Public Enum CooperativeLevel
    Normal = 1
End Enum

Public Enum BufferPlayFlags
    [Default] = 0
End Enum

Public Enum LockFlag
    None = 0
End Enum

Public Enum WaveFormatTag As Short
    Pcm = 1
End Enum

Public Structure WaveFormat
    Public FormatTag As WaveFormatTag
    Public Channels As Short
    Public SamplesPerSecond As Integer
    Public AverageBytesPerSecond As Integer
    Public BlockAlign As Short
    Public BitsPerSample As Short
End Structure

Public Structure BufferStatus
    Public Playing As Boolean
End Structure

Public Class Device
    Public Sub SetCooperativeLevel(ByVal owner As Control, ByVal level As CooperativeLevel)
    End Sub
End Class

Public Class SecondaryBuffer
    Private format As WaveFormat, data As Byte(), ends As Date = Date.MinValue

    ''' <summary>
    ''' Ignores parent and only parses the file's fmt and data chunks; the real buffer is created on
    ''' the device.
    ''' </summary>
    Public Sub New(ByVal fileName As String, ByVal parent As Device)
        Using r As New BinaryReader(File.OpenRead(fileName))
            r.ReadBytes(12)
            Do
                Dim id As New String(r.ReadChars(4)), size As Integer = r.ReadInt32()
                If id = "data" Then data = r.ReadBytes(size) : Exit Do
                If id = "fmt " Then
                    format.FormatTag = r.ReadInt16() : format.Channels = r.ReadInt16()
                    format.SamplesPerSecond = r.ReadInt32() : format.AverageBytesPerSecond = r.ReadInt32()
                    format.BlockAlign = r.ReadInt16() : format.BitsPerSample = r.ReadInt16()
                    size -= 16
                End If
                r.ReadBytes(size + (size And 1))
            Loop
        End Using
    End Sub

    Public Sub Play(ByVal priority As Integer, ByVal flags As BufferPlayFlags)
        Console.WriteLine("playing {0} bytes at {1} Hz, {2} bits, {3} channels", data.Length,
                          format.SamplesPerSecond, format.BitsPerSample, format.Channels)
        ends = Date.Now.AddSeconds(data.Length / format.AverageBytesPerSecond)
    End Sub

    Public Sub [Stop]()
        Console.WriteLine("stopped")
        ends = Date.MinValue
    End Sub

    Public ReadOnly Property Status As BufferStatus
        Get
            Return New BufferStatus With {.Playing = Date.Now < ends}
        End Get
    End Property
End Class

Public Class Capture
End Class

Public Class CaptureBufferDescription
    Public Format As WaveFormat
    Public BufferBytes As Integer
End Class

Public Class CaptureBuffer
    Private data As Byte()

    Public Sub New(ByVal description As CaptureBufferDescription, ByVal parent As Capture)
        ReDim data(description.BufferBytes - 1)
    End Sub

    Public Sub Start(ByVal looping As Boolean)
        Dim mic As String = Environment.GetEnvironmentVariable("SOUNDINPUT_MIC")
        If Not String.IsNullOrEmpty(mic) Then
            Dim heard As Byte() = File.ReadAllBytes(mic)
            Array.Copy(heard, data, Math.Min(heard.Length, data.Length))
        End If
    End Sub

    ''' <summary>
    ''' Ignores returnedDataType and flag and always returns bytes; the real Read returns an array
    ''' of the requested type.
    ''' </summary>
    Public Function Read(ByVal start As Integer, ByVal returnedDataType As Type, ByVal flag As LockFlag, ByVal ParamArray ranks As Integer()) As Array
        Dim result(ranks(0) - 1) As Byte
        Array.Copy(data, start, result, 0, ranks(0))
        Return result
    End Function
End Class
