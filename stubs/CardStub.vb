' Stand-in for one networked I/O control card, for running ConfigWin where no card can be had.
' It listens on UDP port 10086 on all addresses, prints each frame it takes and answers the
' sender. It keeps its MAC, input and output counts, stored IP, mask and gateway and its 23-byte
' input config in memory only. Run: mono CardStub.exe [MAC, e.g. 00-1A-2B-3C-4D-5E]
Module CardStub
    Sub Main(ByVal args() As String)
        Dim nMac() As Byte = {&H0, &H1A, &H2B, &H3C, &H4D, &H5E}
        If args.Length > 0 Then nMac = args(0).Split("-"c).Select(Function(s) Convert.ToByte(s, 16)).ToArray()
        Dim nInputs As Byte = 8, nOutputs As Byte = 16
        ' IP at 0-3, mask at 4-7, gateway at 8-11, byte 12 zero: the 13 bytes of SetNetParm.
        Dim nNetParm() As Byte = {192, 168, 0, 200, 255, 255, 255, 0, 192, 168, 0, 1, 0}
        Dim nConfig(22) As Byte
        Dim nUdp As New UdpClient(10086)
        Console.WriteLine("Card stand-in MAC " & MacToStr(nMac) & " listening on UDP port 10086")

        While True
            Dim nSender As New IPEndPoint(IPAddress.Any, 0)
            Dim nFrame() As Byte = nUdp.Receive(nSender)
            Console.WriteLine("From " & nSender.ToString & ": " & HexArrToStr(nFrame))
            If nFrame.Length < 4 OrElse nFrame(0) <> nFrame.Length OrElse nFrame(1) <> 90 OrElse
                nFrame(nFrame.Length - 1) <> GetCheckSum(nFrame, nFrame.Length - 2) Then
                Console.WriteLine("Dropped: wrong length byte, marker or checksum")
                Continue While
            End If

            Dim nReply() As Byte = Nothing
            Try
                Select Case nFrame(2)
                    Case 240
                        nReply = MakeFrame(240, nMac.Concat({nInputs, nOutputs}).ToArray(), 8)
                    Case 241
                        Array.Copy(nFrame, 3, nNetParm, 0, 13)
                        Console.WriteLine("Stored IP " & IpToStr(nNetParm.Take(4).ToArray()))
                    Case 242
                        Dim nData() As Byte = nNetParm.Concat(nMac).Concat({nInputs, nOutputs}).ToArray()
                        nReply = MakeFrame(242, nData, nData.Length)
                    Case 243
                        Console.WriteLine("Restarting")
                    Case 244
                        Array.Copy(nFrame, 3, nConfig, 0, 23)
                        Console.WriteLine("Stored input config")
                    Case 245
                        nReply = MakeFrame(245, nConfig, 23)
                    Case Else
                        Console.WriteLine("Unknown command " & nFrame(2))
                End Select
            Catch ex As ArgumentException
                Console.WriteLine("Dropped: frame too short for command " & nFrame(2))
            End Try
            If nReply IsNot Nothing Then nUdp.Send(nReply, nReply.Length, nSender)
        End While
    End Sub
End Module
