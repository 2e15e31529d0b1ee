' Turns an EventLogSubscription into an event log XML query string in the QueryList format.
' GetStructuredQuery writes the outer QueryList and Query elements and one Select per channel, or
' per channel and source pair. For each Select it calls GetNonProvidersQuery to build the System
' conditions and GetNonProvidersSuppressionQuery to build a matching Suppress element. Event IDs
' written as "a-b" are treated as ranges, and IDs with a leading "-" are treated as suppressions.
' No state is shared between calls; each call builds its strings from the subscription alone.
Imports System.Text
Imports Configuration
Imports System.Windows.Forms
Imports System.Linq.Expressions

Module StructuredQueryHelper

    'Supported structured querying format for a log filter/subscription
    '<QueryList>
    '    <Query Id="0" Path=ChannelIDtemp">
    '       <Select Path="ChannelID">*[System[(Provider[@Name="ProvierName1" or @Name="ProvierName2"] and EventID=1 and EventID=3 and (Level=1 or Level=2 or Level=3 or Level=4 or Level=0 or Level=5) and Task=1 and Task=12 and band(Keywords,4503599627370496))]]</_origSelect>
    '       <Suppress Path=“ChannelID”>*[System[(EventID=id1 or EventID=id4)]]</Suppress>
    '   </Query>
    '</QueryList>
    Public Function GetStructuredQuery(ByVal subs As EventLogSubscription) As String
        ' sbQueryList collects the whole document, while the other builders are recreated for each
        ' Select or Suppress element.
        Dim sbQueryList As New StringBuilder
        Dim sbProviders As New StringBuilder
        Dim sbWholeQuery As New StringBuilder
        Dim sbSuppressionQuery As New StringBuilder

        sbQueryList.Append("<QueryList>")
        sbQueryList.Append("<Query Id=""0"" Path=""*"">")
        '------------------------------------------
        For Each channel As String In subs.channels
            ' With no sources there is one Select per channel. Otherwise there is one Select per
            ' source per channel, so channels {Application, System} with sources {A, B} produce
            ' four Select elements, which the event log treats as alternatives.
            If subs.sources.Count = 0 Then
                sbWholeQuery = New StringBuilder
                sbWholeQuery.Append(StructuredQueryHelper.GetNonProvidersQuery(subs))

                sbQueryList.Append("<Select Path=""" & channel & """>")
                ' With no conditions at all, "*" selects every event; an empty System[] is not a
                ' valid query.
                If sbWholeQuery.Length > 0 Then
                    sbQueryList.Append("*[System[")
                    sbQueryList.Append(sbWholeQuery)
                    sbQueryList.Append("]]")
                Else
                    sbQueryList.Append("*")
                End If
                sbQueryList.Append("</Select>")

                ' A Suppress always follows its Select, uses the same channel Path, and appears
                ' only when some event ID starts with "-".
                sbSuppressionQuery = New StringBuilder
                sbSuppressionQuery.Append(StructuredQueryHelper.GetNonProvidersSuppressionQuery(subs))

                If sbSuppressionQuery.Length > 0 Then
                    sbQueryList.Append("<Suppress Path=""" & channel & """>")
                    sbQueryList.Append("*[System[")
                    sbQueryList.Append(sbSuppressionQuery)
                    sbQueryList.Append("]]")
                    sbQueryList.Append("</Suppress>")
                End If
            Else
                For Each item As String In subs.sources
                    sbProviders = New StringBuilder
                    ' Source "A" becomes Provider[@Name='A']; the single quotes avoid clashing
                    ' with the double-quoted XML attributes around it.
                    sbProviders.Append("Provider[")
                    sbProviders.Append("@Name='" & item & "'")
                    sbProviders.Append("]")

                    ' The condition text depends only on subs, so every iteration recomputes the
                    ' same string.
                    sbWholeQuery = New StringBuilder
                    sbWholeQuery.Append(StructuredQueryHelper.GetNonProvidersQuery(subs))

                    sbQueryList.Append("<Select Path=""" & channel & """>")
                    sbQueryList.Append("*[System[")
                    sbQueryList.Append(sbProviders)
                    ' " and " is added only when other conditions exist, so a source-only filter
                    ' gives *[System[Provider[@Name='A']]].
                    If sbWholeQuery.Length > 0 Then
                        sbQueryList.Append(" and ")
                    End If

                    sbQueryList.Append(sbWholeQuery)
                    sbQueryList.Append("]]")
                    sbQueryList.Append("</Select>")

                    sbSuppressionQuery = New StringBuilder
                    sbSuppressionQuery.Append(StructuredQueryHelper.GetNonProvidersSuppressionQuery(subs))

                    If sbSuppressionQuery.Length > 0 Then
                        sbQueryList.Append("<Suppress Path=""" & channel & """>")
                        sbQueryList.Append("*[System[")
                        sbQueryList.Append(sbSuppressionQuery)
                        sbQueryList.Append("]]")
                        sbQueryList.Append("</Suppress>")
                    End If
                Next
            End If
        Next
        '=========================================
        sbQueryList.Append("</Query>")
        sbQueryList.Append("</QueryList>")

        Return sbQueryList.ToString()
    End Function

    Public Function GetNonProvidersQuery(subs As EventLogSubscription) As String

        ' Each condition group is built in its own builder and wrapped in parentheses. Non-empty
        ' groups are then joined with " and ", and empty groups add nothing. For example, IDs
        ' {"4624"} with types {2} give "(EventID=4624) and (Level=3)".
        Dim sbNonProviders As New StringBuilder
        Dim sbEvent As New StringBuilder
        Dim sbTask As New StringBuilder
        Dim sbKeywords As New StringBuilder
        Dim sbLevel As New StringBuilder
        Dim sbComp As New StringBuilder
        Dim sbUser As New StringBuilder

        Dim needToBuildEventID As Boolean = False

        ' This pre-scan checks whether any ID will produce a term, so the event group is not
        ' wrapped as "()" when every entry is a suppression such as "-5" or a malformed range such
        ' as "1-2-3".
        If subs.eventIDs.Count > 0 Then
            For Each id As String In subs.eventIDs
                If Not id.Contains("-") Then
                    needToBuildEventID = True
                    Exit For
                Else
                    If id.StartsWith("-") Then
                        'ignore
                    Else
                        ' Only two-part ranges count; "1-2-3" splits into three parts and is
                        ' skipped.
                        Dim arr As String() = Split(id, "-")
                        If arr.Length = 2 Then
                            needToBuildEventID = True
                            Exit For
                        End If
                    End If
                End If
            Next
        End If

        If needToBuildEventID Then
            sbEvent = New StringBuilder

            ' Plain IDs become EventID=n, and "a-b" ranges become bounded pairs; all terms are
            ' joined by " or ".
            For Each id As String In subs.eventIDs

                If Not id.Contains("-") Then
                    If sbEvent.Length > 0 Then
                        sbEvent.Append(" or ")
                    End If
                    sbEvent.Append("EventID=" & id)
                Else

                    If id.StartsWith("-") Then
                        'ignore
                    Else
                        Dim arr As String() = Split(id, "-")
                        If arr.Length = 2 Then
                            If sbEvent.Length > 0 Then
                                sbEvent.Append(" or ")
                            End If

                            ' The comparison signs are written as XML entities because this text
                            ' is embedded in an XML document. For example, "100-200" becomes
                            ' "(EventID&gt;=100 and EventID&lt;=200)".
                            sbEvent.Append("(EventID&gt;=" & arr(0) & " and EventID&lt;=" & arr(1) & ")")
                        End If
                    End If

                End If
            Next

            sbEvent.Insert(0, "(")
            sbEvent.Append(")")
        End If

        If subs.categories.Count > 0 Then
            sbTask = New StringBuilder

            ' Each category becomes a Task=n term, and the terms are joined by " or ".
            For Each item As String In subs.categories
                If sbTask.Length > 0 Then
                    sbTask.Append(" or ")
                End If
                sbTask.Append("Task=" & item)
            Next
            sbTask.Insert(0, "(")
            sbTask.Append(")")
        End If

        If subs.types.Count > 0 Then
            sbLevel = New StringBuilder

            For Each item As Integer In subs.types
                If sbLevel.Length > 0 Then
                    sbLevel.Append(" or ")
                End If

                ' Type codes map to Level values as follows: 1 gives Levels 1 and 2, 2 gives Level
                ' 3, and 4 gives Levels 0 and 4. Any other code adds no level term.
                Select Case item
                    Case 1
                        sbLevel.Append("Level=1 or Level=2")
                    Case 2
                        sbLevel.Append("Level=3")
                    Case 4
                        sbLevel.Append("Level=0 or Level=4")

                End Select
            Next
            sbLevel.Insert(0, "(")
            sbLevel.Append(")")
        End If

        If subs.keywords.Count > 0 Then
            sbKeywords = New StringBuilder

            For Each item As String In subs.keywords
                Dim keywordhex As UInt64
                If sbKeywords.Length > 0 Then
                    sbKeywords.Append(" or ")
                End If

                Try
                    ' Keywords are read as hexadecimal text, so "10000000000000" parses to
                    ' 4503599627370496 (2^52), which is written in decimal inside band().
                    keywordhex = Convert.ToUInt64(item, 16)
                Catch e As Exception

                    ' Text that cannot be parsed becomes ULong.MaxValue, a mask with all 64 bits
                    ' set.
                    keywordhex = ULong.MaxValue

                End Try
                sbKeywords.Append("(band(Keywords," & keywordhex & "))")
            Next
            sbKeywords.Insert(0, "(")
            sbKeywords.Append(")")
        End If

        If subs.computers.Count > 0 Then
            sbComp = New StringBuilder
            For Each item As String In subs.computers
                If sbComp.Length > 0 Then
                    sbComp.Append(" or ")
                End If
                ' Computer names are compared as single-quoted string literals, one term per name.
                sbComp.Append("Computer='" + item + "'")
            Next
            sbComp.Insert(0, "(")
            sbComp.Append(")")
        End If

        If subs.users.Count > 0 Then
            sbUser = New StringBuilder
            For Each item As String In subs.users
                If sbUser.Length > 0 Then
                    sbUser.Append(" or ")
                End If

                Dim acct As System.Security.Principal.NTAccount
                Dim sid As String
                Try
                    ' Account names are translated to SID string form because events record the
                    ' user as a SID. If translation throws, the text is used as given.
                    acct = New System.Security.Principal.NTAccount(item)
                    sid = acct.Translate(GetType(System.Security.Principal.SecurityIdentifier)).ToString()
                Catch ex As Exception
                    sid = item
                End Try
                sbUser.Append("@UserID='" + sid + "'")
            Next
            ' User terms are wrapped as Security[@UserID='...' or ...] rather than in parentheses.
            sbUser.Insert(0, "Security[")
            sbUser.Append("]")
        End If


        ' Groups are joined in a fixed order: events, tasks, levels, keywords, computers, users.
        ' Each " and " is added only when both the text so far and the next group are non-empty.
        sbNonProviders.Append(sbEvent)

        If sbNonProviders.Length > 0 AndAlso sbTask.Length > 0 Then
            sbNonProviders.Append(" and ")
        End If
        sbNonProviders.Append(sbTask)

        If sbNonProviders.Length > 0 AndAlso sbLevel.Length > 0 Then
            sbNonProviders.Append(" and ")
        End If
        sbNonProviders.Append(sbLevel)

        If sbNonProviders.Length > 0 AndAlso sbKeywords.Length > 0 Then
            sbNonProviders.Append(" and ")
        End If
        sbNonProviders.Append(sbKeywords)

        If sbNonProviders.Length > 0 AndAlso sbComp.Length > 0 Then
            sbNonProviders.Append(" and ")
        End If
        sbNonProviders.Append(sbComp)

        If sbNonProviders.Length > 0 AndAlso sbUser.Length > 0 Then
            sbNonProviders.Append(" and ")
        End If
        sbNonProviders.Append(sbUser)
        Return sbNonProviders.ToString()
    End Function

    Public Function GetNonProvidersSuppressionQuery(subs As EventLogSubscription) As String
        ' Only IDs with a leading "-" take part here; plain IDs and ranges are ignored.
        Dim needToBuildSEvent As Boolean = False

        Dim sbNonProviders As New StringBuilder
        Dim sbEvent As New StringBuilder

        If subs.eventIDs.Count > 0 Then
            For Each id As String In subs.eventIDs
                If id.Contains("-") Then
                    If id.StartsWith("-") Then
                        needToBuildSEvent = True
                    End If
                End If
            Next
        End If

        ' Building only when a suppression ID exists keeps the group from becoming "()".
        If needToBuildSEvent Then
            sbEvent = New StringBuilder
            For Each id As String In subs.eventIDs
                If id.Contains("-") Then
                    If id.StartsWith("-") Then
                        If sbEvent.Length > 0 Then
                            sbEvent.Append(" or ")
                        End If
                        ' Trim strips dashes from both ends, so "-100" becomes EventID=100, and
                        ' "-100" with "-200" give "(EventID=100 or EventID=200)".
                        sbEvent.Append("EventID=" & id.Trim("-"c))
                    End If

                End If
            Next

            sbEvent.Insert(0, "(")
            sbEvent.Append(")")
        End If

        ' Not supporting categories, severity types, keywords or users for suppression.

        sbNonProviders.Append(sbEvent)

        ' An empty string means there are no suppressions, and GetStructuredQuery takes that as
        ' the signal to omit the Suppress element.
        Return sbNonProviders.ToString()
    End Function


End Module
