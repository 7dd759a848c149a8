Imports System.IO
Imports soundinput
Imports Xunit

' Tests of what Form1 does, each on a shown form as the program shows it.
Public Class Form1Tests
    ''' <summary>
    ''' Each test shows a Form1, drives it through its methods and controls, then checks the files
    ''' left in folder or the text in printed. Console output goes to printed so the stub's play and
    ''' stop lines can be asserted, and xUnit's new instance per test gives each test its own random
    ''' temporary folder.
    ''' </summary>
    Private ReadOnly folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    Private ReadOnly printed As New StringWriter

    Public Sub New()
        Console.SetOut(printed)
    End Sub

    Private Function Shown() As Form1
        Dim f As New Form1
        f.Show()
        Return f
    End Function

    ''' <summary>
    ''' Value alone leaves the label unchanged; releasing mouse capture raises MouseCaptureChanged,
    ''' after which label and frequency must follow the slider.
    ''' </summary>
    Private Sub Slide(ByVal f As Form1, ByVal value As Integer)
        f.TrackBar1.Value = value
        f.TrackBar1.Capture = True
        f.TrackBar1.Capture = False
    End Sub

    <Fact>
    Public Sub SliderSetsLabelAndFrequencyWhenMouseLetsGo()
        Using f = Shown()
            Assert.Equal(2 * Math.PI * 1000 / 8000, f.frequency, 3)
            f.TrackBar1.Value = 5
            Assert.Equal("1000  Hz", f.Label1.Text)
            Slide(f, 5)
            Assert.Equal("1800  Hz", f.Label1.Text)
            ' Position 5 gives 5·0.267+0.078 = 1.413 rad/sample, which at 8000 Hz is 1.413·8000/2π
            ' ≈ 1799, shown as 1800.
            Assert.Equal(5 * 0.267 + 0.078, f.frequency, 6)
        End Using
    End Sub

    <Fact>
    Public Sub ConstructWritesSineOfSliderFrequency()
        Using f = Shown()
            Slide(f, 2)
            f.construct(folder)
        End Using
        Dim wav As Byte() = File.ReadAllBytes(Path.Combine(folder, "construct.wav"))
        Assert.Equal("RIFF", Text.Encoding.ASCII.GetString(wav, 0, 4))
        Assert.Equal("WAVEfmt ", Text.Encoding.ASCII.GetString(wav, 8, 8))
        ' Offsets fit a 44-byte header: 20 format tag (1 is PCM), 24 sample rate, 34 bits per
        ' sample, 40 data size.
        Assert.Equal(1, BitConverter.ToInt16(wav, 20))
        Assert.Equal(8000, BitConverter.ToInt32(wav, 24))
        Assert.Equal(16, BitConverter.ToInt16(wav, 34))
        Assert.Equal(wav.Length - 44, BitConverter.ToInt32(wav, 40))
        For n As Integer = 0 To 100
            ' Position 2 gives 0.612 rad/sample; precision 0 compares after rounding, so sample 1
            ' must be about 16000·sin(0.612) ≈ 9192.
            Assert.Equal(16000 * Math.Sin(0.612 * n), BitConverter.ToInt16(wav, 44 + 2 * n), 0)
        Next
    End Sub

    <Fact>
    Public Sub RecordWritesWhatTheMicrophoneHeard()
        Dim heard As Byte() = {1, 2, 3, 4, 250, 251}
        File.WriteAllBytes(Path.Combine(folder, "mic.raw"), heard)
        Environment.SetEnvironmentVariable("SOUNDINPUT_MIC", Path.Combine(folder, "mic.raw"))
        Using f = Shown()
            f.record(folder)
        End Using
        Dim wav As Byte() = File.ReadAllBytes(Path.Combine(folder, "record.wav"))
        Assert.Equal(heard, wav.Skip(44).Take(6).ToArray())
        ' Bytes past what the mic file held stay zero, because the stub capture buffer starts
        ' zeroed and copies only the file's bytes.
        Assert.True(wav.Skip(50).All(Function(b) b = 0))
        Assert.Equal(wav.Length - 44, BitConverter.ToInt32(wav, 40))
    End Sub

    <Fact>
    Public Sub PlayThenStop()
        Using f = Shown()
            f.construct(folder)
            f.loadplay(Path.Combine(folder, "construct.wav"))
            f.stopplay()
            f.stopplay()
        End Using
        ' 32000 bytes is two seconds of 16-bit mono at 8000 Hz; only one stopped line is expected,
        ' so the second stopplay must print nothing.
        Assert.Equal("playing 32000 bytes at 8000 Hz, 16 bits, 1 channels" & Environment.NewLine & "stopped", printed.ToString.Trim)
    End Sub

    <Fact>
    Public Sub ConstructedWaveShowsOnlyWhileDisplayIsTicked()
        Using f = Shown()
            Dim blue = Function()
                           Dim b As New Bitmap(f.Width, f.Height)
                           f.DrawToBitmap(b, New Rectangle(0, 0, f.Width, f.Height))
                           Dim found As Integer
                           For y As Integer = f.Label1.Bottom To b.Height - 1
                               If b.GetPixel(b.Width \ 2, y).ToArgb = Color.Blue.ToArgb Then found += 1
                           Next
                           Return found
                       End Function
            f.construct(folder)
            Assert.Equal(0, blue())
            f.CheckBox1.CheckState = Windows.Forms.CheckState.Checked
            f.construct(folder)
            Assert.NotEqual(0, blue())
        End Using
    End Sub

    <Fact>
    Public Sub CancelledDialogWritesAndPlaysNothing()
        ' Makes folder the current directory so a file written to a relative path would also fail
        ' the Empty check.
        Directory.SetCurrentDirectory(folder)
        Using f = Shown()
            f.loadplay("")
            f.record("")
            f.construct("")
            f.stopplay()
        End Using
        Assert.Empty(Directory.GetFiles(folder))
        Assert.Equal("", printed.ToString)
    End Sub
End Class
