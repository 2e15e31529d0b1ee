Imports System.Xml
Imports System.ComponentModel
Imports System.Threading
Imports System.Runtime.InteropServices

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinGrid
Imports Configuration  'my Configuration Library Project
Imports SolarWinds.Eventing.Eventing6
Imports Eventing = SolarWinds.Eventing

Partial Public Class LogForwarderWizard
    Inherits System.Windows.Forms.Form

    Private WithEvents PreviewBackgroundWorker As BackgroundWorker
    Private WithEvents EventSourcesBackgroundWorker As BackgroundWorker
    Private WithEvents TaskCategoriesBackgroundWorker As BackgroundWorker

    Private Sub butNext_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles butNext.Click

        Dim newTab As Integer

        ' Nothing advances or finishes unless control validation succeeds.
        If Me.Validate Then
            ' The "Finish" caption marks the last page.
            If Me.butNext.Text = "Finish" Then
                Me.Cursor = Cursors.AppStarting
                ' Before the dialog result is set, all three workers are cancelled, and the
                ' message loop is pumped while each cancel is pending.
                If EventSourcesBackgroundWorker.IsBusy Then
                    EventSourcesBackgroundWorker.CancelAsync()
                    Do While EventSourcesBackgroundWorker.CancellationPending
                        Application.DoEvents()
                    Loop
                End If

                If TaskCategoriesBackgroundWorker.IsBusy Then
                    TaskCategoriesBackgroundWorker.CancelAsync()
                    Do While TaskCategoriesBackgroundWorker.CancellationPending
                        Application.DoEvents()
                    Loop
                End If

                If PreviewBackgroundWorker.IsBusy Then
                    PreviewBackgroundWorker.CancelAsync()
                    Do While PreviewBackgroundWorker.CancellationPending
                        Application.DoEvents()
                    Loop
                End If
                Me.Cursor = Cursors.Default

                ' When every listed source is selected, the list is cleared, so a selection of all
                ' sources is stored as an empty list rather than a full one. Node 0 is the root,
                ' and its children are the listed sources.
                If _subs.sources.Count = EventSourcesTree.Nodes(0).Nodes.Count Then _subs.sources.Clear()
                ' Task categories follow the same rule: a selection of every listed category is
                ' stored as an empty list.
                If _subs.categories.Count = TaskCategoryTree.Nodes(0).Nodes.Count Then _subs.categories.Clear()
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else

                newTab = Me.WizTabControl.SelectedTab.Index
                ' LoggingOnly moves forward one tab. EventForwarding jumps from tab 0 straight to
                ' tab 3, and moves one tab from anywhere else.
                Select Case Me.SubscriptionType
                    Case SubsUiType.LoggingOnly
                        newTab += 1
                    Case SubsUiType.EventForwarding
                        If newTab = 0 Then
                            newTab += 3 'skip event source and task category tabs
                        Else
                            newTab += 1
                        End If
                End Select

                Dim oVer As OperatingSystem = Environment.OSVersion
                ' The Eventing 6 query API exists only on NT version 6 and later. Earlier systems
                ' skip the subscription check here.
                If oVer.Platform >= PlatformID.Win32NT AndAlso oVer.Version.Major >= 6 Then
                    Dim Err As String = String.Empty
                    If Not ValidateEventing6Query(_subs, Err) Then
                        ' An invalid query keeps the current tab selected, and the error is shown.
                        newTab = Me.WizTabControl.SelectedTab.Index
                        MsgBox(Err, MsgBoxStyle.Critical, "Invalid subscription error.")
                    End If
                End If

                Me.WizTabControl.SelectedTab = Me.WizTabControl.Tabs(newTab)
            End If
        End If
    End Sub

    Private Function EnumEventSource(ByVal Channel As String) As List(Of String)

        Dim oVer As OperatingSystem = Environment.OSVersion
        Dim ret As New List(Of String)
        ' NT version 6 and later read the channel through the Eventing 6 query API. Older systems
        ' fall back to the classic EventLog classes below.
        If oVer.Platform >= PlatformID.Win32NT AndAlso oVer.Version.Major >= 6 Then
            ' The filter "*" matches every event in the channel.
            Dim Filter As String = "*"
            Dim qh As IntPtr = Eventing.Eventing6.Events.Query(IntPtr.Zero, Channel, Filter, _
                              QueryFlags.EvtQueryChannelPath Or QueryFlags.EvtQueryForwardDirection)
            If qh = IntPtr.Zero Then
                Dim lastError As New Win32Exception(Marshal.GetLastWin32Error)
                MsgBox(String.Format("Query failed with error {0}, {1}.", Marshal.GetLastWin32Error.ToString(), lastError.Message))
                Return ret
            Else
                Dim eventQueryHandle As New SafeEventHandle(qh)

                Dim eventHandles(0) As IntPtr
                Dim iHandles As Integer = 0
                ' Each call asks for one event with a 5000 ms timeout. The loop ends when Next
                ' returns False, either at the end of the results or on an error, which is checked
                ' after the loop.
                Do While Eventing.Eventing6.Events.Next(eventQueryHandle.Handle, 1, eventHandles, 5000, 0, iHandles)
                    For Each handle As IntPtr In eventHandles
                        Dim seh As New SafeEventHandle(handle)
                        Dim itemStr As String = FormatEventSourceAsText(seh)
                        seh.Dispose()
                        ' Contains makes the deduplication a linear search per event, so large
                        ' logs cost quadratic time here.
                        If Not ret.Contains(itemStr) Then ret.Add(itemStr)
                    Next
                Loop

                ' ERROR_NO_MORE_ITEMS is the normal end of the enumeration. Only other errors are
                ' reported.
                If Marshal.GetLastWin32Error <> ERROR_NO_MORE_ITEMS And Marshal.GetLastWin32Error() <> ERROR_SUCCESS Then
                    Dim lastError As New Win32Exception(Marshal.GetLastWin32Error)
                    MsgBox(String.Format("Failed to read next event. Error: {0}, {1}.", Marshal.GetLastWin32Error.ToString(), lastError.Message))
                End If
                ' Closed only now, since closing sets the last error read above.
                eventQueryHandle.Dispose()
            End If
        Else
            ' The log is matched by its exact name. An unknown channel returns an empty list.
            Dim eventLogs() As System.Diagnostics.EventLog = System.Diagnostics.EventLog.GetEventLogs()
            For Each log As System.Diagnostics.EventLog In eventLogs
                If log.Log = Channel Then
                    For Each evt As System.Diagnostics.EventLogEntry In log.Entries
                        If Not ret.Contains(evt.Source) Then ret.Add(evt.Source)
                    Next
                End If
            Next
        End If

        Return ret
    End Function

    Private Function EnumTaskCategory(ByVal Channel As String) As List(Of String)

        Dim oVer As OperatingSystem = Environment.OSVersion
        Dim ret As New List(Of String)
        ' NT version 6 and later read the channel through the Eventing 6 query API. Older systems
        ' fall back to the classic EventLog classes below.
        If oVer.Platform >= PlatformID.Win32NT AndAlso oVer.Version.Major >= 6 Then
            Dim Filter As String = "*"
            Dim qh As IntPtr = Eventing.Eventing6.Events.Query(IntPtr.Zero, Channel, Filter, _
                              QueryFlags.EvtQueryChannelPath Or QueryFlags.EvtQueryForwardDirection)
            If qh = IntPtr.Zero Then
                Dim lastError As New Win32Exception(Marshal.GetLastWin32Error)
                MsgBox(String.Format("Query failed with error {0}, {1}.", Marshal.GetLastWin32Error.ToString(), lastError.Message))
                Return ret
            Else
                Dim eventQueryHandle As New SafeEventHandle(qh)

                Dim eventHandles(0) As IntPtr
                Dim iHandles As Integer = 0
                Dim xmlDoc As New XmlDocument()
                ' With no resolver, loading the rendered event XML never fetches external DTDs or
                ' entities.
                xmlDoc.XmlResolver = Nothing

                ' Each call asks for one event with a 5000 ms timeout. The loop ends when Next
                ' returns False, which is checked after the loop.
                Do While Eventing.Eventing6.Events.Next(eventQueryHandle.Handle, 1, eventHandles, 5000, 0, iHandles)
                    For Each handle As IntPtr In eventHandles
                        Dim seh As New SafeEventHandle(handle)
                        ' An event that fails to render or parse is skipped, so one bad record
                        ' does not stop the enumeration.
                        Try
                            Dim xml As String = RenderEventToXml(seh, RenderFlags.EvtRenderEventXml)
                            xmlDoc.LoadXml(xml)
                            ' Only the first Task element is read. An event without one adds
                            ' nothing.
                            Dim s As String = GetXMLData(xmlDoc, "Task")
                            If Not s Is Nothing Then
                                If Not ret.Contains(s) Then ret.Add(s)
                            End If
                        Catch ex As Exception
                        End Try
                        seh.Dispose()
                    Next
                Loop

                ' ERROR_NO_MORE_ITEMS is the normal end of the enumeration. Only other errors are
                ' reported.
                If Marshal.GetLastWin32Error <> ERROR_NO_MORE_ITEMS And Marshal.GetLastWin32Error() <> ERROR_SUCCESS Then
                    Dim lastError As New Win32Exception(Marshal.GetLastWin32Error)
                    MsgBox(String.Format("Failed to read next event. Error: {0}, {1}.", Marshal.GetLastWin32Error.ToString(), lastError.Message))
                End If
                ' Closed only now, since closing sets the last error read above.
                eventQueryHandle.Dispose()
            End If
        Else
            ' The log is matched by its exact name. An unknown channel returns an empty list.
            Dim eventLogs() As System.Diagnostics.EventLog = System.Diagnostics.EventLog.GetEventLogs()
            For Each log As System.Diagnostics.EventLog In eventLogs
                If log.Log = Channel Then
                    For Each evt As System.Diagnostics.EventLogEntry In log.Entries
                        If Not ret.Contains(evt.Category) Then ret.Add(evt.Category)
                    Next
                End If
            Next
        End If

        Return ret
    End Function

    ''' <summary>
    ''' Returns the inner text of the first element named tag, or the named attribute of that
    ''' element when one is given. Returns Nothing when there is no such element or attribute.
    ''' </summary>
    Private Function GetXMLData(ByRef xmlDoc As XmlDocument, ByVal tag As String, Optional ByVal attribute As String = Nothing) As String

        Dim Nodes As XmlNodeList
        Nodes = xmlDoc.GetElementsByTagName(tag)
        If Nodes.Count > 0 Then
            If Not attribute Is Nothing Then
                If Not Nodes(0).Attributes(attribute) Is Nothing Then
                    Return Nodes(0).Attributes(attribute).InnerText
                Else
                    Return Nothing
                End If
            Else
                If Not Nodes(0) Is Nothing Then
                    Return Nodes(0).InnerText
                Else
                    Return Nothing
                End If
            End If
        Else
            Return Nothing
        End If

    End Function

    Private Sub EventSourcesTree_AfterCheck(ByVal sender As Object, ByVal e As NodeEventArgs) Handles EventSourcesTree.AfterCheck

        ' One flag guards both trees. Changes to child and parent check states would otherwise
        ' raise AfterCheck again for each node touched.
        If mCheckStateInProc Then Exit Sub
        ' Prevent reentrant call from validating the parent node
        ' my ValidateParentNodes method.
        mCheckStateInProc = True

        Dim oneNode As UltraTreeNode = e.TreeNode

        ApplyStateToChildNodes(oneNode)
        ValidateParentNodes(oneNode)

        ' Turn off flag to avoid reentrant call.
        mCheckStateInProc = False

        Dim rootNode As UltraTreeNode = EventSourcesTree.Nodes(0)
        Dim sels As List(Of String) = GetSelectedPaths(Me.EventSourcesTree, rootNode)

        ' The selections are shown comma-separated, for example "Application, Security".
        Me.EventSources.Text = Join(sels.ToArray, ", ")

        Me._subs.sources.Clear()
        ' The list stays empty when nothing is selected or when the first path is blank.
        If sels.Count <> 0 AndAlso sels(0).Trim <> Nothing Then Me._subs.sources.AddRange(sels)

        EnableButtons()

    End Sub

    Private Sub EventSources_ClosedUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles EventSources.ClosedUp
    End Sub

    Private Sub TaskCategory_ClosedUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles TaskCategory.ClosedUp
    End Sub

    Private Sub AsyncPreviewUpdate()

        'sanity checks
        If Me.PreviewBackgroundWorker Is Nothing Then Exit Sub

        Try
            'interrupt busy thread
            If Me.PreviewBackgroundWorker.IsBusy Then
                Me.PreviewBackgroundWorker.CancelAsync()
                Do While Me.PreviewBackgroundWorker.CancellationPending
                    Application.DoEvents()
                Loop
            End If

            Me.EventCount.Text = "Generating Preview..."
            ' Refresh repaints the label immediately, before the worker starts.
            Me.EventCount.Refresh()
            Me.Swizzle.Visible = True

            Me.Preview.Text = "Loading..."
            Me.Preview.Enabled = False

            ' RunWorkerAsync throws if the worker is still busy, so the worker is started only
            ' when idle.
            If Not Me.PreviewBackgroundWorker.IsBusy Then
                Me.PreviewBackgroundWorker.RunWorkerAsync()
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

#Region "Event Sources"

    Private Sub EventSources_DroppingDown(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles EventSources.DroppingDown

        'the call to EnumEventSource is expensive, so user experience is affected
        'as the funciton is called multiple times, by adding/removing, expanding/colapsing, and showing the tree.
        'the fix is to make the call asynchronously, so the windows message loop handles other events
        'and also to only call the function if the actual string of channel(s) has changed

        Me.EventSourcesTree.Width = Me.EventSources.Width

        ' Enumeration is expensive, so the sources are reloaded only when the channel flag is set.
        If Me.bEventSourceChannelChange Then
            AsyncLoadEventSources()
        End If

    End Sub

    Private Sub AsyncLoadEventSources()

        'sanity checks
        If Me.EventSourcesBackgroundWorker Is Nothing Then Exit Sub

        Try
            'interrupt busy thread
            If Me.EventSourcesBackgroundWorker.IsBusy Then
                Me.EventSourcesBackgroundWorker.CancelAsync()
                Do While Me.EventSourcesBackgroundWorker.CancellationPending
                    Application.DoEvents()
                Loop
            End If

            'reset controls
            Me.EventSources.Text = "Enumerating Event Sources..."
            ' Refresh repaints the button text immediately, before the worker starts.
            Me.EventSources.Refresh()

            'run background worker to load event sources
            If Not Me.EventSourcesBackgroundWorker.IsBusy Then
                ' RunWorkerAsync throws if the worker is still busy, so the worker is started only
                ' when idle.
                Me.EventSourcesBackgroundWorker.RunWorkerAsync()
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub LoadEventSources(ByVal worker As BackgroundWorker, ByVal e As DoWorkEventArgs)

        ' This runs on the worker thread, so the trees are read and changed through Invoke, on the
        ' thread that owns them.
        Dim SelChanNodes As UltraTreeNode = Me.Invoke(New Func(Of UltraTreeNode)(Function() Me.EventSourcesTree.Nodes(0)))
        ' The old children are removed first, so sources from deselected channels do not linger.
        Me.Invoke(New MethodInvoker(Sub() SelChanNodes.Nodes.Clear()))

        Dim sourceItems As List(Of String) = Nothing
        Dim sources As New List(Of String)
        Dim selChans As List(Of String) = Me.Invoke(New Func(Of List(Of String))(Function() GetSelectedPaths(Me.ChannelTree, Me.ChannelTree.Nodes(0))))

        If selChans.Count > 0 Then
            For Each s As String In selChans
                'allow the underlying worker thread to be cancelled
                If worker.CancellationPending Then
                    e.Cancel = True
                    Exit Sub  'cancellation will dispose thread
                End If
                sourceItems = EnumEventSource(s.Trim)
                sources.AddRange(sourceItems)
            Next
            ' Sorting puts the tree in alphabetical order, with Nothing entries first.
            sources.Sort(AddressOf CompareTextAlpha)
            For Each v As String In sources
                'allow the underlying worker thread to be cancelled
                If worker.CancellationPending Then
                    e.Cancel = True
                    Exit Sub  'cancellation will dispose thread
                End If
                ' The node key is the text itself, so a source found in two channels appears once.
                Me.Invoke(New MethodInvoker(Sub()
                                                If Not SelChanNodes.Nodes.Exists(v) Then
                                                    SelChanNodes.Nodes.Add(v, v)
                                                End If
                                            End Sub))
            Next
        End If

    End Sub

    ''' <summary>
    ''' Nothing sorts before any string. Two non-Nothing strings use String.CompareTo, which is
    ''' culture-sensitive.
    ''' </summary>
    Private Shared Function CompareTextAlpha(ByVal x As String, ByVal y As String) As Integer

        If x Is Nothing Then
            If y Is Nothing Then
                ' If x is Nothing and y is Nothing, they're
                ' equal. 
                Return 0
            Else
                ' If x is Nothing and y is not Nothing, y
                ' is greater. 
                Return -1
            End If
        Else
            ' If x is not Nothing...
            '
            If y Is Nothing Then
                ' ...and y is Nothing, x is greater.
                Return 1
            Else
                ' ...and y is not Nothing, compare the 
                ' two strings.
                Return x.CompareTo(y)
            End If
        End If

    End Function

#End Region

#Region "Task Categories"

    Private Sub TaskCategory_DroppingDown(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TaskCategory.DroppingDown

        'the call to EnumTaskCateogry is expensive, so user experience is affected
        'as the funciton is called multiple times, by adding/removing, expanding/colapsing, and showing the tree.
        'the fix is to make the call asynchronously, so the windows message loop handles other events
        'and also to only call the function if the actual string of channel(s) has changed

        Me.TaskCategoryTree.Width = Me.TaskCategory.Width

        ' Enumeration is expensive, so the categories are reloaded only when the channel flag is
        ' set.
        If Me.bTaskCategoryChannelChange Then
            AsyncLoadTaskCategories()
        End If

    End Sub

    Private Sub AsyncLoadTaskCategories()

        'sanity checks
        If Me.TaskCategoriesBackgroundWorker Is Nothing Then Exit Sub

        Try
            'interrupt busy thread
            If Me.TaskCategoriesBackgroundWorker.IsBusy Then
                Me.TaskCategoriesBackgroundWorker.CancelAsync()
                Do While Me.TaskCategoriesBackgroundWorker.CancellationPending
                    Application.DoEvents()
                Loop
            End If

            'reset controls
            Me.TaskCategory.Text = "Enumerating Task Categories..."
            Me.TaskCategory.Refresh()

            'run background worker to load task categories
            If Not Me.TaskCategoriesBackgroundWorker.IsBusy Then
                ' RunWorkerAsync throws if the worker is still busy, so the worker is started only
                ' when idle.
                Me.TaskCategoriesBackgroundWorker.RunWorkerAsync()
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub LoadTaskCategories(ByVal worker As BackgroundWorker, ByVal e As DoWorkEventArgs)

        ' As for the sources, the trees are read and changed through Invoke.
        Dim SelChanNodes As UltraTreeNode = Me.Invoke(New Func(Of UltraTreeNode)(Function() Me.TaskCategoryTree.Nodes(0)))
        ' The old children are removed first, so categories from deselected channels do not
        ' linger.
        Me.Invoke(New MethodInvoker(Sub() SelChanNodes.Nodes.Clear()))

        Dim catItems As List(Of String) = Nothing
        Dim cats As New List(Of String)
        Dim selChans As List(Of String) = Me.Invoke(New Func(Of List(Of String))(Function() GetSelectedPaths(Me.ChannelTree, Me.ChannelTree.Nodes(0))))

        If selChans.Count > 0 Then
            For Each s As String In selChans

                'allow the underlying worker thread to be cancelled
                If worker.CancellationPending Then
                    e.Cancel = True
                    Exit Sub  'cancellation will dispose thread
                End If

                catItems = EnumTaskCategory(s.Trim)
                cats.AddRange(catItems)

            Next
            cats.Sort(AddressOf CompareTextAlpha)
            For Each v As String In cats

                'allow the underlying worker thread to be cancelled
                If worker.CancellationPending Then
                    e.Cancel = True
                    Exit Sub  'cancellation will dispose thread
                End If

                ' The node key is the text itself, so a category found in two channels appears
                ' once.
                Me.Invoke(New MethodInvoker(Sub()
                                                If Not SelChanNodes.Nodes.Exists(v) Then
                                                    SelChanNodes.Nodes.Add(v, v)
                                                End If
                                            End Sub))

            Next
        End If

    End Sub

#End Region

    Private Sub TaskCategoryTree_AfterCheck(ByVal sender As Object, ByVal e As NodeEventArgs) Handles TaskCategoryTree.AfterCheck

        ' One flag guards both trees. Changes to child and parent check states would otherwise
        ' raise AfterCheck again for each node touched.
        If mCheckStateInProc Then Exit Sub
        ' Prevent reentrant call from validating the parent node
        ' my ValidateParentNodes method.
        mCheckStateInProc = True

        Dim oneNode As UltraTreeNode = e.TreeNode

        ApplyStateToChildNodes(oneNode)
        ValidateParentNodes(oneNode)

        ' Turn off flag to avoid reentrant call.
        mCheckStateInProc = False

        Dim rootNode As UltraTreeNode = TaskCategoryTree.Nodes(0)
        Dim sels As List(Of String) = GetSelectedPaths(Me.TaskCategoryTree, rootNode)

        Me.TaskCategory.Text = Join(sels.ToArray, ", ")

        Me._subs.categories.Clear()
        ' The list stays empty when nothing is selected or when the first path is blank.
        If sels.Count <> 0 AndAlso sels(0).Trim <> Nothing Then Me._subs.categories.AddRange(sels)

        EnableButtons()

    End Sub

#Region "Async Preview Refresher"

    Private Sub PreviewBackgroundWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles PreviewBackgroundWorker.DoWork

        'sender is the control that started this thread.

        Dim worker As BackgroundWorker = CType(sender, BackgroundWorker)
        ' The returned value travels in e.Result and is read as a DataTable in RunWorkerCompleted.
        e.Result = UpdatePreview(worker, e)

    End Sub

    Private Sub PreviewBackgroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles PreviewBackgroundWorker.RunWorkerCompleted

        Dim DT As DataTable

        ' A cancelled preview leaves the grid empty and the count at zero.
        If e.Cancelled Then
            Me.Preview.DataSource = Nothing
            Me.EventCount.Text = "0 Events"
        ElseIf Not e.Cancelled Then
            Try
                Me.Preview.DataSource = e.Result
                DT = CType(e.Result, DataTable)
                ' Columns 0 to 7 are autosized and then widened by 5 pixels of padding. Column 8
                ' is fixed at 600.
                For i As Integer = 0 To 7
                    Me.Preview.DisplayLayout.Bands(0).Columns(i).PerformAutoResize()
                    Me.Preview.DisplayLayout.Bands(0).Columns(i).Width += 5
                Next i

                Me.Preview.DisplayLayout.Bands(0).Columns(8).Width = 600
                Me.Preview.DisplayLayout.Bands(0).Columns(0).SortIndicator = SortIndicator.None
                ' Column 1 shows a descending sort indicator, and column 0 shows none.
                Me.Preview.DisplayLayout.Bands(0).Columns(1).SortIndicator = SortIndicator.Descending

                Me.EventCount.Text = DT.Rows.Count.ToString & " Events"
                Dim ChanNode As UltraTreeNode = Me.ChannelTree.Nodes(0)
                Dim Chan As List(Of String) = GetSelectedPaths(Me.ChannelTree, ChanNode)
                ' The grid caption lists the selected channels.
                Me.Preview.Text = Join(Chan.ToArray, ", ")

                Me.Preview.Enabled = True
                Me.Swizzle.Visible = False
            Catch ex As Exception
                ' On any error the grid is still re-enabled and the busy image hidden, and the
                ' count shows the error, the preview's own where it failed.
                Me.Preview.Enabled = True
                Me.Swizzle.Visible = False
                Me.Preview.Text = Nothing
                Me.EventCount.Text = If(e.Error, ex).Message
            End Try
        End If

    End Sub

#End Region

End Class
