''' <summary>
''' Displays an exception in a form: once shown, its message fills the title and its full text fills
''' the detail box, and the button closes and disposes the form.
''' </summary>
Public Class AppException
    ''' <summary>
    ''' Must be set before the form is shown, because the Shown handler reads it without a null
    ''' check.
    ''' </summary>
    Public _ex As Exception

    Private Sub AppException_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub AppException_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        appexc.Text = _ex.ToString()
        excTitle.Text = _ex.Message
    End Sub
End Class
