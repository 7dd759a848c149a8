Imports Microsoft.DirectX.DirectSound
Imports System.IO
Imports System.Windows.Forms
Public Class Form1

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

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim MyFilePath As String = ""
        With New FolderBrowserDialog
            .SelectedPath = "c:\windows\media"
            .Description = "browse for folder to store recorded audio"

            If (.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                MyFilePath = .SelectedPath
            End If
        End With
        record(MyFilePath)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        stopplay()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim MyFilePath As String = ""
        With New FolderBrowserDialog
            .SelectedPath = "c:\windows\media"
            .Description = "browse for folder to store recorded audio"

            If (.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                MyFilePath = .SelectedPath
            End If
        End With
        construct(MyFilePath)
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
End Class
