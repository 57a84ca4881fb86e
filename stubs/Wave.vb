''' <summary>A PCM 16-bit WAV file read whole, for the stand-ins drc and DispWav: its bytes and where its samples lie.</summary>
Class Wave
    Public ReadOnly Bytes As Byte()
    Public ReadOnly Channels, Rate, Frames As Integer
    Private ReadOnly DataStart As Integer

    ''' <summary>Reads the file; throws InvalidDataException where it isn't a PCM 16-bit WAV.</summary>
    Sub New(path As String)
        Bytes = File.ReadAllBytes(path)
        If Bytes.Length < 12 OrElse Text.Encoding.ASCII.GetString(Bytes, 0, 4) <> "RIFF" OrElse Text.Encoding.ASCII.GetString(Bytes, 8, 4) <> "WAVE" Then
            Throw New InvalidDataException(path & " is not a WAV file")
        End If
        Dim format = 0, bits = 0, dataSize = 0
        Dim at = 12
        While at + 8 <= Bytes.Length
            Dim id = Text.Encoding.ASCII.GetString(Bytes, at, 4), size = BitConverter.ToInt32(Bytes, at + 4)
            If size < 0 Then Exit While
            If id = "fmt " AndAlso at + 24 <= Bytes.Length Then
                format = BitConverter.ToInt16(Bytes, at + 8)
                Channels = BitConverter.ToInt16(Bytes, at + 10)
                Rate = BitConverter.ToInt32(Bytes, at + 12)
                bits = BitConverter.ToInt16(Bytes, at + 22)
            ElseIf id = "data" Then
                DataStart = at + 8
                dataSize = Math.Min(size, Bytes.Length - DataStart)
            End If
            at += 8 + size + (size And 1)
        End While
        If format <> 1 OrElse bits <> 16 OrElse Channels < 1 OrElse DataStart = 0 Then
            Throw New InvalidDataException(path & " is not a PCM 16-bit WAV file")
        End If
        Frames = dataSize \ (2 * Channels)
    End Sub

    Function Offset(frame As Integer, channel As Integer) As Integer
        Return DataStart + (frame * Channels + channel) * 2
    End Function

    Function Sample(frame As Integer, channel As Integer) As Short
        Return BitConverter.ToInt16(Bytes, Offset(frame, channel))
    End Function
End Class
