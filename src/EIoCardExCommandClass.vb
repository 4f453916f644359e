''' <summary>
''' The extended card commands; each fills SendByte with one frame, byte 0 holding its length.
''' </summary>
Public Class EIoCardExCommandClass
    Public SendByte() As Byte

    ''' <summary>
    ''' Stores the IP, mask and gateway of the 13 bytes given (nlen of nData go in).
    ''' </summary>
    Public Sub Command_SetNetParm(ByVal nData() As Byte, ByVal nlen As Integer)
        SendByte = MakeFrame(&HF1, nData, nlen)
    End Sub

    Public Sub Command_GetNetParm()
        SendByte = MakeFrame(&HF2, Nothing, 0)
    End Sub

    Public Sub Command_ResetSystem()
        SendByte = MakeFrame(&HF3, Nothing, 0)
    End Sub

    ''' <summary>
    ''' Stores the 23-byte input config (nlen of nData go in).
    ''' </summary>
    Public Sub Command_WriteConfigInput(ByVal nData() As Byte, ByVal nlen As Integer)
        SendByte = MakeFrame(&HF4, nData, nlen)
    End Sub

    Public Sub Command_ReadConfigInput()
        SendByte = MakeFrame(&HF5, Nothing, 0)
    End Sub
End Class
