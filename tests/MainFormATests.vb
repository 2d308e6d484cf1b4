<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The jobs of the main window, driven through its controls as a user would.
Public Class MainFormATests

    ' Opens the window as Sub Main does and, when asked, binds 127.0.0.1 on a port the system chooses.
    Friend Shared Function StartForm(Optional ByVal bind As Boolean = True) As MainFormA
        ' Pumping messages after Show lets the window finish the work queued by showing it.
        Dim form As New MainFormA
        form.Show()
        Application.DoEvents()
        If bind Then
            form.uxLocalIPList.SelectedItem = "127.0.0.1"
            ' The text holds no valid number. The port test shows the window then binds a port the
            ' system chooses and writes that port back into this box.
            form.uxPort.Text = "x12"
            form.uxBind.PerformClick()
        End If
        Return form
    End Function

    ' Pumps the window's messages until the condition holds or the time runs out.
    Friend Shared Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal milliseconds As Integer = 5000) As Boolean
        ' Polls every 10 ms and pumps messages between checks, because rows are added only on the
        ' window's thread. A condition that is already true returns True at once; otherwise it
        ' returns False once the time is exceeded.
        Dim watch As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        Do Until condition()
            If watch.ElapsedMilliseconds > milliseconds Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return True
    End Function

    ' Each Monitor row as "source|message".
    Friend Shared Function Rows(ByVal form As MainFormA) As String()
        ' Assumes every row has a message sub-item.
        Return form.uxMessageListView.Items.Cast(Of ListViewItem).Select(Function(item) item.Text & "|" & item.SubItems(1).Text).ToArray()
    End Function

    Friend Shared Function HexOf(ByVal text As String) As String
        ' Each byte becomes two uppercase hex digits and a space, e.g. "AB" gives "41 42 ". This
        ' is the form the Monitor shows messages in.
        Return String.Concat(System.Text.Encoding.Default.GetBytes(text).Select(Function(b) b.ToString("X2") & " "))
    End Function

    Friend Shared Function PortOf(ByVal peer As UdpClient) As Integer
        ' The port the system gave a client bound to port 0.
        Return CType(peer.Client.LocalEndPoint, IPEndPoint).Port
    End Function

    <Fact>
    Public Sub Start_ListsLocalAddressesAndMonitorColumns()
        Using form As MainFormA = StartForm(False)
            Assert.Contains("127.0.0.1", form.uxLocalIPList.Items.Cast(Of String))
            ' The first address is preselected when the window opens.
            Assert.Equal(0, form.uxLocalIPList.SelectedIndex)
            Assert.Equal({"Source", "Message"}, form.uxMessageListView.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text))
        End Using
    End Sub

    <Fact>
    Public Sub Bind_PortTextWithoutNumber_BindsChosenPortAndListsIt()
        Using form As MainFormA = StartForm()
            Dim port As Integer = Integer.Parse(form.uxPort.Text)
            Assert.NotEqual(0, port)
            ' Binding lists a single row, with an empty source and the text shown as hex.
            Assert.Equal({"|" & HexOf("Bound port: " & port)}, Rows(form))
        End Using
    End Sub

    <Fact>
    Public Sub Receive_ListsEveryDatagramWithSourceAndHex()
        Using form As MainFormA = StartForm(), peer As New UdpClient(New IPEndPoint(IPAddress.Loopback, 0))
            Dim target As New IPEndPoint(IPAddress.Loopback, Integer.Parse(form.uxPort.Text))
            peer.Send(New Byte() {1, 2, 171, 255}, 4, target)
            peer.Send(New Byte() {10}, 1, target)
            ' Rows are added only on the window's thread, so none appear while it is busy.
            Threading.Thread.Sleep(300)
            Assert.Equal(1, form.uxMessageListView.Items.Count)
            ' Three rows: the bind row and one for each datagram.
            Assert.True(WaitFor(Function() form.uxMessageListView.Items.Count = 3))
            Dim source As String = "127.0.0.1:" & PortOf(peer)
            ' Skip(1) drops the bind row. The source is shown as address:port of the sender.
            Assert.Equal({source & "|01 02 AB FF ", source & "|0A "}, Rows(form).Skip(1))
            ' The newest row is selected.
            Assert.True(form.uxMessageListView.Items(2).Selected)
        End Using
    End Sub

    <Fact>
    Public Sub Disconnect_ListsCloseRowAndNoLaterDatagram()
        Using form As MainFormA = StartForm(), peer As New UdpClient(New IPEndPoint(IPAddress.Loopback, 0))
            Dim target As New IPEndPoint(IPAddress.Loopback, Integer.Parse(form.uxPort.Text))
            form.uxCloseConnection.PerformClick()
            Assert.Equal("|" & HexOf("Close connection."), Rows(form).Last())
            peer.Send(New Byte() {1}, 1, target)
            ' More than two rows would mean a datagram was listed after the bind and close rows.
            Assert.False(WaitFor(Function() form.uxMessageListView.Items.Count > 2, 500))
        End Using
    End Sub

    <Fact>
    Public Sub Clear_EmptiesMonitor()
        Using form As MainFormA = StartForm()
            form.uxClear.PerformClick()
            Assert.Empty(form.uxMessageListView.Items)
        End Using
    End Sub

    <Fact>
    Public Sub Refresh_SendsProbeToSettingAndListsSentAndReply()
        ' The probe goes to this machine only; Mono's settings provider does not read a test host's config.
        My.MySettings.Default("BroadcastIP") = "127.0.0.1"
        ' The probe goes to port 23 of the BroadcastIP setting, so the peer listens there.
        Using form As MainFormA = StartForm(), peer As New UdpClient(New IPEndPoint(IPAddress.Loopback, 23))
            ' Makes Receive fail instead of blocking forever if no probe arrives.
            peer.Client.ReceiveTimeout = 5000
            form.uxSend.PerformClick()
            Assert.True(WaitFor(Function() form.uxMessageListView.Items.Count = 2))
            ' Row 1 is the send completion: destination address:port and the byte count 4.
            Assert.Equal("127.0.0.1:23|" & HexOf("Bytes Sent: 4"), Rows(form)(1))
            Dim sender As New IPEndPoint(IPAddress.Any, 0)
            Assert.Equal(New Byte() {255, 4, 2, 251}, peer.Receive(sender))
            peer.Send(New Byte() {7}, 1, sender)
            Assert.True(WaitFor(Function() form.uxMessageListView.Items.Count = 3))
            Assert.Equal("127.0.0.1:23|07 ", Rows(form)(2))
        End Using
    End Sub

    <Fact>
    Public Sub SendError_IsListedAsRowWithItsMessage()
        Using form As MainFormA = StartForm(), peer As New UdpClient(New IPEndPoint(IPAddress.Loopback, 0))
            ' One byte over the largest UDP payload: the asynchronous send reports the error.
            form.udpServer.Send("127.0.0.1", PortOf(peer), New Byte(65507) {})
            Assert.True(WaitFor(Function() form.uxMessageListView.Items.Count = 2))
            Dim row As ListViewItem = form.uxMessageListView.Items(1)
            Assert.Equal("127.0.0.1:" & PortOf(peer), row.Text)
            ' The row must not be a success row for the full length.
            Assert.NotEqual(HexOf("Bytes Sent: 65508"), row.SubItems(1).Text)
        End Using
    End Sub
End Class
