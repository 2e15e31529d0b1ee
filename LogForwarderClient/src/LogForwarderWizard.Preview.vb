Imports Infragistics.Win.UltraWinTree
Imports System.Xml
Imports System.Runtime.InteropServices
Imports Eventing = SolarWinds.Eventing
Imports SolarWinds.Eventing.Eventing6

Partial Public Class LogForwarderWizard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Updates the Preview tab based on the current subscription settings
    ''' </summary>
    ''' <param name="worker">A BackgroundWorker instance on which this method is executing</param>
    ''' <param name="e">The DoWorkEventArgs for the BackgroundWorker</param>
    ''' <returns>A datatable containing the preview data</returns>
    ''' <remarks></remarks>
    Private Function UpdatePreview(ByVal worker As System.ComponentModel.BackgroundWorker, ByVal e As System.ComponentModel.DoWorkEventArgs) As DataTable
        Dim currentOS As OperatingSystem = Environment.OSVersion
        Dim dt As New DataTable("Events")
        Dim col As DataColumn

        col = New DataColumn("Type", GetType(String))
        dt.Columns.Add(col)
        col = New DataColumn("Date and Time", GetType(Date))
        dt.Columns.Add(col)
        col = New DataColumn("Source", GetType(String))
        dt.Columns.Add(col)
        col = New DataColumn("Task Category", GetType(String))
        dt.Columns.Add(col)
        col = New DataColumn("Event ID", GetType(Long))
        dt.Columns.Add(col)
        col = New DataColumn("User", GetType(String))
        dt.Columns.Add(col)
        col = New DataColumn("Computer", GetType(String))
        dt.Columns.Add(col)
        col = New DataColumn("Keywords", GetType(String))
        dt.Columns.Add(col)
        col = New DataColumn("Message", GetType(String))
        dt.Columns.Add(col)

        ' Major version 6 is the first NT release with the newer event log API. Older systems are
        ' read through System.Diagnostics.EventLog.
        If currentOS.Platform >= PlatformID.Win32NT AndAlso currentOS.Version.Major >= 6 Then
            'Vista or greater (non-legacy)
            Dim channels As List(Of String), selected As UltraTreeNode
            selected = ChannelTree.Nodes(0)

            channels = GetSelectedPaths(ChannelTree, selected)
            Dim row As DataRow
            Dim curChannel As String
            Dim query As String, queryOptions As QueryFlags
            query = "*"
            ' Records are read oldest to newest, treating each path as a channel name.
            queryOptions = Eventing.Eventing6.QueryFlags.EvtQueryForwardDirection Or Eventing.Eventing6.QueryFlags.EvtQueryChannelPath

            Dim doc As New XmlDocument()

            ' This rebuilds the include and exclude ID lists from the current filter before any
            ' record is filtered.
            UpdateEventIDFilter()

            ' Extract information from each event log record.
            For Each curChannel In channels
                ' Zero means the query failed. The error is shown and this channel is skipped,
                ' while the remaining channels are still read.
                Dim rh As IntPtr = Eventing.Eventing6.Events.Query(IntPtr.Zero, curChannel, query, queryOptions)
                If rh = IntPtr.Zero Then
                    ' If the query failed output the last error and return.
                    Dim oneEx As New System.ComponentModel.Win32Exception(Marshal.GetLastWin32Error())
                    MsgBox(String.Format("Query failed with error {0}, {1}.", Marshal.GetLastWin32Error().ToString(), oneEx.Message))
                    Continue For
                End If

                Dim renderHandle As New SafeEventHandle(rh)
                ' The array has a single slot, matching the request for one event per call.
                Dim eventHandles As IntPtr() = New IntPtr(0) {}
                Dim returned As Integer = 0

                ' Process each event log record.
                While Eventing.Eventing6.Events.Next(renderHandle.Handle, 1, eventHandles, 5000, 0, returned)
                    ' Cancellation is checked for each record. Returning Nothing with e.Cancel set
                    ' means no partial table is handed back.
                    For Each h As IntPtr In eventHandles
                        ' If the thread was canceled for some reason then return.
                        If worker.CancellationPending Then
                            e.Cancel = True
                            Return Nothing
                        End If

                        ' Get a SafeEventHandle object from this event log record 
                        Dim eventHandle As New SafeEventHandle(h)
                        ' Any failure while rendering, parsing, converting or filtering this
                        ' record drops only this record. The loop then continues with the next
                        ' one.
                        Try
                            ' Render the event as XML.
                            doc.LoadXml(RenderEventToXml(eventHandle, Eventing.Eventing6.RenderFlags.EvtRenderEventXml))

                            Dim description As String, time As String, source As String, category As String,
                                user As String, computer As String, eventName As String, keywords As String,
                                eventType As String

                            ' Level arrives as text and is converted to Integer where it is passed
                            ' on. A value that is not numeric throws, and the Catch around this
                            ' record drops it.
                            eventType = GetXMLData(doc, "Level", Nothing)
                            time = CDate(GetXMLData(doc, "TimeCreated", "SystemTime"))
                            source = FormatEventSourceAsText(eventHandle)
                            category = GetXMLData(doc, "Task", Nothing)
                            eventName = GetXMLData(doc, "EventID", Nothing)
                            user = GetXMLData(doc, "Security", "UserID")
                            keywords = GetXMLData(doc, "Keywords", Nothing)

                            ' The user filter sees the account name when the SID translates, and
                            ' the raw SID string otherwise.
                            If user IsNot Nothing Then
                                ' Translation fails for a SID with no resolvable account. The SID
                                ' text is then kept as the user.
                                Try
                                    Dim sid As New Security.Principal.SecurityIdentifier(user)
                                    user = sid.Translate(GetType(Security.Principal.NTAccount)).ToString()
                                Catch ex As Exception
                                    user = user
                                End Try
                            End If

                            computer = GetXMLData(doc, "Computer", Nothing) 'bug fix PTS: 18905 27-Mar-2008

                            Try
                                description = FormatEventAsText(eventHandle)
                            Catch ex As Exception
                                ' This fallback text is used when no formatted message can be
                                ' produced. It ends with the first Data value, or N/A, followed by
                                ' the error text.
                                description = "The description for Event ID " & eventName & " from source " & source & " cannot be found. Either the component that raises this event is not installed on your local computer or the installation is corrupted. You can install or repair the component on the local computer."
                                description &= "If the event originated on another computer, the display information had to be saved with the event."
                                description &= "The following information was included with the event: "
                                Dim d As String = GetXMLData(doc, "Data", Nothing)
                                If d Is Nothing Then
                                    d = "N/A"
                                End If
                                description &= d
                                description &= ex.Message
                            End Try

                            Dim eventID As Int64 = Convert.ToInt64(eventName)
                            ' Masking keeps only the low 16 bits, so the UInt16 conversion cannot
                            ' overflow. For example, 0x40001004 becomes 0x1004, which is 4100.
                            Dim eventNum As UInt16 = Convert.ToUInt16(eventID And 65535)

                            ' The type is passed in legacy numbering so the values the type check
                            ' boxes store (1, 2, 4, 8, 16) apply to both paths.
                            If FilterEvent6(MapV6EventTypeToV5(eventType, keywords), source, category, eventNum, user, computer, keywords) Then
                                row = dt.NewRow
                                ' The display type also looks at keywords, so audit events show as
                                ' Audit Success or Audit Failure whatever their level.
                                row(0) = LookupE6EventType(eventType, keywords)
                                row(1) = CDate(time)
                                row(2) = source
                                row(3) = category
                                row(4) = eventNum
                                row(5) = user
                                row(6) = computer
                                row(7) = LookupKeywords(keywords)
                                row(8) = TrimMessage(description)
                                dt.Rows.Add(row)
                            End If

                        Catch ex As Exception
                            'Bug PTS: 18792 12-Mar-2008
                            'do nothing, don't add the problematic event
                            'and go on with the next entry
                        End Try
                        eventHandle.Dispose()
                    Next h
                End While

                ' Read last error
                If ERROR_NO_MORE_ITEMS <> Marshal.GetLastWin32Error() _
                    And ERROR_SUCCESS <> Marshal.GetLastWin32Error() Then
                    ' If the EvtNext call failed, output the last error.
                    Dim oneEx As New System.ComponentModel.Win32Exception(Marshal.GetLastWin32Error())
                    ' The read loop ends when no more events come back. End of results and success
                    ' are normal; any other error is reported, and the next channel is still read.
                    MsgBox(String.Format("Failed to read next event. Error: {0}, {1}.", Marshal.GetLastWin32Error().ToString(), oneEx.Message))
                End If
                ' Closed only now, since closing sets the last error read above.
                renderHandle.Dispose()
            Next curChannel
        Else
            'Legacy
            Dim channels As List(Of String), selected As UltraTreeNode
            selected = ChannelTree.Nodes(0)
            channels = GetSelectedPaths(ChannelTree, selected)

            UpdateEventIDFilter()
            ' With no channel selected, the table is returned with its columns but no rows.
            If channels.Count > 0 Then
                Dim logs() As System.Diagnostics.EventLog = System.Diagnostics.EventLog.GetEventLogs()
                Dim row As DataRow

                For Each channelName As String In channels
                    For Each log As System.Diagnostics.EventLog In logs
                        ' Log names must match exactly once the selected channel name is trimmed.
                        If log.Log = channelName.Trim Then
                            For Each entry As System.Diagnostics.EventLogEntry In log.Entries
                                ' If the thread was canceled for some reason then return.
                                If worker.CancellationPending Then
                                    e.Cancel = True
                                    Return Nothing
                                End If
                                If FilterEvent5(entry) Then
                                    Dim id As Int64 = entry.InstanceId
                                    ' InstanceId carries qualifier bits above the event number.
                                    ' Masking strips them, so 1073745924 (0x40001004) is shown as
                                    ' 4100.
                                    Dim eventNum As UInt16 = Convert.ToUInt16(id And 65535)
                                    row = dt.NewRow
                                    ' EntryType values 1, 2, 4, 8 and 16 are Error, Warning,
                                    ' Information, Success Audit and Failure Audit.
                                    row(0) = LookupE5EventType(entry.EntryType) 'Bug Fix PTS:18056 22-Feb-2008
                                    row(1) = entry.TimeGenerated
                                    row(2) = entry.Source
                                    row(3) = entry.Category
                                    row(4) = eventNum
                                    row(5) = entry.UserName
                                    row(6) = entry.MachineName
                                    row(7) = "" 'no such info in legacy
                                    row(8) = TrimMessage(entry.Message)
                                    dt.Rows.Add(row)
                                End If
                            Next
                        End If
                    Next
                Next
            End If
        End If

        Return dt
    End Function

    ''' <summary>
    '''  Returns a comma separated list of keywords as strings given the input integer as a hex string
    ''' </summary>
    ''' <param name="evtKeywords">Keywords for the event as a hex value</param>
    ''' <returns>the keywords as a displayable string</returns>
    ''' <remarks></remarks>
    Private Function LookupKeywords(ByVal evtKeywords As String) As String
        Dim eventKeywordsString As List(Of String) = New List(Of String)
        Dim tempKey As UInt64
        Try
            ' Unparseable text becomes all bits set, so every known label is listed. Labels follow
            ' the order of the checks below, for example "Classic, Audit Failure".
            tempKey = Convert.ToUInt64(evtKeywords, 16)
        Catch ex As Exception
            tempKey = UInt64.MaxValue
        End Try


        If (tempKey And WINEVENT_KEYWORD_EVENTLOG_CLASSIC) <> 0 Then eventKeywordsString.Add("Classic")
        If (tempKey And WINEVENT_KEYWORD_AUDIT_FAILURE) <> 0 Then eventKeywordsString.Add("Audit Failure")
        If (tempKey And WINEVENT_KEYWORD_AUDIT_SUCCESS) <> 0 Then eventKeywordsString.Add("Audit Success")
        If (tempKey And WINEVENT_KEYWORD_CORRELATION_HINT) <> 0 Then eventKeywordsString.Add("Correlation Hint")
        If (tempKey And WINEVENT_KEYWORD_SQM) <> 0 Then eventKeywordsString.Add("SQM")
        If (tempKey And WINEVENT_KEYWORD_WDI_CONTEXT) <> 0 Then eventKeywordsString.Add("WDI Context")
        If (tempKey And WINEVENT_KEYWORD_WDI_DIAG) <> 0 Then eventKeywordsString.Add("WDI Diag")
        'if its not one of the above then we dont know what keyword to add, so don't add anything
        Return Join(eventKeywordsString.ToArray(), ", ")
    End Function

    ''' <summary>
    '''  Returns a string from the input list of hex keyword values
    ''' </summary>
    ''' <param name="keyList">list of keywords </param>
    ''' <returns>string of keywords</returns>
    ''' <remarks></remarks>
    Private Function KeywordNameList(ByVal keyList As List(Of String)) As String
        Dim EventKeywordsString As List(Of String) = New List(Of String)
        Dim tempKey As UInt64
        For Each Key As String In keyList

            Try
                tempKey = Convert.ToUInt64(Key, 16)
            Catch ex As Exception
                tempKey = UInt64.MaxValue
            End Try


            ' Each entry must equal one known keyword exactly. A combined mask, an unknown value
            ' or unparseable text adds no name.
            Select Case tempKey
                Case WINEVENT_KEYWORD_EVENTLOG_CLASSIC
                    EventKeywordsString.Add("Classic")
                Case WINEVENT_KEYWORD_AUDIT_FAILURE
                    EventKeywordsString.Add("Audit Failure")
                Case WINEVENT_KEYWORD_AUDIT_SUCCESS
                    EventKeywordsString.Add("Audit Success")
                Case WINEVENT_KEYWORD_CORRELATION_HINT
                    EventKeywordsString.Add("Correlation Hint")
                Case WINEVENT_KEYWORD_SQM
                    EventKeywordsString.Add("SQM")
                Case WINEVENT_KEYWORD_WDI_CONTEXT
                    EventKeywordsString.Add("WDI Context")
                Case WINEVENT_KEYWORD_WDI_DIAG
                    EventKeywordsString.Add("WDI Diag")
                    'if its not one of the above then we dont know what keyword to add, so don't add anything
            End Select
        Next
        Return Join(EventKeywordsString.ToArray(), ", ")
    End Function

    ''' <summary>
    ''' removes unwanted charachters from the beginning of messages
    ''' </summary>
    ''' <param name="msg">the message string to be filtered</param>
    ''' <returns>the filtered msg string</returns>
    ''' <remarks></remarks>
    Private Function TrimMessage(ByVal msg As String) As String
        ' Only leading carriage returns and line feeds are removed; line breaks inside the message
        ' stay.
        Return msg.TrimStart(Chr(13), Chr(10))
    End Function


    ''' <summary>
    '''  Populates two lists with the included and excluded eventIDs, the first list will contain all of the eventIDs to be included,
    '''  the single events and the ranges of eventIDs to be included are stored in this list. the second 
    '''  list only stores the eventIDs that are to be excluded, based on this we decide if an event is to be included or excluded
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateEventIDFilter()
        includeEventIDs = New List(Of String)
        excludeEventIDs = New List(Of String)
        'populate the two lists of event filters
        Try
            For Each eventID As String In _subs.eventIDs
                ' Entries without a minus are single IDs. Entries starting with a minus are
                ' exclusions such as "-4625", and other entries with a minus are ranges such as
                ' "2-6666". Nothing is validated here; malformed entries are dealt with during
                ' filtering.
                If Not eventID.Contains("-") Then
                    'we have one eventID so simply save into list
                    includeEventIDs.Add(eventID)
                Else
                    If eventID.StartsWith("-") Then
                        'we have an eventID to be excluded
                        excludeEventIDs.Add(eventID)
                    Else
                        'we have a range in the form of A-B (2 - 6666)
                        includeEventIDs.Add(eventID)
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Contains the filtering logic for v6 events, returns true if the event is to be included and false if not
    ''' </summary>
    ''' <param name="evtType">type of the event in integer, 1 - errors , 2 - warnings, etc</param>
    ''' <param name="evtSource">the sources for the event</param>
    ''' <param name="evtTaskCategory">task category of the event</param>
    ''' <param name="evtEventID">event number of the event</param>
    ''' <param name="evtUser">the user of the event</param>
    ''' <param name="evtComputer">the computer that generated the event </param>
    ''' <param name="evtKeywords">keywords of the event</param>
    ''' <returns>true if the event is to be forwarded, false if not based on this filters</returns>
    ''' <remarks></remarks>
    Private Function FilterEvent6(ByVal evtType As Integer, ByVal evtSource As String, ByVal evtTaskCategory As _
            String, ByVal evtEventID As Integer, ByVal evtUser As String, ByVal evtComputer As String, ByVal evtKeywords As String) As Boolean
        'this filter is modeled after the NSM filtering logic in CSub::_SH_CheckLogFilters in sub.cpp ver 4.1.0.2 2007.07.26
        Dim bFilteredOut As Boolean = False

        ' Each list below is an independent restriction. An empty list imposes none, and failing
        ' any one of them filters the event out.
        If _subs.categories.Count > 0 AndAlso Not _subs.categories.Contains(evtTaskCategory) Then
            bFilteredOut = True
        End If

        If _subs.sources.Count > 0 AndAlso Not _subs.sources.Contains(evtSource) Then
            bFilteredOut = True
        End If

        If _subs.types.Count > 0 AndAlso Not _subs.types.Contains(evtType) Then
            bFilteredOut = True
        End If

        If _subs.computers.Count > 0 AndAlso Not _subs.computers.Contains(evtComputer) Then
            bFilteredOut = True
        End If

        If _subs.users.Count > 0 AndAlso Not _subs.users.Contains(evtUser) Then
            bFilteredOut = True
        End If

        'Keywords:
        If _subs.keywords.Count > 0 Then
            Dim tempKey, filterKey As UInt64
            Try
                tempKey = Convert.ToUInt64(evtKeywords, 16)
            Catch ex As Exception
                tempKey = UInt64.MaxValue
            End Try
            Dim matched As Boolean = False
            For Each Key As String In _subs.keywords

                Try
                    filterKey = Convert.ToUInt64(Key, 16)
                Catch ex As Exception
                    filterKey = UInt64.MaxValue
                End Try

                ' An event matches when it shares at least one bit with any filter keyword.
                ' Unparseable text on either side becomes all bits set, so it matches anything
                ' whose counterpart is nonzero.
                If (tempKey And filterKey) <> 0 Then
                    matched = True 'there is an overlapping, matching bit on both
                End If

            Next
            If Not matched Then
                'we have not triggered on any KeyWord Filter so we filtered out
                bFilteredOut = True
            End If
        End If
        'eventIDs: bug PTS:18994 08-Apr-2008
        If _subs.eventIDs.Count > 0 Then
            'we have a filter on eventids to process
            Dim bCanInclude As Boolean
            Try
                ' With no single IDs or ranges to include, every event starts as included, so a
                ' list holding only exclusions such as "-4625" lets every other ID through. Any
                ' include entry flips the default to excluded until one of them matches.
                bCanInclude = (includeEventIDs.Count = 0) 'if no single eventids or ranges of ids are to be included then assume that those to be excluded will be included
                For Each eventNum As String In includeEventIDs
                    ' A single ID is compared as a number, so "0100" matches 100. Text that is not
                    ' a number throws, and the Catch below then lets the event through the ID
                    ' filter.
                    If Not eventNum.Contains("-") Then
                        'it is a single number, not a range
                        If eventNum = evtEventID Then
                            'there is a direct match with this eventID 
                            bCanInclude = True
                        End If
                    Else
                        'it is a range
                        Dim Range As String() = Split(eventNum, "-")
                        ' Ranges are inclusive at both ends, so "2-6666" admits 2 and 6666. A
                        ' reversed range such as "10-2" never matches, and an entry that does not
                        ' split into exactly two parts is ignored.
                        If (Range.Length = 2) AndAlso (CLng(Range(0)) <= CLng(Range(1))) AndAlso (evtEventID >= CLng(Range(0)) And evtEventID <= CLng(Range(1))) Then
                            bCanInclude = True
                        End If
                    End If
                Next
                'get excluded events
                For Each eventNum As String In excludeEventIDs
                    ' Exclusions are applied after inclusions, so they win. With "100-200, -150",
                    ' ID 120 passes and 150 is dropped. The leading minus is trimmed off before
                    ' the numeric comparison.
                    If eventNum.Trim("-") = evtEventID Then
                        ' if the eventID is equal to an excluded eventID, then exclude it
                        bCanInclude = False
                    End If
                Next
            Catch ex As Exception
                'if the filter cannot be parsed, the eventID filter does not exclude the event
                bCanInclude = True
            End Try
            bFilteredOut = bFilteredOut Or Not bCanInclude
        End If
        Return Not bFilteredOut
    End Function

    ''' <summary>
    ''' Contains the filtering logic for v5 events, returns true if the event is to be included and false if not
    ''' </summary>
    ''' <param name="evt">the event object that is being filtered</param>
    ''' <returns>true if the event is to be forwarded, false if not based on this filters</returns>
    ''' <remarks></remarks>
    Private Function FilterEvent5(ByVal evt As System.Diagnostics.EventLogEntry) As Boolean

        'this filter is modeled after the NSM filtering logic in CSub::_SH_CheckLogFilters in sub.cpp ver 3.3.1.8 2007.06.28
        Dim bFilteredOut As Boolean = False

        ' The same rules as the v6 filter apply, with the values taken directly from the legacy
        ' entry.
        If _subs.categories.Count > 0 AndAlso Not _subs.categories.Contains(evt.Category) Then
            bFilteredOut = True
        End If

        If _subs.sources.Count > 0 AndAlso Not _subs.sources.Contains(evt.Source) Then
            bFilteredOut = True
        End If

        ' Types are compared as EventLogEntryType values, the same numbers the type check boxes
        ' store.
        If _subs.types.Count > 0 AndAlso Not _subs.types.Contains(evt.EntryType) Then
            bFilteredOut = True
        End If

        If _subs.computers.Count > 0 AndAlso Not _subs.computers.Contains(evt.MachineName) Then
            bFilteredOut = True
        End If

        If _subs.users.Count > 0 AndAlso Not _subs.users.Contains(evt.UserName) Then
            bFilteredOut = True
        End If

        'eventIDs: bug PTS:18994 08-Apr-2008
        Dim id As Int64 = evt.InstanceId
        ' This uses the same mask as the preview rows, so filtering and display agree on the event
        ' number.
        Dim eventNum As Integer = Convert.ToUInt16(id And 65535)
        If _subs.eventIDs.Count > 0 Then
            'we have a filter on eventids to process
            Dim bCanInclude As Boolean
            Try
                bCanInclude = (includeEventIDs.Count = 0) 'if no single eventids or ranges of ids are to be included then assume that those to be excluded will be included
                For Each eventID As String In includeEventIDs
                    If Not eventID.Contains("-") Then
                        'it is a single number, not a range
                        If eventID = eventNum Then
                            'there is a direct match with this eventID 
                            bCanInclude = True
                        End If
                    Else
                        'it is a range
                        Dim Range As String() = Split(eventID, "-")
                        If (Range.Length = 2) AndAlso (CLng(Range(0)) <= CLng(Range(1))) AndAlso (eventNum >= CLng(Range(0)) And eventNum <= CLng(Range(1))) Then
                            bCanInclude = True
                        End If
                    End If
                Next
                'get excluded events
                For Each eventID As String In excludeEventIDs
                    If eventID.Trim("-") = eventNum Then
                        ' if the eventID is equal to an excluded eventID, then exclude it
                        bCanInclude = False
                    End If
                Next
            Catch ex As Exception
                'if the filter cannot be parsed, the eventID filter does not exclude the event
                bCanInclude = True
            End Try
            bFilteredOut = bFilteredOut Or Not bCanInclude
        End If

        Return Not bFilteredOut
    End Function

    ''' <summary>
    ''' Adjusts the date and time format in the Preview grid to the machine's current language (culture setting). The layout is displayed as Short Date - Long Time
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Preview_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles Preview.InitializeLayout
        ' For example, en-US gives "M/d/yyyy h:mm:ss tt". Column 1 is Date and Time.
        Dim dateTimeFormat As String = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern & " " & Globalization.CultureInfo.CurrentCulture.DateTimeFormat.LongTimePattern

        e.Layout.Bands(0).Columns(1).Format = dateTimeFormat
    End Sub

    ''' <summary>
    ''' Takes a V6 Event Type and returns a numeric value which can be used to filter on V6 event types
    ''' </summary>
    ''' <param name="v6EventType">The v6 Event Type to be mapped</param>
    ''' <returns>A numeric value which can be used to filter on V6 event types</returns>
    ''' <remarks></remarks>
    Private Function MapV6EventTypeToV5(ByVal v6EventType As Integer, ByVal Keywords As String) As Integer
        ' An audit event, told by its keywords as in the Type column, is type 8 or 16 where that
        ' type is ticked. Otherwise its level decides, so audit types stored as type 4 with audit
        ' keywords (as Load converts them) still match.
        Select Case LookupE6EventType(v6EventType, Keywords)
            Case "Audit Success"
                If _subs.types.Contains(8) Then Return 8
            Case "Audit Failure"
                If _subs.types.Contains(16) Then Return 16
        End Select
        Select Case v6EventType
            Case 1, 2
                'error & critical
                Return 1
            Case 0, 4
                'Verbose & Information
                Return 4
            Case 3
                'Warning
                Return 2
            Case 5
                'Debug
                Return 4
            ' Levels outside 0 to 5 give 0, which none of the type check boxes add. Such events
            ' only pass when no type is selected.
            Case Else
                'unknown events are treated as general
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Returns the LogParser event name given a v6 event type number
    ''' </summary>
    ''' <param name="type"></param>
    ''' <returns>string with the event type for LogParser</returns>
    ''' <remarks></remarks>
    Private Function LookupE6EventType(ByVal type As Integer, ByVal keywords As String) As String
        Dim evtType As String, key As UInt64
        Select Case type
            Case 1, 2 ' error or Critical
                evtType = "Error"
            Case 0, 4 ' verbose or info
                evtType = "Information"
            Case 3 'warning
                evtType = "Warning"
            Case 5 'debug
                evtType = "Information"
            Case Else
                evtType = Nothing ' will set type to Audit Success or Audit Failure if the keywords indicate that
        End Select

        Try
            key = Convert.ToUInt64(keywords, 16)
        Catch ex As Exception
            key = UInt64.MaxValue
        End Try

        ' Audit bits override the level. Success is tested last, so it wins when both bits are
        ' set. Unparseable keywords become all bits set and therefore show as Audit Success.
        If (key And WINEVENT_KEYWORD_AUDIT_FAILURE) <> 0 Then
            evtType = "Audit Failure"
        End If

        If (key And WINEVENT_KEYWORD_AUDIT_SUCCESS) <> 0 Then
            evtType = "Audit Success"
        End If

        Return evtType
    End Function

    ''' <summary>
    ''' Returns the LogParser event name given a V5 event type number
    ''' </summary>
    ''' <param name="type"></param>
    ''' <returns>string with the event type for LogParser</returns>
    ''' <remarks></remarks>
    Private Function LookupE5EventType(ByVal type As Integer) As String
        Select Case type
            Case 1
                Return "Error"
            Case 4
                Return "Information"
            Case 2
                Return "Warning"
            Case 8
                Return "Audit Success"
            Case 16
                Return "Audit Failure"
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' This function sets images in the Type column, the actual events type images are in the image list controlled by the Type column 
    ''' grid that gets populated when we load the preview grid
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' Bug Fix: PTS 18797 2008.03.13
    ''' </remarks>
    Private Sub Preview_InitializeRow(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles Preview.InitializeRow
        Try
            ' Image numbers are positions in the image list of the Type column and must stay in
            ' step with that list. The Catch leaves a cell without an image rather than failing
            ' the row.
            Select Case e.Row.Cells(0).Value
                Case "Error"
                    e.Row.Cells(0).Appearance.Image = 5 'Bug Fix: PTS 18797 2008.03.13
                Case "Information"
                    e.Row.Cells(0).Appearance.Image = 3 'Bug Fix: PTS 18797 2008.03.13
                Case "Warning"
                    e.Row.Cells(0).Appearance.Image = 4 'Bug Fix: PTS 18797 2008.03.13
                Case "Audit Success"
                    e.Row.Cells(0).Appearance.Image = 6
                Case "Audit Failure"
                    e.Row.Cells(0).Appearance.Image = 7
                Case Else 'Bug Fix: PTS 18797 2008.03.13
                    e.Row.Cells(0).Appearance.Image = 2 'Unknown event Type Image
            End Select
        Catch ex As Exception
        End Try

    End Sub

    Private Sub Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshPreview.Click
        AsyncPreviewUpdate()
    End Sub

    Private Sub evtError_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles evtError.CheckedChanged
        ' Changes fired before the subscription exists are ignored.
        If _subs Is Nothing Then Exit Sub
        If Not evtError.Checked Then
            ' The stored number is the legacy type value compared by both filters. The Contains
            ' checks keep it from being listed twice.
            If (_subs.types.Contains(1)) Then _subs.types.Remove(1)
        Else
            If Not _subs.types.Contains(1) Then _subs.types.Add(1)
        End If
    End Sub

    Private Sub evtWarning_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles evtWarning.CheckedChanged
        If _subs Is Nothing Then Exit Sub
        If Not evtWarning.Checked Then
            If (_subs.types.Contains(2)) Then _subs.types.Remove(2)
        Else
            If Not _subs.types.Contains(2) Then _subs.types.Add(2)
        End If
    End Sub

    Private Sub evtInformation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles evtInformation.CheckedChanged
        If _subs Is Nothing Then Exit Sub
        If Not evtInformation.Checked Then
            If (_subs.types.Contains(4)) Then _subs.types.Remove(4)
        Else
            If Not _subs.types.Contains(4) Then _subs.types.Add(4)
        End If
    End Sub

    Private Sub evtAuditSuccess_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles evtAuditSuccess.CheckedChanged
        If _subs Is Nothing Then Exit Sub
        If Not evtAuditSuccess.Checked Then
            If (_subs.types.Contains(8)) Then _subs.types.Remove(8)
        Else
            If Not _subs.types.Contains(8) Then _subs.types.Add(8)
        End If
    End Sub

    Private Sub evtAuditFailure_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles evtAuditFailure.CheckedChanged
        If _subs Is Nothing Then Exit Sub
        If Not evtAuditFailure.Checked Then
            If (_subs.types.Contains(16)) Then _subs.types.Remove(16)
        Else
            If Not _subs.types.Contains(16) Then _subs.types.Add(16)
        End If
    End Sub

    Private Sub EventIDs_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles EventIDs.Validating
        ' The list is rebuilt from the text on every validation. Blank text leaves it empty, which
        ' turns the ID filter off.
        _subs.eventIDs = New List(Of String)
        ' Comparing with Nothing treats it as an empty string, so this tests for non-blank text.
        If EventIDs.Text.Trim <> Nothing Then
            Dim eventArray() As String = Split(EventIDs.Text.Trim, ",")
            For Each id As String In eventArray
                _subs.eventIDs.Add(id.Trim)
            Next
        End If
    End Sub

    Private Sub EventSourcesBackgroundWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles EventSourcesBackgroundWorker.DoWork
        Dim worker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)

        LoadEventSources(worker, e)
    End Sub

    Private Sub EventSourcesBackgroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles EventSourcesBackgroundWorker.RunWorkerCompleted
        ' This stays true while checks are changed from code, and is reset before the selection is
        ' read back.
        mCheckStateInProc = True

        Dim root As UltraTreeNode
        root = EventSourcesTree.Nodes(0)
        ' Everything is checked first, then a saved selection is reapplied. An empty saved list
        ' counts as all selected.
        root.CheckedState = CheckState.Checked
        ApplyStateToChildNodes(root)
        ValidateParentNodes(root)

        ' if user configure event sources before switching channel, we need to re-select event sources
        If bReapplyEventSourceSelectionAfterAsync Then
            For Each node As UltraTreeNode In EventSourcesTree.Nodes(0).Nodes
                'Bug 7040: Event Sources selection lost when switching channels
                If _subs.sources.Contains(node.Key) Or _subs.sources.Count = 0 Then
                    node.CheckedState = CheckState.Checked
                Else
                    node.CheckedState = CheckState.Unchecked
                End If
            Next
            bReapplyEventSourceSelectionAfterAsync = False
        End If

        mCheckStateInProc = False

        Dim sources As List(Of String) = GetSelectedPaths(EventSourcesTree, root)

        ' When every child is selected, the box shows the all label instead of listing the names.
        If sources.Count = EventSourcesTree.Nodes(0).Nodes.Count Then
            EventSources.Text = "<All Event Sources>"
        Else
            EventSources.Text = Join(sources.ToArray, ", ")
        End If

        ' An empty list means no source restriction in either filter. Selecting nothing therefore
        ' stores nothing and lets every source through.
        _subs.sources.Clear()

        'Bug #19898: no sources are stored if none are selected - 26-Jun-2008
        If sources.Count <> 0 AndAlso sources(0).Trim <> Nothing Then
            _subs.sources.AddRange(sources)
        End If

        bEventSourceChannelChange = False
    End Sub

    Private Sub TaskCategoriesBackgroundWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles TaskCategoriesBackgroundWorker.DoWork
        Dim worker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)

        LoadTaskCategories(worker, e)
    End Sub

    Private Sub TaskCategoriesBackgroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles TaskCategoriesBackgroundWorker.RunWorkerCompleted
        mCheckStateInProc = True

        Dim root As UltraTreeNode
        root = TaskCategoryTree.Nodes(0)
        ' Everything is checked first, then a saved selection is reapplied. An empty saved list
        ' counts as all selected.
        root.CheckedState = CheckState.Checked
        ApplyStateToChildNodes(root)
        ValidateParentNodes(root)

        ' if user configure Task Categories before switching channel, we need to re-select Task Categories
        If bReapplyTaskCategorySelectionAfterAsync Then
            For Each node As UltraTreeNode In TaskCategoryTree.Nodes(0).Nodes
                'Bug 7040: Task Categories selection lost when switching channels
                If _subs.categories.Contains(node.Key) Or _subs.categories.Count = 0 Then
                    node.CheckedState = CheckState.Checked
                Else
                    node.CheckedState = CheckState.Unchecked
                End If
            Next
            bReapplyTaskCategorySelectionAfterAsync = False
        End If
        mCheckStateInProc = False

        Dim Categories As List(Of String) = GetSelectedPaths(TaskCategoryTree, root)

        If Categories.Count = TaskCategoryTree.Nodes(0).Nodes.Count Then
            TaskCategory.Text = "<All Task Categories>"
        Else
            TaskCategory.Text = Join(Categories.ToArray, ", ")
        End If


        ' An empty list means no category restriction in either filter. Selecting nothing
        ' therefore stores nothing and lets every category through.
        _subs.categories.Clear()

        'Bug #19898: no categories are stored if none are selected - 26-Jun-2008
        If Categories.Count <> 0 AndAlso Categories(0).Trim <> Nothing Then
            _subs.categories.AddRange(Categories)
        End If

        bTaskCategoryChannelChange = False
    End Sub

    Private Sub SyslogFacility_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SyslogFacility.ValueChanged
        If (_subs Is Nothing) Then Exit Sub

        ' The facility is stored as the integer value of the selected item.
        _subs.facility = CType(SyslogFacility.Value, Integer)
    End Sub

    Private Sub ValidateKeywords()
        ' Keywords are kept as text and only parsed as hexadecimal during filtering. Unparseable
        ' ones then match any event that has keywords.
        _subs.keywords = New List(Of String)
        If IKeywords.Text.Trim <> Nothing Then
            Dim keynames() As String = Split(IKeywords.Text.Trim, ",")
            For Each Key As String In keynames
                _subs.keywords.Add(Key.Trim)
            Next
        End If
    End Sub


End Class
