' STAND-IN for the ComponentOne grid control (C1.Win.C1FlexGrid), which no package registry serves.
' Written from FlawCheck2008's callers only, on a DataGridView: DataSource takes a DataTable, grid
' row 0 is the header and data row r is table row r - 1; Rows(r)(c) reads and writes the bound
' table in the grid's column order (Cols(i).Move reorders the grid only); the user picks a row
' and edits cells in the DataGridView, and Row follows that choice.
Imports System.ComponentModel
Imports System.Data

Namespace Global.C1.Win.C1FlexGrid
    Public Class C1FlexGrid
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly mView As New DataGridView
        Private mTable As DataTable
        Private mRow As Integer
        Friend ReadOnly Columns As New List(Of Column)

        Public Event RowColChange As EventHandler

        Public ReadOnly Property Rows As RowCollection
        Public ReadOnly Property Cols As ColumnCollection
        Public Property AllowDragging As AllowDraggingEnum
        Public Property AllowSorting As AllowSortingEnum
        Public Property ColumnInfo As String
        Public Property StyleInfo As String
        Public Property FocusRect As FocusRectEnum
        Public Property HighLight As HighLightEnum
        Public Property KeyActionEnter As KeyActionEnum
        Public Property KeyActionTab As KeyActionEnum
        Public Property SelectionMode As SelectionModeEnum

        Public Sub New()
            Rows = New RowCollection(Me)
            Cols = New ColumnCollection(Me)
            With mView
                .Dock = DockStyle.Fill
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AllowUserToOrderColumns = False
                .MultiSelect = False
                .RowHeadersVisible = False
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            End With
            Controls.Add(mView)
            AddHandler mView.CurrentCellChanged, AddressOf View_CurrentCellChanged
            AddHandler mView.DataBindingComplete, Sub() ShowColumns()
            AddHandler mView.CellClick, Sub() OnClick(EventArgs.Empty)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Property AllowEditing As Boolean
            Get
                Return Not mView.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                mView.ReadOnly = Not value
            End Set
        End Property

        ''' <summary>Binds a DataTable; its columns, added or removed later too, become the grid's columns.</summary>
        Public Property DataSource As Object
            Get
                Return mTable
            End Get
            Set(ByVal value As Object)
                If mTable IsNot Nothing Then RemoveHandler mTable.Columns.CollectionChanged, AddressOf Table_ColumnsChanged
                mTable = DirectCast(value, DataTable)
                Columns.Clear()
                If mTable IsNot Nothing Then
                    For Each dc As DataColumn In mTable.Columns
                        Columns.Add(New Column(Me, dc))
                    Next
                    AddHandler mTable.Columns.CollectionChanged, AddressOf Table_ColumnsChanged
                End If
                mView.DataSource = mTable
                mRow = If(Rows.Count > 1, 1, 0)
                ShowColumns()
            End Set
        End Property

        ''' <summary>Unbinds the grid.</summary>
        Public Sub Clear()
            DataSource = Nothing
        End Sub

        ''' <summary>The selected row (1 is the first data row).</summary>
        Public Property Row As Integer
            Get
                Return mRow
            End Get
            Set(ByVal value As Integer)
                mRow = value
                Try
                    If value >= 1 AndAlso value <= mView.Rows.Count AndAlso mView.ColumnCount > 0 Then
                        mView.CurrentCell = mView.Rows(value - 1).Cells(FirstVisibleCell())
                    End If
                Catch ex As InvalidOperationException
                End Try
                RaiseEvent RowColChange(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>The selected column, in the grid's order.</summary>
        Public ReadOnly Property Col As Integer
            Get
                If mView.CurrentCell Is Nothing Then Return 0
                Dim name As String = mView.Columns(mView.CurrentCell.ColumnIndex).DataPropertyName
                Return Columns.FindIndex(Function(c) c.DataColumn.ColumnName = name)
            End Get
        End Property

        ''' <summary>Commits the cell being edited to the bound table.</summary>
        Public Shadows Sub Update()
            mView.EndEdit()
            If mTable IsNot Nothing AndAlso BindingContext IsNot Nothing Then BindingContext(mTable).EndCurrentEdit()
            MyBase.Update()
        End Sub

        Friend Function RowData(ByVal r As Integer) As DataRow
            Return mTable.DefaultView(r - 1).Row
        End Function

        Friend ReadOnly Property DataRowCount As Integer
            Get
                Return If(mTable Is Nothing, 0, mTable.DefaultView.Count)
            End Get
        End Property

        Private Function FirstVisibleCell() As Integer
            Dim c As DataGridViewColumn = mView.Columns.GetFirstColumn(DataGridViewElementStates.Visible)
            Return If(c Is Nothing, 0, c.Index)
        End Function

        Private Sub Table_ColumnsChanged(ByVal sender As Object, ByVal e As CollectionChangeEventArgs)
            Dim dc As DataColumn = TryCast(e.Element, DataColumn)
            If e.Action = CollectionChangeAction.Add AndAlso dc IsNot Nothing Then
                Columns.Add(New Column(Me, dc))
            ElseIf e.Action = CollectionChangeAction.Remove AndAlso dc IsNot Nothing Then
                Columns.RemoveAll(Function(c) c.DataColumn Is dc)
            End If
            ShowColumns()
        End Sub

        ''' <summary>Puts the grid's column order, captions, widths and colours on the view.</summary>
        Friend Sub ShowColumns()
            For i As Integer = 0 To Columns.Count - 1
                Dim vc As DataGridViewColumn = Columns(i).ViewColumn
                If vc Is Nothing Then Continue For
                vc.DisplayIndex = Math.Min(i, mView.ColumnCount - 1)
                vc.HeaderText = Columns(i).Caption
                vc.Width = Columns(i).Width
                vc.DefaultCellStyle.BackColor = Columns(i).Style.BackColor
                vc.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End Sub

        Friend Function ViewColumn(ByVal dc As DataColumn) As DataGridViewColumn
            For Each vc As DataGridViewColumn In mView.Columns
                If vc.DataPropertyName = dc.ColumnName Then Return vc
            Next
            Return Nothing
        End Function

        Private Sub View_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs)
            If mView.CurrentCell Is Nothing Then Return
            mRow = mView.CurrentCell.RowIndex + 1
            RaiseEvent RowColChange(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class RowCollection
        Private ReadOnly mGrid As C1FlexGrid

        Friend Sub New(ByVal grid As C1FlexGrid)
            mGrid = grid
        End Sub

        ''' <summary>The header row plus one row per table row.</summary>
        Public ReadOnly Property Count As Integer
            Get
                Return mGrid.DataRowCount + 1
            End Get
        End Property

        Public Property DefaultSize As Integer

        Default Public ReadOnly Property Item(ByVal index As Integer) As Row
            Get
                Return New Row(mGrid, index)
            End Get
        End Property
    End Class

    Public Class Row
        Private ReadOnly mGrid As C1FlexGrid, mIndex As Integer

        Friend Sub New(ByVal grid As C1FlexGrid, ByVal index As Integer)
            mGrid = grid
            mIndex = index
        End Sub

        ''' <summary>Row 0 gives the captions; an empty cell reads as Nothing.</summary>
        Default Public Property Item(ByVal col As Integer) As Object
            Get
                Dim c As Column = mGrid.Columns(col)
                If mIndex = 0 Then Return c.Caption
                Dim v As Object = mGrid.RowData(mIndex)(c.DataColumn)
                Return If(v Is DBNull.Value, Nothing, v)
            End Get
            Set(ByVal value As Object)
                Dim c As Column = mGrid.Columns(col)
                If mIndex = 0 Then
                    c.Caption = CStr(value)
                Else
                    mGrid.RowData(mIndex)(c.DataColumn) = If(value, DBNull.Value)
                End If
            End Set
        End Property
    End Class

    Public Class ColumnCollection
        Private ReadOnly mGrid As C1FlexGrid

        Friend Sub New(ByVal grid As C1FlexGrid)
            mGrid = grid
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mGrid.Columns.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As Column
            Get
                Return mGrid.Columns(index)
            End Get
        End Property

        Public Sub Remove(ByVal index As Integer)
            mGrid.Columns.RemoveAt(index)
        End Sub
    End Class

    Public Class Column
        Private ReadOnly mGrid As C1FlexGrid
        Friend ReadOnly DataColumn As DataColumn
        Private mCaption As String
        Private mWidth As Integer = 100
        Public ReadOnly Property Style As CellStyle

        Friend Sub New(ByVal grid As C1FlexGrid, ByVal dc As DataColumn)
            mGrid = grid
            DataColumn = dc
            mCaption = dc.ColumnName
            Style = New CellStyle(grid)
        End Sub

        Friend ReadOnly Property ViewColumn As DataGridViewColumn
            Get
                Return mGrid.ViewColumn(DataColumn)
            End Get
        End Property

        Public Property Caption As String
            Get
                Return mCaption
            End Get
            Set(ByVal value As String)
                mCaption = value
                mGrid.ShowColumns()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return mWidth
            End Get
            Set(ByVal value As Integer)
                mWidth = Math.Max(value, 1)
                mGrid.ShowColumns()
            End Set
        End Property

        ''' <summary>Takes the column out and puts it back at newIndex in the grid's order.</summary>
        Public Sub Move(ByVal newIndex As Integer)
            mGrid.Columns.Remove(Me)
            mGrid.Columns.Insert(newIndex, Me)
            mGrid.ShowColumns()
        End Sub
    End Class

    Public Class CellStyle
        Private ReadOnly mGrid As C1FlexGrid
        Private mBackColor As Color = Color.Empty

        Friend Sub New(ByVal grid As C1FlexGrid)
            mGrid = grid
        End Sub

        Public Property BackColor As Color
            Get
                Return mBackColor
            End Get
            Set(ByVal value As Color)
                mBackColor = value
                mGrid.ShowColumns()
            End Set
        End Property
    End Class

    Public Enum AllowDraggingEnum
        None
    End Enum

    Public Enum AllowSortingEnum
        None
    End Enum

    Public Enum FocusRectEnum
        Solid
        Heavy
    End Enum

    Public Enum HighLightEnum
        WithFocus
    End Enum

    Public Enum KeyActionEnum
        MoveAcross
    End Enum

    Public Enum SelectionModeEnum
        Row
    End Enum
End Namespace
