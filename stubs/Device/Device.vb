' Stand-in for the serial device (a meter or controller): a Modbus RTU slave on one end of the
' virtual serial cable. Usage: mono Device.exe PORT SLAVE START FLOAT...
' START is the 4xxxx register number of the first float; each float takes two 16-bit registers,
' high word first and high byte first. Function 3 is answered from that table; a start or count
' outside it gets exception 2; a request with a bad CRC, or for another slave, gets no answer.
Module Device
    Sub Main(ByVal args As String())
        Dim slave As Byte = args(1)
        Dim first As Integer = args(2) - 40001
        Dim table As New List(Of Byte)
        For Each value As String In args.Skip(3)
            table.AddRange(BitConverter.GetBytes(Single.Parse(value, Globalization.CultureInfo.InvariantCulture)).Reverse())
        Next
        Dim port As New IO.Ports.SerialPort(args(0))
        port.Open()
        Dim request(255) As Byte
        Do
            ' A frame ends where the line stays silent.
            port.ReadTimeout = IO.Ports.SerialPort.InfiniteTimeout
            Dim size As Integer = port.Read(request, 0, 256)
            port.ReadTimeout = 50
            Try
                Do While size < 256
                    size += port.Read(request, size, 256 - size)
                Loop
            Catch ex As TimeoutException
            End Try
            If size <> 8 OrElse request(0) <> slave OrElse request(1) <> 3 OrElse CRC16(request, 8) <> 0 Then Continue Do
            Dim start As Integer = request(2) * 256 + request(3) - first
            Dim count As Integer = request(4) * 256 + request(5)
            Dim reply As New List(Of Byte) From {slave, &H83, 2}
            If start >= 0 AndAlso (start + count) * 2 <= table.Count Then
                reply = New List(Of Byte) From {slave, 3, count * 2}
                reply.AddRange(table.GetRange(start * 2, count * 2))
            End If
            Dim crc As Integer = CRC16(reply.ToArray(), reply.Count)
            reply.Add(crc And 255)
            reply.Add(crc >> 8)
            port.Write(reply.ToArray(), 0, reply.Count)
        Loop
    End Sub

    ' CRC-16/MODBUS of the first n bytes; over a whole frame with its CRC it is 0.
    Function CRC16(ByVal b As Byte(), ByVal n As Integer) As Integer
        Dim crc As Integer = &HFFFF
        For i As Integer = 0 To n - 1
            crc = crc Xor b(i)
            For bit As Integer = 1 To 8
                crc = If((crc And 1) = 1, (crc >> 1) Xor &HA001, crc >> 1)
            Next
        Next
        Return crc
    End Function
End Module
