''' <summary>
''' The 12-byte scan frame that every card answers with its MAC and its input and output counts.
''' </summary>
Public Class EIoCardCommandClass
    Public SendByte() As Byte

    ''' <summary>
    ''' Command code 240 (&amp;HF0) with an 8-byte zero payload, so the frame is 12 bytes long.
    ''' </summary>
    Public Sub Command_GetMACAddress()
        SendByte = MakeFrame(&HF0, New Byte(7) {}, 8)
    End Sub
End Class
