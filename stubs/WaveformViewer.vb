''' <summary>
''' Stand-in for the waveform display program DispWav: a window showing 1.wav (the input) above
''' 2.wav (the output) from the working folder; a file that can't be read is named in a message.
''' </summary>
Class WaveformViewer
    Inherits Form

    Private ReadOnly Names As String() = {"1.wav", "2.wav"}
    Private ReadOnly Waves As New List(Of Wave)

    Sub New()
        Text = "DispWav"
        ClientSize = New Size(800, 400)
        BackColor = Color.White
        ResizeRedraw = True
        For Each fileName In Names
            Try
                Waves.Add(New Wave(fileName))
            Catch ex As Exception
                Waves.Add(Nothing)
                MessageBox.Show(fileName & ": " & ex.Message, "DispWav")
            End Try
        Next
    End Sub

    ''' <summary>Draws each file in its half, one vertical line a column from its lowest to its highest sample there.</summary>
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim height = ClientSize.Height \ 2, width = Math.Max(1, ClientSize.Width)
        For row = 0 To 1
            Dim middle = row * height + height \ 2
            e.Graphics.DrawString(Names(row), Font, Brushes.Black, 4, row * height + 4)
            Dim wave = Waves(row)
            If wave Is Nothing OrElse wave.Frames = 0 Then Continue For
            For x = 0 To width - 1
                Dim first = CInt(CLng(x) * wave.Frames \ width), last = Math.Max(first, CInt(CLng(x + 1) * wave.Frames \ width) - 1)
                Dim low = 0, high = 0
                For i = first To last
                    For channel = 0 To wave.Channels - 1
                        Dim value = wave.Sample(i, channel)
                        low = Math.Min(low, value)
                        high = Math.Max(high, value)
                    Next
                Next
                e.Graphics.DrawLine(Pens.RoyalBlue, x, middle - high * height \ 65536, x, middle - low * height \ 65536)
            Next
        Next
    End Sub
End Class
