''' <summary>
''' A Windows form that runs an external drc program on a chosen WAV file, plays the source or the
''' result, and launches DispWav. The input is copied to a working file 1.wav in the current
''' directory, and drc is given 1.wav and a result name of the form name_DR.wav. The OutFile field
''' carries that result name between the run, display and closing handlers. When the form closes,
''' the working files, the last result and Log.txt are deleted.
''' </summary>
Public Class Form1

    Dim InFile As String
    Dim InFileName As String
    Dim OutFile As String

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If Not IO.File.Exists(InputFile.Text) Then
            MessageBox.Show("Please select input file before execution.")
            Exit Sub
        Else
            ' The box may have been typed in, so the copy and the name are taken from it.
            IO.File.Copy(InputFile.Text, "1.wav", True)
            InFileName = System.IO.Path.GetFileNameWithoutExtension(InputFile.Text)
            ' The previous run's result is deleted before a new run; on the first click OutFile is
            ' Nothing, File.Exists returns False, and nothing is removed.
            If IO.File.Exists(OutFile) Then
                IO.File.Delete(OutFile)
            End If
            OutputFile.Text = ""
            ' For example, C:\music\song.wav gives InFileName "song" and the relative result name
            ' "song_DR.wav", which resolves against the current directory.
            OutFile = InFileName + "_DR.wav"
            OutputFile.AppendText(OutFile)
            ' Shell starts drc without waiting, so the result may not exist yet when this handler
            ' returns; the quotes keep a name with spaces as one argument.
            Shell("drc 1.wav """ + OutFile + """", AppWinStyle.NormalFocus)
            Console.WriteLine("drc 1.wav " + OutFile)
        End If
    End Sub

    Private Sub InputFile_Click(sender As Object, e As EventArgs) Handles InputFile.Click
        Dim OPF As New OpenFileDialog
        OPF.FileName = "default.html"
        OPF.Filter = "HTMLファイル(*.html;*.htm)|*.html;*.htm|すべてのファイル(*.*)|*.wav"
        OPF.FilterIndex = 2
        OPF.Title = "開くファイルを選択してください"
        OPF.RestoreDirectory = True
        OPF.CheckFileExists = True
        OPF.CheckPathExists = True
        If OPF.ShowDialog() = DialogResult.OK Then
            Console.WriteLine(OPF.FileName)
            InFile = System.IO.Path.GetFullPath(OPF.FileName)
            InputFile.Text = ""
            InputFile.AppendText(InFile)
            ' 1.wav is overwritten as soon as a file is picked, so it holds the selection even
            ' before a run.
            IO.File.Copy(InFile, "1.wav", True)
            InFileName = System.IO.Path.GetFileNameWithoutExtension(OPF.FileName)
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If Not IO.File.Exists(InputFile.Text) Then
            MessageBox.Show("Input file does not exist.")
            Exit Sub
        Else
            ' Background play returns at once; either stop button ends whatever is playing, input
            ' or output alike.
            My.Computer.Audio.Play(InputFile.Text, AudioPlayMode.Background)
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        My.Computer.Audio.Stop()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        If Not IO.File.Exists(OutputFile.Text) Then
            MessageBox.Show("Output file does not exist.")
            Exit Sub
        Else
            My.Computer.Audio.Play(OutputFile.Text, AudioPlayMode.Background)
        End If
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        My.Computer.Audio.Stop()
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        If Not IO.File.Exists(InputFile.Text) Then
            MessageBox.Show("Input file does not exist.")
            Exit Sub
        Else
            If Not IO.File.Exists(OutputFile.Text) Then
                MessageBox.Show("Output file does not exist.")
                Exit Sub
            Else
                ' The latest run's result is copied over any earlier 2.wav before DispWav is
                ' launched.
                IO.File.Copy(OutFile, "2.wav", True)
                Shell("DispWav", AppWinStyle.NormalFocus)
                Console.WriteLine("DispWav")
            End If
        End If
    End Sub

    Private Sub Form1_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' The result is named by OutFile, so only the latest run's file is removed here.
        If IO.File.Exists(OutFile) Then
            IO.File.Delete(OutFile)
        End If
        If IO.File.Exists("1.wav") Then
            IO.File.Delete("1.wav")
        End If
        If IO.File.Exists("2.wav") Then
            IO.File.Delete("2.wav")
        End If
        If IO.File.Exists("Log.txt") Then
            IO.File.Delete("Log.txt")
        End If
    End Sub
End Class
