' Stand-in for Interop.hhdusbmcLib, a Windows USB monitoring component that works through its own
' driver and can't be had here; it holds only the members that the program calls. The devices and
' their traffic come from the text file that the environment variable USBMC_DEVICES names: a line
' of five tab-separated fields for each device (Name, Present, Location, Manufacturer, Key), then a
' line for each of that device's packets, its direction and its bytes in hex, separated by spaces.
' Empty lines and lines starting with # are skipped.

Public Interface UsbMonitor
    ReadOnly Property Devices As List(Of Device)
    Function CreateMonitor() As Monitoring
End Interface

Public Class UsbMonitorClass
    Implements UsbMonitor

    Private ReadOnly found As New List(Of Device)

    Public Sub New()
        Dim path As String = Environment.GetEnvironmentVariable("USBMC_DEVICES")
        If path Is Nothing Then Return
        For Each line As String In File.ReadAllLines(path)
            If line.Trim() = "" OrElse line.StartsWith("#") Then Continue For
            Dim fields() As String = line.Split(ControlChars.Tab)
            If fields.Length = 5 Then
                found.Add(New Device With {.Name = fields(0), .Present = CBool(fields(1)),
                    .Location = fields(2), .Manufacturer = fields(3), .Key = fields(4)})
            Else
                found(found.Count - 1).Packets.Add(line)
            End If
        Next
    End Sub

    Public ReadOnly Property Devices As List(Of Device) Implements UsbMonitor.Devices
        Get
            Return found
        End Get
    End Property

    Public Function CreateMonitor() As Monitoring Implements UsbMonitor.CreateMonitor
        Return New Monitoring()
    End Function
End Class

Public Class Device
    Public Property Name As String
    Public Property Present As Boolean
    Public Property Location As String
    Public Property Manufacturer As String
    Public Property Key As String
    Friend ReadOnly Packets As New List(Of String)
End Class

Public Class Monitoring
    ''' <summary>Raised for each packet of the connected device, in the order the file gives them.</summary>
    Public Event PacketReceived(ByVal direction As String, ByVal data() As Byte)

    Public Property ConnectedDevice As Device

    Public Sub Connect(ByVal dev As Device)
        ConnectedDevice = dev
        For Each line As String In dev.Packets
            Dim words() As String = line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            Dim data(words.Length - 2) As Byte
            For i As Integer = 1 To words.Length - 1
                data(i - 1) = Convert.ToByte(words(i), 16)
            Next
            RaiseEvent PacketReceived(words(0), data)
        Next
    End Sub

    Public Sub Disconnect()
        ConnectedDevice = Nothing
    End Sub
End Class
