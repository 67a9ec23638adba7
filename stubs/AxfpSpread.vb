' Stand-in for the ActiveX form of FarPoint Spread (AxFPSpreadADO.AxfpSpread), which no registry serves.
' Not an AxHost: there is no COM here. A DataGridView that is addressed by a cursor: set Col and Row
' (counted from 1; Row 0 is the column-heading row), then read or write Text.
Imports System.ComponentModel

Namespace AxFPSpreadADO

    Public Class AxfpSpread
        Inherits UserControl
        Implements ISupportInitialize

        Private Const PixelsPerChar As Single = 8
        Private ReadOnly mGrid As New DataGridView With {
            .Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
            .RowHeadersWidth = 50, .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize}

        Public Sub New()
            Controls.Add(mGrid)
        End Sub

        Public Property Col As Integer
        Public Property Row As Integer
        Public Property OcxState As AxHost.State
        Public Property ContainingControl As ContainerControl
        Public Property DataSource As Object

        Public Property MaxCols As Integer
            Get
                Return mGrid.ColumnCount
            End Get
            Set(value As Integer)
                mGrid.ColumnCount = value
                For Each column As DataGridViewColumn In mGrid.Columns
                    column.SortMode = DataGridViewColumnSortMode.NotSortable
                    If column.HeaderText = "" Then column.HeaderText = CStr(column.Index + 1)
                Next
            End Set
        End Property

        Public Property MaxRows As Integer
            Get
                Return mGrid.RowCount
            End Get
            Set(value As Integer)
                If mGrid.ColumnCount = 0 AndAlso value > 0 Then MaxCols = 1
                mGrid.RowCount = value
                For r As Integer = 0 To value - 1
                    mGrid.Rows(r).HeaderCell.Value = CStr(r + 1)
                Next
            End Set
        End Property

        ''' <summary>Width in characters of column index; a negative index means the current Col.</summary>
        Public Property ColWidth(index As Integer) As Single
            Get
                Return mGrid.Columns(ColumnIndex(index)).Width / PixelsPerChar
            End Get
            Set(value As Single)
                mGrid.Columns(ColumnIndex(index)).Width = CInt(value * PixelsPerChar)
            End Set
        End Property

        ''' <summary>The text at the cursor (Col, Row); at Row 0 the column heading. The grid grows to hold it.</summary>
        Public Shadows Property Text As String
            Get
                If Col < 1 OrElse Col > MaxCols OrElse Row > MaxRows Then Return ""
                If Row < 1 Then Return mGrid.Columns(Col - 1).HeaderText
                Dim value As Object = mGrid.Rows(Row - 1).Cells(Col - 1).Value
                Return If(value Is Nothing, "", CStr(value))
            End Get
            Set(value As String)
                If Col > MaxCols Then MaxCols = Col
                If Row > MaxRows Then MaxRows = Row
                If Row < 1 Then
                    mGrid.Columns(Col - 1).HeaderText = value
                Else
                    mGrid.Rows(Row - 1).Cells(Col - 1).Value = value
                End If
            End Set
        End Property

        Private Function ColumnIndex(index As Integer) As Integer
            If index < 0 Then index = Col
            If index > MaxCols Then MaxCols = index
            Return index - 1
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
