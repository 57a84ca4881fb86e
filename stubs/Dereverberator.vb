''' <summary>
''' Stand-in for the dereverberation processor drc: suppresses the late reverberation of a PCM
''' 16-bit WAV, taking it per channel and frame as the frame's energy 50 ms earlier, decayed as in a
''' room, and lowering the frame by what that leaves of its own energy.
''' </summary>
Module Dereverberator
    Const FrameSeconds = 0.01
    ''' <summary>Frames between a frame and the earlier one whose decayed energy is its late reverberation.</summary>
    Const Delay = 5
    ''' <summary>Reverberation time of the room assumed, in seconds.</summary>
    Const T60 = 0.5

    ''' <summary>Writes to output the input with its late reverberation lowered, in the same format and length.</summary>
    Sub Run(input As String, output As String)
        Dim wave As New Wave(input)
        Dim frame = Math.Max(1, CInt(wave.Rate * FrameSeconds))
        Dim decay = 10 ^ (-6 * Delay * FrameSeconds / T60)
        Dim result = CType(wave.Bytes.Clone(), Byte())
        For channel = 0 To wave.Channels - 1
            Dim energy As New List(Of Double)
            For start = 0 To wave.Frames - 1 Step frame
                Dim last = Math.Min(start + frame, wave.Frames) - 1
                Dim e = 0.0
                For i = start To last
                    e += CDbl(wave.Sample(i, channel)) ^ 2
                Next
                energy.Add(e)
                Dim late = If(energy.Count > Delay, energy(energy.Count - 1 - Delay) * decay, 0)
                Dim gain = If(e = 0, 1, Math.Sqrt(Math.Max(1 - late / e, 0.01)))
                For i = start To last
                    BitConverter.GetBytes(CShort(Math.Round(wave.Sample(i, channel) * gain))).CopyTo(result, wave.Offset(i, channel))
                Next
            Next
        Next
        File.WriteAllBytes(output, result)
    End Sub
End Module
