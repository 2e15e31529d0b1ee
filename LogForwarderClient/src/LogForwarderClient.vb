Imports Configuration

Public Class LogForwarderClient
    ''' <summary>
    ''' The settings being edited; SyslogServerProperties reads its list of servers.
    ''' </summary>
    Public appSettings As New LogForwarderSettings

    ''' <summary>
    ''' The file sits beside the running assembly, and the path is rebuilt on each call.
    ''' </summary>
    Private Function SettingsFilePath() As String
        Return System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.Location), "LogForwarderSettings.xml")
    End Function

    Private Sub LogForwarderClient_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A missing or unreadable file leaves the settings empty.
        appSettings.Load(SettingsFilePath(), appSettings)
        ShowLists()
    End Sub

    ''' <summary>
    ''' Names are listed in collection order, so a list box index equals the index in the settings
    ''' collection. EditSubscription and EditSyslogServer rely on that.
    ''' </summary>
    Private Sub ShowLists()
        Subscriptions.Items.Clear()
        For Each subs As EventLogSubscription In appSettings.EventLogSubscriptions
            Subscriptions.Items.Add(subs.name)
        Next
        SyslogServers.Items.Clear()
        For Each server As SyslogServer In appSettings.SyslogServers
            SyslogServers.Items.Add(server.serverName)
        Next
    End Sub

    ''' <summary>
    ''' The wizard works on a copy; on OK the copy is added (index -1) or replaces the original.
    ''' </summary>
    Private Sub EditSubscription(ByVal index As Integer)
        Using wizard As New LogForwarderWizard
            ' The copy constructor means a cancelled wizard leaves the stored subscription
            ' untouched. An index below 0 starts from a new, empty subscription.
            wizard._subs = If(index < 0, New EventLogSubscription(), New EventLogSubscription(appSettings.EventLogSubscriptions(index)))
            If wizard.ShowDialog(Me) = DialogResult.OK Then
                If index < 0 Then
                    appSettings.EventLogSubscriptions.Add(wizard._subs)
                Else
                    ' Replacing at the same index keeps the collection order and its match with
                    ' the list box.
                    appSettings.EventLogSubscriptions(index) = wizard._subs
                End If
                ShowLists()
            End If
        End Using
    End Sub

    Private Sub EditSyslogServer(ByVal index As Integer)
        Using dialog As New SyslogServerProperties
            ' Same copy-on-edit rule as subscriptions: a cancelled dialog leaves the stored server
            ' as it was.
            dialog._syslogServer = If(index < 0, New SyslogServer(), New SyslogServer(appSettings.SyslogServers(index)))
            If dialog.ShowDialog(Me) = DialogResult.OK Then
                If index < 0 Then
                    appSettings.SyslogServers.Add(dialog._syslogServer)
                Else
                    appSettings.SyslogServers(index) = dialog._syslogServer
                End If
                ShowLists()
            End If
        End Using
    End Sub

    Private Sub butNewSubscription_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butNewSubscription.Click
        EditSubscription(-1)
    End Sub

    Private Sub butEditSubscription_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butEditSubscription.Click
        ' SelectedIndex is -1 when nothing is selected, and the guard keeps that from being taken
        ' as the "new" index.
        If Subscriptions.SelectedIndex >= 0 Then EditSubscription(Subscriptions.SelectedIndex)
    End Sub

    Private Sub butNewServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butNewServer.Click
        EditSyslogServer(-1)
    End Sub

    Private Sub butEditServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butEditServer.Click
        If SyslogServers.SelectedIndex >= 0 Then EditSyslogServer(SyslogServers.SelectedIndex)
    End Sub

    Private Sub butSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSave.Click
        ' A failed Save leaves appSettings in memory unchanged, so the user can retry after the
        ' warning.
        If Not appSettings.Save(SettingsFilePath()) Then
            MsgBox("The settings could not be saved to " & SettingsFilePath(), MsgBoxStyle.Exclamation, "Save failed")
        End If
    End Sub
End Class
