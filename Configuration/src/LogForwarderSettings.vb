' Holds the forwarder's configuration, a list of event-log subscriptions with their filter lists
' plus a list of syslog destinations, and writes or reads it as XML through XmlSerializer. Save
' writes the whole object tree to a file. Load parses it into a fresh object, converts type codes
' 16 and 8 into type 4 plus keyword entries on NT version 6 or later, and only then hands the
' result back. Both return False instead of throwing, so callers must check the result.
Imports System.IO
<Serializable()> _
Public Class EventLogSubscription
    ''' <summary>
    ''' Every filter list starts empty and is public so XmlSerializer can write and read it; types
    ''' holds integer codes, the others hold strings.
    ''' </summary>
    Public channels As New List(Of String)
    Public types As New List(Of Integer)
    Public sources As New List(Of String)
    Public eventIDs As New List(Of String)
    Public categories As New List(Of String)
    Public keywords As New List(Of String)
    Public users As New List(Of String)
    Public computers As New List(Of String)
    Public facility As Integer = 0

    Public enabled As Boolean = True
    Public name As String = "New Event Log Subscription"
    Public description As String = "Windows Event Log"
    Public Sub New()

    End Sub
    Public Sub New(ByVal SubscriptionName As String)
        name = SubscriptionName
    End Sub

    Public Sub New(ByVal SubscriptionName As String, ByVal SubscriptionDescription As String)
        name = SubscriptionName
        description = SubscriptionDescription
    End Sub

    ''' <summary>
    ''' Builds its own new lists and fills them from the source's lists, so adding to or removing
    ''' from the copy's lists leaves the source's lists unchanged.
    ''' </summary>
    Public Sub New(ByVal subs As EventLogSubscription)
        Me.channels.AddRange(subs.channels)
        Me.types.AddRange(subs.types)
        Me.sources.AddRange(subs.sources)
        Me.eventIDs.AddRange(subs.eventIDs)
        Me.categories.AddRange(subs.categories)
        Me.keywords.AddRange(subs.keywords)
        Me.users.AddRange(subs.users)
        Me.computers.AddRange(subs.computers)
        Me.facility = subs.facility

        Me.enabled = subs.enabled
        Me.name = subs.name
        Me.description = subs.description
    End Sub
End Class



<Serializable()> _
Public Class LogForwarderSettings
    Public EventLogSubscriptions As New List(Of EventLogSubscription)
    Public SyslogServers As New List(Of SyslogServer)
    Public DebugMode As Boolean = False
    ''' <summary>
    ''' Written as a version attribute on the root element rather than as a child element.
    ''' </summary>
    <Xml.Serialization.XmlAttribute("version")> _
    Public version As String = "1.1.13"

    Public Function Save(ByVal SettingsFilePath As String) As Boolean
        Try
            Dim ls As New Xml.Serialization.XmlSerializer(GetType(LogForwarderSettings))

            Dim tw As TextWriter = New StreamWriter(SettingsFilePath)

            ls.Serialize(tw, Me)

            tw.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' On success the parsed object replaces SettingsObject; on any exception, such as a missing
    ''' file or malformed XML, SettingsObject keeps what the caller passed in and False is returned.
    ''' </summary>
    Public Function Load(ByVal SettingsFilePath As String, ByRef SettingsObject As LogForwarderSettings) As Boolean
        Try
            Dim ls As New Xml.Serialization.XmlSerializer(GetType(LogForwarderSettings))
            Dim tr As TextReader = New StreamReader(SettingsFilePath)

            Dim objSettings As New LogForwarderSettings
            ' The inner Finally closes the reader even when deserialization throws, and the
            ' exception then reaches the outer Catch.
            Try
                objSettings = CType(ls.Deserialize(tr), LogForwarderSettings)
            Finally
                tr.Close()
            End Try

            'update the XML to work with windows 2008
            Dim osv As OperatingSystem = Environment.OSVersion
            If osv.Platform >= PlatformID.Win32NT AndAlso osv.Version.Major >= 6 Then
                'older versions saved audit events using the <types> values
                'instead of the more correct <keywords> values.
                'translate them now to make things match up with windows 2008 API
                For Each sub1 As EventLogSubscription In objSettings.EventLogSubscriptions
                    ' Example: types {1, 16} becomes {1, 4} and gains the first keyword. The
                    ' Contains checks prevent duplicates when both 16 and 8 are present or the
                    ' file was already converted.
                    If sub1.types.Contains(16) Then
                        'audit failure
                        If Not sub1.types.Contains(4) Then
                            sub1.types.Add(4)
                        End If
                        If Not sub1.keywords.Contains("0x10000000000000") Then
                            sub1.keywords.Add("0x10000000000000")
                        End If
                        sub1.types.Remove(16)
                    End If
                    If sub1.types.Contains(8) Then
                        'audit success
                        If Not sub1.types.Contains(4) Then
                            sub1.types.Add(4)
                        End If
                        If Not sub1.keywords.Contains("0x20000000000000") Then
                            sub1.keywords.Add("0x20000000000000")
                        End If
                        sub1.types.Remove(8)
                    End If
                Next
            End If

            SettingsObject = objSettings
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
