' Shows the devices a UsbMonitor reports in ListView1 and lets the user start or stop monitoring
' the selected one. Starting creates a monitor, a TabPage and a Listener bound to both, connects
' the device, and keeps the monitor and listener pair in CurrentMonitors. Each row's Tag records
' whether its device is monitored, which a bold font also shows. Stopping finds the pair through
' the ListBox on the selected tab, which must be the listener's list.
Imports Interop.hhdusbmcLib
Imports System.Collections

Public Class Form1
    Public Structure Monitoring
        Dim monitor As Interop.hhdusbmcLib.Monitoring
        Dim listener As Listener
    End Structure

    Private CurrentMonitors As ArrayList
    Private mc As UsbMonitor

    Public Sub New()
        Me.InitializeComponent()

        mc = New UsbMonitorClass()
        CurrentMonitors = New ArrayList
        RefreshDevices()
    End Sub


    Public Sub OnChange()
    End Sub

    Private Sub OnRefresh()
        Dim col As ColumnHeader
        For Each col In Me.ListView1.Columns
            ' A width of -1 sizes each column to its longest item; the last column then gets -2,
            ' which sizes it to its header and stretches it over the remaining width.
            col.Width = -1
        Next
        Me.ListView1.Columns(Me.ListView1.Columns.Count - 1).Width = -2
    End Sub

    Private Sub RefreshDevices()
        Me.ListView1.Items.Clear()

        Dim dev As Device
        Dim img As New ImageList
        ' Rows follow mc.Devices order, which Button1_Click relies on when it indexes mc.Devices
        ' by the selected row.
        For Each dev In mc.Devices
            Dim values() As String = {dev.Name, CStr(dev.Present), dev.Location, dev.Manufacturer, dev.Key}
            ' The image list is empty, so the index is -1 and rows show no icon.
            Dim item As New ListViewItem(values, img.Images.Count - 1)
            ' False marks the row as not yet monitored.
            item.Tag = False
            If dev.Present = False Then
                item.ForeColor = Color.FromKnownColor(KnownColor.GrayText)
            End If
            Me.ListView1.Items.Add(item)
        Next
        Me.ListView1.SmallImageList = img
        Me.OnRefresh()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Acts only on a single selected row; the Tag check stops a device being monitored twice.
        If Me.ListView1.SelectedItems.Count <> 1 Then Return


        If CBool(Me.ListView1.SelectedItems(0).Tag) Then
            System.Windows.Forms.MessageBox.Show("This device is already monitored")
            Return
        End If
        Dim mon As Interop.hhdusbmcLib.Monitoring
        mon = mc.CreateMonitor()

        Dim dev As Device
        dev = mc.Devices(Me.ListView1.SelectedIndices(0))
        Dim str As String
        str = dev.Name
        ' A device without a name uses its Key as the tab title.
        If str.Length = 0 Then str = dev.Key

        Dim page As TabPage
        page = New TabPage(str)

        Me.TabControl1.Controls.Add(page)

        Dim newListener As Listener
        newListener = New Listener(page, mon)

        mon.Connect(dev)

        Dim curr As Monitoring
        curr.listener = newListener
        curr.monitor = mon

        CurrentMonitors.Add(curr)

        Dim item As ListViewItem
        item = Me.ListView1.SelectedItems(0)
        item.Tag = True

        ' Button2_Click disposes this bold font when monitoring stops.
        item.Font = New Font(item.Font, item.Font.Style Or FontStyle.Bold)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim page As TabPage
        page = Me.TabControl1.SelectedTab
        If page Is Nothing Then Return

        Dim box As ListBox
        box = CType(page.Controls(0), ListBox)

        'verify the tab
        If page.Controls.Count <> 1 Then Return

        'find current in list
        Dim curr As Monitoring, index As Integer
        For index = 0 To Me.CurrentMonitors.Count - 1
            curr = CType(CurrentMonitors(index), Monitoring)
            If curr.listener.list.Equals(box) Then Exit For
        Next

        ' If no listener's list matches, the loop ends with index equal to Count.
        If index = Me.CurrentMonitors.Count Then
            Return
        End If

        curr = CType(CurrentMonitors(index), Monitoring)

        Dim dev As Interop.hhdusbmcLib.Device
        dev = curr.monitor.ConnectedDevice

        Dim deviceKey As String
        deviceKey = dev.Key

        Dim item As ListViewItem
        For Each item In Me.ListView1.Items
            ' Rows are matched by the Key column, as devices may share a name.
            If item.SubItems(Me.Key.Index).Text = deviceKey Then
                item.Tag = False
                Dim boldFont As Font = item.Font
                item.Font = Control.DefaultFont
                boldFont.Dispose()
                Exit For
            End If
        Next

        curr.monitor.Disconnect()

        Me.CurrentMonitors.RemoveAt(index)

        Me.TabControl1.Controls.Remove(page)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim page As TabPage
        page = Me.TabControl1.SelectedTab
        If page Is Nothing Then Return

        Dim box As ListBox
        box = CType(page.Controls(0), ListBox)
        ' Clears only the shown entries; the monitor stays connected.
        box.Items.Clear()

    End Sub
End Class
