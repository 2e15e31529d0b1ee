Imports System.Configuration.Install
Imports System.IO
Imports Mono.Data.Sqlite
Imports Xunit

''' <summary>
''' Query joins the folder straight onto System.sdf, so the trailing separator is needed.
''' </summary>
Public Class SetupSQLCEDBTests

    ' A fresh System.sdf from the shipped schema, in a folder of its own; returns the folder.
    Private Shared Function NewDatabase(ByVal storedVersion As String) As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(dir)
        ' The schema is read four folders up from the test output, so the build's output depth
        ' matters.
        Dim schema As String = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../src/System.sql"))
        ' The version is pasted into the SQL text, so it must hold no quote.
        Query(dir, schema & "UPDATE [System] SET CurrentVersion = '" & storedVersion & "';")
        Return dir
    End Function

    Private Shared Function Query(ByVal dir As String, ByVal sql As String) As Object
        Using cn As New SqliteConnection("Data Source=" & dir & "System.sdf")
            cn.Open()
            ' SQLite gives COUNT(*) as a Long, hence the 1L and 0L expectations.
            Return New SqliteCommand(sql, cn).ExecuteScalar()
        End Using
    End Function

    ' As the example program joins it: the arguments go into Context.Parameters, then Install.
    Private Shared Sub Install(ByVal dir As String, ByVal version As String)
        Dim setup As New Setup_SQLCEDB.Setup_SQLCEDB()
        setup.Context = New InstallContext()
        setup.Context.Parameters("DBPath") = dir
        ' The apostrophe checks that a quote in the login reaches the User table unchanged.
        setup.Context.Parameters("AdminLogin") = "o'neil"
        setup.Context.Parameters("AdminPassword") = "secret"
        setup.Context.Parameters("InstallVersion") = version
        setup.Install(New Hashtable)
    End Sub

    <Fact>
    Public Sub InstallWritesTheLoginAndUpgradesAnOlderDatabase()
        Dim dir As String = NewDatabase("1.0.0.0")

        Install(dir, "1.2.3")

        Assert.Equal("o'neil", Query(dir, "SELECT Name FROM [User] WHERE UID = 1"))
        Assert.Equal("E5937D08C6B48E1212D1437483308CBA6F117DF9", Query(dir, "SELECT Password FROM [User] WHERE UID = 1"))
        Assert.Equal("1.2.0.3", Query(dir, "SELECT CurrentVersion FROM [System]"))
        ' A WebSettings table shows that the upgrade ran.
        Assert.Equal(1L, Query(dir, "SELECT COUNT(*) FROM sqlite_master WHERE name = 'WebSettings'"))
    End Sub

    <Theory>
    <InlineData("2.0.0.0", "1.2.3", "2.0.0.0", 0L)>
    <InlineData("1.9.0.0", "1.10.3", "1.10.0.3", 1L)>
    Public Sub InstallUpgradesOnlyADatabaseOfAnOlderVersionByNumber(ByVal stored As String, ByVal version As String, ByVal expected As String, ByVal webSettingsTables As Long)
        Dim dir As String = NewDatabase(stored)

        Install(dir, version)

        Assert.Equal(expected, Query(dir, "SELECT CurrentVersion FROM [System]"))
        Assert.Equal(webSettingsTables, Query(dir, "SELECT COUNT(*) FROM sqlite_master WHERE name = 'WebSettings'"))
    End Sub

    <Fact>
    Public Sub AMissingDatabaseIsReportedAsInstallException()
        ' The folder is never created, so there is no System.sdf for Install to open.
        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()) & Path.DirectorySeparatorChar

        Dim ex As InstallException = Assert.Throws(Of InstallException)(Sub() Install(dir, "1.2.3"))

        Assert.Contains("There was a problem setting up the System database.", ex.Message)
        Assert.Contains("System.sdf", ex.Message)
    End Sub
End Class
