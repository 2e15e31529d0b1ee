Imports Configuration
Imports LogForwarderClient
Imports Infragistics.Win.UltraWinTree
Imports Xunit

''' <summary>
''' Checks the wizard's preview, its stored selections and its drop-downs against the events in the
''' file that Ui points WEVTAPI_EVENTS at.
''' </summary>
Public Class WizardTests

    ''' <summary>
    ''' Each entry pairs a subscription with the event IDs the preview should list, in row order.
    ''' </summary>
    Public Shared ReadOnly Property Filters As TheoryData(Of EventLogSubscription, Integer())
        Get
            Dim data As New TheoryData(Of EventLogSubscription, Integer())
            data.Add(Subscription("Application"), {1000, 1033, 1002})
            Dim errors As EventLogSubscription = Subscription("Application", "System")
            errors.types.Add(1)
            ' Type 1 applies across both channels; StructuredQueryHelperTests shows that type 1
            ' becomes Level=1 or Level=2 in the query.
            data.Add(errors, {1000, 7})
            Dim ids As EventLogSubscription = Subscription("Security")
            ids.eventIDs.AddRange({"4620-4630", "-4625", "4634"})
            ' 4624 falls in 4620-4630, and 4625 would too, but the -4625 entry suppresses it. 4634
            ' is included on its own.
            data.Add(ids, {4624, 4634})
            Dim keywords As EventLogSubscription = Subscription("Security")
            keywords.keywords.Add("0x10000000000000")
            ' 0x10000000000000 is 2^52, the value of WINEVENT_KEYWORD_AUDIT_FAILURE, so only 4625
            ' is expected.
            data.Add(keywords, {4625})
            Dim users As EventLogSubscription = Subscription("Security")
            users.users.Add("S-1-5-21-1-2-3-1001")
            data.Add(users, {4624, 4634})
            Dim computers As EventLogSubscription = Subscription("Application", "Security")
            computers.computers.Add("web02")
            data.Add(computers, {1033, 4625})
            Dim audits As EventLogSubscription = Subscription("Security")
            audits.types.Add(8)
            data.Add(audits, {4624, 4634})
            Return data
        End Get
    End Property

    <Theory>
    <MemberData(NameOf(Filters))>
    Public Sub PreviewListsTheEventsTheSubscriptionMatches(ByVal subs As EventLogSubscription, ByVal expected() As Integer)
        Using wizard As LogForwarderWizard = ShowWizard(subs)
            ' The test expects the preview to fill after Show, so it pumps messages until the grid
            ' is enabled and bound, for up to 20 seconds.
            Assert.True(WaitFor(Function() wizard.Preview.Enabled AndAlso wizard.Preview.DataSource IsNot Nothing))

            Dim table As DataTable = CType(wizard.Preview.DataSource, DataTable)
            ' The expected arrays are compared in sequence against the Event ID column, so row
            ' order matters.
            Assert.Equal(expected, table.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("Event ID"))))
            Assert.Equal(expected.Length & " Events", wizard.EventCount.Text)
        End Using
    End Sub

    <Fact>
    Public Sub FinishStoresTheSelections()
        Using wizard As LogForwarderWizard = ShowWizard(New EventLogSubscription)
            wizard.butNext.PerformClick()
            Dim channels As UltraTreeNode = wizard.ChannelTree.Nodes(0)
            channels.Nodes(0).CheckedState = CheckState.Checked
            channels.Nodes(1).CheckedState = CheckState.Checked
            wizard.evtError.Checked = True
            wizard.evtWarning.Checked = True
            wizard.KeywordsTree.Nodes(0).CheckedState = CheckState.Checked
            wizard.EventIDs.Text = "1000-1100, -1002"
            wizard.Users.Text = "S-1-5-18"
            wizard.Computers.Text = "web01, web02"
            ' This must return true so that the text typed into the filter boxes is accepted
            ' before Next.
            Assert.True(wizard.ValidateChildren())
            wizard.butNext.PerformClick()
            wizard.SyslogFacility.Value = 16
            ' The caption reading Finish marks the facility page as the last one, so the next
            ' click completes the wizard.
            Assert.Equal("Finish", wizard.butNext.Text)
            wizard.butNext.PerformClick()

            Assert.Equal(DialogResult.OK, wizard.DialogResult)
            Dim subs As EventLogSubscription = wizard._subs
            Assert.Equal({"Application", "System"}, subs.channels)
            Assert.Equal({1, 2}, subs.types)
            ' The first keyword node stores 0x80000000000000, bit 55, which is
            ' WINEVENT_KEYWORD_EVENTLOG_CLASSIC, as a hex string.
            Assert.Equal({"0x80000000000000"}, subs.keywords)
            ' The ID text is split at commas with the spaces dropped, and the leading minus of an
            ' exclusion is kept.
            Assert.Equal({"1000-1100", "-1002"}, subs.eventIDs)
            Assert.Equal({"S-1-5-18"}, subs.users)
            Assert.Equal({"web01", "web02"}, subs.computers)
            Assert.Equal(16, subs.facility)
        End Using
    End Sub

    <Fact>
    Public Sub DropDownsListTheSourcesAndCategoriesOfTheChosenChannelsFromTheUiThread()
        ' With this static flag set, touching a control from a worker thread throws, so any
        ' off-thread tree update fails the test. The Finally block restores it because the flag is
        ' process-wide.
        Control.CheckForIllegalCrossThreadCalls = True
        Try
            Using wizard As LogForwarderWizard = ShowWizard(Subscription("Application", "Security"))
                wizard.WizTabControl.SelectedTab = wizard.WizTabControl.Tabs(1)
                ' Ticking a channel again reloads both trees; the second time they are on screen.
                For pass As Integer = 1 To 2
                    wizard.ChannelTree.Nodes(0).Nodes(2).CheckedState = CheckState.Unchecked
                    wizard.ChannelTree.Nodes(0).Nodes(2).CheckedState = CheckState.Checked
                    wizard.EventSources.PerformClick()
                    Assert.True(WaitFor(Function() wizard.EventSources.Text = "<All Event Sources>"))
                    wizard.TaskCategory.PerformClick()
                    Assert.True(WaitFor(Function() wizard.TaskCategory.Text = "<All Task Categories>"))
                Next

                ' Sources from both chosen channels are merged under the single root node.
                Assert.Equal({"Application Error", "Application Hang", "Microsoft-Windows-Security-Auditing", "MsiInstaller"},
                             wizard.EventSourcesTree.Nodes(0).Nodes.Cast(Of UltraTreeNode).Select(Function(n) n.Key))
                Assert.Equal({"0", "100", "101", "12544", "12545"},
                             wizard.TaskCategoryTree.Nodes(0).Nodes.Cast(Of UltraTreeNode).Select(Function(n) n.Key))
            End Using
        Finally
            Control.CheckForIllegalCrossThreadCalls = False
        End Try
    End Sub

    <Fact>
    Public Sub NextTakesChannelsWithNoFilterAsEveryEvent()
        Using wizard As LogForwarderWizard = ShowWizard(Subscription("Application"))
            wizard.WizTabControl.SelectedTab = wizard.WizTabControl.Tabs(1)
            ' A Nothing caption means no message box appeared, so channels with no filter count as
            ' selecting every event rather than as an error.
            Dim caption As String = OnModal(Sub() wizard.butNext.PerformClick(), Sub(box) box.Close())

            Assert.Null(caption)
            Assert.Equal(2, wizard.WizTabControl.SelectedTab.Index)
        End Using
    End Sub

    <Fact>
    Public Sub NextRefusesAnInvalidQuery()
        Dim subs As EventLogSubscription = Subscription("Application")
        ' The test expects the apostrophe in the computer name to make the built query invalid, so
        ' Next shows the error box and stays on the first tab.
        subs.computers.Add("web'01")
        Using wizard As LogForwarderWizard = ShowWizard(subs)
            Dim caption As String = OnModal(Sub() wizard.butNext.PerformClick(), Sub(box) box.Close())

            Assert.Equal("Invalid subscription error.", caption)
            Assert.Equal(0, wizard.WizTabControl.SelectedTab.Index)
        End Using
    End Sub
End Class
