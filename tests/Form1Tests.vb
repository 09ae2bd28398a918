Public Class Form1Tests
    <Fact>
    Public Sub ScanIndicatorBlinks()
        Using form As New Form1
            form.Show()
            Assert.True(PumpUntil(Function() form.lblscan.Text = "1"))
            Assert.True(PumpUntil(Function() form.lblscan.Text = "0"))
        End Using
    End Sub

    <Fact>
    Public Sub ConeckOpensAndPutusClosesThePort()
        Using cable As New Cable, form As New Form1
            form.Show()
            form.btConeck.PerformClick()
            Assert.Equal("COM5 opened successfully", form.Label1.Text)
            Dim mbus As Object = GetType(Form1).GetProperty("MBus", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
            Dim port As SerialPort = mbus.GetType().GetField("sp", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(mbus)
            Assert.True(port.IsOpen)

            form.btDisconeck.PerformClick()
            Assert.Equal("Port closed", form.Label1.Text)
            Assert.False(port.IsOpen)

            form.txtCom.Text = "COM9"
            form.btConeck.PerformClick()
            Assert.StartsWith("Error opening COM9: ", form.Label1.Text)
        End Using
    End Sub

    ' Runs the form's timers until done holds, for three seconds at the most.
    Shared Function PumpUntil(ByVal done As Func(Of Boolean)) As Boolean
        Dim deadline As Date = Now.AddSeconds(3)
        Do Until done() OrElse Now > deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return done()
    End Function
End Class
