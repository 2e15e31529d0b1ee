' Part of the stand-in for the Infragistics Windows Forms controls (see Win.vb).

Namespace UltraWinEditors

    Public Class ValueListItem
        Public Sub New(ByVal dataValue As Object, ByVal displayText As String)
            Me.DataValue = dataValue
            Me.DisplayText = displayText
        End Sub

        ''' <summary>
        ''' DataValue and DisplayText are fixed at construction in this stub, unlike Infragistics,
        ''' where both can be set later.
        ''' </summary>
        Public ReadOnly Property DataValue As Object
        Public ReadOnly Property DisplayText As String

        Public Overrides Function ToString() As String
            Return DisplayText
        End Function
    End Class

    Public Class ValueListItemsCollection
        Private ReadOnly inner As ComboBox.ObjectCollection

        Friend Sub New(ByVal items As ComboBox.ObjectCollection)
            inner = items
        End Sub

        Public Function Add(ByVal dataValue As Object, ByVal displayText As String) As ValueListItem
            Dim item As New ValueListItem(dataValue, displayText)
            inner.Add(item)
            Return item
        End Function

        Public Sub Clear()
            inner.Clear()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return inner.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As ValueListItem
            Get
                Return CType(inner(index), ValueListItem)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A combo box of items with a data value and a display text; Value is the selected item's data
    ''' value.
    ''' </summary>
    Public Class UltraComboEditor
        Inherits ComboBox
        Implements ISupportInitialize

        Public Event ValueChanged As EventHandler

        Public Sub New()
            Items = New ValueListItemsCollection(MyBase.Items)
        End Sub

        Public Shadows ReadOnly Property Items As ValueListItemsCollection

        Public Shadows Property DropDownStyle As DropDownStyle
            Get
                Return If(MyBase.DropDownStyle = ComboBoxStyle.DropDownList, DropDownStyle.DropDownList, DropDownStyle.DropDown)
            End Get
            Set(ByVal value As DropDownStyle)
                MyBase.DropDownStyle = If(value = DropDownStyle.DropDownList, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
            End Set
        End Property

        Public Property Value As Object
            Get
                Dim item As ValueListItem = TryCast(SelectedItem, ValueListItem)
                Return If(item Is Nothing, Nothing, item.DataValue)
            End Get
            Set(ByVal value As Object)
                For Each item As ValueListItem In MyBase.Items
                    If Object.Equals(item.DataValue, value) Then
                        SelectedItem = item
                        Return
                    End If
                Next
                SelectedIndex = -1
            End Set
        End Property

        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
