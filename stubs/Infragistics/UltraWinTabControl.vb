' Part of the stand-in for the Infragistics Windows Forms controls (see Win.vb).

Namespace UltraWinTabControl

    Public Enum UltraTabControlStyle
        [Default]
        VisualStudio2005
    End Enum

    Public Enum ViewStyle
        [Default]
        VisualStudio
    End Enum

    Public Class UltraTabPageControl
        Inherits Panel
    End Class

    Public Class UltraTabSharedControlsPage
        Inherits Panel
    End Class

    Public Class UltraTab
        Friend Owner As UltraTabControl
        Friend Header As RadioButton

        Public Property Appearance As Appearance
        Public Property ClientAreaAppearance As Appearance
        Public Property SelectedAppearance As Appearance
        Public Property TabPage As UltraTabPageControl
        Public Property Text As String

        Public ReadOnly Property Index As Integer
            Get
                Return Owner.Tabs.IndexOf(Me)
            End Get
        End Property
    End Class

    Public Class UltraTabsCollection
        Inherits ObjectModel.Collection(Of UltraTab)

        Private ReadOnly owner As UltraTabControl

        Friend Sub New(ByVal control As UltraTabControl)
            owner = control
        End Sub

        Public Sub AddRange(ByVal tabs() As UltraTab)
            For Each tab As UltraTab In tabs
                Add(tab)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As UltraTab)
            MyBase.InsertItem(index, item)
            owner.TabAdded(item)
        End Sub
    End Class

    Public Class SelectedTabChangedEventArgs
        Inherits EventArgs

        Public Sub New(ByVal selected As UltraTab)
            Tab = selected
        End Sub

        Public ReadOnly Property Tab As UltraTab
    End Class

    ''' <summary>
    ''' A row of tab headers over the area where the selected tab's page shows.
    ''' </summary>
    Public Class UltraTabControl
        Inherits Panel
        Implements ISupportInitialize

        Private ReadOnly headers As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 26}
        Private selected As UltraTab

        Public Event SelectedTabChanged(ByVal sender As Object, ByVal e As SelectedTabChangedEventArgs)

        Public Sub New()
            Tabs = New UltraTabsCollection(Me)
            Controls.Add(headers)
        End Sub

        Public ReadOnly Property Tabs As UltraTabsCollection
        ''' <summary>
        ''' These appearance and style settings are only stored in this stub and the headers are
        ''' plain toggle buttons, unlike Infragistics, which draws the tabs from them.
        ''' </summary>
        Public Property ActiveTabAppearance As Appearance
        Public Property Appearance As Appearance
        Public Property ClientAreaAppearance As Appearance
        Public Property HotTrackAppearance As Appearance
        Public Property TabHeaderAreaAppearance As Appearance
        ''' <summary>
        ''' SharedControlsPage is only stored and never shown in this stub, unlike Infragistics,
        ''' which shows its controls on every tab.
        ''' </summary>
        Public Property SharedControlsPage As UltraTabSharedControlsPage
        Public Property Style As UltraTabControlStyle
        Public Property TabPadding As Size
        Public Property ViewStyle As ViewStyle

        Friend Sub TabAdded(ByVal tab As UltraTab)
            tab.Owner = Me
            ' The header takes the tab's Text only once in this stub, so a later change to Text
            ' doesn't show, unlike Infragistics.
            tab.Header = New RadioButton With {.Appearance = Windows.Forms.Appearance.Button, .AutoSize = True, .Text = tab.Text}
            AddHandler tab.Header.Click, Sub() SelectedTab = tab
            headers.Controls.Add(tab.Header)
            If tab.TabPage IsNot Nothing Then tab.TabPage.Visible = False
            If selected Is Nothing Then SelectedTab = tab
        End Sub

        Public Property SelectedTab As UltraTab
            Get
                Return selected
            End Get
            Set(ByVal value As UltraTab)
                If value Is selected Then Return
                selected = value
                For Each tab As UltraTab In Tabs
                    tab.Header.Checked = tab Is value
                    If tab.TabPage IsNot Nothing Then tab.TabPage.Visible = tab Is value
                Next
                PerformLayout()
                RaiseEvent SelectedTabChanged(Me, New SelectedTabChangedEventArgs(value))
            End Set
        End Property

        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            If selected IsNot Nothing AndAlso selected.TabPage IsNot Nothing Then
                selected.TabPage.Bounds = New Rectangle(0, headers.Height, ClientSize.Width, ClientSize.Height - headers.Height)
            End If
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
