Imports System.IO
Imports Configuration
Imports LogForwarderClient
Imports Xunit

''' <summary>
''' Drives the main window and the syslog server dialog through their own controls, with Ui.OnModal
''' answering each modal window the code opens.
''' </summary>
Public Class FormsTests

    ''' <summary>
    ''' This is the VB My.Forms default instance, so once it has been disposed the next read creates
    ''' a fresh window; that is why every test disposes it at its end.
    ''' </summary>
    Private Shared ReadOnly Property MainWindow As Global.LogForwarderClient.LogForwarderClient
        Get
            Return Global.LogForwarderClient.My.MyProject.Forms.LogForwarderClient
        End Get
    End Property

    <Fact>
    Public Sub MainWindowListsTheSettingsFileAndSavesAnEdit()
        ' The file is written before the window is first shown, because the list assertions below
        ' expect the window's contents to come from it.
        Dim path As String = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LogForwarderSettings.xml")
        Dim settings As New LogForwarderSettings
        settings.EventLogSubscriptions.Add(New EventLogSubscription("Security audits"))
        settings.SyslogServers.Add(New SyslogServer("collector", "10.0.0.5"))
        settings.Save(path)
        Dim window As Global.LogForwarderClient.LogForwarderClient = MainWindow
        Try
            window.Show()
            Assert.Equal({"Security audits"}, window.Subscriptions.Items.Cast(Of String))
            Assert.Equal({"collector"}, window.SyslogServers.Items.Cast(Of String))

            window.SyslogServers.SelectedIndex = 0
            ' ShowDialog keeps pumping messages, so OnModal's timer finds the properties dialog
            ' while PerformClick is still blocked. Clicking OK sets DialogResult, which closes the
            ' dialog and lets the click return; port 1514 lies inside 1 to 65535.
            OnModal(Sub() window.butEditServer.PerformClick(),
                    Sub(dialog)
                        Dim properties As SyslogServerProperties = CType(dialog, SyslogServerProperties)
                        properties.IPAddress.Text = "logs.example.com"
                        properties.txtPort.Text = "1514"
                        properties.cmdOK.PerformClick()
                    End Sub)
            window.butSave.PerformClick()

            Dim saved As LogForwarderSettings = Nothing
            Assert.True(settings.Load(path, saved))
            Assert.Equal("logs.example.com", saved.SyslogServers(0).IPAddress)
            Assert.Equal(1514, saved.SyslogServers(0).Port)
            Assert.Equal("Security audits", saved.EventLogSubscriptions(0).name)
        Finally
            ' Disposing the default instance and deleting the file keep this window and these
            ' settings out of later tests.
            window.Dispose()
            File.Delete(path)
        End Try
    End Sub

    ''' <summary>
    ''' Each row leaves exactly one field invalid, so validation opens a single message box and its
    ''' caption shows which check refused.
    ''' </summary>
    <Theory>
    <InlineData("beta", "10.0.0.5", "514", "Syslog server rename error")>
    <InlineData("alpha", "not an address!", "514", "Syslog server setup failed")>
    <InlineData("alpha", "10.0.0.5", "0", "Syslog server setup failed")>
    <InlineData("alpha", "256.1.1.1", "514", "Syslog server setup failed")>
    Public Sub SyslogServerDialogRefusesABadEntry(ByVal name As String, ByVal address As String, ByVal port As String, ByVal refusal As String)
        Dim window As Global.LogForwarderClient.LogForwarderClient = MainWindow
        window.appSettings.SyslogServers.Add(New SyslogServer("alpha"))
        window.appSettings.SyslogServers.Add(New SyslogServer("beta"))
        Using dialog As New SyslogServerProperties
            ' The dialog edits an object made from the alpha entry, so ServerName_Validating
            ' treats alpha as the current server. Typing alpha is not a duplicate, but typing beta
            ' is.
            dialog._syslogServer = New SyslogServer(window.appSettings.SyslogServers(0))
            dialog.Show()
            dialog.ServerName.Text = name
            dialog.IPAddress.Text = address
            dialog.txtPort.Text = port

            Dim valid As Boolean = True
            ' ValidateChildren raises Validating on each field, and the refusing handler's MsgBox
            ' is modal. OnModal closes that box and returns its caption.
            Assert.Equal(refusal, OnModal(Sub() valid = dialog.ValidateChildren(), Sub(box) box.Close()))
            Assert.False(valid)
        End Using
        window.Dispose()
    End Sub

    <Fact>
    Public Sub CancelLeavesTheServerAsItWasWhateverTheFields()
        Dim window As Global.LogForwarderClient.LogForwarderClient = MainWindow
        window.Show()
        window.appSettings.SyslogServers.Add(New SyslogServer("collector"))
        window.SyslogServers.Items.Add("collector")
        window.SyslogServers.SelectedIndex = 0
        ' The variable starts non-null, so a Nothing result proves the inner OnModal ran and found
        ' no window.
        Dim refusal As String = "none"
        OnModal(Sub() window.butEditServer.PerformClick(),
                Sub(dialog)
                    Dim properties As SyslogServerProperties = CType(dialog, SyslogServerProperties)
                    properties.ServerName.Focus()
                    properties.ServerName.Text = "renamed"
                    properties.txtPort.Focus()
                    properties.txtPort.Text = "0"
                    ' As a mouse click does, the click first moves the focus to Cancel.
                    refusal = OnModal(Sub() properties.cmdCancel.Focus(), Sub(box) box.Close())
                    properties.cmdCancel.PerformClick()
                End Sub)

        ' Moving the focus to Cancel raised no message box, and neither the settings entry nor the
        ' list box took the typed name, since only cmdOK_Click applies a rename.
        Assert.Null(refusal)
        Assert.Equal("collector", window.appSettings.SyslogServers(0).serverName)
        Assert.Equal({"collector"}, window.SyslogServers.Items.Cast(Of String))
        window.Dispose()
    End Sub

    <Fact>
    Public Sub AppExceptionShowsTheMessageAndTheFullText()
        Using dialog As New AppException
            dialog._ex = New InvalidOperationException("The settings file is locked.")
            dialog.Show()
            Assert.True(WaitFor(Function() dialog.excTitle.Text <> ""))

            Assert.Equal("The settings file is locked.", dialog.excTitle.Text)
            ' Exception.ToString begins with the type's full name, a colon and the message, and
            ' the full-text box is expected to start the same way.
            Assert.StartsWith("System.InvalidOperationException: The settings file is locked.", dialog.appexc.Text)
        End Using
    End Sub
End Class
