''' <summary>
''' One datagram taken by the receive thread: who sent it and its bytes.
''' </summary>
Public Class IpData
    Public nIpEndPoint As System.Net.IPEndPoint
    Public nData() As Byte

    Public Sub New(ByVal nEndPoint As System.Net.IPEndPoint, ByVal nBytes() As Byte)
        nIpEndPoint = nEndPoint
        nData = nBytes
    End Sub
End Class
