''' <summary>
''' Describes one syslog destination (name, address string, port 514 unless set, and an enabled
''' flag) as public fields that XmlSerializer persists inside the settings file; the copy
''' constructor copies all four fields.
''' </summary>
<Serializable()> _
Public Class SyslogServer
    Public serverName As String = "New Syslog Server"
    Public IPAddress As String = "127.0.0.1"
    Public Port As Integer = 514
    Public enabled As Boolean = True
    Public Sub New()

    End Sub
    Public Sub New(ByVal syslogServerName As String)
        Me.serverName = syslogServerName
    End Sub

    Public Sub New(ByVal syslogServerName As String, ByVal syslogIPAddress As String)
        Me.serverName = syslogServerName
        Me.IPAddress = syslogIPAddress
    End Sub

    Public Sub New(ByVal sys As SyslogServer)
        Me.serverName = sys.serverName
        Me.IPAddress = sys.IPAddress
        Me.Port = sys.Port
        Me.enabled = sys.enabled
    End Sub
End Class
