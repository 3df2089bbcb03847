' Part of the stand-in for the Jet / ACE OLE DB providers: the Jet SQL dialect the suite sends,
' put into SQLite's (PRIMARY KEY CLUSTERED, #date# literals, SELECT TOP n), the '?' placeholders
' numbered for the provider's command, and Jet's column types told from their declared names.
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions

Namespace System.Data.OleDb

    Friend NotInheritable Class JetSql

        Public Shared Function Translate(ByVal strSql As String, ByVal bSqlite As Boolean) As String
            Dim Sb As New StringBuilder(strSql.Length + 16)
            Dim IPar As Integer = 0
            Dim I As Integer = 0
            While I < strSql.Length
                Dim C As Char = strSql(I)
                Dim strEnd As String = Nothing
                Select Case C
                    Case "'"c : strEnd = "'"
                    Case """"c : strEnd = """"
                    Case "["c : strEnd = "]"
                End Select
                If strEnd IsNot Nothing Then                'literal or quoted name: copied as it is
                    Dim J As Integer = strSql.IndexOf(strEnd, I + 1)
                    If J < 0 Then J = strSql.Length - 1
                    Dim strQ As String = strSql.Substring(I, J - I + 1)
                    ' Jet names hold no '.', so [Table.Field] is Jet's [Table].[Field]
                    If C = "["c AndAlso bSqlite AndAlso strQ.IndexOf("."c) > 1 AndAlso strQ.IndexOf("."c) < strQ.Length - 2 Then strQ = strQ.Insert(strQ.IndexOf("."c) + 1, "[").Insert(strQ.IndexOf("."c), "]")
                    Sb.Append(strQ)
                    I = J + 1
                    Continue While
                End If
                If C = "?"c Then
                    IPar += 1
                    Sb.Append("@p").Append(IPar)
                ElseIf C = "#"c AndAlso bSqlite Then         '#m/d/yyyy [h:mm:ss]# date literal
                    Dim J As Integer = strSql.IndexOf("#"c, I + 1)
                    Dim D As DateTime
                    If J > 0 AndAlso DateTime.TryParse(strSql.Substring(I + 1, J - I - 1), CultureInfo.InvariantCulture, DateTimeStyles.None, D) Then
                        Sb.Append("'").Append(D.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)).Append("'")
                        I = J
                    Else
                        Sb.Append(C)
                    End If
                Else
                    Sb.Append(C)
                End If
                I += 1
            End While
            Dim strOut As String = Sb.ToString()
            If bSqlite Then
                strOut = Regex.Replace(strOut, "\b(NON)?CLUSTERED\b", "", RegexOptions.IgnoreCase)
                Dim M As Match = Regex.Match(strOut, "^(\s*SELECT\s+(?:DISTINCT\s+)?)TOP\s+(\d+)\s+", RegexOptions.IgnoreCase)
                If M.Success Then strOut = M.Groups(1).Value & strOut.Substring(M.Length).TrimEnd().TrimEnd(";"c) & " LIMIT " & M.Groups(2).Value
            End If
            Return strOut
        End Function

        ' Jet's .NET type for a declared column type ("Text(50)", "Long", "smallint" ...); Nothing when unknown.
        Public Shared Function TypeOfDeclared(ByVal strTyp As String) As Type
            If strTyp Is Nothing Then Return Nothing
            strTyp = strTyp.ToUpperInvariant()
            If strTyp.IndexOf("("c) >= 0 Then strTyp = strTyp.Substring(0, strTyp.IndexOf("("c))
            Select Case strTyp.Trim()
                Case "TEXT", "VARCHAR", "CHAR", "CHARACTER", "NVARCHAR", "NCHAR", "VARCHAR2", "NVARCHAR2", "MEMO", "LONGTEXT", "NTEXT", "STRING", "CLOB", "LONGCHAR", "ALPHANUMERIC"
                    Return GetType(String)
                Case "INTEGER", "INT", "LONG", "COUNTER", "AUTOINCREMENT", "INTEGER4", "INT4"
                    Return GetType(Integer)
                Case "SMALLINT", "SHORT", "INTEGER2", "INT2"
                    Return GetType(Short)
                Case "BYTE", "TINYINT", "INTEGER1"
                    Return GetType(Byte)
                Case "BIGINT"
                    Return GetType(Long)
                Case "DOUBLE", "FLOAT", "FLOAT8", "REAL", "FLOAT4", "SINGLE"
                    Return GetType(Double)
                Case "NUMERIC", "DECIMAL", "DEC", "NUMBER", "CURRENCY", "MONEY"
                    Return GetType(Decimal)
                Case "DATE", "DATETIME", "TIME", "TIMESTAMP", "SMALLDATETIME"
                    Return GetType(DateTime)
                Case "BIT", "YESNO", "LOGICAL", "LOGICAL1", "BOOLEAN"
                    Return GetType(Boolean)
            End Select
            Return Nothing
        End Function
    End Class

End Namespace
