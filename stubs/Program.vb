''' <summary>
''' Stand-ins for the two outside programs that Form1 starts, in one program: "Stubs.exe drc
''' input.wav output.wav" is the dereverberation processor and "Stubs.exe DispWav" the waveform
''' display. The launchers drc and DispWav beside this file start them by those names.
''' </summary>
Module Program
    Function Main(args As String()) As Integer
        If args.Length = 1 AndAlso args(0) = "DispWav" Then
            Application.Run(New WaveformViewer())
            Return 0
        End If
        If args.Length <> 3 OrElse args(0) <> "drc" Then
            Console.Error.WriteLine("usage: drc input.wav output.wav | DispWav")
            Return 2
        End If
        Try
            Dereverberator.Run(args(1), args(2))
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine("drc: " & ex.Message)
            Return 1
        End Try
    End Function
End Module
