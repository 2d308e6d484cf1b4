Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Net.Sockets

''' <summary>
''' An asynchronous UDP socket. Events are raised on the socket's own threads.
''' </summary>
Public Class UDPSocket
    Inherits Component

    ''' <summary>
    ''' The socket that is currently bound, or Nothing when unbound. Each callback compares its own
    ''' socket with this field. A socket that has been closed or replaced therefore stops raising
    ''' events.
    ''' </summary>
    Private udpSocket As Socket

    ''' <summary>
    ''' Each event carries a new array sized to the datagram, copied out of the receive buffer, so a
    ''' handler may keep it.
    ''' </summary>
    Public Event DataReceived(ByVal remoteIP As String, ByVal remotePort As Integer, ByRef dataByte() As Byte)
    Public Event ErrorOccurred(ByVal remoteIP As String, ByVal remotePort As Integer, ByVal errorMessage As String)
    Public Event SendComplete(ByVal remoteIP As String, ByVal remotePort As Integer, ByVal bytesSent As Integer)

    Public Sub New(ByVal container As IContainer)
        container.Add(Me)
    End Sub

    Public Property LocalPort As Integer
    ' The last sender a datagram came from.
    Public Property RemoteIP As String
    Public Property RemotePort As Integer

    ''' <summary>
    ''' Collects every IPv4 unicast address on every interface, including loopback, in the order the
    ''' interfaces are listed. If there are none, the result is an empty array rather than Nothing.
    ''' </summary>
    Public Sub GetLocalIP(ByRef localIPList() As String)
        Dim addressList As New List(Of String)
        For Each networkCard As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
            For Each address As UnicastIPAddressInformation In networkCard.GetIPProperties().UnicastAddresses
                If address.Address.AddressFamily = AddressFamily.InterNetwork Then addressList.Add(address.Address.ToString)
            Next address
        Next networkCard
        localIPList = addressList.ToArray()
    End Sub

    Public Sub Bind(ByVal localIP As String, ByVal port As Integer)
        ' The new socket is built and bound before the old one is touched. If the bind fails, for
        ' example because the port is in use, the current socket keeps receiving.
        Dim newSocket As New Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp)
        Try
            newSocket.EnableBroadcast = True
            ' Mono lets sockets share a port by default; a port in use must fail here.
            newSocket.ExclusiveAddressUse = True
            ' Port 0 lets the system choose one.
            newSocket.Bind(New IPEndPoint(IPAddress.Parse(localIP), port))
        Catch
            ' Close the half-made socket so a failed Bind leaves nothing open, then rethrow to the
            ' caller.
            newSocket.Close()
            Throw
        End Try
        ' Closing the old socket only after the new bind succeeded means a socket is replaced,
        ' never lost.
        CloseConnection()
        udpSocket = newSocket
        ' Read back from the endpoint so that a request for port 0 stores the port the system
        ' actually gave.
        LocalPort = CType(newSocket.LocalEndPoint, IPEndPoint).Port
        BeginReceive(newSocket)
    End Sub

    ''' <summary>
    ''' Can be called when nothing is bound or called twice. The field is cleared before Close, so
    ''' callbacks failing because of this close see a socket that is no longer current and end
    ''' silently.
    ''' </summary>
    Public Sub CloseConnection()
        Dim oldSocket As Socket = udpSocket
        udpSocket = Nothing
        If oldSocket IsNot Nothing Then oldSocket.Close()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then CloseConnection()
        MyBase.Dispose(disposing)
    End Sub

#Region "Receive"
    ''' <summary>
    ''' One per pending receive. The 65536-byte buffer fits any UDP datagram, and EndReceiveFrom
    ''' overwrites remoteEP with the sender.
    ''' </summary>
    Private Class ReceiveState
        Public workSocket As Socket
        Public buffer(65535) As Byte
        Public remoteEP As EndPoint = New IPEndPoint(IPAddress.Any, 0)
    End Class

    Private Sub BeginReceive(ByVal workSocket As Socket)
        ' A fresh state for each receive ties the callback to the socket it was started on, even
        ' if Bind later replaces the field.
        Dim state As New ReceiveState With {.workSocket = workSocket}
        Try
            workSocket.BeginReceiveFrom(state.buffer, 0, state.buffer.Length, SocketFlags.None, state.remoteEP, AddressOf ReceiveCallback, state)
        Catch ex As Exception
            ' A socket that was closed or replaced ends receiving quietly.
            If workSocket Is udpSocket Then RaiseEvent ErrorOccurred(RemoteIP, RemotePort, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Completes one receive, reports it only if the socket is still current, then starts the next
    ''' receive on the same socket. This forms a loop that ends only when the socket goes stale.
    ''' </summary>
    Private Sub ReceiveCallback(ByVal ar As IAsyncResult)
        Dim state As ReceiveState = CType(ar.AsyncState, ReceiveState)
        Try
            Dim bytesRead As Integer = state.workSocket.EndReceiveFrom(ar, state.remoteEP)
            ' The upper bound is bytesRead - 1: a 4-byte datagram gives dataByte(3), which has
            ' four elements. A zero-length datagram gives an empty array.
            Dim dataByte(bytesRead - 1) As Byte
            Array.Copy(state.buffer, dataByte, bytesRead)
            Dim sender As IPEndPoint = CType(state.remoteEP, IPEndPoint)
            RemoteIP = sender.Address.ToString
            RemotePort = sender.Port
            If state.workSocket Is udpSocket Then RaiseEvent DataReceived(RemoteIP, RemotePort, dataByte)
        Catch ex As Exception
            ' A stale socket returns without starting a new receive, which ends its loop.
            If state.workSocket IsNot udpSocket Then Exit Sub
            RaiseEvent ErrorOccurred(RemoteIP, RemotePort, ex.Message)
        End Try
        ' Reached after a delivered datagram or a reported error, so one failed receive does not
        ' stop listening.
        BeginReceive(state.workSocket)
    End Sub
#End Region

#Region "Send"
    ''' <summary>
    ''' An unbound socket, or text that IPAddress.Parse rejects, throws here in the caller's thread.
    ''' </summary>
    Public Sub Send(ByVal remoteIP As String, ByVal remotePort As Integer, ByVal data() As Byte)
        If udpSocket Is Nothing Then Throw New InvalidOperationException("The socket is not bound.")
        Dim remoteEP As New IPEndPoint(IPAddress.Parse(remoteIP), remotePort)
        ' Captured so the callback ends the send on the socket it began on, even if Bind swaps the
        ' field before completion.
        Dim workSocket As Socket = udpSocket
        workSocket.BeginSendTo(data, 0, data.Length, SocketFlags.None, remoteEP, Sub(ar) SendCallback(workSocket, remoteEP, ar), Nothing)
    End Sub

    Private Sub SendCallback(ByVal workSocket As Socket, ByVal remoteEP As IPEndPoint, ByVal ar As IAsyncResult)
        Try
            Dim bytesSent As Integer = workSocket.EndSendTo(ar)
            RaiseEvent SendComplete(remoteEP.Address.ToString, remoteEP.Port, bytesSent)
        Catch ex As Exception
            RaiseEvent ErrorOccurred(remoteEP.Address.ToString, remoteEP.Port, ex.Message)
        End Try
    End Sub
#End Region
End Class
