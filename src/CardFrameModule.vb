''' <summary>
''' Builds and prints card frames. A frame is: byte 0 its total length, byte 1 = 90 (&amp;H5A), byte 2
''' the command code, then the payload, and last the checksum of every byte before it.
''' </summary>
Public Module CardFrameModule

    Public Function MakeFrame(ByVal nCode As Byte, ByVal nData() As Byte, ByVal nlen As Integer) As Byte()
        Dim nFrame(nlen + 3) As Byte
        nFrame(0) = nlen + 4
        nFrame(1) = &H5A
        nFrame(2) = nCode
        If nlen > 0 Then Array.Copy(nData, 0, nFrame, 3, nlen)
        nFrame(nlen + 3) = GetCheckSum(nFrame, nlen + 2)
        Return nFrame
    End Function

    ''' <summary>
    ''' The low byte of the sum of arr(0) To arr(n).
    ''' </summary>
    Public Function GetCheckSum(ByVal arr() As Byte, ByVal n As Integer) As Byte
        Dim nSum As Integer = 0
        For i As Integer = 0 To n
            nSum += arr(i)
        Next
        Return nSum And &HFF
    End Function

    Public Function HexArrToStr(ByVal arr() As Byte) As String
        Return MainForm.HexToString(arr)
    End Function

    ''' <summary>
    ''' The hex text of the first nlen bytes only.
    ''' </summary>
    Public Function HexArrToStr(ByVal arr() As Byte, ByVal nlen As Integer) As String
        Dim nPart(nlen - 1) As Byte
        Array.Copy(arr, nPart, nlen)
        Return MainForm.HexToString(nPart)
    End Function

    ''' <summary>
    ''' Six bytes as hex pairs joined by "-", e.g. 00-1A-2B-3C-4D-5E.
    ''' </summary>
    Public Function MacToStr(ByVal nMac() As Byte) As String
        Return BitConverter.ToString(nMac)
    End Function

    ''' <summary>
    ''' Four bytes as an address in braces, e.g. {192.168.0.200}.
    ''' </summary>
    Public Function IpToStr(ByVal nIp() As Byte) As String
        Return "{" & String.Join(".", nIp) & "}"
    End Function
End Module
