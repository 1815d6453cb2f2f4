' Stand-in for ComponentOne's C1FlexGrid, which can't be had here: a DataGridView whose fixed row 0
' is the column header (its cells are the column captions) and whose data row r (r >= 1) is the
' DataGridView row r - 1. Only the members that UC1 and its designer use.
Namespace C1.Win.C1FlexGrid

    Public Enum ClearFlags
        UserData
    End Enum

    Public Enum FocusRectEnum
        None
    End Enum

    Public Enum SelectionModeEnum
        Row
    End Enum

    Public Enum VisualStyle
        Office2007Blue
    End Enum

    Public Class RowColEventArgs
        Inherits EventArgs

        Private ReadOnly m_row As Integer
        Private ReadOnly m_col As Integer

        Public Sub New(ByVal row As Integer, ByVal col As Integer)
            m_row = row
            m_col = col
        End Sub

        Public ReadOnly Property Row As Integer
            Get
                Return m_row
            End Get
        End Property

        Public ReadOnly Property Col As Integer
            Get
                Return m_col
            End Get
        End Property
    End Class

    Public Class C1FlexGrid
        Inherits DataGridView

        ' Raised when the user has resized a column by dragging (Row is -1), not when code sets a width.
        Public Event AfterResizeColumn(ByVal sender As Object, ByVal e As RowColEventArgs)

        Private ReadOnly m_rows As RowCollection
        Private ReadOnly m_cols As ColumnCollection
        Private m_extendLastCol As Boolean
        Private m_selectionMode As SelectionModeEnum
        Private m_widthsAtMouseDown As Integer()

        Public Sub New()
            m_rows = New RowCollection(Me)
            m_cols = New ColumnCollection(Me)
            RowHeadersVisible = False
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            ' Whole-row selection is the only mode this stand-in knows.
            SelectionMode = SelectionModeEnum.Row
        End Sub

        Public Property ColumnInfo As String
        Public Property StyleInfo As String
        Public Property FocusRect As FocusRectEnum
        Public Property VisualStyle As VisualStyle

        Public Property AllowEditing As Boolean
            Get
                Return Not MyBase.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                MyBase.ReadOnly = Not value
            End Set
        End Property

        Public Shadows Property SelectionMode As SelectionModeEnum
            Get
                Return m_selectionMode
            End Get
            Set(ByVal value As SelectionModeEnum)
                m_selectionMode = value
                MyBase.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            End Set
        End Property

        ' The last visible column takes the width that the others leave.
        Public Property ExtendLastCol As Boolean
            Get
                Return m_extendLastCol
            End Get
            Set(ByVal value As Boolean)
                m_extendLastCol = value
                ApplyExtendLastCol()
            End Set
        End Property

        Public Shadows ReadOnly Property Rows As RowCollection
            Get
                Return m_rows
            End Get
        End Property

        Public ReadOnly Property Cols As ColumnCollection
            Get
                Return m_cols
            End Get
        End Property

        ' Row 0 gives the column's caption, row r >= 1 the value of DataGridView row r - 1.
        Default Public Shadows ReadOnly Property Item(ByVal row As Integer, ByVal col As Integer) As Object
            Get
                If row = 0 Then
                    Return MyBase.Columns(col).HeaderText
                End If
                Return MyBase.Rows(row - 1).Cells(col).Value
            End Get
        End Property

        ' The current data row in grid numbering (1 is the first data row), -1 when there is none.
        Public ReadOnly Property RowSel As Integer
            Get
                If CurrentCellAddress.Y < 0 Then
                    Return -1
                End If
                Return CurrentCellAddress.Y + 1
            End Get
        End Property

        ' The stand-in keeps no data beside the cell values, so this empties the data cells;
        ' captions, rows and columns stay.
        Public Sub Clear(ByVal flags As ClearFlags)
            For Each gridRow As DataGridViewRow In MyBase.Rows
                For Each cell As DataGridViewCell In gridRow.Cells
                    cell.Value = Nothing
                Next
            Next
        End Sub

        ' Adds a data row from tab-separated text, one piece per column. The cells hold the text.
        ' The first data row added to an empty grid becomes the selected row.
        Public Sub AddItem(ByVal text As String)
            Dim pieces As String() = text.Split(ControlChars.Tab)
            Dim index As Integer = MyBase.Rows.Add()
            Dim cells As DataGridViewCellCollection = MyBase.Rows(index).Cells
            For i As Integer = 0 To Math.Min(pieces.Length, cells.Count) - 1
                cells(i).Value = pieces(i)
            Next
            If MyBase.Rows.Count = 1 Then
                SelectFirstRow()
            End If
        End Sub

        ' Removing the selected row selects the row that takes its place (the last row when it was last).
        Public Sub RemoveItem(ByVal row As Integer)
            Dim current As Point = CurrentCellAddress
            MyBase.Rows.RemoveAt(row - 1)
            If current.Y = row - 1 AndAlso MyBase.Rows.Count > 0 Then
                CurrentCell = MyBase.Rows(Math.Min(row - 1, MyBase.Rows.Count - 1)).Cells(current.X)
            End If
        End Sub

        Public Sub AutoSizeRows()
            AutoResizeRows()
        End Sub

        Private Sub SelectFirstRow()
            For Each column As DataGridViewColumn In MyBase.Columns
                If column.Visible Then
                    CurrentCell = MyBase.Rows(0).Cells(column.Index)
                    Return
                End If
            Next
            MyBase.Rows(0).Selected = True
        End Sub

        Friend Sub ApplyExtendLastCol()
            Dim last As Integer = -1
            For Each column As DataGridViewColumn In MyBase.Columns
                If column.Visible Then
                    last = column.Index
                End If
            Next
            For Each column As DataGridViewColumn In MyBase.Columns
                If m_extendLastCol AndAlso column.Index = last Then
                    column.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                Else
                    column.AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
                End If
            Next
        End Sub

        ' A user resize happens between a mouse press and its release on the grid: the widths are
        ' taken at the press and compared after the release.
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            m_widthsAtMouseDown = ColumnWidths()
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            Dim before As Integer() = m_widthsAtMouseDown
            m_widthsAtMouseDown = Nothing
            If before Is Nothing OrElse before.Length <> MyBase.Columns.Count Then
                Return
            End If
            Dim resized As Integer = -1
            For i As Integer = 0 To before.Length - 1
                If MyBase.Columns(i).Width <> before(i) Then
                    ' The column that fills the remaining width only follows the one dragged.
                    If resized < 0 OrElse MyBase.Columns(resized).InheritedAutoSizeMode = DataGridViewAutoSizeColumnMode.Fill Then
                        resized = i
                    End If
                End If
            Next
            If resized >= 0 Then
                RaiseEvent AfterResizeColumn(Me, New RowColEventArgs(-1, resized))
            End If
        End Sub

        Private Function ColumnWidths() As Integer()
            Dim widths(MyBase.Columns.Count - 1) As Integer
            For i As Integer = 0 To widths.Length - 1
                widths(i) = MyBase.Columns(i).Width
            Next
            Return widths
        End Function
    End Class

    ' Rows of the grid; the count includes the fixed header row.
    Public Class RowCollection
        Private ReadOnly m_grid As C1FlexGrid

        Friend Sub New(ByVal grid As C1FlexGrid)
            m_grid = grid
        End Sub

        ' Kept only: row 0 is always the one fixed row.
        Public Property Fixed As Integer = 1

        Public Property Count As Integer
            Get
                Return DirectCast(m_grid, DataGridView).Rows.Count + 1
            End Get
            Set(ByVal value As Integer)
                Dim gridRows As DataGridViewRowCollection = DirectCast(m_grid, DataGridView).Rows
                Dim wanted As Integer = Math.Max(value - 1, 0)
                If wanted = 0 Then
                    gridRows.Clear()
                End If
                While gridRows.Count > wanted
                    gridRows.RemoveAt(gridRows.Count - 1)
                End While
                If gridRows.Count < wanted Then
                    gridRows.Add(wanted - gridRows.Count)
                End If
            End Set
        End Property

        ' The height of new rows.
        Public Property DefaultSize As Integer
            Get
                Return m_grid.RowTemplate.Height
            End Get
            Set(ByVal value As Integer)
                m_grid.RowTemplate.Height = value
            End Set
        End Property
    End Class

    Public Class ColumnCollection
        Private ReadOnly m_grid As C1FlexGrid

        Friend Sub New(ByVal grid As C1FlexGrid)
            m_grid = grid
        End Sub

        Public Property Count As Integer
            Get
                Return m_grid.Columns.Count
            End Get
            Set(ByVal value As Integer)
                m_grid.ColumnCount = value
                m_grid.ApplyExtendLastCol()
            End Set
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As Column
            Get
                Return New Column(m_grid, m_grid.Columns(index))
            End Get
        End Property
    End Class

    ' One column of the grid; its caption is the column header's text.
    Public Class Column
        Private ReadOnly m_grid As C1FlexGrid
        Private ReadOnly m_column As DataGridViewColumn

        Friend Sub New(ByVal grid As C1FlexGrid, ByVal column As DataGridViewColumn)
            m_grid = grid
            m_column = column
        End Sub

        Public Property Caption As String
            Get
                Return m_column.HeaderText
            End Get
            Set(ByVal value As String)
                m_column.HeaderText = value
            End Set
        End Property

        Public Property Name As String
            Get
                Return m_column.Name
            End Get
            Set(ByVal value As String)
                m_column.Name = value
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return m_column.Visible
            End Get
            Set(ByVal value As Boolean)
                m_column.Visible = value
                m_grid.ApplyExtendLastCol()
            End Set
        End Property

        Public Property DataType As Type
            Get
                Return m_column.ValueType
            End Get
            Set(ByVal value As Type)
                m_column.ValueType = value
            End Set
        End Property

        ' A DataGridView column is never narrower than its MinimumWidth, so a smaller width gives that.
        Public Property Width As Integer
            Get
                Return m_column.Width
            End Get
            Set(ByVal value As Integer)
                m_column.Width = Math.Max(value, m_column.MinimumWidth)
            End Set
        End Property
    End Class

End Namespace
