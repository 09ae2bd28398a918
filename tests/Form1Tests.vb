''' <summary>
''' Drives Form1 through its controls and checks what it shows and writes. ScanIndicatorBlinks
''' relies on PumpUntil to run the form's timers until the scan label reads 1, then 0. Port tests
''' open a Cable, and reflection reads the private MBus property and its sp field to check the port
''' itself. Baca is pressed once before connecting, expecting "Port not open", then again with
''' Device.exe acting as slave 2 with six floats from register 43060, of which five rows reach the
''' grid. EmptyM2 deletes M2.txt first, so the "register,value" text read back comes only from row 0
''' saved by that test.
''' </summary>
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

    <Fact>
    Public Sub BacaFillsTheGridAndSavesRow0()
        Dim M2 As String = EmptyM2()
        Using cable As New Cable, form As New Form1
            Dim device As Process = Process.Start("mono", "Device.exe DEV 2 43060 230.5 231.25 229.75 49.5 12.5 0.75")
            Try
                form.Show()
                form.btBaca.PerformClick()
                Assert.Equal("Port not open", form.Label1.Text)
                form.btConeck.PerformClick()
                form.btBaca.PerformClick()
                Dim rows = form.dgTags.Rows.Cast(Of DataGridViewRow)().Where(Function(row) Not row.IsNewRow)
                Assert.Equal("43060 43062 43064 43066 43068", String.Join(" ", rows.Select(Function(row) row.Cells(1).Value)))
                Assert.Equal("230.5 231.25 229.75 49.5 12.5", String.Join(" ", rows.Select(Function(row) row.Cells(2).Value)))
                Assert.Equal("Polling: OK", form.statPolling.Text)
                Assert.Equal("43060,230.5", File.ReadAllText(M2).TrimEnd())
            Finally
                device.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Button1SavesRow0()
        Dim M2 As String = EmptyM2()
        Using form As New Form1
            form.Show()
            form.dgTags.Rows.Add("", 43062, 231.25F)
            form.Button1.PerformClick()
            Assert.Equal("43062,231.25", File.ReadAllText(M2).TrimEnd())
        End Using
    End Sub

    ' The folder that the web page reads, under the working folder (MONO_IOMAP=all), without M2.txt.
    Shared Function EmptyM2() As String
        Dim M2 As String = "C:/wamp/www/SIDP_MELRAVIK/RTU/M2.txt"
        Directory.CreateDirectory(Path.GetDirectoryName(M2))
        File.Delete(M2)
        Return M2
    End Function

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
