''' <summary>
''' Reads Modbus holding registers from a serial slave and shows each register pair as a 32-bit
''' float in dgTags. A read click lays out one row per pair and sends function 3. The reply event is
''' passed to the form's thread, where each four-byte group becomes a Single in its row, and then
''' the first row is written to a text file. Timer2 runs from the read click until a reply is
''' decoded.
''' </summary>
Public Class Form1
    Public Port_Com As String
    Public Port_Baudrate As String
    Public Port_Parity As String
    Public ADDR As New List(Of String)
    Private WithEvents MBus As New Modbus_S.Modbus
    Private SPort As New IO.Ports.SerialPort

    Private Sub btConeck_Click() Handles btConeck.Click
        MBus.Open(txtCom.Text, txtBaudRate.Text)
        Label1.Text = MBus.modbusStatus
    End Sub

    Private Sub btBaca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBaca.Click
        Timer2.Enabled = True
        Dim addrow As Integer
        Dim START_ADDR As Long = CLng(Val(txtADDR.Text))
        Dim SLAVE_ID As Integer = Val(ID.Text)
        Dim LEN As String = txtADDRL.Text
        dgTags.Rows.Clear()
        ' LEN counts registers, two per float, so LEN 10 gives five rows at START_ADDR, +2, +4, +6
        ' and +8.
        For addrow = 0 To LEN / 2 - 1
            dgTags.Rows.Add("", START_ADDR + addrow * 2)
        Next
        ' Turns the 4xxxx address into a zero-based offset, so 40001 becomes 0.
        Dim ADDR As Object = START_ADDR - 40001
        ' Three tries at the most; Baca stays off meanwhile, as DoEvents would let a second click in.
        btBaca.Enabled = False
        Dim tries As Integer = 1
        Do While MBus.SendFc3(SLAVE_ID, ADDR, LEN) = False AndAlso tries < 3
            tries += 1
            Application.DoEvents()
        Loop
        btBaca.Enabled = True
        Label1.Text = MBus.modbusStatus
    End Sub
    
    Sub MsgReceived(ByVal b As Byte())
        Dim addr As Integer
        ' b(2) is the byte count, and data starts at index 3, so the last data byte is at b(2)+2.
        Dim len As Integer = b(2) + 2
        Dim addrow As Integer
        For addr = 3 To len Step 1
            Dim byteFloat As Byte() = New Byte(3) {}
            ' Reverses the big-endian register bytes into the order BitConverter reads on a
            ' little-endian machine.
            byteFloat(0) = b(addr + 3)
            byteFloat(1) = b(addr + 2)
            byteFloat(2) = b(addr + 1)
            byteFloat(3) = b(addr)
            Dim oFloat As Single = BitConverter.ToSingle(byteFloat, 0)
            ' Rounds to the nearest row, so 3 gives row 0, 7 gives row 1 and 11 gives row 2.
            addrow = addr / 4 - 1
            dgTags.Rows(addrow).Cells(2).Value = oFloat
            ' With the loop's own step, this moves four bytes on for each float.
            addr = addr + 3
        Next
        Timer2.Enabled = False
        statPolling.Text = "Polling: OK"
        Call Button1_Click()

    End Sub
    Public Delegate Sub MsgReceive(ByVal b As Byte())

    Private Sub MBus_MessageRecived(ByVal b As Byte()) Handles MBus.MessageRecived
        ' Runs MsgReceived on the form's thread whatever thread raised the event, because the grid
        ' and labels are updated there.
        Invoke(New MsgReceive(AddressOf MsgReceived), New Object() {b})
    End Sub

    Private Sub btDisconeck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDisconeck.Click
        MBus.Close()
        Label1.Text = MBus.modbusStatus
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
    End Sub

    Private Sub Button1_Click() Handles Button1.Click
        ' Overwrites the file on each call with the first row's address and value.
        Dim cPubText As System.IO.StreamWriter = New System.IO.StreamWriter("C:\wamp/www/SIDP_MELRAVIK/RTU/M2.txt")
        cPubText.WriteLine(dgTags.Rows(0).Cells(1).Value & "," & dgTags.Rows(0).Cells(2).Value)
        cPubText.Close()
    End Sub

    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        ' Flips the label between 0 and 1 on each tick.
        If lblscan.Text = 0 Then
            lblscan.Text = 1
        Else
            lblscan.Text = 0
        End If
    End Sub
End Class
