<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainFormA
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.uxCloseConnection = New System.Windows.Forms.Button()
        Me.uxLocalIPList = New System.Windows.Forms.ListBox()
        Me.uxPort = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uxBind = New System.Windows.Forms.Button()
        Me.uxClear = New System.Windows.Forms.Button()
        Me.uxSend = New System.Windows.Forms.Button()
        Me.uxExit = New System.Windows.Forms.Button()
        Me.uxMainTab = New System.Windows.Forms.TabControl()
        Me.uxAutoDiscoveryTabPage = New System.Windows.Forms.TabPage()
        Me.uxAutoDiscoveryListView = New System.Windows.Forms.ListView()
        Me.uxMonitorTabPage = New System.Windows.Forms.TabPage()
        Me.uxMessageListView = New System.Windows.Forms.ListView()
        Me.udpServer = New TestAsyncUDPSocket.UDPSocket(Me.components)
        Me.uxMainTab.SuspendLayout()
        Me.uxAutoDiscoveryTabPage.SuspendLayout()
        Me.uxMonitorTabPage.SuspendLayout()
        Me.SuspendLayout()
        '
        'uxCloseConnection
        '
        Me.uxCloseConnection.Location = New System.Drawing.Point(315, 36)
        Me.uxCloseConnection.Name = "uxCloseConnection"
        Me.uxCloseConnection.Size = New System.Drawing.Size(96, 23)
        Me.uxCloseConnection.TabIndex = 30
        Me.uxCloseConnection.Text = "Disconnect"
        Me.uxCloseConnection.UseVisualStyleBackColor = True
        '
        'uxLocalIPList
        '
        Me.uxLocalIPList.FormattingEnabled = True
        Me.uxLocalIPList.ItemHeight = 12
        Me.uxLocalIPList.Location = New System.Drawing.Point(57, 12)
        Me.uxLocalIPList.Name = "uxLocalIPList"
        Me.uxLocalIPList.Size = New System.Drawing.Size(140, 52)
        Me.uxLocalIPList.TabIndex = 29
        '
        'uxPort
        '
        Me.uxPort.Location = New System.Drawing.Point(203, 27)
        Me.uxPort.Name = "uxPort"
        Me.uxPort.Size = New System.Drawing.Size(106, 22)
        Me.uxPort.TabIndex = 28
        Me.uxPort.Text = "2168"
        Me.uxPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(203, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 12)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "Local Port:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 12)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "Local IP:"
        '
        'uxBind
        '
        Me.uxBind.Location = New System.Drawing.Point(315, 7)
        Me.uxBind.Name = "uxBind"
        Me.uxBind.Size = New System.Drawing.Size(96, 23)
        Me.uxBind.TabIndex = 25
        Me.uxBind.Text = "Bind"
        Me.uxBind.UseVisualStyleBackColor = True
        '
        'uxClear
        '
        Me.uxClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uxClear.Location = New System.Drawing.Point(346, 391)
        Me.uxClear.Name = "uxClear"
        Me.uxClear.Size = New System.Drawing.Size(111, 23)
        Me.uxClear.TabIndex = 33
        Me.uxClear.Text = "Clear"
        Me.uxClear.UseVisualStyleBackColor = True
        '
        'uxSend
        '
        Me.uxSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.uxSend.Location = New System.Drawing.Point(3, 391)
        Me.uxSend.Name = "uxSend"
        Me.uxSend.Size = New System.Drawing.Size(121, 23)
        Me.uxSend.TabIndex = 32
        Me.uxSend.Text = "Refresh"
        Me.uxSend.UseVisualStyleBackColor = True
        '
        'uxExit
        '
        Me.uxExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uxExit.Location = New System.Drawing.Point(463, 391)
        Me.uxExit.Name = "uxExit"
        Me.uxExit.Size = New System.Drawing.Size(121, 23)
        Me.uxExit.TabIndex = 31
        Me.uxExit.Text = "Exit"
        Me.uxExit.UseVisualStyleBackColor = True
        '
        'uxMainTab
        '
        Me.uxMainTab.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uxMainTab.Controls.Add(Me.uxAutoDiscoveryTabPage)
        Me.uxMainTab.Controls.Add(Me.uxMonitorTabPage)
        Me.uxMainTab.Location = New System.Drawing.Point(8, 70)
        Me.uxMainTab.Name = "uxMainTab"
        Me.uxMainTab.SelectedIndex = 0
        Me.uxMainTab.Size = New System.Drawing.Size(583, 315)
        Me.uxMainTab.TabIndex = 34
        '
        'uxAutoDiscoveryTabPage
        '
        Me.uxAutoDiscoveryTabPage.Controls.Add(Me.uxAutoDiscoveryListView)
        Me.uxAutoDiscoveryTabPage.Location = New System.Drawing.Point(4, 21)
        Me.uxAutoDiscoveryTabPage.Name = "uxAutoDiscoveryTabPage"
        Me.uxAutoDiscoveryTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.uxAutoDiscoveryTabPage.Size = New System.Drawing.Size(575, 290)
        Me.uxAutoDiscoveryTabPage.TabIndex = 0
        Me.uxAutoDiscoveryTabPage.Text = "Auto-Discovery"
        Me.uxAutoDiscoveryTabPage.UseVisualStyleBackColor = True
        '
        'uxAutoDiscoveryListView
        '
        Me.uxAutoDiscoveryListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uxAutoDiscoveryListView.Location = New System.Drawing.Point(3, 3)
        Me.uxAutoDiscoveryListView.Name = "uxAutoDiscoveryListView"
        Me.uxAutoDiscoveryListView.Size = New System.Drawing.Size(569, 284)
        Me.uxAutoDiscoveryListView.TabIndex = 18
        Me.uxAutoDiscoveryListView.UseCompatibleStateImageBehavior = False
        Me.uxAutoDiscoveryListView.View = System.Windows.Forms.View.Details
        '
        'uxMonitorTabPage
        '
        Me.uxMonitorTabPage.Controls.Add(Me.uxMessageListView)
        Me.uxMonitorTabPage.Location = New System.Drawing.Point(4, 21)
        Me.uxMonitorTabPage.Name = "uxMonitorTabPage"
        Me.uxMonitorTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.uxMonitorTabPage.Size = New System.Drawing.Size(573, 295)
        Me.uxMonitorTabPage.TabIndex = 1
        Me.uxMonitorTabPage.Text = "Monitor"
        Me.uxMonitorTabPage.UseVisualStyleBackColor = True
        '
        'uxMessageListView
        '
        Me.uxMessageListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uxMessageListView.Location = New System.Drawing.Point(3, 3)
        Me.uxMessageListView.Name = "uxMessageListView"
        Me.uxMessageListView.Size = New System.Drawing.Size(567, 289)
        Me.uxMessageListView.TabIndex = 17
        Me.uxMessageListView.UseCompatibleStateImageBehavior = False
        Me.uxMessageListView.View = System.Windows.Forms.View.Details
        '
        'udpServer
        '
        Me.udpServer.LocalPort = 0
        Me.udpServer.RemoteIP = Nothing
        Me.udpServer.RemotePort = 0
        '
        'MainFormA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(603, 417)
        Me.Controls.Add(Me.uxMainTab)
        Me.Controls.Add(Me.uxClear)
        Me.Controls.Add(Me.uxSend)
        Me.Controls.Add(Me.uxExit)
        Me.Controls.Add(Me.uxCloseConnection)
        Me.Controls.Add(Me.uxLocalIPList)
        Me.Controls.Add(Me.uxPort)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.uxBind)
        Me.Name = "MainFormA"
        Me.Text = "MainFormA"
        Me.uxMainTab.ResumeLayout(False)
        Me.uxAutoDiscoveryTabPage.ResumeLayout(False)
        Me.uxMonitorTabPage.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uxCloseConnection As System.Windows.Forms.Button
    Friend WithEvents uxLocalIPList As System.Windows.Forms.ListBox
    Friend WithEvents uxPort As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents uxBind As System.Windows.Forms.Button
    Friend WithEvents uxClear As System.Windows.Forms.Button
    Friend WithEvents uxSend As System.Windows.Forms.Button
    Friend WithEvents uxExit As System.Windows.Forms.Button
    Friend WithEvents uxMainTab As System.Windows.Forms.TabControl
    Friend WithEvents uxAutoDiscoveryTabPage As System.Windows.Forms.TabPage
    Friend WithEvents uxAutoDiscoveryListView As System.Windows.Forms.ListView
    Friend WithEvents uxMonitorTabPage As System.Windows.Forms.TabPage
    Friend WithEvents uxMessageListView As System.Windows.Forms.ListView
    Friend WithEvents udpServer As TestAsyncUDPSocket.UDPSocket
End Class
