' Stand-in for FarPoint Spread for Windows Forms (FpSpread), which no registry serves.
' Only the members that SRIM calls; each sheet is a Windows Forms DataGridView that the user types into.
Imports System.Collections.Generic
Imports System.ComponentModel

Namespace FarPoint.Win.Spread

    Public Enum ScrollBarPolicy
        AsNeeded
        Never
        Always
    End Enum

    Public Enum TabStripPolicy
        AsNeeded
        Never
        Always
    End Enum

    ''' <summary>A grid control holding one or more sheets; the first sheet is shown.</summary>
    Public Class FpSpread
        Inherits UserControl
        Implements ISupportInitialize

        Private ReadOnly mSheets As New SheetViewCollection(Me)

        Public ReadOnly Property Sheets As SheetViewCollection
            Get
                Return mSheets
            End Get
        End Property

        ''' <summary>
        ''' These four settings are only stored in this stub, which never applies them, while the
        ''' real FpSpread uses them to show or hide its scroll bars and sheet tab strip and to size
        ''' that strip.
        ''' </summary>
        Public Property HorizontalScrollBarPolicy As ScrollBarPolicy
        Public Property VerticalScrollBarPolicy As ScrollBarPolicy
        Public Property TabStripPolicy As TabStripPolicy
        Public Property TabStripRatio As Double

        ''' <summary>
        ''' Only the first sheet added is ever placed on the control, and there is no tab strip for
        ''' reaching the others, unlike the real FpSpread, which lets the user switch between its
        ''' sheets.
        ''' </summary>
        Friend Sub ShowSheet(sheet As SheetView)
            If mSheets.Count = 1 Then
                sheet.Grid.Dock = DockStyle.Fill
                Controls.Add(sheet.Grid)
            End If
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class SheetViewCollection
        Private ReadOnly mOwner As FpSpread
        Private ReadOnly mItems As New List(Of SheetView)

        Friend Sub New(owner As FpSpread)
            mOwner = owner
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As SheetView
            Get
                Return mItems(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return mItems.Count
            End Get
        End Property

        Public Sub Add(sheet As SheetView)
            mItems.Add(sheet)
            mOwner.ShowSheet(sheet)
        End Sub
    End Class

    ''' <summary>One sheet: rows and columns of text cells, counted from 0.</summary>
    Public Class SheetView
        Implements ISupportInitialize

        Public Class DocumentModels
        End Class

        Friend ReadOnly Grid As New DataGridView With {
            .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
            .RowHeadersWidth = 50, .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize}

        Public Property Models As DocumentModels
        Public Property SheetName As String

        Public Property ColumnCount As Integer
            Get
                Return Grid.ColumnCount
            End Get
            Set(value As Integer)
                Grid.ColumnCount = value
                For Each column As DataGridViewColumn In Grid.Columns
                    column.SortMode = DataGridViewColumnSortMode.NotSortable
                    column.Width = 60
                Next
            End Set
        End Property

        Public Property RowCount As Integer
            Get
                Return Grid.RowCount
            End Get
            Set(value As Integer)
                If Grid.ColumnCount = 0 AndAlso value > 0 Then ColumnCount = 1
                Grid.RowCount = value
                For row As Integer = 0 To value - 1
                    Grid.Rows(row).HeaderCell.Value = CStr(row + 1)
                Next
            End Set
        End Property

        ''' <summary>The cell at (row, column); the sheet grows to hold it.</summary>
        Public ReadOnly Property Cells(row As Integer, column As Integer) As Cell
            Get
                If column >= ColumnCount Then ColumnCount = column + 1
                If row >= RowCount Then RowCount = row + 1
                Return New Cell(Grid.Rows(row).Cells(column))
            End Get
        End Property

        ''' <summary>The column headings.</summary>
        Public ReadOnly Property Columns(column As Integer) As Column
            Get
                If column >= ColumnCount Then ColumnCount = column + 1
                Return New Column(Grid.Columns(column))
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class Cell
        Private ReadOnly mCell As DataGridViewCell

        Friend Sub New(cell As DataGridViewCell)
            mCell = cell
        End Sub

        Public Property Text As String
            Get
                Return If(mCell.Value Is Nothing, "", CStr(mCell.Value))
            End Get
            Set(value As String)
                mCell.Value = value
            End Set
        End Property
    End Class

    Public Class Column
        Private ReadOnly mColumn As DataGridViewColumn

        Friend Sub New(column As DataGridViewColumn)
            mColumn = column
        End Sub

        Public Property Label As String
            Get
                Return mColumn.HeaderText
            End Get
            Set(value As String)
                mColumn.HeaderText = value
            End Set
        End Property
    End Class

End Namespace

Namespace FarPoint.Win.Spread.CellType
    ''' <summary>Number format of a cell; SRIM only sets its decimal places.</summary>
    Public Class NumberCellType
        Public Property DecimalPlaces As Integer
    End Class
End Namespace
