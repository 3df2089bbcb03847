Module clsQp
    ' V4.02 Call this to create BitArr.
    Public Sub DimBit(ByRef b As BitArray, ByVal ISize As Integer)
        b = New BitArray(ISize)
    End Sub
    Public Sub Setbit(ByRef b As BitArray, ByVal IPos As Integer, ByVal IVal As Integer)
        ' IPos is 1-based. The bit is set only when IVal is 1 or -1, and any other value clears
        ' it.
        b.Set(IPos - 1, Math.Abs(IVal) = 1)
    End Sub
    'b is the bit array, IPos is the Index (1 based)
    Public Function Getbit(ByRef b As BitArray, ByVal IPos As Integer) As Boolean
        ' IPos is 1-based, so a position of 0 or above the size raises an out-of-range error.
        Return b.Get(IPos - 1)
    End Function
    Public Sub KillFile(ByVal File As String)

        ' Any error from the existence check or the delete is ignored.
        On Error Resume Next
        ' "And" does not short-circuit, so Exist runs even for an empty name; it returns False
        ' there.
        If Len(File) > 0 And Exist(File) Then
            Kill(File)
        End If


        On Error GoTo 0
    End Sub
    Public Sub ReadFile(ByVal Arry() As String)
        'Read Directory into an Array - First Element of array contains the search path
        Dim strn As String
        Dim ICnt As Integer
        ICnt = 0
        ' Arry(0) holds the search pattern, and names are stored from index 1 up. The caller must
        ' size the array, since one more file than there are slots raises an index error. Slots
        ' past the last name are left unchanged.
        strn = Dir(Arry(0), FileAttribute.Normal)
        Do While strn <> ""
            ICnt = ICnt + 1
            Arry(ICnt) = strn
            strn = Dir()
        Loop
    End Sub
    Public Sub Swap(ByRef I1 As Integer, ByRef I2 As Integer)
        Dim ITemp As Integer
        ITemp = I1
        I1 = I2
        I2 = ITemp
    End Sub
    Public Sub SwapC(ByRef C1 As String, ByRef C2 As String)
        Dim ctemp As String
        ctemp = C1
        C1 = C2
        C2 = ctemp
    End Sub
    Public Sub SwapD(ByRef x1 As Double, ByRef x2 As Double)
        Dim XT As Double
        XT = x1
        x1 = x2
        x2 = XT
    End Sub
    ''' <summary>
    ''' Same as Swap; both take Integer.
    ''' </summary>
    Public Sub SwapL(ByRef I1 As Integer, ByRef I2 As Integer)
        Dim ILocal As Integer
        ILocal = I1
        I1 = I2
        I2 = ILocal
    End Sub
    Public Sub SwapR(ByRef A1 As Single, ByRef A2 As Single)
        Dim X As Single
        X = A1
        A1 = A2
        A2 = X
    End Sub
    Public Function Exist(ByVal FileName As String) As Boolean
        Dim OK As Boolean

        OK = False
        If Len(FileName) = 0 Then Exit Function
        ' An error from Dir$ (for example a bad path) jumps to ExistError, so the result is False.
        On Error GoTo ExistError
        Exist = False
        ' Dir$ accepts wildcards, so a pattern counts as existing when any file matches it.
        If Dir$(FileName, FileAttribute.Normal) <> "" Then Exist = True
ExistError:
        On Error GoTo 0

    End Function
End Module
''' <summary>
''' Prints a DataTable as landscape pages. Columns that do not fit the width go on later pages, and
''' column 0 is repeated on each. Paging state stays in fields between PrintPage calls.
''' </summary>
Public Class clsPrintGrid
    Public IPage As Int32 = 0
    Private IPagOut As Integer
    Private IStartRow As Int32 = 0
    Private IStartCol As Int32 = 0
    Private IStopRow As Int32 = 0
    Private IStopCol As Int32 = 0
    Private mGrf As Graphics      ' Graphics Object
    Private mPen As New System.Drawing.Pen(Color.Black) ' Pen to Draw with
    Private aFont As Font         ' Font to Draw With
    Private mFont As Font         ' Font to Draw With
    Private bFont As Font         ' Font to Draw With
    Private buFont As Font
    Private mBrsh As Brush        ' Brush to Draw With
    Private tabs() As Single
    Private tabTot As Single
    Private stringFormat As New StringFormat     ' Aligns text within a cell
    Private linesPerPage As Int32 = 0
    Dim Heading As String
    Dim tmp As String
    Dim DT As DataTable

    Public Sub Print(ByVal HeadingI As String, ByVal DTI As DataTable)

        Cursor.Current = Cursors.WaitCursor    'Set the cursor to the wait cursor while in execution of this function
        Dim PrintPreviewDialog2 As PrintPreviewDialog
        Dim _PrintDoc As New Drawing.Printing.PrintDocument ' Document object

        DT = DTI
        Heading = HeadingI
        _PrintDoc.DefaultPageSettings.Landscape = True
        _PrintDoc.PrinterSettings.DefaultPageSettings.Landscape = True
        IPagOut = 0
        AddHandler _PrintDoc.PrintPage, AddressOf Me.PrintGrid 'Add a PrintPage method
        ' Set up the print dialog.
        PrintPreviewDialog2 = New Windows.Forms.PrintPreviewDialog

        Try
            ' State is reset here because PrintGrid runs once per page and carries its position
            ' forward.
            IPage = 0
            IStartRow = 0
            IStartCol = 0
            PrintPreviewDialog2.Document = _PrintDoc
            PrintPreviewDialog2.WindowState = FormWindowState.Maximized
            PrintPreviewDialog2.ShowDialog()
        Catch ex As Exception
            MessageBox.Show("Error on Print Preview: " & vbCrLf & ex.Message, "Print Preview Error.", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        'Reset cursor to the default
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub PrintGrid(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)

        Dim ILin As Int32     ' Current line on the page
        Dim C As Single       ' Font size
        Dim Icol, iRow As Int32
        Dim iLeft As Single   ' Left Side of the drawing area
        Dim STmp As String
        Dim DRow As DataRow
        Dim iCellWidth, iWidth, iTop, cCellWidth, Cpos As Single
        Dim iPos As Single = 0  ' Current vertical position in the drawing area
        ' Figure out boundries of the page to draw on
        ILin = 0
        iLeft = ev.MarginBounds.Left       ' Left Boundry
        ' Holds the top margin; every line's vertical position is measured from it.
        iTop = ev.MarginBounds.Top       ' Top Boundry
        STmp = ""
        mGrf = ev.Graphics                 ' Grab the drawing surface
        mBrsh = New SolidBrush(Color.Black) ' Set the drawing color
        ev.PageSettings.Landscape = True
        C = 10
        ' Fonts for text
        buFont = New Font("Courier New", C, FontStyle.Bold Or FontStyle.Underline)
        bFont = New Font("Courier New", C, FontStyle.Bold)
        mFont = New Font("Courier New", C, FontStyle.Regular)
        IPage = IPage + 1
        '********************PRINT******HEADER****************************
        iPos = iTop
        linesPerPage = (ev.MarginBounds.Height - mFont.GetHeight(ev.Graphics)) \ mFont.GetHeight(ev.Graphics)
        IStopRow = IStartRow + linesPerPage - 1
        ' An empty table gives IStopRow = -1, so no rows are drawn and paging ends.
        If IStopRow >= DT.Rows.Count Then
            IStopRow = DT.Rows.Count - 1
        End If
        'Draw the heading centered on the page and the page number on the right.
        Cpos = iLeft + (ev.MarginBounds.Width - ev.Graphics.MeasureString(Heading, buFont).Width) \ 2
        ev.Graphics.DrawString(Heading, buFont, Brushes.Black, Cpos, iTop)
        tmp = "Page " & IPage.ToString
        Cpos = iLeft + (ev.MarginBounds.Width - ev.Graphics.MeasureString(tmp, bFont).Width)
        ev.Graphics.DrawString(tmp, bFont, Brushes.Black, Cpos, iTop)

        '*********Headers*******************
        ILin = 2
        ReDim tabs(DT.Columns.Count)
        tabTot = 0
        For Icol = 0 To DT.Columns.Count - 1
            ' Column 0 is always measured and drawn, so it appears on every column page.
            If Icol = 0 Or Icol >= IStartCol Then
                ' The width is the widest of the caption and every cell in the table, so a column
                ' keeps the same width on every page.
                iWidth = ev.Graphics.MeasureString(DT.Columns(Icol).Caption & " ", buFont).Width
                For Each DRow In DT.Rows
                    iCellWidth = ev.Graphics.MeasureString(DRow(Icol).ToString & " ", bFont).Width
                    If iCellWidth > iWidth Then
                        ' Width of the cell is greater than current column max
                        ' so widen the column by using this cells width.
                        iWidth = iCellWidth
                    End If
                Next
                tabs(Icol) = iWidth
                tabTot = tabTot + iWidth
                ' The column that overflows is left for the next page. Example: widths 300, 400
                ' and 500 with a margin width of 900 stop after column 1. The page's first column
                ' always stays, so one wider than the page still moves the paging on.
                If tabTot > ev.MarginBounds.Width And Icol > IStartCol Then
                    IStopCol = Icol - 1
                    Exit For
                ElseIf Icol = DT.Columns.Count - 1 Then
                    IStopCol = Icol
                    Exit For
                End If

            End If
        Next
        stringFormat.SetTabStops(0.0F, tabs)
        '*************************************************************
        Cpos = iLeft
        iPos = iTop + (ILin * mFont.GetHeight(ev.Graphics))
        For Icol = 0 To IStopCol
            If Icol = 0 Or Icol >= IStartCol Then
                ' Offset by the spare width so the text is right-aligned within its column.
                cCellWidth = tabs(Icol) - ev.Graphics.MeasureString(Trim(DT.Columns(Icol).Caption), buFont).Width
                ev.Graphics.DrawString(Trim(DT.Columns(Icol).Caption), buFont, Brushes.Black, Cpos + cCellWidth, iPos)
                Cpos = Cpos + tabs(Icol)
            End If
        Next
        ILin = ILin + 2
        For iRow = IStartRow To IStopRow
            iPos = iTop + (ILin * mFont.GetHeight(ev.Graphics))
            aFont = mFont
            Cpos = iLeft
            For Icol = 0 To IStopCol
                If Icol = 0 Or Icol >= IStartCol Then
                    cCellWidth = tabs(Icol) - ev.Graphics.MeasureString(DT.Rows(iRow)(Icol).ToString, aFont).Width
                    ev.Graphics.DrawString(DT.Rows(iRow)(Icol).ToString, aFont, Brushes.Black, Cpos + cCellWidth, iPos)
                    Cpos = Cpos + tabs(Icol)
                End If
            Next
            ILin = ILin + 1
        Next
        ' All column slices of a row block print before the next block of rows starts.
        If IStopCol < DT.Columns.Count - 1 Then
            IStartCol = IStopCol + 1
            ev.HasMorePages = True
        Else
            If IStopRow < DT.Rows.Count - 1 Then
                IStartCol = 0
                IStartRow = IStopRow + 1
                ev.HasMorePages = True
            Else
                ' Resets the state so the next preview starts again at row 0 and page 1.
                IStartRow = 0
                IStartCol = 0
                IPage = 0
                ev.HasMorePages = False
            End If

        End If
        '*******************END LOOP**********************************

    End Sub
End Class
