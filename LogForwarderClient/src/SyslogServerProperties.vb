' Lets the user edit the name, address and port of one syslog server object that the caller places
' in _syslogServer before showing the form. Shown copies that object into the text boxes. Each
' box's Validating handler blocks leaving it with a bad value. OK writes the edits back only after
' Validate succeeds. The form also hooks process-wide exception events while it exists, showing
' the AppException form and ending the process, and opens the help file on F1.
Option Explicit On

Imports Configuration
Imports System.Text.RegularExpressions

Public Class SyslogServerProperties
    ''' <summary>
    ''' Must be set before the form is shown, since the Shown handler reads it at once; OK writes
    ''' the edits into this same object.
    ''' </summary>
    Public _syslogServer As SyslogServer

    Public Sub New()
        MyBase.New()
        ' These are process-wide events; the handlers are detached when the form is disposed.
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf UnhandledExceptionHandler
        AddHandler System.Windows.Forms.Application.ThreadException, AddressOf UnhandledThreadHandler
        InitializeComponent()
    End Sub

#Region "Unhandled Exception Related Code"

    Private Sub SyslogServerProperties_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Detaching here keeps the process-wide events from holding the disposed form and calling
        ' its handlers later.
        RemoveHandler AppDomain.CurrentDomain.UnhandledException, AddressOf UnhandledExceptionHandler
        RemoveHandler System.Windows.Forms.Application.ThreadException, AddressOf UnhandledThreadHandler
    End Sub

    Private Sub UnhandledExceptionHandler(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
        ' After the dialog, the form is closed and disposed, and End then stops the whole process.
        Dim ex As Exception = CType(e.ExceptionObject, Exception)
        ShowUnhandledException(ex)
        Me.Close()
        Me.Dispose()
        End
    End Sub

    Private Sub UnhandledThreadHandler(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
        ShowUnhandledException(e.Exception)
        Me.Close()
        Me.Dispose()
        End
    End Sub

    Private Sub ShowUnhandledException(ByVal ex As Exception)
        ' The exception reaches the shared AppException form through its public field, which must
        ' be set before the modal ShowDialog call.
        My.Forms.AppException._ex = ex
        My.Forms.AppException.ShowDialog(Me)
    End Sub

    Private Sub SyslogServerProperties_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            Me.LaunchHelp()
        End If
    End Sub

#End Region

    Private Sub SyslogServerProperties_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Size = New Size(386, 163) ' fix an issue with the size of the form on some systems
        ' The port is shown as text here and turned back into a number with CInt on OK.
        Me.ServerName.Text = Me._syslogServer.serverName
        Me.IPAddress.Text = Me._syslogServer.IPAddress
        Me.txtPort.Text = CStr(Me._syslogServer.Port)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Validate returns False when a Validating handler sets e.Cancel, so an invalid field
        ' stops the save.
        If Me.Validate Then
            '  save changes
            ' The list entry held under the old name takes the new name only now, on OK.
            Dim currentServer As SyslogServer = Me.GetSyslogServer(Me._syslogServer.serverName)
            If currentServer IsNot Nothing Then
                currentServer.serverName = Me.ServerName.Text
            End If
            Me._syslogServer.serverName = Me.ServerName.Text
            Me._syslogServer.IPAddress = Me.IPAddress.Text
            Me._syslogServer.Port = CInt(Me.txtPort.Text)
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Function GetSyslogServer(ByVal nameToFind As String) As SyslogServer
        ' A linear scan that returns the first entry whose name equals nameToFind, or Nothing when
        ' none does.
        For Each server As SyslogServer In My.Forms.LogForwarderClient.appSettings.SyslogServers
            If server.serverName = nameToFind Then
                Return server
            End If
        Next
        ' serverName not found
        Return Nothing
    End Function

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub IPAddress_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles IPAddress.Validating
        ' Validate the IPAddress is a valid address
        Try
            ' use some regex magic to validate the ip address
            Dim patternIPv4 As String = "((25[0-5]|2[0-4]\d|[0-1]?\d?\d)(\.(25[0-5]|2[0-4]\d|[0-1]?\d?\d)){3})"
            Dim patternIPv6 As String = "((?:[0-9a-fA-F]{1,4}:){7}[0-9a-fA-F]{1,4})"
            Dim patternIPv6_ipv4Compatable As String = "(((?:[0-9A-Fa-f]{1,4}(?::[0-9A-Fa-f]{1,4})*)?)::((?:[0-9A-Fa-f]{1,4}(?::[0-9A-Fa-f]{1,4})*)?))"
            Dim patternIPv6_ipv4Mapped As String = "(((?:[0-9A-Fa-f]{1,4}:){6,6})(25[0-5]|2[0-4]\d|[0-1]?\d?\d)(\.(25[0-5]|2[0-4]\d|[0-1]?\d?\d)){3})"
            Dim patternIPv6_ipv4MappedLocal As String = "(((?:[0-9A-Fa-f]{1,4}(?::[0-9A-Fa-f]{1,4})*)?)::((?:[0-9A-Fa-f]{1,4}:)*)(25[0-5]|2[0-4]\d|[0-1]?\d?\d)(\.(25[0-5]|2[0-4]\d|[0-1]?\d?\d)){3})"
            Dim patternHostname As String = "^(([a-zA-Z0-9]|[a-zA-Z0-9][a-zA-Z0-9\\-]*[a-zA-Z0-9])\\.)*([A-Za-z]|[A-Za-z][A-Za-z0-9\\-]*[A-Za-z0-9])$"
            Dim patternFQDN As String = "(?=^.{1,254}$)(^(?:(?!\d+\.|-)[a-zA-Z0-9_\-]{1,63}(?<!-)\.?)+(?:[a-zA-Z]{2,})$)"

            ' Anchored, so the whole text must be one address or name.
            Dim addressRegex As New Regex("^(" + patternIPv4 + "|" + patternIPv6 + "|" + patternIPv6_ipv4Compatable + "|" + patternIPv6_ipv4Mapped + "|" + patternIPv6_ipv4MappedLocal + "|" + patternHostname + "|" + patternFQDN + ")$")
            If Not addressRegex.IsMatch(IPAddress.Text) Then
                MsgBox("Please supply a valid host name, fully qualified domain name, IPv4 or IPv6 address", MsgBoxStyle.Exclamation, "Syslog server setup failed")
                ' Cancelling keeps focus in the address box until the text is changed.
                e.Cancel = True
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ServerName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ServerName.Validating
        ' Do not allow the saving of a duplicate entry
        Dim currentServer As SyslogServer, tmpsyslogserver As SyslogServer

        ' currentServer is the list entry under the original name, so keeping the same name finds
        ' that same entry and passes the Is test.
        currentServer = Me.GetSyslogServer(Me._syslogServer.serverName)
        If Me.ServerName.Text IsNot Nothing Then
            tmpsyslogserver = Me.GetSyslogServer(Me.ServerName.Text)
            ' Does this servername exist and this servername is not what we got passed in
            If Not tmpsyslogserver Is Nothing AndAlso Not tmpsyslogserver Is currentServer Then
                MsgBox("A syslog server with the name '" + Me.ServerName.Text + "' already exists!", MsgBoxStyle.Exclamation, "Syslog server rename error")
                e.Cancel = True
            End If

        End If
    End Sub

    Private Sub txtPort_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPort.Validating
        ' Verify we have a valid port number
        Try
            ' "0" and "70000" fail the range test. Text such as "abc" makes CInt throw, and the
            ' Catch below shows the same message.
            If (CInt(txtPort.Text) < 1) Or (CInt(txtPort.Text) > 65535) Then
                MsgBox("Please supply a valid port.  Valid port number are in the range 1-65535.", MsgBoxStyle.Exclamation, "Syslog server setup failed")
                e.Cancel = True
            End If
        Catch ex As Exception
            MsgBox("Please supply a valid port.  Valid port number are in the range 1-65535.", MsgBoxStyle.Exclamation, "Syslog server setup failed")
            e.Cancel = True
        End Try
    End Sub

#Region "Help"
    Private Function AppDotPath() As String
        Dim strPath As String
        strPath = System.IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.Location)
        ' The trailing backslash is added only when missing.
        If strPath.EndsWith("\") = False Then strPath &= "\"
        Return strPath
    End Function

    Private Sub LaunchHelp()
        Dim sFile As String = System.IO.Path.Combine(AppDotPath(), "Docs\LogForwarder.chm")
        ' Opens the help file in the application's Docs folder at topic id 1070.
        Help.ShowHelp(Me, sFile, HelpNavigator.TopicId, "1070")
    End Sub
#End Region
End Class
