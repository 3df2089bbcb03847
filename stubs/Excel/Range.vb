' Stand-in for Excel (the host program, reached through Microsoft.Office.Interop.Excel and through
' CreateObject("Excel.Application")): a block of cells of a worksheet (also a sheet's rows or columns) and
' its font. Values go into the sheet's cells; formats are stored for the sheet's window. Only the members
' the suite calls.

Namespace Microsoft.Office.Interop.Excel

    Public Class Range
        Implements IEnumerable

        ''' <summary>What Item and For Each go through: cells, rows (Sheet.Rows) or columns (Sheet.Columns).</summary>
        Friend Enum eKind
            Cells
            Rows
            Columns
        End Enum

        Private ReadOnly mSheet As Worksheet
        Private ReadOnly R1, C1, NR, NC As Integer
        Private ReadOnly mKind As eKind

        Friend Sub New(oSheet As Worksheet, IRow As Integer, ICol As Integer, NRows As Integer, NCols As Integer, Kind As eKind)
            mSheet = oSheet
            R1 = IRow : C1 = ICol : NR = NRows : NC = NCols
            mKind = Kind
        End Sub

        ''' <summary>Rows(n) / Columns(k): the n-th row or k-th column; on cells (r, c) relative to the top left, or (n) the n-th cell.</summary>
        Default Public ReadOnly Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Range
            Get
                Dim N As Integer = CInt(RowIndex) - 1
                If mKind = eKind.Rows Then Return New Range(mSheet, R1 + N, C1, 1, NC, eKind.Cells)
                If mKind = eKind.Columns Then Return New Range(mSheet, R1, C1 + N, NR, 1, eKind.Cells)
                If ColumnIndex Is Nothing Then Return New Range(mSheet, R1 + N \ NC, C1 + N Mod NC, 1, 1, eKind.Cells)
                Return New Range(mSheet, R1 + N, C1 + CInt(ColumnIndex) - 1, 1, 1, eKind.Cells)
            End Get
        End Property

        ''' <summary>The block of the given size from this range's top left cell.</summary>
        Public ReadOnly Property Resize(Optional RowSize As Object = Nothing, Optional ColumnSize As Object = Nothing) As Range
            Get
                Return New Range(mSheet, R1, C1, If(RowSize Is Nothing, NR, CInt(RowSize)), If(ColumnSize Is Nothing, NC, CInt(ColumnSize)), eKind.Cells)
            End Get
        End Property

        ''' <summary>
        ''' One cell: its value. Several: a 1-based 2-D array. Set: a single value fills every cell; a 1-D array
        ''' fills each row from its start; a 2-D array fills the block from its first element; cells the array
        ''' does not reach get "#N/A", as in Excel.
        ''' </summary>
        Public Property Value As Object
            Get
                If NR = 1 AndAlso NC = 1 Then Return mSheet.GetCell(R1, C1)
                Dim v As Array = Array.CreateInstance(GetType(Object), {NR, NC}, {1, 1})
                For IR As Integer = 1 To NR
                    For IC As Integer = 1 To NC
                        v.SetValue(mSheet.GetCell(R1 + IR - 1, C1 + IC - 1), IR, IC)
                    Next
                Next
                Return v
            End Get
            Set(value As Object)
                Dim a As Array = TryCast(value, Array)
                For IR As Integer = 0 To NR - 1
                    For IC As Integer = 0 To NC - 1
                        Dim v As Object = value
                        If a IsNot Nothing AndAlso a.Rank = 1 Then
                            v = If(IC < a.Length, a.GetValue(a.GetLowerBound(0) + IC), "#N/A")
                        ElseIf a IsNot Nothing Then
                            v = If(IR < a.GetLength(0) AndAlso IC < a.GetLength(1), a.GetValue(a.GetLowerBound(0) + IR, a.GetLowerBound(1) + IC), "#N/A")
                        End If
                        mSheet.SetCell(R1 + IR, C1 + IC, v)
                    Next
                Next
            End Set
        End Property

        ''' <summary>Row height in points (Excel's default 15).</summary>
        Public Property RowHeight As Double
            Get
                Return CDbl(mSheet.GetFmt("H", R1, 0, 15.0))
            End Get
            Set(value As Double)
                For IR As Integer = R1 To R1 + NR - 1
                    mSheet.SetFmt("H", IR, 0, value)
                Next
            End Set
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        Public Property WrapText As Boolean
            Get
                Return CBool(GetFmt("W", False))
            End Get
            Set(value As Boolean)
                SetFmt("W", value)
            End Set
        End Property

        ''' <summary>Excel's alignment codes (-4152 right, -4108 centre, -4131 left, 1 general).</summary>
        Public Property HorizontalAlignment As Integer
            Get
                Return CInt(GetFmt("A", 1))
            End Get
            Set(value As Integer)
                SetFmt("A", value)
            End Set
        End Property

        ''' <summary>The whole columns this range lies in.</summary>
        Public ReadOnly Property EntireColumn As Range
            Get
                Return New Range(mSheet, 1, C1, Worksheet.MaxRows, NC, eKind.Columns)
            End Get
        End Property

        ''' <summary>The columns get the width of their widest cell in the window.</summary>
        Public Sub AutoFit()
            For IC As Integer = C1 To C1 + NC - 1
                mSheet.SetFmt("F", 0, IC, True)
            Next
        End Sub

        Public Iterator Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            For IR As Integer = 0 To If(mKind = eKind.Columns, 0, NR - 1)
                For IC As Integer = 0 To If(mKind = eKind.Rows, 0, NC - 1)
                    Yield New Range(mSheet, R1 + IR, C1 + IC, If(mKind = eKind.Columns, NR, 1), If(mKind = eKind.Rows, NC, 1), eKind.Cells)
                Next
            Next
        End Function

        Friend Function GetFmt(strKind As String, vDefault As Object) As Object
            Return mSheet.GetFmt(strKind, R1, C1, vDefault)
        End Function

        ''' <summary>Stores a format for whole columns, whole rows, or else each cell of the range.</summary>
        Friend Sub SetFmt(strKind As String, v As Object)
            If NR = Worksheet.MaxRows Then
                For IC As Integer = C1 To C1 + NC - 1
                    mSheet.SetFmt(strKind, 0, IC, v)
                Next
            ElseIf NC = Worksheet.MaxCols Then
                For IR As Integer = R1 To R1 + NR - 1
                    mSheet.SetFmt(strKind, IR, 0, v)
                Next
            Else
                For IR As Integer = R1 To R1 + NR - 1
                    For IC As Integer = C1 To C1 + NC - 1
                        mSheet.SetFmt(strKind, IR, IC, v)
                    Next
                Next
            End If
        End Sub

    End Class

    Public Class Font

        Private ReadOnly mRange As Range

        Friend Sub New(oRange As Range)
            mRange = oRange
        End Sub

        Public Property Bold As Boolean
            Get
                Return CBool(mRange.GetFmt("B", False))
            End Get
            Set(value As Boolean)
                mRange.SetFmt("B", value)
            End Set
        End Property

    End Class

End Namespace
