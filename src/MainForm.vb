' Runs a UDP configuration tool for networked I/O cards on port 10086. On load it binds one
' UdpClient to the first local IPv4 address and starts a background thread that blocks on Receive.
' Scan buttons broadcast discovery commands, and replies are marshalled to the UI thread by
' AddMsg, which parses them into LBip entries of the form "{ip}...". The per-device buttons read
' the IP back out of the selected entry and send a command to that address. They also share one
' 23-byte input-configuration layout with the 245 reply parser.
Imports System.Threading

Public Class MainForm
    '远程端点和广播端点
    Dim nRemoteEndPoint As System.Net.IPEndPoint
    ''' <summary>
    ''' Broadcast target built in MainForm_Load from the CardAddress app setting and port 10086,
    ''' used by both scan commands.
    ''' </summary>
    Dim nBroadcastPoint As System.Net.IPEndPoint
    '通信客户端
    Dim nUdpClient As System.Net.Sockets.UdpClient
    '监听线程
    Dim nReceivePro As Thread

    ''' <summary>
    ''' Signature AddMsg uses to re-invoke itself on the UI thread.
    ''' </summary>
    Public Delegate Sub deleAddMsg(ByVal nIpdata As IpData)

    ''' <summary>
    ''' Each byte becomes exactly two uppercase hex digits: 10 gives "A", padded to "0A"; 255 gives
    ''' "0FF", trimmed to "FF". An empty array returns "".
    ''' </summary>
    Public Shared Function HexToString(ByVal arr() As Byte) As String
        Dim nTmpstr As String = ""
        For i As Integer = 0 To arr.Length - 1
            nTmpstr &= Microsoft.VisualBasic.Right("0" & Hex(arr(i)), 2)
        Next

        Return nTmpstr
    End Function


    Private Sub SendTextMsg(ByVal arr() As Byte, ByVal EPTemp As System.Net.IPEndPoint)
        ' Plain assignment replaces the whole log, so each send starts a fresh log; AddMsg then
        ' appends replies below it.
        TbMsg.Text = "发送到端点{" + EPTemp.Address.ToString + " : " + EPTemp.Port.ToString + "}的UDP数据包"
        TbMsg.Text &= ":  " + HexArrToStr(arr)
    End Sub

    ''' <summary>
    ''' Logs only the first nlen bytes, matching the length byte used for the actual Send.
    ''' </summary>
    Private Sub SendTextMsg(ByVal arr() As Byte, ByVal nlen As UInt16, ByVal EPTemp As System.Net.IPEndPoint)
        TbMsg.Text = "发送到端点{" + EPTemp.Address.ToString + " : " + EPTemp.Port.ToString + "}的UDP数据包"
        TbMsg.Text &= ":  " + HexArrToStr(arr, nlen)
    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' An empty host name returns this machine's addresses; the first IPv4 one becomes the
        ' source address.
        Dim nlocalIPAddress = Net.Dns.GetHostAddresses("")
        For Each ipaddress As System.Net.IPAddress In nlocalIPAddress
            If ipaddress.AddressFamily = Net.Sockets.AddressFamily.InterNetwork Then
                TbScrIp.Text = ipaddress.ToString
                Exit For
            End If
        Next

        CbXYSel.SelectedIndex = 0
        CbXAct.SelectedIndex = 0
        BtSetIp.Enabled = False

        ' Port 0 lets the OS pick a free local port; devices answer to whatever port the broadcast
        ' came from.
        Dim nLocalEndPoint As New System.Net.IPEndPoint(System.Net.IPAddress.Parse(TbScrIp.Text), 0)
        nBroadcastPoint = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(Configuration.ConfigurationManager.AppSettings("CardAddress")), 10086)

        Try
            nUdpClient = New Net.Sockets.UdpClient(nLocalEndPoint)
        Catch ex As Exception
            ' On bind failure no receive thread is started and nUdpClient stays unset, so the scan
            ' buttons, which every other command depends on, are disabled.
            TbMsg.Text = ex.Message + vbCrLf + "错误：此端点已经被使用"
            BtScan.Enabled = False
            BtScanIp.Enabled = False
            Exit Sub
        End Try

        ' Background thread, so the endless receive loop does not keep the process alive after the
        ' form closes.
        nReceivePro = New System.Threading.Thread(AddressOf UdpReceive)
        nReceivePro.IsBackground = True
        nReceivePro.Start()

    End Sub

    Private Sub TbPort_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TbPort1.TextChanged, TbPort2.TextChanged, TbPort3.TextChanged
        Dim tb As TextBox = sender
        Dim nvalue As Double

        ' Val reads the leading number, so "70000x" yields 70000 and resets to "5000"; writing
        ' tb.Text re-fires this handler once with an in-range value.
        nvalue = Val(tb.Text)

        If nvalue < 0 Then tb.Text = "5000"
        If nvalue > 65535 Then tb.Text = "5000"
    End Sub

    Private Sub CbEndpoint1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CbEndpoint1.CheckedChanged
        If CbEndpoint1.Checked Then
            ConIp1.Enabled = True
            TbPort1.Enabled = True
        Else
            ConIp1.Enabled = False
            TbPort1.Enabled = False
        End If
    End Sub

    Private Sub CbEndpoint2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CbEndpoint2.CheckedChanged
        If CbEndpoint2.Checked Then
            ConIp2.Enabled = True
            TbPort2.Enabled = True
        Else
            ConIp2.Enabled = False
            TbPort2.Enabled = False
        End If
    End Sub

    Private Sub CbEndpoint3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CbEndpoint3.CheckedChanged
        If CbEndpoint3.Checked Then
            ConIp3.Enabled = True
            TbPort3.Enabled = True
        Else
            ConIp3.Enabled = False
            TbPort3.Enabled = False
        End If
    End Sub

    Private Sub BtScan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtScan.Click
        '清楚上次扫描的设备信息
        LBip.Items.Clear()
        ' Clearing the list does not leave a selection, so the handler is called directly to
        ' disable the per-device controls.
        LBip_SelectedIndexChanged(Nothing, Nothing)

        Dim sendCmd As New ConfigWin.EIoCardCommandClass

        sendCmd.Command_GetMACAddress()

        ' The MAC query is sent as a fixed 12 bytes, while the extended commands below take their
        ' length from SendByte(0).
        nUdpClient.Send(sendCmd.SendByte, 12, nBroadcastPoint)

        SendTextMsg(sendCmd.SendByte, nBroadcastPoint)
    End Sub

    Private Sub BtScanIp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtScanIp.Click
        '清楚上次扫描的设备信息
        LBip.Items.Clear()
        LBip_SelectedIndexChanged(Nothing, Nothing)

        Dim sendCmd As New ConfigWin.EIoCardExCommandClass

        sendCmd.Command_GetNetParm()

        ' The first byte of an extended command holds its total length, the same rule AddMsg
        ' checks on replies.
        nUdpClient.Send(sendCmd.SendByte, sendCmd.SendByte(0), nBroadcastPoint)

        SendTextMsg(sendCmd.SendByte, sendCmd.SendByte(0), nBroadcastPoint)
    End Sub

    Private Sub LBip_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBip.SelectedIndexChanged
        If LBip.SelectedIndex >= 0 Then
            BtSetIp.Enabled = True
            BtResetSystem.Enabled = True
            GbSetIP.Enabled = True
            BtReadXConfig.Enabled = True
            BtWriteXConfig.Enabled = True
        Else
            BtSetIp.Enabled = False
            BtResetSystem.Enabled = False
            GbSetIP.Enabled = False
            BtReadXConfig.Enabled = False
            BtWriteXConfig.Enabled = False
        End If
    End Sub


    Private Sub BtSetIp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtSetIp.Click
        ' 13 bytes: IP at 0–3, mask at 4–7, gateway at 8–11, and byte 12 left zero.
        Dim sarray(12) As Byte
        Array.Clear(sarray, 0, sarray.Length)
        sarray(12) = 0

        TbIPAddress.GetIp()
        TbMaskAddress.GetIp()
        TbGatawayAddress.GetIp()

        Array.Copy(TbIPAddress.nIpArr, 0, sarray, 0, 4)
        Array.Copy(TbMaskAddress.nIpArr, 0, sarray, 4, 4)
        Array.Copy(TbGatawayAddress.nIpArr, 0, sarray, 8, 4)

        If LBip.SelectedIndex >= 0 Then
            Dim strtmp As String = LBip.Text
            Dim nIpEndIndex As Short = strtmp.IndexOf("}")
            strtmp = strtmp.Substring(1, nIpEndIndex - 1)
            nRemoteEndPoint = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(strtmp), 10086)
            Dim sendCmd As New ConfigWin.EIoCardExCommandClass
            sendCmd.Command_SetNetParm(sarray, sarray.Length)
            nUdpClient.Send(sendCmd.SendByte, sendCmd.SendByte(0), nRemoteEndPoint)
            SendTextMsg(sendCmd.SendByte, sendCmd.SendByte(0), nRemoteEndPoint)
        End If
    End Sub

    Private Sub BtResetSystem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtResetSystem.Click
        If LBip.SelectedIndex >= 0 Then
            Dim strtmp As String = LBip.Text
            Dim nIpEndIndex As Short = strtmp.IndexOf("}")
            strtmp = strtmp.Substring(1, nIpEndIndex - 1)
            nRemoteEndPoint = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(strtmp), 10086)
            Dim sendCmd As New ConfigWin.EIoCardExCommandClass
            sendCmd.Command_ResetSystem()
            nUdpClient.Send(sendCmd.SendByte, sendCmd.SendByte(0), nRemoteEndPoint)
            SendTextMsg(sendCmd.SendByte, sendCmd.SendByte(0), nRemoteEndPoint)
        End If
    End Sub

    Private Sub BtWriteXConfig_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtWriteXConfig.Click
        ' 23-byte layout: byte 0 and byte 1 are the two combo indexes, then three 7-byte endpoint
        ' blocks at 2, 9 and 16. Each block is an enable flag, four IP bytes, and a big-endian
        ' port. Unchecked endpoints stay all zero.
        Dim sarray(22) As Byte
        Array.Clear(sarray, 0, sarray.Length)

        sarray(0) = CbXYSel.SelectedIndex
        sarray(1) = CbXAct.SelectedIndex

        If CbEndpoint1.Checked Then
            Dim nport As UInt16 = Val(TbPort1.Text)
            sarray(2) = 1
            ConIp1.GetIp()
            Array.Copy(ConIp1.nIpArr, 0, sarray, 3, 4)
            ' Port 5000 is 0x1388, stored as 0x13 then 0x88; the 245 reply parser rebuilds it the
            ' same way.
            sarray(7) = (nport >> 8)
            sarray(8) = nport And &HFF
        End If

        If CbEndpoint2.Checked Then
            Dim nport As UInt16 = Val(TbPort2.Text)
            sarray(9) = 1
            ConIp2.GetIp()
            Array.Copy(ConIp2.nIpArr, 0, sarray, 10, 4)
            sarray(14) = (nport >> 8)
            sarray(15) = nport And &HFF
        End If

        If CbEndpoint3.Checked Then
            Dim nport As UInt16 = Val(TbPort3.Text)
            sarray(16) = 1
            ConIp3.GetIp()
            Array.Copy(ConIp3.nIpArr, 0, sarray, 17, 4)
            sarray(21) = (nport >> 8)
            sarray(22) = nport And &HFF
        End If

        If LBip.SelectedIndex >= 0 Then
            Dim strtmp As String = LBip.Text
            Dim nIpEndIndex As Short = strtmp.IndexOf("}")
            strtmp = strtmp.Substring(1, nIpEndIndex - 1)
            nRemoteEndPoint = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(strtmp), 10086)
            Dim sendCmd As New ConfigWin.EIoCardExCommandClass
            sendCmd.Command_WriteConfigInput(sarray, sarray.Length)
            nUdpClient.Send(sendCmd.SendByte, sendCmd.SendByte(0), nRemoteEndPoint)
            SendTextMsg(sendCmd.SendByte, sendCmd.SendByte(0), nRemoteEndPoint)
        End If
    End Sub

    Private Sub BtReadXConfig_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtReadXConfig.Click
        If LBip.SelectedIndex >= 0 Then
            Dim strtmp As String = LBip.Text
            Dim nIpEndIndex As Short = strtmp.IndexOf("}")
            strtmp = strtmp.Substring(1, nIpEndIndex - 1)
            nRemoteEndPoint = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(strtmp), 10086)
            Dim sendCmd As New ConfigWin.EIoCardExCommandClass
            sendCmd.Command_ReadConfigInput()

            nUdpClient.Send(sendCmd.SendByte, sendCmd.SendByte(0), nRemoteEndPoint)

            SendTextMsg(sendCmd.SendByte, sendCmd.SendByte(0), nRemoteEndPoint)
        End If
    End Sub

    Sub UdpReceive()
        Dim nremoteEP As System.Net.IPEndPoint

        While True
            ' A fresh Any:0 endpoint each pass; Receive overwrites it with the sender's address.
            nremoteEP = New System.Net.IPEndPoint(System.Net.IPAddress.Any, 0)
            Try
                Dim receiveBytes As Byte() = nUdpClient.Receive(nremoteEP)

                Dim nIpdata As New ConfigWin.IpData(nremoteEP, receiveBytes)
                Dim dt As New deleAddMsg(AddressOf AddMsg)
                ' Runs AddMsg synchronously on this thread; AddMsg then blocks here in Me.Invoke
                ' until the UI thread has handled the packet.
                dt.Invoke(nIpdata)
            Catch ex As Exception

            End Try
        End While
    End Sub

    Private Sub AddMsg(ByVal nIpdata As IpData)
        ' Controls may only be touched on the UI thread, so a call from the receive thread is
        ' forwarded through Me.Invoke.
        If Me.InvokeRequired Then
            Dim dt As New deleAddMsg(AddressOf AddMsg)
            Me.Invoke(dt, nIpdata)
        Else
            TbMsg.Text &= vbCrLf + "接收到来自{" + nIpdata.nIpEndPoint.Address.ToString + " : " + nIpdata.nIpEndPoint.Port.ToString + "}的UDP数据包"
            TbMsg.Text &= ":  " + HexArrToStr(nIpdata.nData)

            Try
                ' A 12-byte packet with byte 2 = 240 is a MAC reply: MAC in bytes 3–8, input count
                ' in byte 9, output count in byte 10.
                If nIpdata.nData.Length = 12 Then
                    If nIpdata.nData(2) = 240 Then
                        Dim nMac(5) As Byte
                        Array.Copy(nIpdata.nData, 3, nMac, 0, 6)

                        ' Format with "00" pads counts to two digits, so 8 inputs and 16 outputs
                        ' read "08In16Out".
                        Dim strTmp As String = Format(nIpdata.nData(9), "00") + "In" + Format(nIpdata.nData(10), "00") + "Out"

                        Dim strmac As String = "{" & "MAC=" & MacToStr(nMac) & "}"
                        strmac &= "-" + strTmp
                        '数据MAC地址部分包含扰码，进行处理一下，去掉后面的0
                        strmac = Replace(strmac, vbNullChar, "")

                        LBip.Items.Add("{" & nIpdata.nIpEndPoint.Address.ToString() & "}返回数据:" + strmac)
                    End If
                Else
                    ' VB's And does not short-circuit, so packets shorter than two bytes throw
                    ' here; the Try below catches this and the packet stays only in the log.
                    If nIpdata.nData.Length = nIpdata.nData(0) And _
                        nIpdata.nData(1) = 90 Then
                        ' GetCheckSum is given the data and its length minus two, and the result
                        ' must match the final byte.
                        Dim CheckSum As Byte = GetCheckSum(nIpdata.nData, nIpdata.nData.Length - 2)

                        If nIpdata.nData(nIpdata.nData.Length - 1) = CheckSum Then

                            ' A 242 reply holds IP, mask and gateway at 3, 7 and 11, and MAC at
                            ' 16–21. The counts sit just before the checksum byte.
                            If nIpdata.nData(2) = 242 Then

                                Dim nIp(3) As Byte
                                Dim strip As String

                                Array.Copy(nIpdata.nData, 3, nIp, 0, 4)
                                strip = IpToStr(nIp)

                                Array.Copy(nIpdata.nData, 7, nIp, 0, 4)
                                strip &= IpToStr(nIp)

                                Array.Copy(nIpdata.nData, 11, nIp, 0, 4)
                                strip &= IpToStr(nIp)

                                strip = "内部存储IP=" & strip

                                Dim nMac(5) As Byte
                                Array.Copy(nIpdata.nData, 16, nMac, 0, 6)

                                strip += "-{MAC=" & MacToStr(nMac) & "}-"

                                strip += Format(nIpdata.nData(nIpdata.nData.Length - 3), "00") + "In" + Format(nIpdata.nData(nIpdata.nData.Length - 2), "00") + "Out"

                                LBip.Items.Add("{" & nIpdata.nIpEndPoint.Address.ToString() & "}返回数据:" + strip)
                            ElseIf nIpdata.nData(2) = 245 Then
                                Dim nXmap(22) As Byte
                                Array.Copy(nIpdata.nData, 3, nXmap, 0, 23)
                                ' An index outside the combo's range throws, and the remaining
                                ' fields are then left unchanged.
                                CbXYSel.SelectedIndex = nXmap(0)
                                CbXAct.SelectedIndex = nXmap(1)

                                If nXmap(2) = 1 Then
                                    CbEndpoint1.Checked = True
                                    Dim nport As UInt16
                                    Dim nIp(3) As Byte

                                    Array.Copy(nXmap, 3, nIp, 0, 4)
                                    ConIp1.IpChange(nIp)

                                    nport = nXmap(7)
                                    ' High byte first: 0x13 and 0x88 give 4864 + 136 = 5000.
                                    ' Assigning TbPort1.Text also runs the port range check.
                                    nport = (nport << 8) + nXmap(8)
                                    TbPort1.Text = nport.ToString
                                Else
                                    CbEndpoint1.Checked = False
                                End If

                                ' Called explicitly so the IP box and port box enable state
                                ' matches the flag even when Checked did not change.
                                CbEndpoint1_CheckedChanged(Nothing, Nothing)

                                If nXmap(9) = 1 Then
                                    CbEndpoint2.Checked = True
                                    Dim nport As UInt16
                                    Dim nIp(3) As Byte

                                    Array.Copy(nXmap, 10, nIp, 0, 4)
                                    ConIp2.IpChange(nIp)

                                    nport = nXmap(14)
                                    nport = (nport << 8) + nXmap(15)
                                    TbPort2.Text = nport.ToString
                                Else
                                    CbEndpoint2.Checked = False
                                End If

                                CbEndpoint2_CheckedChanged(Nothing, Nothing)

                                If nXmap(16) = 1 Then
                                    CbEndpoint3.Checked = True
                                    Dim nport As UInt16
                                    Dim nIp(3) As Byte

                                    Array.Copy(nXmap, 17, nIp, 0, 4)
                                    ConIp3.IpChange(nIp)

                                    nport = nXmap(21)
                                    nport = (nport << 8) + nXmap(22)
                                    TbPort3.Text = nport.ToString
                                Else
                                    CbEndpoint3.Checked = False
                                End If

                                CbEndpoint3_CheckedChanged(Nothing, Nothing)
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception

            End Try

        End If
    End Sub
End Class
