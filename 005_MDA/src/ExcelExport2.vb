' Both public methods start a new Excel instance through late-bound COM and fill the first sheet
' of a one-sheet workbook. Each writes a bold, double-height title row with string data beneath
' it, auto-fits the used columns, renames the sheet and shows Excel. OutputExcel takes ready-made
' titles and a 2-D array, while OutputExcel2 builds both from a DataGridView. The three Object
' fields are shared by both methods and cleared in each Finally, so overlapping calls on one
' instance would overwrite each other's references.
Imports GenSubs
Imports System.Windows.Forms

Public Class ExcelExport2
    ''' <summary>
    ''' Declared As Object, so every Excel member used below is resolved at run time.
    ''' </summary>
    Private OExcelRefs, OBookRefs, OSheetRefs As Object

    Public Sub OutputExcel(ByVal strHTit As String, ByVal NCol As Integer, ByVal NRows As Integer, ByVal ColTits() As String, ByVal vData As String(,))
        Try

            Dim RVal As Object, i As Integer
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            OExcelRefs = CreateObject("Excel.Application")

            OExcelRefs.SheetsInNewWorkbook = 1
            OBookRefs = OExcelRefs.Workbooks.Add
            OSheetRefs = OBookRefs.Worksheets(1)

            With OSheetRefs
                With .Rows(1)
                    ' Doubles the row's current height to make room for the titles.
                    .RowHeight = OSheetRefs.Rows(1).RowHeight * 2
                End With
                With .rows(1).font
                    .bold = True
                End With

                ' **** Column Titles ***
                With .Range("A1").Resize(1, NCol)
                    ' ColTits supplies one title per cell across the first NCol columns of row 1.
                    .Value = ColTits
                End With
                ' *** Input the Data ****
                With .Range("A2").Resize(NRows, NCol)
                    ' The first dimension of vData is rows and the second is columns; for example
                    ' NRows=3 and NCol=2 fill A2:B4.
                    .Value = vData
                End With

                ' *** Auto adjust columns ***
                For Each RVal In .columns
                    ' Columns enumerates the whole sheet, so the counter stops after NCol columns;
                    ' NCol=3 auto-fits only A to C.
                    i += 1
                    RVal.EntireColumn.AutoFit()
                    If i >= NCol Then Exit For
                Next
                ' *** Output the results to Excel ***

                .name = strHTit
            End With
            OExcelRefs.Visible = True
            System.Windows.Forms.Cursor.Current = Cursors.Default
        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = Cursors.Default
            GSubs.QuitHiddenExcel(OExcelRefs)
            MsgBox("** An error occurred loading Excel **." & vbCrLf & ex.Message)
        Finally
            ' Errors while dropping the references are ignored, so cleanup never raises out of the
            ' method.
            Try
                OSheetRefs = Nothing
                OBookRefs = Nothing
                OExcelRefs.Dispose()
            Catch
            End Try
        End Try

    End Sub

    Public Sub OutputExcel2(ByVal strHTit As String, ByVal Grid As DataGridView, ByVal NCols As Integer, ByVal NRows As Integer)
        Try

            Dim RVal As Object, i, II As Integer, strArr() As String, BigArray(,) As String

            Dim row As DataGridViewRow
            Dim col As DataGridViewColumn
            Dim BRow As Integer


            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            OExcelRefs = CreateObject("Excel.Application")

            OExcelRefs.SheetsInNewWorkbook = 1
            OBookRefs = OExcelRefs.Workbooks.Add
            OSheetRefs = OBookRefs.Worksheets(1)

            With OSheetRefs
                With .Rows(1)
                    .RowHeight = OSheetRefs.Rows(1).RowHeight * 2
                End With
                With .rows(1).font
                    .bold = True
                End With

                ReDim strArr(NCols - 1)
                ' Column A gets a blank title, and titles for the other columns come from grid
                ' columns 1 to NCols-1.
                strArr(0) = ""
                For BRow = 1 To NCols - 1
                    strArr(BRow) = Grid.Columns(BRow).HeaderText
                Next
                ' **** Column Titles ***
                With .Range("A1").Resize(1, NCols)
                    .Value = strArr
                End With
                ' *** Input the Data ****
                ReDim BigArray(NRows - 1, NCols - 1)
                ' Starts at -1 so the first increment gives row index 0.
                BRow = -1

                For Each row In Grid.Rows
                    BRow += 1
                    II = -1
                    For Each col In Grid.Columns
                        II += 1
                        ' A Nothing cell value becomes an empty string; a 2-row, 3-column grid
                        ' fills BigArray(1,2) and lands in A2:C3.
                        BigArray(BRow, II) = If(Grid.Rows(BRow).Cells(II).Value, "").ToString()
                    Next
                Next

                With .Range("A2").Resize(NRows, NCols)
                    .Value = BigArray
                End With
                ' *** Auto adjust columns ***
                For Each RVal In .columns
                    i += 1
                    RVal.EntireColumn.AutoFit()
                    ' Stops auto-fitting after NCols columns, as in OutputExcel.
                    If i >= NCols Then Exit For
                Next
                ' *** Output the results to Excel ***

                .name = strHTit
            End With
            OExcelRefs.Visible = True
            System.Windows.Forms.Cursor.Current = Cursors.Default
        Catch ex As Exception
            System.Windows.Forms.Cursor.Current = Cursors.Default
            GSubs.QuitHiddenExcel(OExcelRefs)
            MsgBox("** An error occurred loading Excel **." & vbCrLf & ex.Message)
        Finally
            Try
                OSheetRefs = Nothing
                OBookRefs = Nothing
                OExcelRefs.Dispose()
            Catch
            End Try
        End Try

    End Sub
End Class
