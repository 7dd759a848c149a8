Imports Microsoft.DirectX.DirectSound
Imports System.IO
Imports System.Windows.Forms
Public Class Form1

    ''' <summary>
    ''' Picks a file and hands it to loadplay, which returns without playing when the path is empty.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim MyFilePath As String = ""
        With New OpenFileDialog
            .Title = "select wav file to play"
            .InitialDirectory = "c:\windows\media"

            If (.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                MyFilePath = .FileName
            End If
        End With
        ' On cancel MyFilePath stays empty and is still passed on.
        loadplay(MyFilePath)
    End Sub

    ''' <summary>
    ''' A cancelled dialog leaves the folder empty, and record then returns without capturing
    ''' anything.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim MyFolderPath As String = ""
        With New FolderBrowserDialog
            .SelectedPath = "c:\windows\media"
            .Description = "browse for folder to store recorded audio"

            If (.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                MyFolderPath = .SelectedPath
            End If
        End With
        record(MyFolderPath)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        stopplay()
    End Sub

    ''' <summary>
    ''' This is the same folder prompt as Button2, but the folder goes to construct, which writes a
    ''' generated tone instead of a recording.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim MyFolderPath As String = ""
        With New FolderBrowserDialog
            .SelectedPath = "c:\windows\media"
            .Description = "browse for folder to store recorded audio"

            If (.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                MyFolderPath = .SelectedPath
            End If
        End With
        construct(MyFolderPath)
    End Sub

    ''' <summary>
    ''' Runs when mouse capture changes, so slider moves made with the keyboard do not update
    ''' frequency or Label1.
    ''' </summary>
    Private Sub TrackBar1_MouseCaptureChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar1.MouseCaptureChanged
        ' Slider value 3 gives frequency 0.879 and Label1 "1120  Hz"; the two formulas are
        ' separate, so changing one does not change the other.
        frequency = TrackBar1.Value * 0.267 + 0.078
        Label1.Text = 340 * TrackBar1.Value + 100 & "  Hz"
    End Sub

    Private Sub CheckBox1_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckStateChanged
        ' display receives the CheckState value, 0 when unchecked and 1 when checked.
        display = CheckBox1.CheckState

    End Sub

    ' Sound is 16-bit mono PCM at 8000 samples per second; frequency is radians per sample.
    Const rate As Integer = 8000, seconds As Integer = 2
    ''' <summary>
    ''' The default tone is 1000 Hz, which is 2π·1000/8000 ≈ 0.785 radians per sample, until the
    ''' slider is moved with the mouse.
    ''' </summary>
    Friend frequency As Double = 2 * Math.PI * 1000 / rate
    Friend display As Integer
    Private player As SecondaryBuffer
    Private wave As Short()

    Friend Sub loadplay(ByVal file As String)
        If file = "" Then Exit Sub
        Dim dev As New Device
        ' This binds the device to this form's window, and a new Device is created on every call.
        dev.SetCooperativeLevel(Me, CooperativeLevel.Normal)
        ' Stopping first keeps the previous buffer from playing on underneath the new one.
        stopplay()
        player = New SecondaryBuffer(file, dev)
        ' With Default flags the buffer plays once from position 0, without looping.
        player.Play(0, BufferPlayFlags.Default)
    End Sub

    Friend Sub stopplay()
        ' The Nothing check lets stop be pressed before any file was loaded.
        If player IsNot Nothing AndAlso player.Status.Playing Then player.Stop()
    End Sub

    Friend Sub record(ByVal folder As String)
        If folder = "" Then Exit Sub
        Dim desc As New CaptureBufferDescription
        desc.Format = New WaveFormat With {.FormatTag = WaveFormatTag.Pcm, .Channels = 1, .SamplesPerSecond = rate,
                                           .AverageBytesPerSecond = rate * 2, .BlockAlign = 2, .BitsPerSample = 16}
        ' 8000 × 2 bytes × 2 seconds gives 32000 bytes, which become 16000 samples.
        desc.BufferBytes = rate * 2 * seconds
        Dim mic As New CaptureBuffer(desc, New Capture)
        ' False means the capture does not loop, so it stops once the buffer is full.
        mic.Start(False)
        ' Waiting 2100 ms, 100 ms past the buffer length, lets the capture finish before the read,
        ' and the form's thread is blocked while it waits.
        Threading.Thread.Sleep(seconds * 1000 + 100)
        Dim data As Byte() = mic.Read(0, GetType(Byte), LockFlag.None, desc.BufferBytes)
        Dim samples(data.Length \ 2 - 1) As Short
        ' BlockCopy reinterprets each byte pair as a little-endian Short.
        Buffer.BlockCopy(data, 0, samples, 0, data.Length)
        writewav(Path.Combine(folder, "record.wav"), samples)
    End Sub

    Friend Sub construct(ByVal folder As String)
        If folder = "" Then Exit Sub
        ' 8000 × 2 gives 16000 samples, the same count a recording yields.
        Dim samples(rate * seconds - 1) As Short
        For n As Integer = 0 To samples.Length - 1
            ' The peak of 16000 stays inside Short's range of ±32767, and the Double is rounded to
            ' Short by implicit conversion.
            samples(n) = 16000 * Math.Sin(frequency * n)
        Next
        writewav(Path.Combine(folder, "construct.wav"), samples)
    End Sub

    Private Sub writewav(ByVal file As String, ByVal samples As Short())
        Using w As New BinaryWriter(IO.File.Create(file))
            ' Integer writes take 4 bytes and the S-suffixed ones 2, which makes a 44-byte header;
            ' for 16000 samples the RIFF size is 36 + 32000 = 32036.
            w.Write("RIFF".ToCharArray) : w.Write(36 + samples.Length * 2) : w.Write("WAVEfmt ".ToCharArray)
            ' These are the fmt chunk fields in order: length 16, format 1 (PCM), 1 channel, rate,
            ' bytes per second, block align 2 and 16 bits.
            w.Write(16) : w.Write(1S) : w.Write(1S) : w.Write(rate) : w.Write(rate * 2) : w.Write(2S) : w.Write(16S)
            w.Write("data".ToCharArray) : w.Write(samples.Length * 2)
            For Each s As Short In samples
                w.Write(s)
            Next
        End Using
        ' The wave is kept only when display is 1, and otherwise it is cleared so nothing is
        ' drawn; Invalidate then raises Form1_Paint.
        wave = If(display = 1, samples, Nothing)
        Invalidate()
    End Sub

    ' The wave that record or construct last wrote while display was 1, one sample a pixel, below the controls.
    Private Sub Form1_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        If wave Is Nothing Then Exit Sub
        ' The drawing area starts 5 pixels below Label1 and fills the rest of the client height.
        Dim top As Integer = Label1.Bottom + 5, h As Integer = ClientSize.Height - top
        Dim points(Math.Min(ClientSize.Width, wave.Length) - 1) As Point
        For x As Integer = 0 To points.Length - 1
            ' Multiplying before the integer division by 65536 maps the full Short range onto the
            ' area's height; with h = 400, a sample of 16000 sits 97 pixels above the centre.
            points(x) = New Point(x, top + h \ 2 - wave(x) * h \ 65536)
        Next
        e.Graphics.DrawLines(Pens.Blue, points)
    End Sub
End Class
