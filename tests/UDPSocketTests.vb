' The socket's error paths that the window's jobs rest on.
Public Class UDPSocketTests

    <Fact>
    Public Sub Bind_PortInUse_Throws()
        ' The holder keeps the loopback port occupied while the socket tries to bind the same
        ' port.
        Using holder As New UdpClient(New IPEndPoint(IPAddress.Loopback, 0)), components As New ComponentModel.Container()
            Dim udpServer As New UDPSocket(components)
            ' The exclusive-address bind must throw, not share the port.
            Assert.Throws(Of SocketException)(Sub() udpServer.Bind("127.0.0.1", MainFormATests.PortOf(holder)))
        End Using
    End Sub

    <Fact>
    Public Sub Send_AfterCloseConnection_Throws()
        Using components As New ComponentModel.Container()
            Dim udpServer As New UDPSocket(components)
            udpServer.Bind("127.0.0.1", 0)
            ' Leaves the field Nothing, so Send throws before any address is parsed.
            udpServer.CloseConnection()
            Assert.Throws(Of InvalidOperationException)(Sub() udpServer.Send("127.0.0.1", udpServer.LocalPort, New Byte() {1}))
        End Using
    End Sub
End Class
