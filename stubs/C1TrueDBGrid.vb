' Stand-in for the third-party grid control C1.Win.C1TrueDBGrid, which no registry here serves:
' a caption over a Windows Forms DataGridView, with only the members that the forms use.
Namespace Global.C1.Win.C1TrueDBGrid

    Public Enum TabActionEnum
        ColumnNavigation
    End Enum

    Public Class RowColChangeEventArgs
        Inherits EventArgs
    End Class

    Public Class PreviewInfo
        Public Property Location As Point
        Public Property Size As Size
        Public Property ZoomFactor As Double
    End Class

    Public Class PrintInfo
        Public Property PageSettings As Printing.PageSettings
    End Class

    ' A data column (CellText) and its display column (Width) at once.
    Public Class C1DataColumn
        Private ReadOnly Spalte As DataGridViewColumn

        Friend Sub New(Spalte As DataGridViewColumn)
            Me.Spalte = Spalte
        End Sub

        Public Function CellText(Zeile As Integer) As String
            Return CStr(Spalte.DataGridView.Rows(Zeile).Cells(Spalte.Index).FormattedValue)
        End Function

        ' Width 0 hides the column.
        Public Property Width As Integer
            Get
                Return If(Spalte.Visible, Spalte.Width, 0)
            End Get
            Set(value As Integer)
                Spalte.Visible = value > 0
                If value > 0 Then Spalte.Width = value
            End Set
        End Property
    End Class

    Public Class Split
        Private ReadOnly Grid As C1TrueDBGrid

        Friend Sub New(Grid As C1TrueDBGrid)
            Me.Grid = Grid
        End Sub

        Public ReadOnly Property DisplayColumns(Index As Integer) As C1DataColumn
            Get
                Return Grid.Columns(Index)
            End Get
        End Property
    End Class

    Public Class C1TrueDBGrid
        Inherits Panel
        Implements ComponentModel.ISupportInitialize

        Public Event RowColChange(sender As Object, e As RowColChangeEventArgs)
        Public Event Change(sender As Object, e As EventArgs)

        Private WithEvents Grid As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False}
        Private ReadOnly CaptionLabel As New Label With {.Dock = DockStyle.Top, .TextAlign = ContentAlignment.MiddleCenter}

        Public Property AllowSort As Boolean = True
        ''' <summary>
        ''' FilterBar, GroupByCaption, Images, LinesPerRow, PropBag, TabAction, PreviewInfo and
        ''' PrintInfo are only stored here and the grid never reads them, unlike C1TrueDBGrid, which
        ''' shows a filter row for FilterBar and restores its layout from PropBag.
        ''' </summary>
        Public Property FilterBar As Boolean
        Public Property GroupByCaption As String
        Public ReadOnly Property Images As New List(Of Image)
        Public Property LinesPerRow As Integer
        Public ReadOnly Property PreviewInfo As New PreviewInfo
        Public ReadOnly Property PrintInfo As New PrintInfo
        Public Property PropBag As String
        Public Property TabAction As TabActionEnum
        Public Property UseCompatibleTextRendering As Boolean

        Public Sub New()
            Controls.Add(Grid)
            Controls.Add(CaptionLabel)
        End Sub

        Public Sub BeginInit() Implements ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public Property Caption As String
            Get
                Return CaptionLabel.Text
            End Get
            Set(value As String)
                CaptionLabel.Text = value
            End Set
        End Property

        Public Property CaptionHeight As Integer
            Get
                Return CaptionLabel.Height
            End Get
            Set(value As Integer)
                CaptionLabel.Height = value
            End Set
        End Property

        Public Property AllowColMove As Boolean
            Get
                Return Grid.AllowUserToOrderColumns
            End Get
            Set(value As Boolean)
                Grid.AllowUserToOrderColumns = value
            End Set
        End Property

        Public Property AlternatingRows As Boolean
            Get
                Return Not Grid.AlternatingRowsDefaultCellStyle.BackColor.IsEmpty
            End Get
            Set(value As Boolean)
                ' Alternating rows get a fixed AliceBlue back colour here, not C1TrueDBGrid's
                ' EvenRow and OddRow styles.
                Grid.AlternatingRowsDefaultCellStyle.BackColor = If(value, Color.AliceBlue, Color.Empty)
            End Set
        End Property

        Public Property DataSource As Object
            Get
                Return Grid.DataSource
            End Get
            Set(value As Object)
                Grid.DataSource = value
            End Set
        End Property

        ' The data's rows: the grid never shows an empty new row.
        Public ReadOnly Property RowCount As Integer
            Get
                Return Grid.RowCount
            End Get
        End Property

        Public Property RowHeight As Integer
            Get
                Return Grid.RowTemplate.Height
            End Get
            Set(value As Integer)
                Grid.RowTemplate.Height = value
                For Each Zeile As DataGridViewRow In Grid.Rows
                    Zeile.Height = value
                Next
            End Set
        End Property

        ' The current row.
        Public ReadOnly Property Bookmark As Integer
            Get
                Return Grid.CurrentCellAddress.Y
            End Get
        End Property

        Public ReadOnly Property Columns(Index As Integer) As C1DataColumn
            Get
                Return New C1DataColumn(Grid.Columns(Index))
            End Get
        End Property

        ''' <summary>
        ''' Index is ignored here: every index gives a Split over the whole grid, whereas
        ''' C1TrueDBGrid keeps separate splits, each with its own display columns.
        ''' </summary>
        Public ReadOnly Property Splits(Index As Integer) As Split
            Get
                Return New Split(Me)
            End Get
        End Property

        Private Sub Grid_ColumnAdded(sender As Object, e As DataGridViewColumnEventArgs) Handles Grid.ColumnAdded
            e.Column.SortMode = If(AllowSort, DataGridViewColumnSortMode.Automatic, DataGridViewColumnSortMode.NotSortable)
        End Sub

        ' A press on the grid is its Click, raised before the press moves the current cell, so that the
        ' RowColChange that follows knows that it was the guest's click.
        Private Sub Grid_MouseDown(sender As Object, e As MouseEventArgs) Handles Grid.MouseDown
            OnClick(e)
        End Sub

        Private Sub Grid_CurrentCellChanged(sender As Object, e As EventArgs) Handles Grid.CurrentCellChanged
            RaiseEvent RowColChange(Me, New RowColChangeEventArgs)
        End Sub

        Private Sub Grid_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles Grid.CellValueChanged
            RaiseEvent Change(Me, EventArgs.Empty)
        End Sub
    End Class
End Namespace
