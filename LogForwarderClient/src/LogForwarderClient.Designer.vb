<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LogForwarderClient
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
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.Subscriptions = New System.Windows.Forms.ListBox
        Me.butNewSubscription = New Infragistics.Win.Misc.UltraButton
        Me.butEditSubscription = New Infragistics.Win.Misc.UltraButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.SyslogServers = New System.Windows.Forms.ListBox
        Me.butNewServer = New Infragistics.Win.Misc.UltraButton
        Me.butEditServer = New Infragistics.Win.Misc.UltraButton
        Me.butSave = New Infragistics.Win.Misc.UltraButton
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Event log subscriptions:"
        '
        'Subscriptions
        '
        Me.Subscriptions.Location = New System.Drawing.Point(10, 32)
        Me.Subscriptions.Name = "Subscriptions"
        Me.Subscriptions.Size = New System.Drawing.Size(360, 124)
        Me.Subscriptions.TabIndex = 0
        '
        'butNewSubscription
        '
        Me.butNewSubscription.Location = New System.Drawing.Point(380, 32)
        Me.butNewSubscription.Name = "butNewSubscription"
        Me.butNewSubscription.Size = New System.Drawing.Size(79, 26)
        Me.butNewSubscription.TabIndex = 1
        Me.butNewSubscription.Text = "New..."
        '
        'butEditSubscription
        '
        Me.butEditSubscription.Location = New System.Drawing.Point(380, 64)
        Me.butEditSubscription.Name = "butEditSubscription"
        Me.butEditSubscription.Size = New System.Drawing.Size(79, 26)
        Me.butEditSubscription.TabIndex = 2
        Me.butEditSubscription.Text = "Edit..."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 168)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Syslog servers:"
        '
        'SyslogServers
        '
        Me.SyslogServers.Location = New System.Drawing.Point(10, 188)
        Me.SyslogServers.Name = "SyslogServers"
        Me.SyslogServers.Size = New System.Drawing.Size(360, 94)
        Me.SyslogServers.TabIndex = 3
        '
        'butNewServer
        '
        Me.butNewServer.Location = New System.Drawing.Point(380, 188)
        Me.butNewServer.Name = "butNewServer"
        Me.butNewServer.Size = New System.Drawing.Size(79, 26)
        Me.butNewServer.TabIndex = 4
        Me.butNewServer.Text = "New..."
        '
        'butEditServer
        '
        Me.butEditServer.Location = New System.Drawing.Point(380, 220)
        Me.butEditServer.Name = "butEditServer"
        Me.butEditServer.Size = New System.Drawing.Size(79, 26)
        Me.butEditServer.TabIndex = 5
        Me.butEditServer.Text = "Edit..."
        '
        'butSave
        '
        Me.butSave.Location = New System.Drawing.Point(380, 292)
        Me.butSave.Name = "butSave"
        Me.butSave.Size = New System.Drawing.Size(79, 26)
        Me.butSave.TabIndex = 6
        Me.butSave.Text = "Save"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Subscriptions)
        Me.Panel1.Controls.Add(Me.butNewSubscription)
        Me.Panel1.Controls.Add(Me.butEditSubscription)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.SyslogServers)
        Me.Panel1.Controls.Add(Me.butNewServer)
        Me.Panel1.Controls.Add(Me.butEditServer)
        Me.Panel1.Controls.Add(Me.butSave)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Name = "Panel1"
        '
        'LogForwarderClient
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(470, 330)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "LogForwarderClient"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Log Forwarder for Windows"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Subscriptions As System.Windows.Forms.ListBox
    Friend WithEvents butNewSubscription As Infragistics.Win.Misc.UltraButton
    Friend WithEvents butEditSubscription As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SyslogServers As System.Windows.Forms.ListBox
    Friend WithEvents butNewServer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents butEditServer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents butSave As Infragistics.Win.Misc.UltraButton
End Class
