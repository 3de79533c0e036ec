''' <summary>
''' Shows the traffic of one monitored device in its tab: a line for each packet that the monitor
''' hands on, with its direction, byte count and bytes in hex.
''' </summary>
Public Class Listener
    Public list As ListBox

    Public Sub New(ByVal page As TabPage, ByVal mon As Monitoring)
        list = New ListBox
        list.Dock = DockStyle.Fill
        page.Controls.Add(list)
        AddHandler mon.PacketReceived, AddressOf OnPacket
    End Sub

    Private Sub OnPacket(ByVal direction As String, ByVal data() As Byte)
        list.Items.Add(direction & " " & data.Length & " bytes: " & BitConverter.ToString(data).Replace("-", " "))
    End Sub
End Class
