''' <summary>
''' Provides a Windows Forms front end for a UDP object: it lists local IP addresses, binds to a
''' chosen address and port, sends a fixed four-byte packet to a broadcast address taken from
''' settings, and closes the connection. Every udpServer event (received data, errors, send
''' completion) and the form's own status text goes through DisplayMessage, which renders bytes as
''' hexadecimal in a two-column list. The existing comment on the DataReceived handler notes that it
''' runs on a receiver thread, so DisplayMessage moves the work onto the UI thread before it touches
''' the list.
''' </summary>
Public Class MainFormA

#Region "Initialization"
    Private Sub InitializeControls()
        With uxMessageListView
            .View = View.Details
            .GridLines = True
            .FullRowSelect = True
            .HideSelection = False
            .MultiSelect = False
            ' Widths come from the list's width at load with integer division, so a 500-pixel list
            ' gives columns of 100 and 400.
            .Columns.Add("Source", .Width \ 5)
            .Columns.Add("Message", .Width * 4 \ 5)
        End With
        'Get the local Ip
        Dim localIPList() As String = Nothing
        udpServer.GetLocalIP(localIPList)
        uxLocalIPList.Items.Clear()
        If localIPList.Length > 0 Then
            For index As Integer = 0 To localIPList.Length - 1
                uxLocalIPList.Items.Add(localIPList(index))
            Next index
            ' Selecting the first address fills uxLocalIPList.Text, which uxBind_Click passes to
            ' Bind.
            uxLocalIPList.SelectedIndex = 0
        End If
        uxMainTab.SelectedIndex = 0
    End Sub
    Private Sub InitializeVariables()
    End Sub
#End Region

    Private Sub MainFormA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitializeControls()
        InitializeVariables()
    End Sub

    Private Sub uxBind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uxBind.Click
        Try
            ' Val returns 0 when the port text isn't numeric.
            udpServer.Bind(uxLocalIPList.Text, Val(uxPort.Text))
            uxPort.Text = udpServer.LocalPort.ToString
            DisplayMessage("", System.Text.Encoding.Default.GetBytes("Bound port: " & uxPort.Text))
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

#Region "Display messages"
    Public Delegate Sub DisplayMessageDelegate(ByVal remoteIP As String, ByRef dataBytes() As Byte)
    Private Sub DisplayMessage(ByVal source As String, ByRef byteData() As Byte)
        Dim messageString As String = ""
        For i As Integer = 0 To byteData.Length - 1
            ' Each byte becomes two uppercase hex digits and a space, so byte 10 gives "0A ".
            messageString &= Hex(byteData(i)).PadLeft(2, "0"c) & " "
        Next i
        'This part makes sure the delegate is used to invoke from create/modify ui from a separate thread
        If Me.InvokeRequired Then
            Dim d As New DisplayMessageDelegate(AddressOf DisplayMessage)
            Try
                ' Invoke blocks until the UI thread has run the same method with the same array.
                ' The hex text is then built again there.
                Me.Invoke(d, New Object() {source, byteData})
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Else
            With uxMessageListView
                Dim messageItem As ListViewItem = .Items.Add(source)
                messageItem.SubItems.Add(messageString)
                messageItem.Selected = True
                messageItem.EnsureVisible()
            End With
        End If
    End Sub
    Private Sub DisplayMessage(ByVal source As String, ByVal messageString As String)
        ' Text is turned into bytes with the system default encoding, so status text also shows as
        ' hex bytes, not readable words.
        DisplayMessage(source, System.Text.Encoding.Default.GetBytes(messageString))
    End Sub
#End Region

    Private Sub uxSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uxSend.Click
        Dim data() As Byte = {255, 4, 2, 251}
        Try
            udpServer.Send(My.Settings.BroadcastIP, 23, data)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

#Region "Send-Receive events"
    'Called by receiver thread when data is available
    Private Sub udpServer_DataReceived(ByVal remoteIP As String, ByVal remotePort As Integer, ByRef dataByte() As Byte) Handles udpServer.DataReceived
        'Display message
        DisplayMessage(remoteIP & ":" & remotePort, dataByte)
    End Sub

    Private Sub udpServer_ErrorOccurred(ByVal remoteIP As String, ByVal remotePort As Integer, ByVal errorMessage As String) Handles udpServer.ErrorOccurred
        'Report error
        DisplayMessage(remoteIP & ":" & remotePort, errorMessage)
    End Sub

    ''' <summary>
    ''' The byte count is formatted as text and then, like every status message, shown as hex bytes.
    ''' </summary>
    Private Sub udpServer_SendComplete(ByVal remoteIP As String, ByVal remotePort As Integer, ByVal bytesSent As Integer) Handles udpServer.SendComplete
        'Display message
        DisplayMessage(remoteIP & ":" & remotePort, "Bytes Sent: " & bytesSent.ToString)
    End Sub

#End Region

    Private Sub uxLocalIPList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uxLocalIPList.SelectedIndexChanged
    End Sub

    Private Sub uxCloseConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uxCloseConnection.Click
        Try
            udpServer.CloseConnection()
            DisplayMessage("", "Close connection.")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' End stops the whole program at once, without the form's normal closing sequence.
    ''' </summary>
    Private Sub uxExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uxExit.Click
        End
    End Sub

    Private Sub uxClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uxClear.Click
        uxMessageListView.Items.Clear()
    End Sub
End Class
