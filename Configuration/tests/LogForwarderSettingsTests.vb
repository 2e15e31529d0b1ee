Imports System.IO
Imports Configuration
Imports Xunit

Public Class LogForwarderSettingsTests

    ''' <summary>
    ''' GetTempFileName already creates an empty file, so passing Nothing yields an existing empty
    ''' path that Save then overwrites. Text is written only when it is not Nothing.
    ''' </summary>
    Private Shared Function TempFile(ByVal text As String) As String
        Dim path As String = System.IO.Path.GetTempFileName()
        If text IsNot Nothing Then File.WriteAllText(path, text)
        Return path
    End Function

    <Fact>
    Public Sub SaveThenLoadGivesTheSameSubscriptionsAndServers()
        Dim settings As New LogForwarderSettings
        Dim subs As New EventLogSubscription("Security errors", "errors only")
        subs.channels.Add("Security")
        subs.types.Add(1)
        subs.eventIDs.Add("100-200")
        subs.users.Add("alice")
        subs.facility = 4
        settings.EventLogSubscriptions.Add(subs)
        Dim server As New SyslogServer("collector", "10.0.0.5")
        server.Port = 1514
        settings.SyslogServers.Add(server)
        Dim path As String = TempFile(Nothing)

        ' Save reports success as a Boolean, and the round trip is only checked after it returns
        ' True.
        Assert.True(settings.Save(path))
        Dim loaded As LogForwarderSettings = Nothing
        ' Load is called on an instance but delivers its result through the ByRef argument, so
        ' loaded must be replaced by a new object for the asserts below to pass.
        Assert.True(settings.Load(path, loaded))

        Dim s As EventLogSubscription = Assert.Single(loaded.EventLogSubscriptions)
        Assert.Equal("Security errors", s.name)
        ' The array literal is compared with the list element by element, so both order and count
        ' must match.
        Assert.Equal({"Security"}, s.channels)
        Assert.Equal({1}, s.types)
        Assert.Equal({"100-200"}, s.eventIDs)
        Assert.Equal({"alice"}, s.users)
        Assert.Equal(4, s.facility)
        Dim sv As SyslogServer = Assert.Single(loaded.SyslogServers)
        Assert.Equal("collector", sv.serverName)
        Assert.Equal("10.0.0.5", sv.IPAddress)
        Assert.Equal(1514, sv.Port)
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub LoadOfAMissingOrMalformedFileReturnsFalseAndKeepsTheObject(ByVal exists As Boolean)
        ' With exists True the file holds XML whose elements are never closed. With exists False
        ' the path does not exist. Both must make Load fail.
        Dim path As String = If(exists, TempFile("<LogForwarderSettings><oops>"), "/nonexistent/settings.xml")
        Dim original As New LogForwarderSettings
        Dim target As LogForwarderSettings = original

        Assert.False(New LogForwarderSettings().Load(path, target))
        ' A failing Load must not assign its ByRef target, so the caller's object survives. The
        ' client's form load relies on this.
        Assert.Same(original, target)
    End Sub

    <Fact>
    Public Sub LoadTurnsOldAuditTypesIntoInformationWithAuditKeywords()
        Dim settings As New LogForwarderSettings
        Dim subs As New EventLogSubscription
        ' The subscription is saved with types 1, 8 and 16. After loading, the test expects types
        ' {1, 4} and the two keyword strings checked below.
        subs.types.AddRange({1, 8, 16})
        settings.EventLogSubscriptions.Add(subs)
        Dim path As String = TempFile(Nothing)
        ' Save's result is not asserted here. Only the conversion on Load is under test.
        settings.Save(path)

        Dim loaded As LogForwarderSettings = Nothing
        Assert.True(settings.Load(path, loaded))

        ' Mono reports OSVersion 6.x here, so the Windows 6 conversion runs.
        Dim s As EventLogSubscription = loaded.EventLogSubscriptions(0)
        Assert.Equal({1, 4}, s.types)
        Assert.Equal({"0x10000000000000", "0x20000000000000"}, s.keywords)
    End Sub

    <Fact>
    Public Sub CopyConstructorsGiveIndependentCopies()
        Dim subs As New EventLogSubscription("one")
        subs.channels.Add("Application")
        Dim copy As New EventLogSubscription(subs)
        copy.channels.Add("System")
        copy.name = "two"
        ' Adding a channel and renaming the copy must leave the original's list and name
        ' unchanged, so the copy must own a separate channel list.
        Assert.Equal({"Application"}, subs.channels)
        Assert.Equal("one", subs.name)

        Dim server As New SyslogServer("a", "host")
        Dim serverCopy As New SyslogServer(server)
        serverCopy.Port = 9
        serverCopy.serverName = "b"
        ' Only the copy's port was set to 9, so the original keeps the 514 a server built from a
        ' name and address starts with.
        Assert.Equal(514, server.Port)
        Assert.Equal("a", server.serverName)
        Assert.Equal("host", serverCopy.IPAddress)
    End Sub
End Class
