Namespace Modbus_S
    ' Modbus RTU master over a serial port: reads holding registers (function 3).
    Public Class Modbus
        Private sp As New IO.Ports.SerialPort
        ''' <summary>
        ''' Open, Close and SendFc3 report their outcome here; a failure in Open is reported only
        ''' this way.
        ''' </summary>
        Public modbusStatus As String
        Public Event MessageRecived(ByVal b As Byte())

        Public Sub Open(ByVal portName As String, ByVal baudRate As Integer)
            Try
                sp.PortName = portName
                sp.BaudRate = baudRate
                sp.DataBits = 8
                sp.Parity = IO.Ports.Parity.None
                sp.StopBits = IO.Ports.StopBits.One
                ' Bounds each Read in ReadInto; a silent slave ends in the TimeoutException that
                ' SendFc3 reports as "No answer".
                sp.ReadTimeout = 1000
                sp.Open()
                modbusStatus = portName & " opened successfully"
            Catch ex As Exception
                modbusStatus = "Error opening " & portName & ": " & ex.Message
            End Try
        End Sub

        Public Sub Close()
            sp.Close()
            modbusStatus = "Port closed"
        End Sub

        Public Function SendFc3(ByVal slave As Byte, ByVal start As UShort, ByVal registers As UShort) As Boolean
            If Not sp.IsOpen Then
                modbusStatus = "Port not open"
                Return False
            End If
            ' Address and count go high byte first: start 3059 and 10 registers for slave 2 give
            ' 02 03 0B F3 00 0A.
            Dim request As Byte() = {slave, 3, start >> 8, start And 255, registers >> 8, registers And 255, 0, 0}
            Dim crc As UShort = CRC16(request, 6)
            ' The CRC goes low byte first: 0xE937 is sent as 37 E9.
            request(6) = crc And 255
            request(7) = crc >> 8
            sp.Write(request, 0, 8)
            ' Slave, function, then the byte count (up to 255 data bytes and the CRC follow), or the
            ' exception code where the function has 0x80 set.
            Dim reply(259) As Byte
            Try
                ReadInto(reply, 0, 3)
                ' A normal reply is three header bytes, the data and two CRC bytes, so byte count
                ' 20 gives 25; an exception reply is five.
                Dim size As Integer = If((reply(1) And &H80) = 0, reply(2) + 5, 5)
                ReadInto(reply, 3, size)
                ' Trimming puts the received CRC at the last two indexes and sizes the frame
                ' passed to the event.
                ReDim Preserve reply(size - 1)
            Catch ex As TimeoutException
                modbusStatus = "No answer"
                Return False
            End Try
            If CRC16(reply, reply.Length - 2) <> reply(reply.Length - 2) + reply(reply.Length - 1) * 256 Then
                modbusStatus = "CRC error"
            ElseIf reply(0) <> slave Then
                modbusStatus = "Answer from slave " & reply(0)
            ElseIf reply(1) = &H83 Then
                modbusStatus = "Exception code " & reply(2)
            ElseIf reply(1) <> 3 OrElse reply(2) <> registers * 2 Then
                modbusStatus = "Wrong answer"
            Else
                modbusStatus = "Read OK"
                RaiseEvent MessageRecived(reply)
                Return True
            End If
            Return False
        End Function

        Private Sub ReadInto(ByVal b As Byte(), ByVal from As Integer, ByVal upTo As Integer)
            ' Read may return fewer bytes than asked, so this loops until index upTo; upTo is an
            ' end index, not a count.
            Do While from < upTo
                from += sp.Read(b, from, upTo - from)
            Loop
        End Sub

        ' CRC-16/MODBUS of the first n bytes.
        Private Shared Function CRC16(ByVal b As Byte(), ByVal n As Integer) As UShort
            Dim crc As Integer = &HFFFF
            For i As Integer = 0 To n - 1
                crc = crc Xor b(i)
                For bit As Integer = 1 To 8
                    ' Reflected polynomial 0xA001, one right shift per bit; the value stays within
                    ' 16 bits, so the UShort result cannot overflow.
                    crc = If((crc And 1) = 1, (crc >> 1) Xor &HA001, crc >> 1)
                Next
            Next
            Return crc
        End Function
    End Class
End Namespace
