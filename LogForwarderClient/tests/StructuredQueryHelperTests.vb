Imports Configuration
Imports LogForwarderClient
Imports Xunit

Public Class StructuredQueryHelperTests

    ''' <summary>
    ''' Included IDs and ranges are OR-ed into one clause, while types, keywords and users each add
    ''' their own clause. An ID with a leading minus moves into a Suppress element over the same
    ''' channel.
    ''' </summary>
    <Fact>
    Public Sub IdsRangesKeywordsAndUsersGoIntoTheSelectAndExclusionsIntoTheSuppress()
        Dim subs As EventLogSubscription = Subscription("Security")
        subs.eventIDs.AddRange({"4624", "100-200", "-4634"})
        subs.types.Add(1)
        ' 0x20000000000000 is 2^53 = 9007199254740992, the audit success bit, which the query
        ' passes to band() in decimal.
        subs.keywords.Add("0x20000000000000")
        subs.users.Add("S-1-5-18")

        Assert.Equal("<QueryList><Query Id=""0"" Path=""*""><Select Path=""Security"">*[System[" &
                     "(EventID=4624 or (EventID&gt;=100 and EventID&lt;=200)) and (Level=1 or Level=2) and " &
                     "((band(Keywords,9007199254740992))) and Security[@UserID='S-1-5-18']]]</Select>" &
                     "<Suppress Path=""Security"">*[System[(EventID=4634)]]</Suppress></Query></QueryList>",
                     StructuredQueryHelper.GetStructuredQuery(subs))
    End Sub

    <Fact>
    Public Sub EachSourceGetsASelectOfItsOwn()
        Dim subs As EventLogSubscription = Subscription("Application")
        ' Sources are not OR-ed inside one Select; each provider name yields its own Select over
        ' the channel.
        subs.sources.AddRange({"Disk", "MsiInstaller"})

        Assert.Equal("<QueryList><Query Id=""0"" Path=""*"">" &
                     "<Select Path=""Application"">*[System[Provider[@Name='Disk']]]</Select>" &
                     "<Select Path=""Application"">*[System[Provider[@Name='MsiInstaller']]]</Select></Query></QueryList>",
                     StructuredQueryHelper.GetStructuredQuery(subs))
    End Sub
End Class
