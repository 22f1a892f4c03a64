' Stand-in for a PMS7003 particulate sensor, a device this machine lacks (see ../../README.md).
' Usage: Sensor DEVICE INTERVAL_MS FRAME [FRAME ...]
' It writes one frame to DEVICE every INTERVAL_MS, the FRAMEs in turn, until it is stopped. A FRAME
' is the 12 values in frame order, joined by commas: PM1.0, PM2.5 and PM10 at CF=1, the same three
' atmospheric, then the particles over 0.3, 0.5, 1.0, 2.5, 5 and 10 um per 0.1 L. A 13th value is
' sent as the checksum instead of the computed one.
Public Module Sensor

    Public Function Main(ByVal Args As String()) As Integer
        If Args.Length < 3 Then
            Console.Error.WriteLine("usage: Sensor DEVICE INTERVAL_MS FRAME [FRAME ...]")
            Return 2
        End If
        Dim Frames As New List(Of Byte())
        For n As Integer = 2 To Args.Length - 1
            Frames.Add(Frame(Array.ConvertAll(Args(n).Split(","c), AddressOf Integer.Parse)))
        Next
        Using Device As New IO.FileStream(Args(0), IO.FileMode.Open, IO.FileAccess.Write)
            Dim Index As Integer = 0
            Do
                Device.Write(Frames(Index), 0, Frames(Index).Length)
                Device.Flush()
                Index = (Index + 1) Mod Frames.Count
                Threading.Thread.Sleep(CInt(Args(1)))
            Loop
        End Using
    End Function

    ''' <summary>
    ''' 42 4D 00 1C, the 12 values as big-endian words, version and error byte (both 0), then the
    ''' big-endian sum of the 30 bytes before it.
    ''' </summary>
    Public Function Frame(ByVal Values As Integer()) As Byte()
        Dim Bytes As New List(Of Byte) From {&H42, &H4D, &H0, &H1C}
        For n As Integer = 0 To 11
            Bytes.Add((Values(n) >> 8) And &HFF)
            Bytes.Add(Values(n) And &HFF)
        Next
        Bytes.Add(0)
        Bytes.Add(0)
        Dim Sum As Integer = 0
        For Each b As Byte In Bytes
            Sum += b
        Next
        If Values.Length > 12 Then Sum = Values(12)
        Bytes.Add((Sum >> 8) And &HFF)
        Bytes.Add(Sum And &HFF)
        Return Bytes.ToArray()
    End Function

End Module
