' Part of the stand-in for the Infragistics Windows Forms controls (see Win.vb).

Namespace UltraWinGrid

    Public Enum AutoFitStyle
        [Default]
        ExtendLastColumn
    End Enum

    Public Enum SortIndicator
        [Default]
        None
        Ascending
        Descending
    End Enum

    Public Enum ScrollStyle
        [Default]
        Immediate
    End Enum

    Public Enum ScrollBounds
        [Default]
        ScrollToFill
    End Enum

    Public Enum HeaderClickAction
        [Default]
        SortMulti
    End Enum

    Public Enum CellClickAction
        [Default]
        EditAndSelectText
    End Enum

    Public Enum AllowAddNew
        [Default]
        No
    End Enum

    Public Enum ViewStyle
        [Default]
        SingleBand
    End Enum

    <Flags()> _
    Public Enum SummaryDisplayAreas
        None = 0
        BottomFixed = 1
        GroupByRowsFooter = 2
    End Enum

    Public Class ColumnHeader
        Public Property VisiblePosition As Integer
    End Class

    ''' <summary>
    ''' A column as the designer lists it, or, once the grid is bound, one of the grid's own columns.
    ''' </summary>
    Public Class UltraGridColumn
        Private ReadOnly column As DataGridViewColumn
        Private indicator As SortIndicator

        Public Sub New(ByVal key As String)
            Me.Key = key
        End Sub

        ''' <summary>
        ''' visiblePosition, valueList, sortIndex and hidden are ignored in this stub, so a hidden
        ''' column still shows, unlike Infragistics, which applies them.
        ''' </summary>
        Public Sub New(ByVal key As String, ByVal visiblePosition As Integer, ByVal valueList As Object, ByVal sortIndex As Integer,
                       ByVal sortIndicator As SortIndicator, ByVal hidden As Boolean)
            Me.Key = key
            indicator = sortIndicator
        End Sub

        Friend Sub New(ByVal gridColumn As DataGridViewColumn)
            column = gridColumn
            Key = gridColumn.Name
        End Sub

        Public ReadOnly Property Key As String
        Public ReadOnly Property Header As New ColumnHeader
        Public Property AutoCompleteMode As AutoCompleteMode

        ''' <summary>
        ''' A column not bound to the grid reports 0 and drops a Width or Format set on it in this
        ''' stub, unlike Infragistics, which keeps them.
        ''' </summary>
        Public Property Width As Integer
            Get
                Return If(column Is Nothing, 0, column.Width)
            End Get
            Set(ByVal value As Integer)
                If column IsNot Nothing Then column.Width = value
            End Set
        End Property

        Public Sub PerformAutoResize()
            If column IsNot Nothing Then column.DataGridView.AutoResizeColumn(column.Index)
        End Sub

        Public Property SortIndicator As SortIndicator
            Get
                Return indicator
            End Get
            Set(ByVal value As SortIndicator)
                ' On a bound column only the header glyph changes in this stub and the rows are
                ' not sorted, unlike Infragistics, which sorts by the indicator.
                indicator = value
                If column IsNot Nothing Then
                    column.HeaderCell.SortGlyphDirection = If(value = SortIndicator.Ascending, SortOrder.Ascending,
                        If(value = SortIndicator.Descending, SortOrder.Descending, SortOrder.None))
                End If
            End Set
        End Property

        Public Property Format As String
            Get
                Return If(column Is Nothing, Nothing, column.DefaultCellStyle.Format)
            End Get
            Set(ByVal value As String)
                If column IsNot Nothing Then column.DefaultCellStyle.Format = value
            End Set
        End Property
    End Class

    Public Class ColumnsCollection
        Inherits List(Of UltraGridColumn)

        Public Overloads Sub AddRange(ByVal columns() As Object)
            For Each column As UltraGridColumn In columns
                Add(column)
            Next
        End Sub
    End Class

    Public Class UltraGridBand
        Public Sub New(ByVal key As String, ByVal parentIndex As Integer)
        End Sub

        Public ReadOnly Property Columns As New ColumnsCollection
    End Class

    Public Class GroupByBox
        Public Property Appearance As Appearance
        Public Property BandLabelAppearance As Appearance
        Public Property BorderStyle As UIElementBorderStyle
        Public Property PromptAppearance As Appearance
    End Class

    ''' <summary>
    ''' The override's settings are only stored in this stub: the grid stays read-only and draws
    ''' none of these appearances, unlike Infragistics, which applies them.
    ''' </summary>
    Public Class UltraGridOverride
        Public Property ActiveCellAppearance As Appearance
        Public Property ActiveRowAppearance As Appearance
        Public Property AllowAddNew As AllowAddNew
        Public Property AllowDelete As DefaultableBoolean
        Public Property AllowUpdate As DefaultableBoolean
        Public Property BorderStyleCell As UIElementBorderStyle
        Public Property BorderStyleHeader As UIElementBorderStyle
        Public Property BorderStyleRow As UIElementBorderStyle
        Public Property CardAreaAppearance As Appearance
        Public Property CellAppearance As Appearance
        Public Property CellClickAction As CellClickAction
        Public Property CellPadding As Integer
        Public Property GroupByRowAppearance As Appearance
        Public Property HeaderAppearance As Appearance
        Public Property HeaderClickAction As HeaderClickAction
        Public Property HeaderStyle As HeaderStyle
        Public Property RowAppearance As Appearance
        Public Property RowSelectors As DefaultableBoolean
        Public Property SelectedRowAppearance As Appearance
        Public Property SummaryDisplayArea As SummaryDisplayAreas
        Public Property TemplateAddRowAppearance As Appearance
        Public Property WrapHeaderText As DefaultableBoolean
    End Class

    Public Class UltraGridLayout
        ''' <summary>
        ''' Band 0 holds the grid's columns once it is bound.
        ''' </summary>
        Public ReadOnly Property Bands As New List(Of UltraGridBand)
        Public ReadOnly Property BandsSerializer As List(Of UltraGridBand)
            Get
                Return Bands
            End Get
        End Property
        Public ReadOnly Property GroupByBox As New GroupByBox
        Public ReadOnly Property Override As New UltraGridOverride
        Public Property Appearance As Appearance
        Public Property AutoFitStyle As AutoFitStyle
        Public Property BorderStyle As UIElementBorderStyle
        Public Property CaptionAppearance As Appearance
        Public Property CaptionVisible As DefaultableBoolean
        Public Property MaxColScrollRegions As Integer
        Public Property MaxRowScrollRegions As Integer
        Public Property ScrollBarLook As UltraWinScrollBar.ScrollBarLook
        Public Property ScrollBounds As ScrollBounds
        Public Property ScrollStyle As ScrollStyle
        Public Property ViewStyle As ViewStyle
    End Class

    Public Class UltraGridCell
        Private ReadOnly cell As DataGridViewCell

        Friend Sub New(ByVal gridCell As DataGridViewCell)
            cell = gridCell
        End Sub

        Public ReadOnly Property Value As Object
            Get
                Return cell.Value
            End Get
        End Property

        ''' <summary>
        ''' An Image set to an index into the grid's ImageList is drawn in the cell.
        ''' </summary>
        Public ReadOnly Property Appearance As Appearance
            Get
                If cell.Tag Is Nothing Then cell.Tag = New Appearance
                Return CType(cell.Tag, Appearance)
            End Get
        End Property
    End Class

    Public Class UltraGridRow
        Private ReadOnly row As DataGridViewRow

        Friend Sub New(ByVal gridRow As DataGridViewRow)
            row = gridRow
        End Sub

        Public ReadOnly Property Cells(ByVal index As Integer) As UltraGridCell
            Get
                Return New UltraGridCell(row.Cells(index))
            End Get
        End Property
    End Class

    Public Class InitializeLayoutEventArgs
        Inherits EventArgs

        Public Sub New(ByVal gridLayout As UltraGridLayout)
            Layout = gridLayout
        End Sub

        Public ReadOnly Property Layout As UltraGridLayout
    End Class

    Public Class InitializeRowEventArgs
        Inherits EventArgs

        Public Sub New(ByVal gridRow As UltraGridRow)
            Row = gridRow
        End Sub

        Public ReadOnly Property Row As UltraGridRow
    End Class

    ''' <summary>
    ''' A read-only grid of its DataSource under a caption (Text).
    ''' </summary>
    Public Class UltraGrid
        Inherits Panel
        Implements ISupportInitialize

        ''' <summary>
        ''' The caption always shows in this stub, whatever CaptionVisible says, unlike
        ''' Infragistics, which hides it when that is False.
        ''' </summary>
        Private ReadOnly caption As New Label With {.Dock = DockStyle.Top, .Height = 20, .TextAlign = ContentAlignment.MiddleLeft}
        Private WithEvents grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
            .AllowUserToDeleteRows = False, .RowHeadersVisible = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect}

        Public Event InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs)
        Public Event InitializeRow(ByVal sender As Object, ByVal e As InitializeRowEventArgs)

        Public Sub New()
            Controls.Add(grid)
            Controls.Add(caption)
        End Sub

        Public ReadOnly Property DisplayLayout As New UltraGridLayout
        Public Property ImageList As ImageList
        Public Property UseOsThemes As DefaultableBoolean

        Public Overrides Property Text As String
            Get
                Return caption.Text
            End Get
            Set(ByVal value As String)
                caption.Text = value
            End Set
        End Property

        ''' <summary>
        ''' Binding lays out band 0 from the data's columns, then raises InitializeLayout, and
        ''' InitializeRow for each row.
        ''' </summary>
        Public Property DataSource As Object
            Get
                Return grid.DataSource
            End Get
            Set(ByVal value As Object)
                grid.DataSource = value
                Dim band As New UltraGridBand("Band 0", -1)
                For Each column As DataGridViewColumn In grid.Columns
                    band.Columns.Add(New UltraGridColumn(column))
                Next
                ' Binding drops the bands listed by the designer in this stub, so their column
                ' settings are lost, unlike Infragistics, which applies them to the bound columns
                ' of the same key.
                DisplayLayout.Bands.Clear()
                DisplayLayout.Bands.Add(band)
                RaiseEvent InitializeLayout(Me, New InitializeLayoutEventArgs(DisplayLayout))
                ' InitializeRow is raised only when DataSource is set in this stub, unlike
                ' Infragistics, which also raises it for rows added or changed later.
                For Each row As DataGridViewRow In grid.Rows
                    RaiseEvent InitializeRow(Me, New InitializeRowEventArgs(New UltraGridRow(row)))
                Next
            End Set
        End Property

        Private Sub grid_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs) Handles grid.CellPainting
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse ImageList Is Nothing Then Return
            Dim look As Appearance = TryCast(grid(e.ColumnIndex, e.RowIndex).Tag, Appearance)
            ' Only an Integer image index is drawn in this stub, unlike Infragistics, whose
            ' Appearance.Image also takes an Image.
            If look Is Nothing OrElse Not TypeOf look.Image Is Integer Then Return
            e.CellStyle.Padding = New Padding(ImageList.ImageSize.Width + 2, 0, 0, 0)
            e.Paint(e.CellBounds, DataGridViewPaintParts.All)
            ImageList.Draw(e.Graphics, e.CellBounds.Left + 1, e.CellBounds.Top + (e.CellBounds.Height - ImageList.ImageSize.Height) \ 2, CInt(look.Image))
            e.Handled = True
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
