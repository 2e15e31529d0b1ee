Imports System.IO
Imports Configuration
Imports LogForwarderClient

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's forms as a user would: shown, with messages pumped, modal windows answered.
''' </summary>
Friend Module Ui
    Sub New()
        ' The wevtapi stand-in serves the sample events.
        Environment.SetEnvironmentVariable("WEVTAPI_EVENTS", Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../stubs/wevtapi/events.xml")))
    End Sub

    Function WaitFor(ByVal done As Func(Of Boolean)) As Boolean
        Dim deadline As Date = Date.Now.AddSeconds(20)
        Do Until done() OrElse Date.Now > deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return done()
    End Function

    ''' <summary>
    ''' Runs action; the first window it opens is handed to answer, which closes it. Returns that
    ''' window's caption.
    ''' </summary>
    Function OnModal(ByVal action As Action, ByVal answer As Action(Of Form)) As String
        Dim caption As String = Nothing
        Dim before As New List(Of Form)(Application.OpenForms.Cast(Of Form))
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim opened As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) Not before.Contains(f) AndAlso f.Visible)
                                   If opened Is Nothing Then Return
                                   timer.Stop()
                                   caption = opened.Text
                                   answer(opened)
                               End Sub
        timer.Start()
        action()
        timer.Dispose()
        Return caption
    End Function

    Function ShowWizard(ByVal subs As EventLogSubscription) As LogForwarderWizard
        Dim wizard As New LogForwarderWizard
        wizard._subs = subs
        wizard.Show()
        Return wizard
    End Function

    Function Subscription(ByVal ParamArray channels() As String) As EventLogSubscription
        Dim subs As New EventLogSubscription
        subs.channels.AddRange(channels)
        Return subs
    End Function
End Module
