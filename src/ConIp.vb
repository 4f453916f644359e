''' <summary>
''' An IP-address box: one TextBox filling the control, holding the address as dotted text.
''' </summary>
Public Class ConIp
    Inherits UserControl

    Private TbIp As New TextBox With {.Dock = DockStyle.Fill}
    ''' <summary>
    ''' The four numbers read by the last GetIp.
    ''' </summary>
    Public nIpArr(3) As Byte

    Public Sub New()
        Controls.Add(TbIp)
    End Sub

    Public Property IPString() As String
        Get
            Return TbIp.Text
        End Get
        Set(ByVal value As String)
            TbIp.Text = value
        End Set
    End Property

    Public Sub GetIp()
        Dim nParts() As String = TbIp.Text.Split("."c)
        For i As Integer = 0 To 3
            nIpArr(i) = CByte(nParts(i))
        Next
    End Sub

    Public Sub IpChange(ByVal nIp() As Byte)
        IPString = String.Join(".", nIp)
    End Sub
End Class
