' A virtual serial cable for one test: a socat pseudo-terminal pair whose ends are ./COM5, the
' form's default port, and ./DEV, where the test or the device stand-in plays the device.
Public Class Cable
    Implements IDisposable
    Private ReadOnly socat As Process

    Public Sub New()
        File.Delete("COM5")
        File.Delete("DEV")
        socat = Process.Start("socat", "pty,raw,echo=0,link=COM5 pty,raw,echo=0,link=DEV")
        Do Until File.Exists("COM5") AndAlso File.Exists("DEV")
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    Public Function OpenDevice() As SerialPort
        Dim device As New SerialPort("DEV") With {.ReadTimeout = 5000}
        device.Open()
        Return device
    End Function

    ' Plays the device once: takes one 8-byte request at the device's end and answers with reply.
    Public Shared Function Answer(ByVal device As SerialPort, ByVal reply As Byte()) As Task(Of Byte())
        Return Task.Run(Function()
                            Dim request(7) As Byte
                            Dim size As Integer = 0
                            Do While size < 8
                                size += device.Read(request, size, 8 - size)
                            Loop
                            device.Write(reply, 0, reply.Length)
                            Return request
                        End Function)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        socat.Kill()
        socat.WaitForExit()
    End Sub
End Class
