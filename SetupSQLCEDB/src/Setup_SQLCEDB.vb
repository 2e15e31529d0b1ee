#Region "Imports"

Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Configuration
Imports System.Configuration.Install
Imports System.Data

Imports System.Data.SqlServerCe

Imports System.Security.Cryptography
Imports System.Text
Imports System.Resources

#End Region

''' <summary>
''' Sets up an application database (System.sdf under the folder given by the installer's DBPath
''' parameter) when the package is installed. It first writes the AdminLogin name and an
''' uppercase-hex SHA-1 hash of AdminPassword into the User row whose UID is 1. It then reads
''' System.CurrentVersion and, only when InstallVersion is newer, creates the WebSettings table if
''' it is missing and stamps the new version, all in one transaction. Any failure is rethrown as an
''' InstallException. Uninstall, Commit and Rollback pass through to the base installer and discard
''' its exceptions.
''' </summary>
<RunInstaller(True)> _
Public Class Setup_SQLCEDB
  Inherits Installer

#Region "Constructor and other functions"

  Public Sub New()
    MyBase.New()
  End Sub

#End Region

  Public Overrides Sub Install(ByVal savedState As IDictionary)
    Dim cn As SqlCeConnection = Nothing
    Try
      Dim DBPath As String = Context.Parameters("DBPath")
      Dim AdminLogin As String = Context.Parameters("AdminLogin")
      Dim AdminPassword As String = Context.Parameters("AdminPassword")
      Dim InstallVersion As String = Context.Parameters("InstallVersion")

      ' InstallVersion needs at least three dot-separated parts; with fewer, the index fails and
      ' the outer handler reports it.
      Dim Major As String = Split(InstallVersion, ".")(0)
      Dim Minor As String = Split(InstallVersion, ".")(1)
      Dim Build As String = Split(InstallVersion, ".")(2)

      InstallVersion = Major & "." & Minor & ".0." & Build

      Dim passwordHash As String

      ' With no AdminPassword, passwordHash stays Nothing, and the concatenation below writes an
      ' empty Password.
      If Not AdminPassword Is Nothing Then
        Dim cryptHandler As New SHA1CryptoServiceProvider
        Dim ue As New UTF8Encoding
        Dim ByteSourceText() As Byte = ue.GetBytes(AdminPassword)
        Dim ByteHash() As Byte = cryptHandler.ComputeHash(ByteSourceText)
        passwordHash = Me.ToHexString(ByteHash)
      Else
        passwordHash = Nothing
      End If

      Dim ConnectionString As String

      ' DBPath is joined directly to the file name, so it must end in a separator: "C:\Data\"
      ' gives "C:\Data\System.sdf".
      ConnectionString = "Data Source=" & DBPath.Trim & "System.sdf; " & _
                    "Max Database Size=4091; " & _
                    "Persist Security Info=False;"

      cn = New SqlCeConnection(ConnectionString)
      cn.Open()

      Dim cmd As SqlCeCommand

      Try
        ' Doubling quotes keeps the login inside the literal. If no row has UID 1, nothing changes
        ' and no error is raised.
        Dim SQL As String = "UPDATE [User] SET Name = '" & AdminLogin.Replace("'", "''") & "', Password='" & passwordHash & "' WHERE (UID = 1)"
        cmd = New SqlCeCommand(SQL, cn)
        cmd.ExecuteNonQuery()
        cmd = Nothing
      Catch ex As Exception
        Throw New InstallException("The Contoso Syslog Web Access login username and password could not be written to the database." & vbCrLf & vbCrLf & ex.Message)
      End Try

      ' Upgrade database

      Dim SystemCurrentVersion As String

      Try
        Dim SQL As String = "SELECT CurrentVersion FROM [System]"
        cmd = New SqlCeCommand(SQL, cn)
        SystemCurrentVersion = cmd.ExecuteScalar
      Catch ex As Exception
        Throw New InstallException("Could not obtain System.CurrentVersion from system database." & vbCrLf & vbCrLf & ex.Message)
      End Try

      If New Version(InstallVersion) > New Version(SystemCurrentVersion) Then

        Dim tx As SqlCeTransaction = Nothing

        Try
          tx = cn.BeginTransaction

          Dim SQL As String

          ' Checking for the table first lets a repeated install skip the CREATE instead of
          ' failing on it.
          SQL = "SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 'WebSettings'"
          cmd = New SqlCeCommand(SQL, cn)
          cmd.Transaction = tx
          Dim tableCount As Integer = cmd.ExecuteScalar
          If tableCount = 0 Then
            SQL = "CREATE TABLE [WebSettings]([Name] nvarchar(255) not null, [Value] nvarchar(255))"
            cmd = New SqlCeCommand(SQL, cn)
            cmd.Transaction = tx
            cmd.ExecuteNonQuery()
          End If

          ' There is no WHERE clause, so every row in System gets the new version.
          SQL = "UPDATE [System] SET [CurrentVersion]=@CurrentVersion"
          cmd = New SqlCeCommand(SQL, cn)
          cmd.Parameters.AddWithValue("@CurrentVersion", InstallVersion)
          cmd.Transaction = tx
          cmd.ExecuteNonQuery()

          tx.Commit()
          tx = Nothing

        Catch ex As Exception
          If Not tx Is Nothing Then
            ' Rolling back undoes the table creation when the version update fails, so a later run
            ' retries both steps.
            tx.Rollback()
          End If
          Throw New InstallException("Could not perform database upgrade from " & SystemCurrentVersion & " to " & InstallVersion & vbCrLf & vbCrLf & ex.Message)
        End Try

      End If

      cn.Close()
      cn = Nothing

      MyBase.Install(savedState)
    Catch ex As Exception
      ' Inner InstallExceptions are wrapped again here, so the final message nests both
      ' descriptions.
      Throw New InstallException("There was a problem setting up the System database." & vbCrLf & vbCrLf & ex.Message)
    Finally
      ' This closes the connection only when an exception skipped the normal close above.
      If Not cn Is Nothing Then cn.Close()
    End Try

  End Sub

  Public Overrides Sub Uninstall(ByVal savedState As IDictionary)
    Try
      MyBase.Uninstall(savedState)
    Catch ex As Exception
    End Try
  End Sub

  Public Overrides Sub Commit(ByVal savedState As System.Collections.IDictionary)
    Try
      MyBase.Commit(savedState)
    Catch ex As Exception
    End Try
  End Sub

  Public Overrides Sub Rollback(ByVal savedState As System.Collections.IDictionary)
    Try
      MyBase.Rollback(savedState)
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Each byte becomes two uppercase hex digits (10 becomes "0A"), so a 20-byte SHA-1 hash gives 40
  ''' characters.
  ''' </summary>
  Private Function ToHexString(ByVal bytes() As Byte) As String
    Dim s As String = ""
    For i As Integer = 0 To bytes.Length - 1
      s &= bytes(i).ToString("X2")
    Next
    Return s
  End Function

End Class
