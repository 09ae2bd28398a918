''' <summary>
''' Tests Modbus directly over a Cable, with Cable.Answer playing the device once on a background
''' task; it is started before SendFc3 because SendFc3 blocks until a reply or timeout. Reply is a
''' valid slave-2 frame holding five big-endian floats. The success test checks the exact eight
''' request bytes for start 3059 and 10 registers, and that the event carries Reply unchanged. The
''' failure test expects False with a matching status for a closed port, one altered CRC byte and an
''' exception-2 frame, and no event.
''' </summary>
Public Class ModbusTests
    ' Slave 2, function 3, 20 bytes: 230.5, 231.25, 229.75, 49.5, 12.5, then the CRC.
    Shared ReadOnly Reply As Byte() = {2, 3, 20, &H43, &H66, &H80, 0, &H43, &H67, &H40, 0, &H43, &H65, &HC0, 0,
                                       &H42, &H46, 0, 0, &H41, &H48, 0, 0, &H4C, &H70}

    <Fact>
    Public Sub SendFc3SendsTheRequestAndRaisesTheReply()
        Using cable As New Cable
            Dim device As SerialPort = cable.OpenDevice()
            Dim mbus As New Modbus_S.Modbus
            Dim received As Byte() = Nothing
            AddHandler mbus.MessageRecived, Sub(b) received = b
            mbus.Open("COM5", 38400)
            Dim request As Task(Of Byte()) = Cable.Answer(device, Reply)
            Assert.True(mbus.SendFc3(2, 3059, 10))
            Assert.Equal(New Byte() {2, 3, &HB, &HF3, 0, &HA, &H37, &HE9}, request.Result)
            Assert.Equal(Reply, received)
        End Using
    End Sub

    <Fact>
    Public Sub BadRepliesAndAClosedPortReturnFalse()
        Using cable As New Cable
            Dim device As SerialPort = cable.OpenDevice()
            Dim mbus As New Modbus_S.Modbus
            Dim raised As Boolean = False
            AddHandler mbus.MessageRecived, Sub(b) raised = True
            Assert.False(mbus.SendFc3(2, 3059, 10))
            Assert.Equal("Port not open", mbus.modbusStatus)

            mbus.Open("COM5", 38400)
            Dim wrongCrc As Byte() = Reply.Clone()
            wrongCrc(24) = &H71
            Cable.Answer(device, wrongCrc)
            Assert.False(mbus.SendFc3(2, 3059, 10))
            Assert.Equal("CRC error", mbus.modbusStatus)

            Cable.Answer(device, {2, &H83, 2, &H30, &HF1})
            Assert.False(mbus.SendFc3(2, 3059, 10))
            Assert.Equal("Exception code 2", mbus.modbusStatus)
            Assert.False(raised)
        End Using
    End Sub
End Class
