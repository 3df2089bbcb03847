' Stand-in for Excel (the host program, reached through Microsoft.Office.Interop.Excel and through
' CreateObject("Excel.Application")): a worksheet. Its cells and formats are kept in memory; shown, it is a
' plain window titled with the sheet's name holding a grid of the cells. Only the members the suite calls.

Namespace Microsoft.Office.Interop.Excel

    Public Class Worksheet

        Friend Const MaxRows As Integer = 1048576, MaxCols As Integer = 16384

        Friend ReadOnly mBook As Workbook
        Private mName As String
        Private ReadOnly mCells As New Dictionary(Of Long, Object)
        ' Formats by kind ("B" bold, "W" wrap, "H" row height, "A" alignment, "F" auto fit) and cell;
        ' row 0 means a whole column, column 0 a whole row.
        Private ReadOnly mFmt As New Dictionary(Of String, Object)
        Friend NRowsUsed, NColsUsed As Integer
        Private mForm As System.Windows.Forms.Form

        Friend Sub New(oBook As Workbook, strName As String)
            mBook = oBook
            mName = strName
        End Sub

        ''' <summary>As Excel: 1 to 31 characters, none of : \ / ? * [ ], not another sheet's name of the workbook.</summary>
        Public Property Name As String
            Get
                Return mName
            End Get
            Set(value As String)
                ' Excel also refuses a sheet name that begins or ends with an apostrophe, and the
                ' reserved name History; this check lets both through.
                If String.IsNullOrEmpty(value) OrElse value.Length > 31 OrElse value.IndexOfAny(":\/?*[]".ToCharArray) >= 0 Then
                    Throw New System.Runtime.InteropServices.COMException("'" & value & "' is no valid sheet name: 1 to 31 characters, none of : \ / ? * [ ].")
                End If
                If mBook.Worksheets.mSheets.Any(Function(s) s IsNot Me AndAlso String.Compare(s.mName, value, True) = 0) Then
                    Throw New System.Runtime.InteropServices.COMException("Another sheet of the workbook is already named '" & value & "'.")
                End If
                mName = value
                If mForm IsNot Nothing Then mForm.Text = value
            End Set
        End Property

        ''' <summary>All rows; Rows(n) is row n.</summary>
        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Me, 1, 1, MaxRows, MaxCols, Excel.Range.eKind.Rows)
            End Get
        End Property

        ''' <summary>All columns; Columns(k) is column k, For Each goes through them.</summary>
        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Me, 1, 1, MaxRows, MaxCols, Excel.Range.eKind.Columns)
            End Get
        End Property

        ''' <summary>A cell or block by A1 reference ("B2", "A1:C3"), or from one corner to another.</summary>
        Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Get
                ' Only text references are read here. In Excel, Cell1 and Cell2 may also be Range
                ' objects or defined names, which this parsing cannot take.
                Dim strRef() As String = CStr(Cell1).Split(":"c)
                Dim R1, C1, R2, C2 As Integer
                ParseCell(strRef(0), R1, C1)
                ParseCell(If(Cell2 IsNot Nothing, CStr(Cell2), strRef(strRef.Length - 1)), R2, C2)
                Return New Range(Me, Math.Min(R1, R2), Math.Min(C1, C2), Math.Abs(R2 - R1) + 1, Math.Abs(C2 - C1) + 1, Excel.Range.eKind.Cells)
            End Get
        End Property

        Private Shared Sub ParseCell(strCell As String, ByRef IRow As Integer, ByRef ICol As Integer)
            ' Any one to three letters followed by any digits are accepted, so a column past XFD,
            ' or a row 0 or above 1048576, still gives a cell here, where Excel raises an error.
            Dim m As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(strCell.Replace("$", "").Trim, "^([A-Za-z]{1,3})([0-9]+)$")
            If Not m.Success Then Throw New System.Runtime.InteropServices.COMException("'" & strCell & "' is no cell reference.")
            ICol = 0
            For Each ch As Char In m.Groups(1).Value.ToUpper
                ICol = ICol * 26 + AscW(ch) - 64
            Next
            IRow = CInt(m.Groups(2).Value)
        End Sub

        Friend Shared Function ColName(ICol As Integer) As String
            ColName = ""
            While ICol > 0
                ColName = ChrW(65 + (ICol - 1) Mod 26) & ColName
                ICol = (ICol - 1) \ 26
            End While
        End Function

        Friend Function GetCell(IRow As Integer, ICol As Integer) As Object
            Dim v As Object = Nothing
            mCells.TryGetValue(CLng(IRow) * MaxCols + ICol, v)
            Return v
        End Function

        Friend Sub SetCell(IRow As Integer, ICol As Integer, v As Object)
            If v Is Nothing Then
                mCells.Remove(CLng(IRow) * MaxCols + ICol)
                Exit Sub
            End If
            mCells(CLng(IRow) * MaxCols + ICol) = v
            NRowsUsed = Math.Max(NRowsUsed, IRow)
            NColsUsed = Math.Max(NColsUsed, ICol)
        End Sub

        Friend Function GetFmt(strKind As String, IRow As Integer, ICol As Integer, vDefault As Object) As Object
            For Each strKey As String In {strKind & ":" & IRow & ":" & ICol, strKind & ":" & IRow & ":0", strKind & ":0:" & ICol}
                If mFmt.ContainsKey(strKey) Then Return mFmt(strKey)
            Next
            Return vDefault
        End Function

        Friend Sub SetFmt(strKind As String, IRow As Integer, ICol As Integer, v As Object)
            mFmt(strKind & ":" & IRow & ":" & ICol) = v
        End Sub

        ''' <summary>Opens (or refreshes) the sheet's window: a grid of the cells with the stored formats.</summary>
        Friend Sub Show()
            If mForm Is Nothing Then
                mForm = New System.Windows.Forms.Form With {.Width = 800, .Height = 500, .StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen}
                mForm.Controls.Add(New System.Windows.Forms.DataGridView With {.Dock = System.Windows.Forms.DockStyle.Fill, .ReadOnly = True,
                                   .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersWidth = 60})
                AddHandler mForm.FormClosed, Sub() mForm = Nothing
            End If
            mForm.Text = mName
            FillGrid(CType(mForm.Controls(0), System.Windows.Forms.DataGridView))
            mForm.Show()
        End Sub

        Friend Sub Hide()
            If mForm IsNot Nothing Then mForm.Hide()
        End Sub

        Friend Sub CloseWindow()
            If mForm IsNot Nothing Then mForm.Close()
        End Sub

        Private Sub FillGrid(oGrid As System.Windows.Forms.DataGridView)
            Dim oBold As New System.Drawing.Font(oGrid.Font, System.Drawing.FontStyle.Bold)
            oGrid.Rows.Clear()
            oGrid.ColumnCount = Math.Max(1, NColsUsed)
            For IC As Integer = 1 To oGrid.ColumnCount
                oGrid.Columns(IC - 1).HeaderText = ColName(IC)
                oGrid.Columns(IC - 1).SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
                oGrid.Columns(IC - 1).Width = 64
                oGrid.Columns(IC - 1).DefaultCellStyle.Alignment = GridAlign(GetFmt("A", 0, IC, 1))
            Next
            Dim oRows(NRowsUsed - 1) As System.Windows.Forms.DataGridViewRow
            For IR As Integer = 1 To NRowsUsed
                Dim v(oGrid.ColumnCount - 1) As Object
                For IC As Integer = 1 To oGrid.ColumnCount
                    v(IC - 1) = GetCell(IR, IC)
                Next
                oRows(IR - 1) = New System.Windows.Forms.DataGridViewRow
                oRows(IR - 1).CreateCells(oGrid, v)
                oRows(IR - 1).HeaderCell.Value = IR.ToString
                oRows(IR - 1).Height = CInt(CDbl(GetFmt("H", IR, 0, 15.0)) * 4 / 3)
                If CBool(GetFmt("B", IR, 0, False)) Then oRows(IR - 1).DefaultCellStyle.Font = oBold
                If CBool(GetFmt("W", IR, 0, False)) Then oRows(IR - 1).DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.True
            Next
            oGrid.Rows.AddRange(oRows)
            ' Formats given to single cells rather than whole rows or columns.
            For Each strKey As String In mFmt.Keys
                Dim s() As String = strKey.Split(":"c)
                Dim IR As Integer = CInt(s(1)), IC As Integer = CInt(s(2))
                If IR < 1 OrElse IC < 1 OrElse IR > NRowsUsed OrElse IC > oGrid.ColumnCount Then Continue For
                Dim oStyle As System.Windows.Forms.DataGridViewCellStyle = oGrid.Rows(IR - 1).Cells(IC - 1).Style
                Select Case s(0)
                    Case "B" : If CBool(mFmt(strKey)) Then oStyle.Font = oBold
                    Case "W" : If CBool(mFmt(strKey)) Then oStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.True
                    Case "A" : oStyle.Alignment = GridAlign(mFmt(strKey))
                End Select
            Next
            For IC As Integer = 1 To oGrid.ColumnCount
                If CBool(GetFmt("F", 0, IC, False)) Then oGrid.Columns(IC - 1).AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
            Next
        End Sub

        ''' <summary>Excel's horizontal alignment codes: -4131 left, -4108 centre, -4152 right, else general.</summary>
        Private Shared Function GridAlign(vAlign As Object) As System.Windows.Forms.DataGridViewContentAlignment
            Select Case CInt(vAlign)
                Case -4131 : Return System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
                Case -4108 : Return System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
                Case -4152 : Return System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
                Case Else : Return System.Windows.Forms.DataGridViewContentAlignment.NotSet
            End Select
        End Function

    End Class

End Namespace
