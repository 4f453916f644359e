''' <summary>
''' Drives MainForm as the program joins it, while the test plays the card on 127.0.0.1:10086
''' (App.config points CardAddress there). One class, so the tests never run side by side.
''' </summary>
Public Class MainFormTests
    Implements IDisposable

    ''' <summary>
    ''' Tests MainForm by binding a UDP socket to loopback port 10086 and answering as the card.
    ''' Each test clicks a form button and reads the frame the form sent with CardReceive. Where an
    ''' answer is needed, Reply sends it back to the endpoint CardReceive recorded in FormPoint. The
    ''' form does not apply a reply inside the click, so PumpUntil runs the message loop until the
    ''' expected change shows. ListCard scans and selects one card, so each command test starts with
    ''' a listed card. Every test gets a fresh form and socket, and Dispose closes both.
    ''' </summary>
    Private ReadOnly Card As New UdpClient(New IPEndPoint(IPAddress.Loopback, 10086))
    Private ReadOnly Form As New ConfigWin.MainForm
    ''' <summary>
    ''' Each CardReceive sets this to the form's sending endpoint, so Reply must come after a
    ''' CardReceive.
    ''' </summary>
    Private FormPoint As IPEndPoint
    Private Shared ReadOnly Mac() As Byte = {&H0, &H1A, &H2B, &H3C, &H4D, &H5E}
    Private Const Listed As String = "{127.0.0.1}返回数据:{MAC=00-1A-2B-3C-4D-5E}-08In16Out"

    Public Sub New()
        ' If the form sends nothing, Receive throws after five seconds, so the test fails instead
        ' of hanging.
        Card.Client.ReceiveTimeout = 5000
        Form.Show()
        ' Lets the form finish its startup messages before any test reads its controls.
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Close()
        Card.Close()
    End Sub

    ' A card frame: length, 90, command code, payload, then the low byte of the sum before it.
    Private Shared Function Frame(ByVal code As Byte, ByVal payload As IEnumerable(Of Byte)) As Byte()
        ' For example, the scan answer's payload is the MAC plus {8, 16}, 8 bytes, so the length
        ' byte is 12. The checksum is the low byte of the sum of the 11 bytes before it.
        Dim head As Byte() = New Byte() {CByte(payload.Count + 4), 90, code}.Concat(payload).ToArray()
        Return head.Concat({CByte(head.Sum(Function(b) CInt(b)) And &HFF)}).ToArray()
    End Function

    Private Function CardReceive() As Byte()
        FormPoint = New IPEndPoint(IPAddress.Any, 0)
        Return Card.Receive(FormPoint)
    End Function

    Private Sub Reply(ByVal data() As Byte)
        Card.Send(data, data.Length, FormPoint)
    End Sub

    Private Shared Sub PumpUntil(ByVal done As Func(Of Boolean))
        Dim deadline As DateTime = DateTime.Now.AddSeconds(5)
        ' Stops on success or on the deadline. A timeout fails nothing by itself; the asserts that
        ' follow do.
        While Not done() AndAlso DateTime.Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    Private Sub ListCard()
        Form.BtScan.PerformClick()
        CardReceive()
        Reply(Frame(240, Mac.Concat({8, 16})))
        ' Waits for exactly one listed card, which SelectedIndex = 0 then needs.
        PumpUntil(Function() Form.LBip.Items.Count = 1)
        Form.LBip.SelectedIndex = 0
    End Sub

    <Fact>
    Public Sub StartShowsThisMachinesAddressAndNoError()
        Dim shown As IPAddress = IPAddress.Parse(Form.TbScrIp.Text)
        Assert.Equal(AddressFamily.InterNetwork, shown.AddressFamily)
        Assert.Contains(shown, NetworkInformation.NetworkInterface.GetAllNetworkInterfaces() _
            .SelectMany(Function(n) n.GetIPProperties().UnicastAddresses).Select(Function(u) u.Address))
        Assert.Equal("", Form.TbMsg.Text)
    End Sub

    <Fact>
    Public Sub ScanByMacListsTheCardAndLogsBothFrames()
        Form.BtScan.PerformClick()
        Dim sent As Byte() = CardReceive()
        ' The scan frame is command 240 with eight zero bytes, 12 bytes in all.
        Assert.Equal(Frame(240, New Byte(7) {}), sent)
        Dim answer As Byte() = Frame(240, Mac.Concat({8, 16}))
        Reply(answer)
        PumpUntil(Function() Form.LBip.Items.Count > 0)
        Assert.Equal({Listed}, Form.LBip.Items.Cast(Of String)())
        Assert.Contains(BitConverter.ToString(sent).Replace("-", ""), Form.TbMsg.Text)
        Assert.Contains(BitConverter.ToString(answer).Replace("-", ""), Form.TbMsg.Text)
    End Sub

    <Fact>
    Public Sub ScanByStoredIpListsTheGoodReplyAndDropsOneWithAWrongChecksum()
        Form.BtScanIp.PerformClick()
        Assert.Equal(Frame(242, {}), CardReceive())
        Dim good As Byte() = Frame(242, New Byte() {192, 168, 0, 200, 255, 255, 255, 0, 192, 168, 0, 1, 0}.Concat(Mac).Concat({8, 16}))
        Dim bad As Byte() = good.ToArray()
        ' Flipping the low bit of the checksum makes the frame fail the check. The bad frame goes
        ' first, and the single listed item shows it was dropped.
        bad(bad.Length - 1) = bad(bad.Length - 1) Xor 1
        Reply(bad)
        Reply(good)
        PumpUntil(Function() Form.LBip.Items.Count > 0)
        Assert.Equal({"{127.0.0.1}返回数据:内部存储IP={192.168.0.200}{255.255.255.0}{192.168.0.1}-{MAC=00-1A-2B-3C-4D-5E}-08In16Out"},
                     Form.LBip.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub SelectingTheCardEnablesItsCommandsAndANewScanDisablesThem()
        Dim commands As Control() = {Form.BtSetIp, Form.BtResetSystem, Form.BtWriteXConfig, Form.BtReadXConfig, Form.GbSetIP}
        ListCard()
        Assert.All(commands, Sub(c) Assert.True(c.Enabled, c.Name))
        Form.BtScanIp.PerformClick()
        ' The new scan empties the list before any reply comes, and the commands are disabled
        ' along with it.
        Assert.Empty(Form.LBip.Items)
        Assert.All(commands, Sub(c) Assert.False(c.Enabled, c.Name))
    End Sub

    <Fact>
    Public Sub SetIpSendsTheTypedIpMaskAndGateway()
        ListCard()
        Form.TbIPAddress.IPString = "192.168.1.50"
        Form.TbMaskAddress.IPString = "255.255.0.0"
        Form.TbGatawayAddress.IPString = "192.168.1.1"
        Form.BtSetIp.PerformClick()
        ' The payload is 13 bytes: IP, mask, gateway, then a trailing zero.
        Assert.Equal(Frame(241, {192, 168, 1, 50, 255, 255, 0, 0, 192, 168, 1, 1, 0}), CardReceive())
    End Sub

    <Fact>
    Public Sub RestartSendsResetSystem()
        ListCard()
        Form.BtResetSystem.PerformClick()
        Assert.Equal(Frame(243, {}), CardReceive())
    End Sub

    <Fact>
    Public Sub WriteSendsTheInputConfigWithOnlyTheCheckedEndpoint()
        ListCard()
        Form.CbXYSel.SelectedIndex = 2
        Form.CbXAct.SelectedIndex = 1
        Form.CbEndpoint2.Checked = True
        Form.ConIp2.IPString = "192.168.0.9"
        Form.TbPort2.Text = "10000"
        Form.BtWriteXConfig.PerformClick()
        ' Payload bytes 0 and 1 are the two selections. Each endpoint then takes 7 bytes: a flag,
        ' 4 address bytes and the port high byte first. Only endpoint 2's slot is filled; 10000
        ' goes as &H27 &H10.
        Assert.Equal(Frame(244, {2, 1, 0, 0, 0, 0, 0, 0, 0, 1, 192, 168, 0, 9, &H27, &H10, 0, 0, 0, 0, 0, 0, 0}), CardReceive())
    End Sub

    <Fact>
    Public Sub ReadShowsTheCardsInputConfig()
        ListCard()
        Form.CbEndpoint1.Checked = True
        Form.BtReadXConfig.PerformClick()
        Assert.Equal(Frame(245, {}), CardReceive())
        Reply(Frame(245, {3, 2, 0, 0, 0, 0, 0, 0, 0, 1, 10, 0, 0, 7, &H13, &H88, 1, 127, 0, 0, 1, 0, 80}))
        PumpUntil(Function() Form.CbXYSel.SelectedIndex = 3)
        Assert.Equal(2, Form.CbXAct.SelectedIndex)
        Assert.False(Form.CbEndpoint1.Checked)
        Assert.False(Form.ConIp1.Enabled Or Form.TbPort1.Enabled)
        Assert.Equal({"10.0.0.7", "5000", "127.0.0.1", "80"}, {Form.ConIp2.IPString, Form.TbPort2.Text, Form.ConIp3.IPString, Form.TbPort3.Text})
        Assert.True(Form.CbEndpoint2.Checked And Form.CbEndpoint3.Checked)
        Assert.True(Form.ConIp2.Enabled And Form.TbPort2.Enabled And Form.ConIp3.Enabled And Form.TbPort3.Enabled)
    End Sub

    <Fact>
    Public Sub PortAbove65535BecomesTheDefault()
        Form.TbPort1.Text = "70000"
        ' 70000 does not fit in an unsigned 16-bit port, so the box falls back to 5000.
        Assert.Equal("5000", Form.TbPort1.Text)
    End Sub
End Class
