' Stand-in for ComponentOne's True DBGrid (C1.Win.C1TrueDBGrid), built on a DataGridView: columns
' read and write the bound rows, and a user's cell edit raises BeforeColEdit and AfterColUpdate.
Imports System.Drawing

Namespace C1.Win.C1TrueDBGrid

    Public Enum SortDirEnum
        None = 0
        Ascending = 1
        Descending = 2
    End Enum

    Public Enum ScrollBarStyleEnum
        None = 0
        Always = 1
        Automatic = 2
    End Enum

    Public Enum AlignVertEnum
        Top = 0
        Center = 1
        Bottom = 2
    End Enum

    Public Enum RowSizingEnum
        None = 0
        AllRows = 1
        IndividualRows = 2
    End Enum

    Public Enum MultiSelectEnum
        None = 0
        [Simple] = 1
        Extended = 2
    End Enum

    Public Class ColEventArgs
        Inherits EventArgs
        Public Sub New(ByVal colIndex As Integer)
            Me.ColIndex = colIndex
        End Sub
        Public ReadOnly Property ColIndex As Integer
    End Class

    Public Class BeforeColEditEventArgs
        Inherits ColEventArgs
        Public Sub New(ByVal colIndex As Integer)
            MyBase.New(colIndex)
        End Sub
        Public Property Cancel As Boolean
    End Class

    Public Class C1TrueDBGrid
        Inherits DataGridView

        Private m_EditValue As Object
        Private m_Editing As Boolean

        Public Event BeforeColEdit As EventHandler(Of BeforeColEditEventArgs)
        Public Event AfterColUpdate As EventHandler(Of ColEventArgs)

        Public Sub New()
            AllowUserToAddRows = False
            SelectionMode = DataGridViewSelectionMode.FullRowSelect
            MyBase.MultiSelect = False
            Splits = New List(Of Split)({New Split(Me)})
        End Sub

        Public Shadows ReadOnly Property Columns(ByVal index As Integer) As C1DataColumn
            Get
                Return New C1DataColumn(Me, index)
            End Get
        End Property

        Public ReadOnly Property Splits As List(Of Split)

        ''' <summary>The current row.</summary>
        Public Property Row As Integer
            Get
                Return CurrentCellAddress.Y
            End Get
            Set(ByVal value As Integer)
                ' Setting Row also moves the current cell to column 1 whenever the current column
                ' is 0 or none (X is -1), unlike C1 True DBGrid, whose Row changes only the
                ' current row.
                Dim col As Integer = Math.Max(CurrentCellAddress.X, 1)
                CurrentCell = MyBase.Rows(value).Cells(col)
            End Set
        End Property

        ''' <summary>The numbers of the selected rows.</summary>
        Public Shadows ReadOnly Property SelectedRows As List(Of Integer)
            Get
                Dim rows As New List(Of Integer)
                For Each r As DataGridViewRow In MyBase.SelectedRows
                    rows.Add(r.Index)
                Next
                Return rows
            End Get
        End Property

        ''' <summary>Every row's height; 0 sets the height the font needs.</summary>
        Public Property RowHeight As Integer
            Get
                Return RowTemplate.Height
            End Get
            Set(ByVal value As Integer)
                RowTemplate.Height = If(value > 0, value, Font.Height + 9)
                For Each r As DataGridViewRow In MyBase.Rows
                    r.Height = RowTemplate.Height
                Next
            End Set
        End Property

        Public Shadows Property MultiSelect As MultiSelectEnum
            Get
                Return If(MyBase.MultiSelect, MultiSelectEnum.Extended, MultiSelectEnum.None)
            End Get
            Set(ByVal value As MultiSelectEnum)
                ' Simple and Extended both switch on the DataGridView's own multi-row selection
                ' and read back as Extended, unlike C1 True DBGrid, which treats Simple and
                ' Extended as different selection modes.
                MyBase.MultiSelect = value <> MultiSelectEnum.None
            End Set
        End Property

        Public Property AllowAddNew As Boolean
            Get
                Return AllowUserToAddRows
            End Get
            Set(ByVal value As Boolean)
                AllowUserToAddRows = value
            End Set
        End Property

        Public Property AllowColMove As Boolean
            Get
                Return AllowUserToOrderColumns
            End Get
            Set(ByVal value As Boolean)
                AllowUserToOrderColumns = value
            End Set
        End Property

        Public Property AllowSort As Boolean = True
        ''' <summary>
        ''' AllowColSelect and AllowFilter are only stored and nothing here reads them, unlike C1
        ''' True DBGrid, where they enable column selection and filtering.
        ''' </summary>
        Public Property AllowColSelect As Boolean
        Public Property AllowFilter As Boolean
        Public Property AllowRowSizing As RowSizingEnum
        Public Property GroupByCaption As String
        Public Property PropBag As String
        Public ReadOnly Property Images As New List(Of Image)
        Public ReadOnly Property PreviewInfo As New PreviewInfo()
        Public ReadOnly Property PrintInfo As New PrintInfo()

        Protected Overrides Sub OnDataBindingComplete(ByVal e As DataGridViewBindingCompleteEventArgs)
            MyBase.OnDataBindingComplete(e)
            ' AllRows and IndividualRows both let each row be sized on its own, and the setting
            ' applies only when data is bound again, unlike C1 True DBGrid, where AllRows sizes
            ' every row together.
            AllowUserToResizeRows = AllowRowSizing <> RowSizingEnum.None
            For Each c As DataGridViewColumn In MyBase.Columns
                c.SortMode = If(AllowSort, DataGridViewColumnSortMode.Automatic, DataGridViewColumnSortMode.NotSortable)
            Next
        End Sub

        Protected Overrides Sub OnCellBeginEdit(ByVal e As DataGridViewCellCancelEventArgs)
            MyBase.OnCellBeginEdit(e)
            Dim args As New BeforeColEditEventArgs(e.ColumnIndex)
            RaiseEvent BeforeColEdit(Me, args)
            e.Cancel = e.Cancel OrElse args.Cancel
            m_Editing = Not e.Cancel
            m_EditValue = MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
        End Sub

        Protected Overrides Sub OnCellEndEdit(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellEndEdit(e)
            If Not m_Editing Then Return
            m_Editing = False
            If Not Equals(m_EditValue, MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then RaiseEvent AfterColUpdate(Me, New ColEventArgs(e.ColumnIndex))
        End Sub
    End Class

    ''' <summary>A column seen through the grid: its cells by row number.</summary>
    Public Class C1DataColumn
        Private ReadOnly m_Grid As C1TrueDBGrid
        Private ReadOnly m_Index As Integer

        Friend Sub New(ByVal grid As C1TrueDBGrid, ByVal index As Integer)
            m_Grid = grid
            m_Index = index
        End Sub

        Private ReadOnly Property Column As DataGridViewColumn
            Get
                Return CType(m_Grid, DataGridView).Columns(m_Index)
            End Get
        End Property

        Public Property Caption As String
            Get
                Return Column.HeaderText
            End Get
            Set(ByVal value As String)
                Column.HeaderText = value
            End Set
        End Property

        ''' <summary>The cell's value; Nothing for a row that the grid does not hold.</summary>
        Public Function CellValue(ByVal row As Integer) As Object
            If row < 0 OrElse row >= m_Grid.RowCount Then Return Nothing
            Return m_Grid.Rows(row).Cells(m_Index).Value
        End Function

        Public Function CellText(ByVal row As Integer) As String
            Return Convert.ToString(CellValue(row))
        End Function

        ''' <summary>The value in the current row.</summary>
        Public Property Value As Object
            Get
                Return CellValue(m_Grid.Row)
            End Get
            Set(ByVal value As Object)
                m_Grid.Rows(m_Grid.Row).Cells(m_Index).Value = value
            End Set
        End Property

        ''' <summary>Shows the sort glyph in the heading.</summary>
        Public Property SortDirection As SortDirEnum
            Get
                Return CType(Column.HeaderCell.SortGlyphDirection, SortDirEnum)
            End Get
            Set(ByVal value As SortDirEnum)
                Column.HeaderCell.SortGlyphDirection = CType(value, SortOrder)
            End Set
        End Property
    End Class

    Public Class Split
        Private ReadOnly m_Grid As C1TrueDBGrid

        Friend Sub New(ByVal grid As C1TrueDBGrid)
            m_Grid = grid
            VScrollBar = New ScrollBarInfo(grid)
        End Sub

        Public Property VerticalScrollGroup As Integer
        Public ReadOnly Property VScrollBar As ScrollBarInfo

        Public ReadOnly Property DisplayColumns(ByVal index As Integer) As C1DisplayColumn
            Get
                Return New C1DisplayColumn(CType(m_Grid, DataGridView).Columns(index))
            End Get
        End Property
    End Class

    Public Class ScrollBarInfo
        Private ReadOnly m_Grid As C1TrueDBGrid

        Friend Sub New(ByVal grid As C1TrueDBGrid)
            m_Grid = grid
        End Sub

        Public Property Style As ScrollBarStyleEnum
            Get
                Return If(m_Grid.ScrollBars = ScrollBars.None, ScrollBarStyleEnum.None, ScrollBarStyleEnum.Automatic)
            End Get
            Set(ByVal value As ScrollBarStyleEnum)
                ' None keeps only the horizontal bar, and Always and Automatic both give automatic
                ' bars that read back as Automatic, unlike C1 True DBGrid, where Always keeps the
                ' bar shown even when nothing scrolls.
                m_Grid.ScrollBars = If(value = ScrollBarStyleEnum.None, ScrollBars.Horizontal, ScrollBars.Both)
            End Set
        End Property

        Public Property Width As Integer
    End Class

    ''' <summary>How a column shows: visible, width, styles, locked.</summary>
    Public Class C1DisplayColumn
        Private ReadOnly m_Column As DataGridViewColumn

        Friend Sub New(ByVal column As DataGridViewColumn)
            m_Column = column
            HeadingStyle = New GridStyle(column.HeaderCell.Style)
            Style = New GridStyle(column.DefaultCellStyle)
            EditorStyle = New GridStyle(New DataGridViewCellStyle())
        End Sub

        Public Property Visible As Boolean
            Get
                Return m_Column.Visible
            End Get
            Set(ByVal value As Boolean)
                m_Column.Visible = value
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return m_Column.Width
            End Get
            Set(ByVal value As Integer)
                m_Column.Width = value
            End Set
        End Property

        Public Property Locked As Boolean
            Get
                Return m_Column.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                m_Column.ReadOnly = value
            End Set
        End Property

        Public Property AllowFocus As Boolean = True
        Public ReadOnly Property HeadingStyle As GridStyle
        Public ReadOnly Property Style As GridStyle
        Public ReadOnly Property EditorStyle As GridStyle
    End Class

    Public Class GridStyle
        Private ReadOnly m_Style As DataGridViewCellStyle

        Friend Sub New(ByVal style As DataGridViewCellStyle)
            m_Style = style
        End Sub

        Public Property BackColor As Color
            Get
                Return m_Style.BackColor
            End Get
            Set(ByVal value As Color)
                m_Style.BackColor = value
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return m_Style.ForeColor
            End Get
            Set(ByVal value As Color)
                m_Style.ForeColor = value
            End Set
        End Property

        Public Property WrapText As Boolean
            Get
                Return m_Style.WrapMode = DataGridViewTriState.True
            End Get
            Set(ByVal value As Boolean)
                m_Style.WrapMode = If(value, DataGridViewTriState.True, DataGridViewTriState.False)
            End Set
        End Property

        Public WriteOnly Property VerticalAlignment As AlignVertEnum
            Set(ByVal value As AlignVertEnum)
                ' Top, Center and Bottom give 16 to the power 0, 1 and 2, that is 1, 16 and 256,
                ' which are TopLeft, MiddleLeft and BottomLeft. Setting it therefore also forces
                ' left alignment, unlike C1 True DBGrid, where horizontal alignment is a separate
                ' style property.
                m_Style.Alignment = CType(CInt(16 ^ CInt(value)), DataGridViewContentAlignment)
            End Set
        End Property
    End Class

    Public Class PreviewInfo
        Public Property Location As Point
        Public Property Size As Size
        Public Property ZoomFactor As Double
    End Class

    Public Class PrintInfo
        Public Property PageSettings As Printing.PageSettings
    End Class

End Namespace
