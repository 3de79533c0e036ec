''' <summary>Drives Form1 on the stand-in's sample devices, as a user would with the mouse.</summary>
Public Class Form1Tests
    Implements IDisposable

    Private ReadOnly f As Form1
    Private ReadOnly rows As ListView
    Private ReadOnly tabs As TabControl
    Private messageShown As Boolean

    Public Sub New()
        ' The monitor class reads this variable in its constructor, so it is set before Form1 is
        ' created; the relative path climbs four folders from the test output directory to the
        ' sample device file.
        Environment.SetEnvironmentVariable("USBMC_DEVICES", AppDomain.CurrentDomain.BaseDirectory & "/../../../../stubs/Interop.hhdusbmcLib/devices.txt")
        f = New Form1()
        f.Show()
        ' The controls are found by name among the form's top-level controls, so renaming them on
        ' Form1 breaks these lookups.
        rows = f.Controls("ListView1")
        tabs = f.Controls("TabControl1")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        f.Close()
    End Sub

    ''' <summary>Selects the row, or none, and clicks the button, closing any message box it shows.</summary>
    Private Sub Click(ByVal button As String, Optional ByVal row As Integer = -1)
        rows.SelectedItems.Clear()
        If row >= 0 Then rows.Items(row).Selected = True
        ' PerformClick runs synchronously, and a modal message box pumps messages while it waits,
        ' which lets this timer's Tick fire and close the topmost open form. messageShown then
        ' records that a box appeared.
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    closer.Stop()
                                    messageShown = True
                                    Application.OpenForms(Application.OpenForms.Count - 1).Close()
                                End Sub
        closer.Start()
        CType(f.Controls(button), Button).PerformClick()
        ' When no box appears, the click returns before any Tick can run, and stopping here keeps
        ' the timer from closing Form1 later.
        closer.Stop()
    End Sub

    Private Function Log() As ListBox
        ' The Listener adds its ListBox as the page's first control. This throws when no tab is
        ' selected.
        Return tabs.SelectedTab.Controls(0)
    End Function

    <Fact>
    Public Sub ListsTheDevicesWithAbsentOnesGrayed()
        ' Row 1 is the device whose Present field is False, so it is the grayed row.
        Assert.Equal(4, rows.Items.Count)
        Assert.Equal({"Card Reader", "False", "Port_#0002.Hub_#0001", "Fabrikam", "USB\VID_2222&PID_0002\R1"},
                     rows.Items(1).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))
        Assert.Equal("USB\VID_3333&PID_0003\B", rows.Items(3).SubItems(4).Text)
        Assert.Equal(SystemColors.GrayText, rows.Items(1).ForeColor)
        Assert.NotEqual(SystemColors.GrayText, rows.Items(0).ForeColor)
    End Sub

    <Fact>
    Public Sub StartSessionOpensATabWithTheDevicesTrafficOnce()
        Click("Button1", 2)
        Assert.Equal("Serial Adapter", tabs.SelectedTab.Text)
        ' For example, the packet line "OUT 41 54 0D" becomes 3 bytes, which Listener shows as
        ' "OUT 3 bytes: 41 54 0D".
        Assert.Equal({"OUT 3 bytes: 41 54 0D", "IN 4 bytes: 4F 4B 0D 0A"}, Log().Items.Cast(Of String))
        Assert.True(rows.Items(2).Font.Bold)
        Assert.False(messageShown)

        Click("Button1", 2)
        ' A second start on a row that already has a session shows a message and adds no tab.
        Assert.True(messageShown)
        Assert.Equal(1, tabs.TabCount)
    End Sub

    <Fact>
    Public Sub StartSessionWithNoRowSelectedDoesNothing()
        Click("Button1")
        Assert.Equal(0, tabs.TabCount)
        Assert.False(messageShown)
    End Sub

    <Fact>
    Public Sub StopSessionEndsTheSelectedTabsSession()
        Click("Button1", 0)
        Click("Button2")
        Assert.Equal(0, tabs.TabCount)
        Assert.False(rows.Items(0).Font.Bold)
        Assert.False(CBool(rows.Items(0).Tag))

        ' Of two devices that share a name, only the stopped one's row turns plain.
        Click("Button1", 2)
        Click("Button1", 3)
        ' Rows 2 and 3 share a name, so the second tab, row 3's, is picked by index.
        tabs.SelectedIndex = 1
        Click("Button2")
        Assert.Equal(1, tabs.TabCount)
        Assert.True(rows.Items(2).Font.Bold)
        Assert.False(rows.Items(3).Font.Bold)
        ' Row 3's session has ended, so starting it again gives no message.
        Click("Button1", 3)
        Assert.False(messageShown)
        Assert.Equal(2, tabs.TabCount)
    End Sub

    <Fact>
    Public Sub ClearLogEmptiesTheSelectedTab()
        Click("Button1", 0)
        Click("Button3")
        Assert.Empty(Log().Items)
    End Sub

    <Fact>
    Public Sub StopAndClearWithNoTabDoNothing()
        Click("Button2")
        Click("Button3")
        Assert.Equal(0, tabs.TabCount)
    End Sub
End Class
