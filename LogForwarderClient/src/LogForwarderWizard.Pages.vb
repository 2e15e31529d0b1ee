Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Infragistics.Win.UltraWinTree
Imports Eventing = SolarWinds.Eventing

Partial Class LogForwarderWizard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the folder of the running assembly from its file location. A trailing backslash is
    ''' added when missing, so callers can append a relative path directly.
    ''' </summary>
    Private Function AppDotPath() As String
        Dim ppath As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        If Not ppath.EndsWith("\") Then ppath += "\"
        Return ppath
    End Function

    Private Sub LaunchHelp()
        ' The help file is looked up in a Docs folder next to the assembly, not in the working
        ' directory. ShowHelp then opens it at the topic with the given ID.
        Dim fp As String = System.IO.Path.Combine(AppDotPath(), "Docs\LogForwarder.chm")
        Help.ShowHelp(Me, fp, HelpNavigator.TopicId, "1050")
    End Sub


    Private Sub Users_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Users.Validating
        _subs.users = New List(Of String)
        ' A blank box leaves an empty list, not Nothing, because VB compares Nothing as an empty
        ' string. The list is replaced first, so clearing the box also clears earlier entries.
        If Users.Text.Trim = Nothing Then
            Exit Sub
        End If
        ' Empty pieces are kept, so "a,,b" gives "a", "", "b".
        Dim userList() As String = Split(Users.Text.Trim(), ",")
        Dim u As String
        For Each u In userList
            _subs.users.Add(u.Trim())
        Next
    End Sub

    ''' <summary>
    ''' Follows the same rules as Users_Validating. Entries are matched later by exact,
    ''' case-sensitive list lookup, so "PC1" does not match "pc1". Duplicates are not removed.
    ''' </summary>
    Private Sub Computers_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Computers.Validating
        _subs.computers = New List(Of String)
        If Computers.Text.Trim = Nothing Then
            Exit Sub
        End If
        Dim computer() As String = Split(Computers.Text.Trim(), ",")
        Dim c As String
        For Each c In computer
            _subs.computers.Add(c.Trim())
        Next
    End Sub

    Private Sub Panel3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        ' Only the top edge of the panel's client area gets an etched line, which draws a
        ' separator above whatever sits below it. ClientRectangle is read late-bound from sender.
        ControlPaint.DrawBorder3D(e.Graphics, sender.ClientRectangle, System.Windows.Forms.Border3DStyle.Etched, System.Windows.Forms.Border3DSide.Top)
    End Sub

    Private Sub LogForwarderWizard_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged

    End Sub

    Private Sub Keywords_DroppingDown(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Keywords.DroppingDown
        ' Resized on every drop-down so the list always matches the button's current width.
        KeywordsTree.Width = Keywords.Width
    End Sub

    ''' <summary>
    ''' Clearing first makes a repeat call rebuild the list instead of duplicating it. Each node key
    ''' is a hex string with a 0x prefix, which Convert.ToUInt64(key, 16) accepts. Load restores
    ''' checks by exact text comparison with the saved keywords, so key spelling must stay the same.
    ''' </summary>
    Private Sub LoadKeywords()
        KeywordsTree.Override.NodeStyle = Infragistics.Win.UltraWinTree.NodeStyle.CheckBox
        KeywordsTree.Override.ReserveCheckBoxSpace = Infragistics.Win.DefaultableBoolean.True
        KeywordsTree.Nodes.Clear()
        KeywordsTree.Nodes.Add("0x80000000000000", "Classic")
        KeywordsTree.Nodes.Add("0x20000000000000", "Audit Success")
        KeywordsTree.Nodes.Add("0x10000000000000", "Audit Failure")
        KeywordsTree.Nodes.Add("0x40000000000000", "Correlation Hint")
        KeywordsTree.Nodes.Add("0x8000000000000", "SQM")
        KeywordsTree.Nodes.Add("0x2000000000000", "WDI Context")
        KeywordsTree.Nodes.Add("0x4000000000000", "WDI Diag")
    End Sub

    Private Sub KeywordsTree_AfterCheck(sender As Object, e As Infragistics.Win.UltraWinTree.NodeEventArgs) Handles KeywordsTree.AfterCheck
        ' While this flag is set, check changes do not update the keyword text boxes.
        If mKeywordCheckStateInProc Then Return

        Dim keys As New List(Of String)
        ' Only top-level nodes are read, in tree order. Keys keep the order they were added in
        ' LoadKeywords.
        For Each node As Infragistics.Win.UltraWinTree.UltraTreeNode In KeywordsTree.Nodes
            If node.CheckedState = CheckState.Checked Then
                keys.Add(node.Key)
            End If
        Next
        ' Stores the node keys, not their captions, for example "0x20000000000000,
        ' 0x10000000000000".
        IKeywords.Text = Join(keys.ToArray(), ", ")
        ' The caption box shows names looked up from the keys. IKeywords holds the keys
        ' themselves.
        Keywords.Text = KeywordNameList(keys)
        ' Must run after IKeywords.Text is set, because ValidateKeywords rebuilds _subs.keywords
        ' from that text rather than from the tree.
        ValidateKeywords()
    End Sub

    ''' <summary>
    ''' The page orders butNext_Click follows: a Windows event log subscription goes through its pages
    ''' one by one (0, 1, 2); a log file subscription jumps from the first page to its own (3, 4, 5).
    ''' </summary>
    Private Enum SubsUiType
        LoggingOnly
        ''' <summary>
        ''' SubscriptionType_CheckedChanged chooses this value when the log file option is checked,
        ''' and LoggingOnly otherwise.
        ''' </summary>
        EventForwarding
    End Enum

    ''' <summary>
    ''' A facility's stored number is its index here, so "kernel" is 0 and "local0" is 16.
    ''' Reordering the array changes what saved numbers mean.
    ''' </summary>
    Private Shared ReadOnly SyslogFacilities() As String = {"kernel", "user", "mail", "daemon", "auth", "syslog", "lpr", "news", _
        "uucp", "cron", "authpriv", "ftp", "ntp", "audit", "alert", "clock", _
        "local0", "local1", "local2", "local3", "local4", "local5", "local6", "local7"}

    Private Sub LogForwarderWizard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        PreviewBackgroundWorker = New BackgroundWorker With {.WorkerSupportsCancellation = True}
        EventSourcesBackgroundWorker = New BackgroundWorker With {.WorkerSupportsCancellation = True}
        TaskCategoriesBackgroundWorker = New BackgroundWorker With {.WorkerSupportsCancellation = True}

        ' While set, ChannelTree_AfterCheck returns at once. Without it, each restored check would
        ' overwrite _subs.channels and start a preview while the tree is only half built.
        mCheckStateInProc = True
        ChannelTree.Override.NodeStyle = NodeStyle.CheckBox
        Dim root As UltraTreeNode = ChannelTree.Nodes.Add("Event Logs", "Event Logs")
        For Each channel As String In GetChannels()
            root.Nodes.Add(channel, channel).CheckedState = If(_subs.channels.Contains(channel), CheckState.Checked, CheckState.Unchecked)
        Next
        ' Any child will do, because ValidateParentNodes counts all of that child's siblings. The
        ' root then becomes Checked, Unchecked or Indeterminate from every channel.
        If root.Nodes.Count > 0 Then ValidateParentNodes(root.Nodes(0))
        root.Expand()
        EventSourcesTree.Override.NodeStyle = NodeStyle.CheckBox
        EventSourcesTree.Nodes.Add("All Event Sources", "All Event Sources")
        TaskCategoryTree.Override.NodeStyle = NodeStyle.CheckBox
        TaskCategoryTree.Nodes.Add("All Task Categories", "All Task Categories")
        mCheckStateInProc = False
        If _subs.sources.Count > 0 Then EventSources.Text = Join(_subs.sources.ToArray, ", ")
        If _subs.categories.Count > 0 Then TaskCategory.Text = Join(_subs.categories.ToArray, ", ")
        ' The saved sources and categories are checked again once the trees are loaded.
        bEventSourceChannelChange = True
        bTaskCategoryChannelChange = True
        bReapplyEventSourceSelectionAfterAsync = True
        bReapplyTaskCategorySelectionAfterAsync = True

        ' Reads a copy, since setting each box below runs its CheckedChanged handler, which edits
        ' _subs.types.
        Dim types As New List(Of Integer)(_subs.types)
        ' The numbers are the legacy type values: 1 Error, 2 Warning, 4 Information, 8 Audit
        ' Success and 16 Audit Failure.
        evtError.Checked = types.Contains(1)
        evtWarning.Checked = types.Contains(2)
        evtInformation.Checked = types.Contains(4)
        evtAuditSuccess.Checked = types.Contains(8)
        evtAuditFailure.Checked = types.Contains(16)
        EventIDs.Text = Join(_subs.eventIDs.ToArray, ", ")

        LoadKeywords()
        ' Suppresses KeywordsTree_AfterCheck, so restoring checks does not rebuild _subs.keywords
        ' from a partly restored tree.
        mKeywordCheckStateInProc = True
        For Each node As UltraTreeNode In KeywordsTree.Nodes
            node.CheckedState = If(_subs.keywords.Contains(node.Key), CheckState.Checked, CheckState.Unchecked)
        Next
        mKeywordCheckStateInProc = False
        ' Taken from the saved list rather than from the checks, so a saved key with no matching
        ' node is kept.
        IKeywords.Text = Join(_subs.keywords.ToArray, ", ")
        If _subs.keywords.Count > 0 Then Keywords.Text = KeywordNameList(_subs.keywords)

        Users.Text = Join(_subs.users.ToArray, ", ")
        Computers.Text = Join(_subs.computers.ToArray, ", ")

        Dim facility As Integer = _subs.facility
        For i As Integer = 0 To SyslogFacilities.Length - 1
            ' Each item's data value is its index, and its text is the facility name.
            SyslogFacility.Items.Add(i, SyslogFacilities(i))
        Next
        ' Selects the item whose data value equals the saved number.
        SyslogFacility.Value = facility

        EnableButtons()
        ' A preview only starts when channels were saved, since without them there is nothing to
        ' read.
        If _subs.channels.Count > 0 Then AsyncPreviewUpdate()
    End Sub

    ''' <summary>
    ''' The event log's channels: through the Eventing 6 API on NT 6 and later, as the wizard reads
    ''' events, and the classic event logs before.
    ''' </summary>
    Private Function GetChannels() As List(Of String)
        Dim oVer As OperatingSystem = Environment.OSVersion
        If oVer.Platform >= PlatformID.Win32NT AndAlso oVer.Version.Major >= 6 Then
            Return Eventing.Eventing6.Events.GetChannels()
        End If
        Dim channels As New List(Of String)
        ' Each classic log name serves as a channel name. These names must match the log names
        ' UpdatePreview compares against.
        For Each log As System.Diagnostics.EventLog In System.Diagnostics.EventLog.GetEventLogs()
            channels.Add(log.Log)
        Next
        Return channels
    End Function

    Private Sub ChannelTree_AfterCheck(ByVal sender As Object, ByVal e As NodeEventArgs) Handles ChannelTree.AfterCheck
        ' ApplyStateToChildNodes and ValidateParentNodes change check states, which raises
        ' AfterCheck again. The flag makes those nested calls return, so the work is done once per
        ' user click.
        If mCheckStateInProc Then Exit Sub
        mCheckStateInProc = True
        ApplyStateToChildNodes(e.TreeNode)
        ValidateParentNodes(e.TreeNode)
        mCheckStateInProc = False

        ' Only checked leaf keys are kept. The "Event Logs" root itself is never stored.
        _subs.channels = GetSelectedPaths(ChannelTree, ChannelTree.Nodes(0))
        ' Sources and categories are read again from the new channels when next dropped down.
        bEventSourceChannelChange = True
        bTaskCategoryChannelChange = True
        bReapplyEventSourceSelectionAfterAsync = True
        bReapplyTaskCategorySelectionAfterAsync = True
        AsyncPreviewUpdate()
        EnableButtons()
    End Sub

    ''' <summary>
    ''' The keys of the checked nodes without children below node.
    ''' </summary>
    Private Function GetSelectedPaths(ByVal tree As UltraTree, ByVal node As UltraTreeNode) As List(Of String)
        ' Nodes that have children are never added themselves; only their checked leaves are. For
        ' example, with A checked and B unchecked under the root, the result is ["A"]. An
        ' unchecked or indeterminate leaf adds nothing.
        Dim paths As New List(Of String)
        For Each child As UltraTreeNode In node.Nodes
            If child.Nodes.Count > 0 Then
                paths.AddRange(GetSelectedPaths(tree, child))
            ElseIf child.CheckedState = CheckState.Checked Then
                paths.Add(child.Key)
            End If
        Next
        Return paths
    End Function

    Private Sub ApplyStateToChildNodes(ByVal node As UltraTreeNode)
        ' An Indeterminate node stops the push, because that state only describes mixed children.
        ' Checked or Unchecked is copied down through the whole subtree.
        If node.CheckedState = CheckState.Indeterminate Then Exit Sub
        For Each child As UltraTreeNode In node.Nodes
            child.CheckedState = node.CheckedState
            ApplyStateToChildNodes(child)
        Next
    End Sub

    ''' <summary>
    ''' Each parent above node becomes Checked when all its children are, Unchecked when none is, and
    ''' Indeterminate otherwise.
    ''' </summary>
    Private Sub ValidateParentNodes(ByVal node As UltraTreeNode)
        ' For example, two checked children out of three make the parent Indeterminate. The
        ' recursion then moves up and stops at the root, whose parent is Nothing.
        Dim parent As UltraTreeNode = node.Parent
        If parent Is Nothing Then Exit Sub
        Dim checkedCount As Integer = 0, uncheckedCount As Integer = 0
        For Each child As UltraTreeNode In parent.Nodes
            If child.CheckedState = CheckState.Checked Then checkedCount += 1
            If child.CheckedState = CheckState.Unchecked Then uncheckedCount += 1
        Next
        If checkedCount = parent.Nodes.Count Then
            parent.CheckedState = CheckState.Checked
        ElseIf uncheckedCount = parent.Nodes.Count Then
            parent.CheckedState = CheckState.Unchecked
        Else
            parent.CheckedState = CheckState.Indeterminate
        End If
        ValidateParentNodes(parent)
    End Sub

    Private Function LastPage() As Integer
        ' Index of the tab where Next becomes Finish: 5 for the log file path and 2 otherwise.
        Return If(SubscriptionType = SubsUiType.EventForwarding, 5, 2)
    End Function

    Private Sub EnableButtons()
        Dim page As Integer = WizTabControl.SelectedTab.Index
        ' Back is disabled only on the first tab. Next changes its caption on the last tab; this
        ' method does not change whether Next is enabled.
        butBack.Enabled = page > 0
        butNext.Text = If(page = LastPage(), "Finish", "Next >")
    End Sub

    Private Sub WizTabControl_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles WizTabControl.SelectedTabChanged
        EnableButtons()
    End Sub

    Private Sub SubscriptionType_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EventSubscriptionType.CheckedChanged, LogFileSubscriptionType.CheckedChanged
        ' Both option buttons share this handler, so it runs when one is cleared and again when
        ' the other is set. The result depends only on LogFileSubscriptionType.
        SubscriptionType = If(LogFileSubscriptionType.Checked, SubsUiType.EventForwarding, SubsUiType.LoggingOnly)
    End Sub

    Private Sub butBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBack.Click
        Dim newTab As Integer = WizTabControl.SelectedTab.Index - 1
        ' On the log file path, Back from tab 3 gives 2, which is replaced by 0. This skips tabs 1
        ' and 2, which belong to the event log path.
        If SubscriptionType = SubsUiType.EventForwarding AndAlso newTab = 2 Then newTab = 0
        WizTabControl.SelectedTab = WizTabControl.Tabs(newTab)
    End Sub

    ''' <summary>
    ''' Asks the event log to open the subscription's structured query; on failure err holds the
    ''' Windows error's text.
    ''' </summary>
    Private Function ValidateEventing6Query(ByVal subs As Configuration.EventLogSubscription, ByRef err As String) As Boolean
        ' No channel is passed. The structured query names its own channels, and the ChannelPath
        ' flag is passed with it.
        Dim qh As IntPtr = Eventing.Eventing6.Events.Query(IntPtr.Zero, Nothing, StructuredQueryHelper.GetStructuredQuery(subs), _
            Eventing.Eventing6.QueryFlags.EvtQueryChannelPath Or Eventing.Eventing6.QueryFlags.EvtQueryForwardDirection)
        If qh = IntPtr.Zero Then
            ' The error code is read right after the failed call, before any other call can
            ' replace the last Win32 error.
            err = New Win32Exception(Marshal.GetLastWin32Error()).Message
            Return False
        End If
        ' Only success matters, so the handle is wrapped and disposed at once to close the query.
        Dim queryHandle As New Eventing.Eventing6.SafeEventHandle(qh)
        queryHandle.Dispose()
        Return True
    End Function

    Private Sub LogForwarderWizard_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 opens the help topic chosen in LaunchHelp.
            Me.LaunchHelp()
        End If
    End Sub

End Class
