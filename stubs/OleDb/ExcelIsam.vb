' Part of the stand-in for the Jet / ACE Excel ISAM (Extended Properties=Excel 8.0 / Excel 12.0):
' ExcelDataReader reads the .xls / .xlsx workbook; each sheet becomes a table 'SheetName$' of an
' in-memory SQLite database, the first row giving the column names (HDR=YES), the cells keeping
' their types (numbers Double, dates DateTime, text String, TRUE/FALSE Boolean).
Imports System.Data.Common
Imports System.IO
Imports ExcelDataReader
Imports Mono.Data.Sqlite

Namespace System.Data.OleDb

    Friend NotInheritable Class ExcelIsam

        Public Shared Function Load(ByVal strFile As String, ByVal bHdr As Boolean) As DbConnection
            Dim Sheets As New List(Of KeyValuePair(Of String, List(Of Object())))
            Using Fs As New FileStream(strFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Using Xr As IExcelDataReader = ExcelReaderFactory.CreateReader(Fs)
                    Do
                        Dim Rows As New List(Of Object())
                        While Xr.Read()
                            Dim V(Xr.FieldCount - 1) As Object
                            For I As Integer = 0 To Xr.FieldCount - 1
                                V(I) = Xr.GetValue(I)
                            Next
                            Rows.Add(V)
                        End While
                        Sheets.Add(New KeyValuePair(Of String, List(Of Object()))(Xr.Name, Rows))
                    Loop While Xr.NextResult()
                End Using
            End Using

            ' The sheets live only in this in-memory database. INSERT or UPDATE statements run
            ' through the returned connection never reach the workbook file, whereas the Jet / ACE
            ' Excel ISAM writes them into it.
            Dim Cn As New SqliteConnection("Data Source=:memory:;Version=3;")
            Cn.Open()
            For Each Sh In Sheets
                AddSheet(Cn, Sh.Key, Sh.Value, bHdr)
            Next
            Return Cn
        End Function

        Private Shared Function Q(ByVal strName As String) As String
            Return """" & strName.Replace("""", """""") & """"
        End Function

        ' One sheet as table 'Name$': rows and columns up to the last used cell.
        Private Shared Sub AddSheet(ByVal Cn As SqliteConnection, ByVal strSheet As String, ByVal Rows As List(Of Object()), ByVal bHdr As Boolean)
            Dim NRow As Integer = Rows.Count, NCol As Integer = 0
            While NRow > 0 AndAlso Array.TrueForAll(Rows(NRow - 1), Function(V) IsEmpty(V))
                NRow -= 1
            End While
            For R As Integer = 0 To NRow - 1
                For C As Integer = Rows(R).Length - 1 To NCol Step -1
                    If Not IsEmpty(Rows(R)(C)) Then NCol = C + 1 : Exit For
                Next
            Next
            Dim IFirst As Integer = If(bHdr AndAlso NRow > 0, 1, 0)

            ' Column names (F1, F2 ... when blank or without header) and types (the most frequent
            ' type among the first 8 data rows, as the ISAM guesses them; text when none).
            Dim Names As New List(Of String), Types(NCol - 1) As Type
            For C As Integer = 0 To NCol - 1
                Dim strName As String = ""
                If IFirst = 1 AndAlso Not IsEmpty(Cell(Rows(0), C)) Then strName = Convert.ToString(Cell(Rows(0), C)).Trim().Replace("."c, "#"c)
                If strName = "" OrElse Names.Contains(strName, StringComparer.OrdinalIgnoreCase) Then strName = "F" & (C + 1).ToString()
                Names.Add(strName)
                Dim Counts As New Dictionary(Of Type, Integer)
                For R As Integer = IFirst To Math.Min(NRow - 1, IFirst + 7)
                    Dim V As Object = Cell(Rows(R), C)
                    If Not IsEmpty(V) Then
                        Dim T As Type = If(TypeOf V Is Double OrElse TypeOf V Is Integer OrElse TypeOf V Is Decimal, GetType(Double), V.GetType())
                        Counts(T) = If(Counts.ContainsKey(T), Counts(T), 0) + 1
                    End If
                Next
                Types(C) = If(Counts.Count = 0, GetType(String), Counts.OrderByDescending(Function(Kv) Kv.Value).First().Key)
                If Types(C) IsNot GetType(Double) AndAlso Types(C) IsNot GetType(DateTime) AndAlso Types(C) IsNot GetType(Boolean) Then Types(C) = GetType(String)
            Next

            ' A sheet name that is not a plain word is listed quoted ('My Sheet$') and answers to both forms.
            Dim strTable As String = strSheet & "$"
            If Not Text.RegularExpressions.Regex.IsMatch(strSheet, "^\w+$") Then strTable = "'" & strTable & "'"
            Dim Cols As New List(Of String)
            For C As Integer = 0 To NCol - 1
                Dim strDecl As String = "VARCHAR"
                If Types(C) Is GetType(Double) Then strDecl = "DOUBLE"
                If Types(C) Is GetType(DateTime) Then strDecl = "DATETIME"
                If Types(C) Is GetType(Boolean) Then strDecl = "BIT"
                Cols.Add(Q(Names(C)) & " " & strDecl)
            Next
            If Cols.Count = 0 Then Cols.Add(Q("F1") & " VARCHAR")
            Exec(Cn, "CREATE TABLE " & Q(strTable) & " (" & String.Join(", ", Cols) & ")")
            If strTable.StartsWith("'") Then Exec(Cn, "CREATE VIEW " & Q(strSheet & "$") & " AS SELECT * FROM " & Q(strTable))
            If NCol = 0 OrElse NRow <= IFirst Then Return

            Using Tr As SqliteTransaction = Cn.BeginTransaction()
                Using Cmd As New SqliteCommand("INSERT INTO " & Q(strTable) & " VALUES (" & String.Join(", ", Enumerable.Range(1, NCol).Select(Function(K) "@p" & K.ToString())) & ")", Cn, Tr)
                    For C As Integer = 0 To NCol - 1
                        Cmd.Parameters.Add(New SqliteParameter("@p" & (C + 1).ToString()))
                    Next
                    For R As Integer = IFirst To NRow - 1
                        For C As Integer = 0 To NCol - 1
                            Cmd.Parameters(C).Value = CellAs(Cell(Rows(R), C), Types(C))
                        Next
                        Cmd.ExecuteNonQuery()
                    Next
                End Using
                Tr.Commit()
            End Using
        End Sub

        Private Shared Function Cell(ByVal Row As Object(), ByVal C As Integer) As Object
            Return If(C < Row.Length, Row(C), Nothing)
        End Function
        Private Shared Function IsEmpty(ByVal V As Object) As Boolean
            Return V Is Nothing OrElse TypeOf V Is DBNull OrElse (TypeOf V Is String AndAlso CStr(V) = "")
        End Function

        ' A cell as its column's type; NULL when empty or not convertible (as the ISAM gives it).
        Private Shared Function CellAs(ByVal V As Object, ByVal T As Type) As Object
            If IsEmpty(V) Then Return DBNull.Value
            Try
                If T Is GetType(String) Then
                    ' A number in a column guessed as text is kept here as its text. The ISAM,
                    ' without IMEX=1 in the connection string, returns such a value as NULL.
                    If TypeOf V Is Double Then Return CDbl(V).ToString(Globalization.CultureInfo.InvariantCulture)
                    Return Convert.ToString(V)
                End If
                If T Is GetType(DateTime) AndAlso TypeOf V Is Double Then Return DateTime.FromOADate(CDbl(V))
                If T Is GetType(Double) AndAlso TypeOf V Is DateTime Then Return CDate(V).ToOADate()
                Return Convert.ChangeType(V, T, Globalization.CultureInfo.InvariantCulture)
            Catch
                Return DBNull.Value
            End Try
        End Function

        Private Shared Sub Exec(ByVal Cn As SqliteConnection, ByVal strSql As String)
            Using Cmd As New SqliteCommand(strSql, Cn)
                Cmd.ExecuteNonQuery()
            End Using
        End Sub
    End Class

End Namespace
