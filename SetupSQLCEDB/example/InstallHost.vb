' Does InstallUtil's part for Setup_SQLCEDB, which Mono's installutil cannot host: the /name=value
' arguments go into Context.Parameters, then Install and Commit run, or Rollback when Install throws.
Imports System.Configuration.Install

Module InstallHost
    Function Main(ByVal args() As String) As Integer
        Dim setup As New Setup_SQLCEDB.Setup_SQLCEDB()
        setup.Context = New InstallContext()
        For Each arg As String In args
            Dim pair() As String = arg.TrimStart("/"c).Split(New Char() {"="c}, 2)
            setup.Context.Parameters(pair(0)) = If(pair.Length = 2, pair(1), "")
        Next
        Dim state As New Hashtable
        Try
            setup.Install(state)
            setup.Commit(state)
            Console.WriteLine("Install succeeded.")
            Return 0
        Catch ex As InstallException
            setup.Rollback(state)
            Console.WriteLine("Install failed: " & ex.Message)
            Return 1
        End Try
    End Function
End Module
