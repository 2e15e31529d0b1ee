' Part of the stand-in for the Infragistics Windows Forms controls (see Win.vb).

Namespace Misc

    Public Enum SplitButtonDisplayStyle
        [Default]
        Button
    End Enum

    Public Class UltraButton
        Inherits Button

        Public Property ButtonStyle As UIElementButtonStyle
        Public Property ShowFocusRect As Boolean
        Public Property UseOsThemes As DefaultableBoolean
    End Class

    ''' <summary>
    ''' Holds the control that a drop-down button shows.
    ''' </summary>
    Public Class UltraPopupControlContainer
        Inherits Component

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public Property PopupControl As Control
    End Class

    ''' <summary>
    ''' A button that, clicked, raises DroppingDown and, unless that is cancelled, drops down its
    ''' container's PopupControl under itself; ClosedUp is raised when the drop-down closes.
    ''' </summary>
    Public Class UltraDropDownButton
        Inherits Button

        Private popup As ToolStripDropDown

        Public Event DroppingDown As CancelEventHandler
        Public Event ClosedUp As EventHandler

        Public Property AcceptsFocus As Boolean
        Public Property Appearance As Appearance
        Public Property ButtonStyle As UIElementButtonStyle
        Public Property PopupItemKey As String
        Public Property PopupItemProvider As UltraPopupControlContainer
        Public Property Style As SplitButtonDisplayStyle
        Public Property UseOsThemes As DefaultableBoolean
        Public Property WrapText As Boolean

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            Dim args As New CancelEventArgs()
            RaiseEvent DroppingDown(Me, args)
            If args.Cancel OrElse PopupItemProvider Is Nothing OrElse PopupItemProvider.PopupControl Is Nothing Then Return
            If popup Is Nothing Then
                Dim content As Control = PopupItemProvider.PopupControl
                content.Visible = True
                popup = New ToolStripDropDown()
                popup.Items.Add(New ToolStripControlHost(content) With {.AutoSize = False, .Size = content.Size})
                AddHandler popup.Closed, AddressOf Popup_Closed
            End If
            popup.Show(Me, New Point(0, Height))
        End Sub

        Private Sub Popup_Closed(ByVal sender As Object, ByVal e As ToolStripDropDownClosedEventArgs)
            RaiseEvent ClosedUp(Me, EventArgs.Empty)
        End Sub
    End Class
End Namespace
