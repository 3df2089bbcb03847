' Builds a new multi-dimensional database from a source clsMDA, either as a Jet/Access file
' created through ADOX and filled through ADODB recordsets, or as a SQL Server database created
' and filled with SqlClient commands. A setup method counts the output records, opens the
' frmShwStat progress form and picks the Access or SQL Server path from DBI.IDatabaseType. Each
' path creates the database, then the table structures, then fills the dimension tables and the
' Numbers table, stopping at the first step that reports cancellation. Table creation copies the
' dimension titles into DimTit, which the fill step reads, so that order is fixed. Numbers rows
' come from stepping an odometer of element positions with EtGetOutRec or EtGetOutRecPlus, which
' leave the current position and measurement in shared fields; the Plus variants add one extra
' element to a chosen dimension and store no measurements for it.
Imports GenSubs
Imports System.Data.SqlClient



Public Class clsMDAtoNewMDABuilder
    ''' <summary>
    ''' Upper bound for the per-dimension arrays below, which are indexed 1 to NDim, so a source
    ''' with more than 7 dimensions cannot be built.
    ''' </summary>
    Public Const MaxDim As Integer = 7
    Public Const VALNA As Integer = -128
    Public Const VALND As Integer = -256

    Public NMeasSel As Integer
    ''' <summary>
    ''' Measurement for the current output position. A value of 0 (what Nothing means for a Double)
    ''' makes the fill loops skip the position and write no Numbers row.
    ''' </summary>
    Public MeasVal As Double
    ''' <summary>
    ''' Written to the NA column of each Access Numbers row; both odometer methods set it to False.
    ''' </summary>
    Public MeasNAND As Boolean
    Public NDimFld As Integer
    Public MaxNElmt As Integer
    Public strFlds() As String
    Public Tit As String
    Public fShwStat As frmShwStat
    Public VALL As Double
    Public PER As Double
    Public IRtn As Integer
    Public IDBFunc As Integer
    Public IMode As Integer
    Public IPOS As Integer
    Public IRow As Integer
    Public IFld As Integer
    ''' <summary>
    ''' IElp is the current 1-based element position in each dimension, advanced like an odometer by
    ''' EtGetOutRec or EtGetOutRecPlus. ISrcElp holds the source element identifiers looked up for
    ''' that position.
    ''' </summary>
    Public IElp() As Integer
    Public ISrcElp() As Integer
    ''' <summary>
    ''' NOutRecs is the number of positions in the output cube. The setup methods set it, and it
    ''' serves as the progress total and as the basis of the disk-space estimate.
    ''' </summary>
    Public NFlds, Nelmta(MaxDim), NOutRecs As Integer
    ''' <summary>
    ''' Row-major key of the current position, written as Numbers_ID and also passed as the progress
    ''' count.
    ''' </summary>
    Public IAccRec As Integer
    Public rw As DataRow
    Public NAccRec As Integer
    Public IPercent As Integer
    Public IDBSize As Integer
    Public IWritRec As Integer
    ''' <summary>
    ''' Loop counters shared by the For loops of several methods, so a method called from inside
    ''' such a loop must not run its own loop on the same counter.
    ''' </summary>
    Public I As Integer
    Public J As Integer
    Public K As Integer
    Public L As Integer

    ''' <summary>
    ''' Set to True by the odometer methods once every position has been visited.
    ''' </summary>
    Public bEnd As Boolean = False
    Public strCnn As String
    Public NDim As Integer = 0
    ''' <summary>
    ''' DimTit is filled from SourceMDA during table creation and names each dimension table and its
    ''' _ID columns. The fill methods read it, so tables must be created before they are filled.
    ''' </summary>
    Public NElmt(MaxDim) As Integer
    Public IX(MaxDim) As Integer
    ''' <summary>
    ''' Width of the element title column in SQL Server dimension tables.
    ''' </summary>
    Public MaxTitLen As Integer = 40
    Public DimTit(MaxDim) As String
    Public IDimFld(MaxDim) As Integer
    Public SourceMDA As clsMDA
    Public tmp As String
    Public DBI As New clsDBAccessInfo

    ''' <summary>
    ''' IDatabaseType 1 means a Jet/Access build, so the name is the file path; any other value is
    ''' treated as SQL Server, and the name is the database name.
    ''' </summary>
    ReadOnly Property DatabaseName() As String
        Get
            If DBI.IDatabaseType = 1 Then
                DatabaseName = DBI.strDbFile
            Else
                DatabaseName = DBI.strDatabase
            End If
        End Get
    End Property


    ''' <summary>
    ''' Entry point for a full build. NOutRecs is the product of every dimension's Nse; for example,
    ''' three dimensions with Nse 4, 12 and 2 give 96 positions. The progress form is then opened,
    ''' and either the Access or the SQL Server build runs, which shows its own completion or
    ''' cancellation message.
    ''' </summary>
    Public Sub MDABuildSetup(ByVal SourceMDAI As clsMDA, ByVal DBII As clsDBAccessInfo)
        Dim bCancelled As Boolean

        SourceMDA = SourceMDAI
        DBII.Copy(DBI)
        NDim = SourceMDA.NDim
        NOutRecs = 1

        For I = 1 To NDim
            NOutRecs = NOutRecs * SourceMDAI.EleTabs(I).Nse
        Next

        fShwStat = New frmShwStat()
        UpdateStatusText("Begin Build...", NOutRecs)
        If DBI.IDatabaseType = 1 Then 'access 
            bCancelled = MDAAccessBuildDatabase()
        Else 'MS SQLServer
            bCancelled = MDASSBuildDatabase()
        End If

    End Sub
    ''' <summary>
    ''' Same as MDABuildSetup, but dimension IDim counts one element more, for the element titled
    ''' strEleTitle that the Plus fill methods append. For example, NElmt of 5 and 3 with IDim = 2
    ''' gives 5 * 4 = 20 positions.
    ''' </summary>
    Public Sub MDABuildSetupPlus(ByVal SourceMDAI As clsMDA, ByVal DBII As clsDBAccessInfo, ByVal IDim As Integer, ByVal strEleTitle As String)
        Dim bCancelled As Boolean

        SourceMDA = SourceMDAI
        DBII.Copy(DBI)
        NDim = SourceMDA.NDim
        NOutRecs = 1

        For I = 1 To NDim
            If I = IDim Then
                NOutRecs = NOutRecs * (SourceMDAI.EleTabs(I).NElmt + 1)
            Else
                NOutRecs = NOutRecs * SourceMDAI.EleTabs(I).NElmt
            End If
        Next
        fShwStat = New frmShwStat()
        UpdateStatusText("Begin Build...", NOutRecs)
        If DBI.IDatabaseType = 1 Then 'access 
            bCancelled = MDAAccessBuildDatabasePlus(IDim, strEleTitle)
        Else 'MS SQLServer
            bCancelled = MDASSBuildDatabasePlus(IDim, strEleTitle)
        End If

    End Sub
    ''' <summary>
    ''' Creates a new Jet file, builds its tables and fills them, deleting the file if the fill is
    ''' cancelled. Returns True when the build was cancelled or failed.
    ''' </summary>
    Private Function MDAAccessBuildDatabase() As Boolean
        Dim MYConn As New ADODB.Connection
        Dim MYRst As New ADODB.Recordset
        Dim RST2 As New ADODB.Recordset
        Dim MYCat As New ADOX.Catalog
        Dim bCancelled As Boolean


        If fShwStat Is Nothing Then fShwStat = New frmShwStat
        ' Rough size estimate of 8 bytes per record plus a fixed 176k. Multiplication runs before
        ' the integer division, so 10000 records give 80000 \ 1000 + 176 = 256k.
        IDBSize = (NOutRecs) * 8 \ 1000 + 176
        fShwStat.lblDiskSpace.Text = IDBSize & "k"
        fShwStat.lblNumRecs.Text = NOutRecs
        UpdateStatusText("Create Database...", NOutRecs)
        strCnn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DatabaseName & ";"
        ' Catalog.Create makes the new file and opens a connection on MYCat.ActiveConnection,
        ' which the create and fill methods reuse.
        MYCat.Create(strCnn)

        bCancelled = CreateMDAAccessTables(MYCat) 'create table structures
        ' CreateMDAAccessTables returns False in every case that completes, so the fill is skipped
        ' only if table creation throws.
        If Not bCancelled Then bCancelled = FillMDAAccessTables(MYCat) 'fill output access tables


        ' The fill has already closed the catalog's connection; releasing it here lets Kill delete
        ' the new file without it still being held open.
        MYCat.ActiveConnection = Nothing
        If bCancelled Then
            MessageBox.Show(DatabaseName & " creation was cancelled.  The file will be deleted.", "MDA Build Cancelled.", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Kill(DatabaseName)
        Else
            fShwStat.HScroll1.Value = 100
            MsgBox("MDA Database:" & vbCrLf & vbCrLf & DatabaseName & vbCrLf & vbCrLf & " has been built.", MsgBoxStyle.Information, "Multi-Dimensional Access Database build completed.")

        End If


        fShwStat.Close()
        fShwStat.Dispose()
        Cursor.Current = Cursors.Default

        MDAAccessBuildDatabase = bCancelled

    End Function

    ''' <summary>
    ''' Access build for MDABuildSetupPlus: identical to MDAAccessBuildDatabase except that it fills
    ''' through FillMDAAccessTablesPlus, which adds the extra element to dimension IDim.
    ''' </summary>
    Private Function MDAAccessBuildDatabasePlus(ByVal IDim As Integer, ByVal strEleTitle As String) As Boolean
        Dim MYConn As New ADODB.Connection
        Dim MYRst As New ADODB.Recordset
        Dim RST2 As New ADODB.Recordset
        Dim MYCat As New ADOX.Catalog
        Dim bCancelled As Boolean


        If fShwStat Is Nothing Then fShwStat = New frmShwStat
        IDBSize = (NOutRecs) * 8 \ 1000 + 176
        fShwStat.lblDiskSpace.Text = IDBSize & "k"
        fShwStat.lblNumRecs.Text = NOutRecs
        UpdateStatusText("Create Database...", NOutRecs)
        strCnn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DatabaseName & ";"
        MYCat.Create(strCnn)

        bCancelled = CreateMDAAccessTables(MYCat) 'create table structures
        If Not bCancelled Then bCancelled = FillMDAAccessTablesPlus(MYCat, IDim, strEleTitle) 'fill output access tables


        MYCat.ActiveConnection = Nothing
        If bCancelled Then
            MessageBox.Show(DatabaseName & " creation was cancelled.  The file will be deleted.", "MDA Build Cancelled.", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Kill(DatabaseName)
        Else
            fShwStat.HScroll1.Value = 100
            MsgBox("MDA Database:" & vbCrLf & vbCrLf & DatabaseName & vbCrLf & vbCrLf & " has been built.", MsgBoxStyle.Information, "Multi-Dimensional Access Database build completed.")

        End If


        fShwStat.Close()
        fShwStat.Dispose()
        Cursor.Current = Cursors.Default

        MDAAccessBuildDatabasePlus = bCancelled

    End Function

    ''' <summary>
    ''' SQL Server build. MYConn is passed by reference through each step: CreateSSDatabase leaves
    ''' it open on master, CreateMDASSTables replaces it with a connection to the new database, and
    ''' the fill closes it. Returns True when any step cancels or fails.
    ''' </summary>
    Private Function MDASSBuildDatabase() As Boolean

        Dim MYConn As SqlConnection = Nothing
        Dim bCancelled As Boolean

        If fShwStat Is Nothing Then fShwStat = New frmShwStat
        IDBSize = (NOutRecs) * 8 \ 1000 + 176
        fShwStat.lblDiskSpace.Text = IDBSize & "k"
        fShwStat.lblNumRecs.Text = 1
        UpdateStatusText("Create Database...", 1)

        bCancelled = CreateSSDatabase(MYConn) 'create the sql server database (if it does not exist)
        If Not bCancelled Then bCancelled = CreateMDASSTables(MYConn) 'create table structures
        If Not bCancelled Then bCancelled = FillMDASSTables(MYConn) 'fill output access tables


        ' A failing step can leave the connection open, for example on master after
        ' CreateSSDatabase, so it is closed here. Unlike the Access path, the partly built
        ' database is not removed.
        If bCancelled Then

            If Not MYConn Is Nothing Then
                If MYConn.State = ConnectionState.Open Then MYConn.Close()
            End If
            MessageBox.Show(DatabaseName & " creation was cancelled.", "MDA Build Cancelled.", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            fShwStat.HScroll1.Value = 100
            MessageBox.Show("MDA Database:" & vbCrLf & vbCrLf & DatabaseName & vbCrLf & vbCrLf & " has been built.", "MDA Database Build Completed.", MessageBoxButtons.OK)

        End If
        fShwStat.Close()
        fShwStat.Dispose()
        Cursor.Current = Cursors.Default
        MDASSBuildDatabase = bCancelled

    End Function

    ''' <summary>
    ''' SQL Server build for MDABuildSetupPlus, using FillMDASSTablesPlus to add the extra element
    ''' to dimension IDim.
    ''' </summary>
    Private Function MDASSBuildDatabasePlus(ByVal IDim As Integer, ByVal strEleTitle As String) As Boolean

        Dim MYConn As SqlConnection = Nothing
        Dim bCancelled As Boolean

        If fShwStat Is Nothing Then fShwStat = New frmShwStat
        IDBSize = (NOutRecs) * 8 \ 1000 + 176
        fShwStat.lblDiskSpace.Text = IDBSize & "k"
        fShwStat.lblNumRecs.Text = 1
        UpdateStatusText("Create Database...", 1)

        bCancelled = CreateSSDatabase(MYConn) 'create the sql server database (if it does not exist)
        If Not bCancelled Then bCancelled = CreateMDASSTables(MYConn) 'create table structures
        If Not bCancelled Then bCancelled = FillMDASSTablesPlus(MYConn, IDim, strEleTitle) 'fill output access tables


        If bCancelled Then

            If Not MYConn Is Nothing Then
                If MYConn.State = ConnectionState.Open Then MYConn.Close()
            End If
            MessageBox.Show(DatabaseName & " creation was cancelled.", "MDA Build Cancelled.", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            fShwStat.HScroll1.Value = 100
            MessageBox.Show("MDA Database:" & vbCrLf & vbCrLf & DatabaseName & vbCrLf & vbCrLf & " has been built.", "MDA Database Build Completed.", MessageBoxButtons.OK)

        End If
        fShwStat.Close()
        fShwStat.Dispose()
        Cursor.Current = Cursors.Default
        MDASSBuildDatabasePlus = bCancelled

    End Function

    ''' <summary>
    ''' Creates the target database from a connection to master, dropping an existing database of
    ''' the same name if the user agrees. Returns True when the check fails, the user declines or a
    ''' command fails. Returns False after CREATE DATABASE succeeds, leaving myConn open on master
    ''' for the caller to replace.
    ''' </summary>
    Public Function CreateSSDatabase(ByRef myConn As SqlConnection) As Boolean

        'check if the database exists and purge it if needed
        Dim strMsg As String
        Dim mycmd As SqlCommand
        Dim myCount As Integer
        Dim myString As String


        Try

            ' IAuthType 1 uses Windows integrated security; any other value logs in with the user
            ' name and password from DBI.
            If DBI.IAuthType = 1 Then 'mixed authentication, maybe not needed since they are doing an EXCECUTE
                myString = "Server=" & DBI.strServer & ";Initial Catalog=master;Integrated Security=SSPI;"
            Else
                myString = "Server=" & DBI.strServer & ";uid=" & DBI.strUsername & ";pwd=" & DBI.strPassword & ";database=master"
            End If


            myConn = New SqlConnection(myString)

            myConn.Open()

            'check if the database already exists

            myString = "USE master SELECT Count(*) FROM sys.databases WHERE [name]=@DbName"

            mycmd = New SqlCommand(myString, myConn)
            ' The name is compared as a parameter, and If() turns Nothing into an empty string so
            ' the parameter always has a value.
            mycmd.Parameters.AddWithValue("@DbName", If(DatabaseName, ""))
            ' The Object returned by ExecuteScalar is converted implicitly to Integer; the count
            ' is 0 when the name is unused.
            myCount = mycmd.ExecuteScalar()

        Catch ex As Exception
            MsgBox("There was a problem checking for the old database: " & DatabaseName & vbCrLf & vbCrLf &
                   ex.Message, MsgBoxStyle.Information, "Database Overwrite Problem.")
            Return True
        End Try

        ' OkCancel (1) plus AbortRetryIgnore (2) is 3, the YesNoCancel button set, so the dialog
        ' offers Yes, No and Cancel. No and Cancel end the build as cancelled, and Yes goes on to
        ' drop the database.
        If myCount > 0 Then 'the database already exists...ask if they want to overwrite it
            Dim myDlg As Integer = MsgBox(DatabaseName & " already exists." & vbCrLf & vbCrLf & "Overwrite it?",
                               MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question, "Overwrite the Sql Server Database?")
            'careful!
            If myDlg = vbNo Or myDlg = vbCancel Then Return True
            'get rid of it

            Try
                ' A database name cannot be passed as a parameter, so it is bracket-quoted with
                ' each ] doubled; for example, Sales]X becomes [Sales]]X].
                myString = "DROP DATABASE [" & DatabaseName.Replace("]", "]]") & "]"
                mycmd = New SqlCommand(myString, myConn)
                mycmd.ExecuteNonQuery()

            Catch ex As Exception
                MsgBox("There was a problem deleting the old database: " & DatabaseName & vbCrLf & vbCrLf &
                       ex.Message, MsgBoxStyle.Information, "Database Overwrite Problem.")
                Return True
            End Try
        End If

        Try
            ' Same quoting as the DROP. Returning False here tells the caller to continue with
            ' table creation.
            myString = "CREATE DATABASE [" & DatabaseName.Replace("]", "]]") & "]"
            mycmd = New SqlCommand(myString, myConn)
            mycmd.ExecuteNonQuery()
            Return False

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Return True
        End Try

    End Function


    ''' <summary>
    ''' Fills the SQL Server tables in two phases: one row per selected element in each dimension
    ''' table, then the Numbers rows. The connection is closed and disposed on every path. Returns
    ''' True when the user cancels or an insert fails.
    ''' </summary>
    Private Function FillMDASSTables(ByRef myConn As SqlConnection) As Boolean
        Dim mycmd As New SqlCommand()
        Dim sqlString As String
        Dim cnnstring As String
        Dim Cancelled As Boolean = False
        Dim MeasurementsFlds(,) As String = Nothing
        Dim FldList As String
        Dim value As String
        Dim INDNA, ITITNA, NA, N, IDBR As Integer
        Dim rw As DataRow
        Dim IAMT As Integer
        Dim f() As Integer

        Try

            mycmd.Connection = myConn

            ' Row J holds position J and the title of source element Ise(J, I). Attributes 3 to
            ' NAtFlds-1 are passed as @FldK parameters, and attribute NAtFlds becomes the element
            ' type.
            If Not Cancelled Then 'build the dimension and element tables
                For I = 1 To NDim
                    UpdateStatusText("Building " & DimTit(I) & " Table...", SourceMDA.Nse(I))
                    For J = 1 To SourceMDA.Nse(I)
                        ' The command is reused, so parameters from the previous row are removed
                        ' before this row adds the same names again.
                        mycmd.Parameters.Clear()
                        sqlString = "INSERT " & AddBraket(DimTit(I)) & " VALUES (" & J.ToString & ", '" &
                                    RQ(SourceMDA.Etit(SourceMDA.Ise(J, I), I)) & "', "
                        ' The INSERT has no column list, so values must follow the column order
                        ' set in CreateMDASSTables: ID, title, attributes, MDA_Element_Type.
                        For K = 3 To SourceMDA.EleTabs(I).NAtFlds - 1
                            sqlString &= "@Fld" & K.ToString & ", "
                            mycmd.Parameters.AddWithValue("@Fld" & K.ToString, SourceMDA.EleTabs(I).GetAtVal(SourceMDA.Ise(J, I), K).ToString())
                        Next
                        value = SourceMDA.EleTabs(I).GetAtVal(SourceMDA.Ise(J, I), SourceMDA.EleTabs(I).NAtFlds).ToString()
                        ' Source elements of type Calculation are stored as Pre_Calculated, 14
                        ' characters, which fits the varchar(15) type column.
                        If value = "Calculation" Then
                            sqlString = sqlString & "'Pre_Calculated') "
                        Else
                            sqlString = sqlString & "@EleType) "
                            mycmd.Parameters.AddWithValue("@EleType", value)
                        End If
                        mycmd.CommandText = sqlString
                        mycmd.ExecuteNonQuery()
                        If Cancelled Then Exit For
                        ' Progress is reported and the cancel flag checked after each dimension
                        ' row.
                        Cancelled = UpdateStatusForm(J, SourceMDA.Nse(I))
                        If Cancelled Then Exit For
                    Next
                    If Cancelled Then Exit For
                Next
            End If

            If Not Cancelled Then 'build the index table

                UpdateStatusText("Building Numbers Table...", 0)
                ' Clears the last dimension row's parameters; the Numbers inserts embed every
                ' value as a literal.
                mycmd.Parameters.Clear()
                ' Row-major strides: f(NDim) is 1 and each earlier stride is the next stride times
                ' the next dimension's count. With three dimensions whose second and third Nse are
                ' 4 and 5, f = (20, 5, 1).
                ReDim f(MaxDim)
                f(NDim) = 1
                For I = NDim - 1 To 1 Step -1
                    f(I) = f(I + 1) * SourceMDA.Nse(I + 1)
                Next I

                ' The odometer starts at (1, ..., 1, 0) so that its first advance yields the first
                ' position (1, ..., 1, 1).
                IRow = 1
                IWritRec = 0
                ReDim IElp(NDim), ISrcElp(NDim)
                For I = 1 To NDim - 1
                    IElp(I) = 1
                Next I
                IElp(NDim) = 0
                IAccRec = 0

                bEnd = False
                Do While Not bEnd
                    EtGetOutRec(bEnd)
                    If bEnd Then Exit Do


                    ' With the strides above, position (2, 3, 4) gives 4 + (3-1)*5 + (2-1)*20 =
                    ' 34. Positions are visited in the same row-major order, so IAccRec runs from
                    ' 1 to NOutRecs and equals the number of positions visited.
                    IAccRec = IElp(NDim)
                    For I = 1 To NDim - 1
                        IAccRec = IAccRec + (IElp(I) - 1) * f(I)
                    Next I
                    ' Comparing a Double with Nothing tests for 0, so zero measurements are not
                    ' stored and their Numbers_ID values are left as gaps.
                    If MeasVal <> Nothing Then

                        Try
                            sqlString = "INSERT " & AddBraket("Numbers") & " VALUES (" & IAccRec.ToString & ", "
                            For I = 1 To NDim
                                sqlString = sqlString & IElp(I).ToString & ", "
                            Next I

                            ' The invariant culture keeps a period as the decimal separator in the
                            ' SQL literal whatever the machine locale. The NA column is always
                            ' written as 0.
                            sqlString = sqlString & MeasVal.ToString(System.Globalization.CultureInfo.InvariantCulture) & ", 0)"

                            mycmd.CommandText = sqlString
                            mycmd.ExecuteNonQuery()

                        Catch ex As Exception
                            ' A failed insert ends the loop and is reported to the caller as a
                            ' cancellation.
                            MessageBox.Show("Build error encountered.", "Build error encountered.")
                            Cancelled = True
                            Exit Do
                        End Try
                    End If

                    ' IAccRec serves as the progress count because it equals the number of
                    ' positions visited so far.
                    Cancelled = UpdateStatusForm(IAccRec, NOutRecs)
                    If Cancelled Then Exit Do


                Loop
            End If
        Catch ex As Exception
            MessageBox.Show("Exception during MDA Database Build: " & ex.Message,
                            "Problem with Build")
            Cancelled = True
        End Try

        ' Closing here means the caller's later check of the connection's State finds it closed.
        myConn.Close()
        myConn.Dispose()

        FillMDASSTables = Cancelled

    End Function

    ''' <summary>
    ''' Plus variant of FillMDASSTables. It writes every element (NElmtA) rather than the selected
    ''' ones, addresses elements directly by position J, and appends one element titled strEleTitle
    ''' as the last position of dimension IDim.
    ''' </summary>
    Private Function FillMDASSTablesPlus(ByRef myConn As SqlConnection, ByVal IDim As Integer, ByVal strEleTitle As String) As Boolean
        Dim mycmd As New SqlCommand()
        Dim sqlString As String
        Dim cnnstring As String
        Dim Cancelled As Boolean = False
        Dim MeasurementsFlds(,) As String = Nothing
        Dim FldList As String
        Dim value As String
        Dim INDNA, ITITNA, NA, N, IDBR As Integer
        Dim rw As DataRow
        Dim IAMT As Integer
        Dim f() As Integer
        Dim Nelmta(NDim) As Integer

        Try

            mycmd.Connection = myConn

            ' The local Nelmta hides the field of the same name and adds one to dimension IDim;
            ' for example, NElmtA(IDim) = 6 becomes 7, and position 7 is the new element.
            For I = 1 To NDim
                Nelmta(I) = SourceMDA.NElmtA(I)
                If I = IDim Then Nelmta(I) += 1
            Next

            If Not Cancelled Then 'build the dimension and element tables
                For I = 1 To NDim
                    UpdateStatusText("Building " & DimTit(I) & " Table...", Nelmta(I))
                    For J = 1 To Nelmta(I)
                        mycmd.Parameters.Clear()
                        ' The appended element gets the caller's title, an empty string for each
                        ' attribute, and the type Base_Element.
                        If I = IDim And J = Nelmta(I) Then
                            sqlString = "INSERT " & AddBraket(DimTit(I)) & " VALUES (" & J.ToString & ", @EleTitle, "
                            mycmd.Parameters.AddWithValue("@EleTitle", If(strEleTitle, ""))
                            For K = 3 To SourceMDA.EleTabs(I).NAtFlds - 1
                                sqlString = sqlString & "'', "
                            Next
                            value = "Base_Element"
                        Else
                            sqlString = "INSERT " & AddBraket(DimTit(I)) & " VALUES (" & J.ToString & ", '" &
                                                                            RQ(SourceMDA.Etit(J, I)) & "', "
                            For K = 3 To SourceMDA.EleTabs(I).NAtFlds - 1
                                sqlString = sqlString & "@Fld" & K.ToString & ", "
                                mycmd.Parameters.AddWithValue("@Fld" & K.ToString, SourceMDA.EleTabs(I).GetAtVal(J, K).ToString())
                            Next
                            value = SourceMDA.EleTabs(I).GetAtVal(J, SourceMDA.EleTabs(I).NAtFlds).ToString()
                        End If



                        If value = "Calculation" Then
                            sqlString = sqlString & "'Pre_Calculated') "
                        Else
                            sqlString = sqlString & "@EleType) "
                            mycmd.Parameters.AddWithValue("@EleType", value)
                        End If
                        mycmd.CommandText = sqlString
                        mycmd.ExecuteNonQuery()
                        If Cancelled Then Exit For
                        Cancelled = UpdateStatusForm(J, Nelmta(I))
                        If Cancelled Then Exit For
                    Next
                    If Cancelled Then Exit For
                Next
            End If

            If Not Cancelled Then 'build the index table

                UpdateStatusText("Building Numbers Table...", 0)
                mycmd.Parameters.Clear()
                ReDim f(MaxDim)
                f(NDim) = 1
                For I = NDim - 1 To 1 Step -1
                    ' Strides use the enlarged counts so that keys account for the extra position
                    ' in dimension IDim.
                    f(I) = f(I + 1) * Nelmta(I + 1)
                Next I

                IRow = 1
                IWritRec = 0
                ReDim IElp(NDim), ISrcElp(NDim)
                For I = 1 To NDim - 1
                    IElp(I) = 1
                Next I
                IElp(NDim) = 0
                IAccRec = 0

                bEnd = False
                Do While Not bEnd
                    ' For the appended element EtGetOutRecPlus leaves MeasVal at 0, so the check
                    ' below writes no Numbers row for it.
                    EtGetOutRecPlus(bEnd, Nelmta, IDim)
                    If bEnd Then Exit Do


                    IAccRec = IElp(NDim)
                    For I = 1 To NDim - 1
                        IAccRec = IAccRec + (IElp(I) - 1) * f(I)
                    Next I
                    If MeasVal <> Nothing Then

                        Try
                            sqlString = "INSERT [Numbers] VALUES (" & IAccRec.ToString & ", "
                            For I = 1 To NDim
                                sqlString = sqlString & IElp(I).ToString & ", "
                            Next I

                            sqlString = sqlString & MeasVal.ToString(System.Globalization.CultureInfo.InvariantCulture) & ", 0)"

                            mycmd.CommandText = sqlString
                            mycmd.ExecuteNonQuery()

                        Catch ex As Exception
                            MessageBox.Show("Build error encountered.", "Build error encountered.")
                            Cancelled = True
                            Exit Do
                        End Try
                    End If

                    Cancelled = UpdateStatusForm(IAccRec, NOutRecs)
                    If Cancelled Then Exit Do


                Loop
            End If
        Catch ex As Exception
            MessageBox.Show("Exception during MDA Database Build: " & ex.Message,
                            "Problem with Build")
            Cancelled = True
        End Try

        myConn.Close()
        myConn.Dispose()

        FillMDASSTablesPlus = Cancelled

    End Function
    ''' <summary>
    ''' Defines the Access schema through ADOX: a Dimensions list, one table per dimension, Numbers
    ''' with a foreign key to each dimension table, and two empty calculation tables. Returns False;
    ''' ADOX errors are not caught here.
    ''' </summary>
    Private Function CreateMDAAccessTables(ByRef MYCat As ADOX.Catalog) As Boolean

        Dim INDNA, ITITNA, NA, N, IDBR As Integer
        Dim MYConn As New ADODB.Connection
        Dim RST As New ADODB.Recordset
        Dim MYtblEle, MYTbl As New ADOX.Table
        Dim MyNewIndex As ADOX.Index = New ADOX.Index
        Dim MyTable(NDim) As ADOX.Table
        Dim myKey As ADOX.Key


        'save the dimension info into one table 
        MYtblEle = New ADOX.Table
        ' One row per dimension, holding the dimension titles in dimension order.
        MYtblEle.Name = "Dimensions"
        MYtblEle.Columns.Append("Value", ADOX.DataTypeEnum.adVarWChar, 50)
        MYCat.Tables.Append(MYtblEle)

        ' Reuses the connection that Catalog.Create opened.
        MYConn = CType(MYCat.ActiveConnection, ADODB.Connection)
        RST.Open("Select * From Dimensions", MYConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        For I = 1 To NDim
            DimTit(I) = SourceMDA.DimTit(I)
            RST.AddNew()
            RST.Fields("Value").Value = DimTit(I)
            RST.Update()
        Next
        RST.Close()


        ' create arrays of tables one for dims and one for numbers
        For I = 1 To NDim
            ' Each dimension table is named by its title. Column 0 is <title>_ID, followed by
            ' columns titled AtFldTit(2) to AtFldTit(NAtFlds): field 1 holds the element title and
            ' the last field the element type, positions the fill methods rely on.
            MyTable(I) = New ADOX.Table
            MyTable(I).Name = DimTit(I)
            MYTbl = MyTable(I)
            MYTbl.Columns.Append(DimTit(I) & "_ID", ADOX.DataTypeEnum.adInteger)
            MYTbl.ParentCatalog = MYCat

            'First Element Table is the Element and the remaining are for additional 
            'Item information.

            For J = 2 To SourceMDA.EleTabs(I).NAtFlds
                tmp = SourceMDA.EleTabs(I).AtFldTit(J)
                MYTbl.Columns.Append(SourceMDA.EleTabs(I).AtFldTit(J), ADOX.DataTypeEnum.adVarWChar, 0)
                MYTbl.Columns(tmp).ParentCatalog = MYCat

                ' Only the attribute columns after the first text column accept nulls; the element
                ' title column is required.
                If J > 2 Then
                    MYTbl.Columns(tmp).Properties("Nullable").Value = True
                End If


            Next J

            ' Primary-key index on the dimension's _ID column, which holds the element position J.
            MyNewIndex = New ADOX.Index
            MyNewIndex.Name = DimTit(I) & "_IDX"
            MyNewIndex.PrimaryKey = True
            MyNewIndex.Unique = True
            MyNewIndex.Columns.Append(DimTit(I) & "_ID", ADOX.DataTypeEnum.adVarWChar)
            MYTbl.Indexes.Append(MyNewIndex)

            MYTbl = Nothing
            MYCat.Tables.Append(MyTable(I))
            MyNewIndex = Nothing

        Next I

        MYConn = CType(MYCat.ActiveConnection, ADODB.Connection)

        'Create Numbers table (can have large numbers of rows)

        MyTable(0) = New ADOX.Table
        MyTable(0).Name = "Numbers"

        With MyTable(0)
            .Columns.Append("Numbers_ID", ADOX.DataTypeEnum.adInteger)
            For I = 1 To NDim
                .Columns.Append(DimTit(I) & "_ID", ADOX.DataTypeEnum.adInteger)
            Next
            .Columns.Append("Numbers", ADOX.DataTypeEnum.adDouble)
            .Columns.Append("NA", ADOX.DataTypeEnum.adSmallInt)
            MyNewIndex = New ADOX.Index
            MyNewIndex.Name = "Numbers_IDX"
            MyNewIndex.PrimaryKey = True
            MyNewIndex.Unique = True
            MyNewIndex.Columns.Append("Numbers_ID", ADOX.DataTypeEnum.adVarWChar)
            .Indexes.Append(MyNewIndex)
        End With


        MyNewIndex = Nothing

        MYCat.Tables.Append(MyTable(0)) 'add the Numbers table to the database


        'Numbers(Item, Period, etc...) establish the relationship between the output numbers and the dimensions
        'This is fine for non sparse cubes but large sparse cubes with many combination not filled in yet 
        'would generate an invalid relation error if called with a data adapter

        'In addition If Numbers_ID is a autoincrement seed type column, these values will not be saved
        'in UPDATE or DELETE queries

        For I = 1 To NDim

            ' Links Numbers.<title>_ID to the dimension table's key. Every Numbers row must
            ' therefore use an ID already present in that table, which holds because the dimension
            ' tables are filled first.
            myKey = New ADOX.Key()

            With myKey 'create the key on the Numbers table
                .Name = "Numbers" & MyTable(I).Name
                .RelatedTable = MyTable(I).Name
                .Type = ADOX.KeyTypeEnum.adKeyForeign
                .Columns.Append(MyTable(I).Name & "_ID", ADOX.DataTypeEnum.adVarWChar)
                .Columns(MyTable(I).Name & "_ID").RelatedColumn = MyTable(I).Name & "_ID"
            End With
            'ADD THE FOREIGN KEY TO THE NUMBERS TABLE

            MyTable(0).Keys.Append(myKey, ADOX.KeyTypeEnum.adKeyPrimary,, "", "")
            myKey = Nothing
            MyTable(I) = Nothing
        Next

        'Create For Use As needed

        MyTable(0) = Nothing
        'Create MDA_Calculations table used to store calculations, also used for System items for legacy reasons 
        'to store calculation and system item requests to be placed into a data cube
        MyTable(0) = New ADOX.Table
        ' Created empty; nothing in this class writes to it.
        MyTable(0).Name = "MDA_Calculations"

        With MyTable(0)
            .Columns.Append("Dimension_No", ADOX.DataTypeEnum.adInteger)
            .Columns.Append("Item_ID", ADOX.DataTypeEnum.adInteger)
            .Columns.Append("Calc_Type", ADOX.DataTypeEnum.adInteger) 'for future if there is a need
            .Columns.Append("Val1", ADOX.DataTypeEnum.adVarWChar)
            .Columns.Append("Val2", ADOX.DataTypeEnum.adVarWChar)
            .Columns.Append("Val3", ADOX.DataTypeEnum.adVarWChar)
            .Columns.Append("Val4", ADOX.DataTypeEnum.adVarWChar)
        End With

        MYCat.Tables.Append(MyTable(0)) 'add the Calcs table to the database

        'stores the status of calculations so they do not have to be rerun during a database run session
        MyTable(0) = New ADOX.Table
        ' Created empty alongside MDA_Calculations, with a 36-character ID column.
        MyTable(0).Name = "MDA_Calculations_Agg"

        With MyTable(0)
            .Columns.Append("ID", ADOX.DataTypeEnum.adVarWChar, 36)
            .Columns.Append("Val1", ADOX.DataTypeEnum.adVarWChar)
        End With

        MYCat.Tables.Append(MyTable(0)) 'add the MDA_Calculations_Agg table to the database

        Return False


    End Function

    ''' <summary>
    ''' Replaces the master connection with one to the newly created database and creates the same
    ''' tables as the Access path in T-SQL. Returns True on any error.
    ''' </summary>
    Private Function CreateMDASSTables(ByRef myConn As SqlConnection) As Boolean

        Dim mycmd As SqlCommand
        Dim myCount As Integer
        Dim strMsg As String


        Dim sqlString As String
        Dim myString As String
        Dim Cancelled As Boolean
        Dim FldList As String


        Try

            If DBI.IAuthType = 1 Then 'mixed authentication, maybe not needed since they are doing an EXCECUTE
                myString = "Server=" & DBI.strServer & ";database=" & DatabaseName & ";Integrated Security=SSPI;"
            Else
                myString = "Server=" & DBI.strServer & ";uid=" & DBI.strUsername & ";pwd=" & DBI.strPassword & ";database=" & DatabaseName
            End If

            ' Disposes the master connection from CreateSSDatabase before the variable is
            ' reassigned.
            If myConn IsNot Nothing Then myConn.Dispose()
            myConn = New SqlConnection(myString)
            myConn.Open()

            'save the dimension info into one table 
            sqlString = "CREATE TABLE Dimensions (Value varchar(50))"
            mycmd = New SqlCommand(sqlString, myConn)
            mycmd.ExecuteNonQuery()


            For I = 1 To NDim
                DimTit(I) = SourceMDA.DimTit(I)
                ' Titles go in as parameters; If() stores an empty string for a missing title.
                sqlString = "INSERT Dimensions VALUES (@Value)"
                mycmd = New SqlCommand(sqlString, myConn)
                mycmd.Parameters.AddWithValue("@Value", If(DimTit(I), ""))
                mycmd.ExecuteNonQuery()
            Next

            ' create the tables
            For I = 1 To NDim
                ' The title column has the same name as its table and is MaxTitLen (40) characters
                ' wide. The primary key is on the position ID.
                sqlString = "CREATE TABLE " & AddBraket(DimTit(I)) & "( " & QuoteSSName(DimTit(I) & "_ID") & " int  PRIMARY KEY CLUSTERED, " &
                            AddBraket(DimTit(I)) & " varchar(" & MaxTitLen.ToString & "), "

                'create the fields they will have 50 chars + dim_id
                For J = 3 To SourceMDA.EleTabs(I).NAtFlds - 1
                    ' Attributes 3 to NAtFlds-1 become nullable varchar(50) columns, and the final
                    ' type attribute becomes MDA_Element_Type.
                    sqlString = sqlString & AddBraket(RQ(SourceMDA.EleTabs(I).AtFldTit(J))) & " varchar(50) NULL" & ", "
                Next
                sqlString = sqlString & "MDA_Element_Type varchar(15))"
                mycmd = New SqlCommand(sqlString, myConn)
                mycmd.ExecuteNonQuery()

            Next

            'Create Numbers table (can have large numbers of rows)
            sqlString = "CREATE TABLE Numbers ( Numbers_ID int  PRIMARY KEY CLUSTERED, "

            ' QuoteSSName makes dimension titles containing spaces or ] usable as column names.
            For I = 1 To NDim
                sqlString = sqlString & QuoteSSName(DimTit(I) & "_ID") & " int, "
            Next

            sqlString = sqlString & "Numbers float, "
            sqlString = sqlString & "NA smallint) "
            mycmd = New SqlCommand(sqlString, myConn)
            mycmd.ExecuteNonQuery()

            'Create Calculations table used to store calculations, also used for System items for legacy reasons 
            'to store calculation and system item requests to be placed into a data cube
            sqlString = "CREATE TABLE MDA_Calculations ( Dimension_No int, Item_ID int, Calc_Type int, Val1 varchar(50)," &
                        " Val2 varchar(50), Val3 varchar(50), Val4 varchar(50)) "
            mycmd = New SqlCommand(sqlString, myConn)
            mycmd.ExecuteNonQuery()

            'stores the status of calculations so they do not have to be rerun during a database run session
            sqlString = "CREATE TABLE MDA_Calculations_Agg ( ID varchar(36), Val1 varchar(50)) "
            mycmd = New SqlCommand(sqlString, myConn)
            mycmd.ExecuteNonQuery()

            Cancelled = False

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Cancelled = True
        End Try

        CreateMDASSTables = Cancelled

    End Function

    ''' <summary>
    ''' Wraps a name in brackets, doubling any ]; for example, a]b becomes [a]]b], and Nothing
    ''' becomes [].
    ''' </summary>
    Private Shared Function QuoteSSName(ByVal strName As String) As String
        Return "[" & If(strName, "").Replace("]", "]]") & "]"
    End Function

    ''' <summary>
    ''' Access version of FillMDASSTables, using ADODB recordsets on the catalog's connection and
    ''' setting fields by position. It closes that connection before returning and returns True when
    ''' cancelled or when an update fails.
    ''' </summary>
    Private Function FillMDAAccessTables(ByRef MYCat As ADOX.Catalog) As Boolean
        Dim INDNA, ITITNA, NA, N, IDBR As Integer
        Dim MYConn As New ADODB.Connection
        Dim RST As New ADODB.Recordset
        Dim Cancelled As Boolean
        Dim strMeasurements() As String
        Dim FldList As String
        Dim value As String
        Dim IDimCo As Integer
        Dim IND2 As Integer
        Dim IAMT As Integer
        Dim cnt As Integer
        Dim f() As Integer

        MYConn = CType(MYCat.ActiveConnection, ADODB.Connection)

        If Not Cancelled Then 'build the dimension and element tables
            For I = 1 To NDim
                UpdateStatusText("Building " & DimTit(I) & " Table...", SourceMDA.Nse(I))
                RST.Open(AddBraket(DimTit(I)), MYConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                For J = 1 To SourceMDA.Nse(I)
                    RST.AddNew()
                    RST.Fields(0).Value = J
                    RST.Fields(1).Value = SourceMDA.Etit(SourceMDA.Ise(J, I), I)
                    For K = 3 To SourceMDA.EleTabs(I).NAtFlds - 1
                        ' Attribute K goes to field K-1 because field 0 is the ID and field 1 the
                        ' title; for example, attribute 3 lands in field 2.
                        RST.Fields(K - 1).Value = SourceMDA.EleTabs(I).GetAtVal(SourceMDA.Ise(J, I), K).ToString()
                    Next
                    value = SourceMDA.EleTabs(I).GetAtVal(SourceMDA.Ise(J, I), SourceMDA.EleTabs(I).NAtFlds).ToString()
                    If value = "Calculation" Then
                        ' The element type goes in the last field, index NAtFlds-1.
                        RST.Fields(SourceMDA.EleTabs(I).NAtFlds - 1).Value = "Pre_Calculated"
                    Else
                        RST.Fields(SourceMDA.EleTabs(I).NAtFlds - 1).Value = value
                    End If
                    If Cancelled Then Exit For
                    RST.Update()
                    Cancelled = UpdateStatusForm(J, SourceMDA.Nse(I))
                    If Cancelled Then Exit For
                Next
                If Cancelled Then Exit For
                RST.Close()
            Next
        End If

        If Not Cancelled Then 'build the index table

            UpdateStatusText("Building Numbers Table...", NOutRecs)


            ReDim f(MaxDim)
            f(NDim) = 1
            For I = NDim - 1 To 1 Step -1
                f(I) = f(I + 1) * SourceMDA.Nse(I + 1)
            Next I


            IRow = 1
            ' NOutRecs below 1 means some dimension has no selected elements; the Numbers table is
            ' left empty and the build counts as not cancelled.
            If NOutRecs < 1 Then Return False
            IWritRec = 0
            ReDim IElp(NDim), ISrcElp(NDim)

            For I = 1 To NDim - 1
                IElp(I) = 1
            Next I
            IElp(NDim) = 0
            IAccRec = 0

            RST.Open("Numbers", MYConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            bEnd = False
            Do While Not bEnd
                EtGetOutRec(bEnd)
                If bEnd Then Exit Do


                IAccRec = IElp(NDim)
                For I = 1 To NDim - 1
                    IAccRec = IAccRec + (IElp(I) - 1) * f(I)
                Next I
                If MeasVal <> Nothing Then


                    RST.AddNew()
                    For I = 1 To NDim
                        RST.Fields(I).Value = IElp(I)
                    Next

                    RST.Fields(NDim + 1).Value = MeasVal
                    ' The Boolean flag is stored in the smallint NA column.
                    RST.Fields(NDim + 2).Value = MeasNAND
                    RST.Fields(0).Value = IAccRec

                    Try
                        RST.Update()
                    Catch ex As Exception
                        MessageBox.Show("Build error encountered.", "Build error encountered.")
                        Cancelled = True
                        Exit Do
                    End Try

                End If
                Cancelled = UpdateStatusForm(IAccRec, NOutRecs)
                If Cancelled Then Exit Do
            Loop
            RST.Close()
        End If
        ' Or evaluates both sides, so the form gets a final update even after a cancellation, and
        ' a cancel click made after the last record is still reported.
        Cancelled = UpdateStatusForm(IAccRec, NOutRecs) Or Cancelled
        ' Closes the catalog's connection; the build function then sets ActiveConnection to
        ' Nothing.
        MYConn.Close()

        FillMDAAccessTables = Cancelled
    End Function

    ''' <summary>
    ''' Access version of FillMDASSTablesPlus: every element of each dimension, plus one element
    ''' titled strEleTitle as the last position of dimension IDim, with no Numbers rows written for
    ''' it.
    ''' </summary>
    Private Function FillMDAAccessTablesPlus(ByRef MYCat As ADOX.Catalog, ByVal IDim As Integer, ByVal strEleTitle As String) As Boolean
        Dim I, INDNA, ITITNA, NA, N, IDBR As Integer
        Dim MYConn As New ADODB.Connection
        Dim RST As New ADODB.Recordset
        Dim Cancelled As Boolean
        Dim strMeasurements() As String
        Dim FldList As String
        Dim value As String
        Dim IDimCo As Integer
        Dim IND2 As Integer
        Dim IAMT As Integer
        Dim cnt As Integer
        Dim f() As Integer
        Dim Nelmta(NDim) As Integer

        For I = 1 To NDim
            Nelmta(I) = SourceMDA.NElmtA(I)
            If I = IDim Then Nelmta(I) += 1
        Next

        MYConn = CType(MYCat.ActiveConnection, ADODB.Connection)


        If Not Cancelled Then 'build the dimension and element tables
            For I = 1 To NDim
                UpdateStatusText("Building " & DimTit(I) & " Table...", Nelmta(I))
                RST.Open(AddBraket(DimTit(I)), MYConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                For J = 1 To Nelmta(I)
                    RST.AddNew()
                    RST.Fields(0).Value = J

                    ' The appended element gets the caller's title, empty attributes and the type
                    ' Base_Element.
                    If I = IDim And J = Nelmta(I) Then
                        RST.Fields(1).Value = strEleTitle
                        For K = 3 To SourceMDA.EleTabs(I).NAtFlds - 1
                            RST.Fields(K - 1).Value = ""
                        Next
                        value = "Base_Element"
                    Else
                        RST.Fields(1).Value = SourceMDA.Etit(J, I)
                        For K = 3 To SourceMDA.EleTabs(I).NAtFlds - 1
                            RST.Fields(K - 1).Value = SourceMDA.EleTabs(I).GetAtVal(J, K).ToString()
                        Next
                        value = SourceMDA.EleTabs(I).GetAtVal(J, SourceMDA.EleTabs(I).NAtFlds).ToString()
                    End If

                    If value = "Calculation" Then
                        RST.Fields(SourceMDA.EleTabs(I).NAtFlds - 1).Value = "Pre_Calculated"
                    Else
                        RST.Fields(SourceMDA.EleTabs(I).NAtFlds - 1).Value = value
                    End If
                    If Cancelled Then Exit For
                    RST.Update()
                    Cancelled = UpdateStatusForm(J, Nelmta(I))
                    If Cancelled Then Exit For
                Next
                If Cancelled Then Exit For
                RST.Close()
            Next
        End If

        If Not Cancelled Then 'build the index table

            UpdateStatusText("Building Numbers Table...", NOutRecs)


            ReDim f(MaxDim)
            f(NDim) = 1
            For I = NDim - 1 To 1 Step -1
                f(I) = f(I + 1) * Nelmta(I + 1)
            Next I


            IRow = 1
            If NOutRecs < 1 Then Return False
            IWritRec = 0
            ReDim IElp(NDim), ISrcElp(NDim)

            For I = 1 To NDim - 1
                IElp(I) = 1
            Next I
            IElp(NDim) = 0
            IAccRec = 0

            RST.Open("Numbers", MYConn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            bEnd = False
            Do While Not bEnd
                EtGetOutRecPlus(bEnd, Nelmta, IDim)
                If bEnd Then Exit Do


                IAccRec = IElp(NDim)
                For I = 1 To NDim - 1
                    IAccRec = IAccRec + (IElp(I) - 1) * f(I)
                Next I
                If MeasVal <> Nothing Then


                    RST.AddNew()
                    For I = 1 To NDim
                        RST.Fields(I).Value = IElp(I)
                    Next

                    RST.Fields(NDim + 1).Value = MeasVal
                    RST.Fields(NDim + 2).Value = MeasNAND
                    RST.Fields(0).Value = IAccRec

                    Try
                        RST.Update()
                    Catch ex As Exception
                        MessageBox.Show("Build error encountered.", "Build error encountered.")
                        Cancelled = True
                        Exit Do
                    End Try

                End If
                Cancelled = UpdateStatusForm(IAccRec, NOutRecs)
                If Cancelled Then Exit Do
            Loop
            RST.Close()
        End If
        Cancelled = UpdateStatusForm(IAccRec, NOutRecs) Or Cancelled
        MYConn.Close()

        FillMDAAccessTablesPlus = Cancelled
    End Function
    ''' <summary>
    ''' Advances IElp to the next position, running the last dimension fastest. With Nse = (2, 3),
    ''' (1, 3) becomes (1, 4), which exceeds 3, so it resets to (1, 1) and carries into the first
    ''' dimension, giving (2, 1). Overflow in dimension 1 sets bEnd and returns with IElp unchanged.
    ''' Otherwise each position is mapped through IseID, and ISrcElp and MeasVal are passed to
    ''' SourceMDA.DbReadByPos before the fill loop uses MeasVal.
    ''' </summary>
    Public Sub EtGetOutRec(ByRef bEnd As Boolean)
        Dim IND As Integer


        For IND = NDim To 1 Step -1
            IElp(IND) += 1
            If IElp(IND) <= SourceMDA.Nse(IND) Then Exit For
            If IND = 1 Then
                bEnd = True
                Exit Sub
            End If
            IElp(IND) = 1
        Next

        For IND = 1 To NDim
            ISrcElp(IND) = SourceMDA.EleTabs(IND).IseID(IElp(IND))
        Next

        SourceMDA.DbReadByPos(ISrcElp, MeasVal)
        MeasNAND = False


    End Sub
    ''' <summary>
    ''' Same odometer as EtGetOutRec, but bounded by the NElmta counts passed in, with elements
    ''' mapped through ID instead of IseID. At the appended last position of dimension IDim no
    ''' source is read, and MeasVal stays 0.
    ''' </summary>
    Public Sub EtGetOutRecPlus(ByRef bEnd As Boolean, ByVal NElmta() As Integer, ByVal IDim As Integer)
        Dim IND As Integer


        For IND = NDim To 1 Step -1
            IElp(IND) += 1
            If IElp(IND) <= NElmta(IND) Then Exit For
            If IND = 1 Then
                bEnd = True
                Exit Sub
            End If
            IElp(IND) = 1
        Next

        'Just set to zero if not a source element
        MeasVal = Nothing
        MeasNAND = False
        If IElp(IDim) <> NElmta(IDim) Then
            For IND = 1 To NDim
                ISrcElp(IND) = SourceMDA.EleTabs(IND).ID(IElp(IND))
            Next

            SourceMDA.DbReadByPos(ISrcElp, MeasVal)
        End If

    End Sub
    ''' <summary>
    ''' Computes progress in tenths of a percent; for example, 1 of 3 gives 333, shown as 33.3. When
    ''' NCnt is 0 or less, IPercent keeps its previous value. After refreshing, DoEvents lets the
    ''' form handle a cancel click before its INTERUPT flag is returned.
    ''' </summary>
    Public Function UpdateStatusForm(ByVal ICnt As Integer, ByVal NCnt As Integer) As Boolean

        If NCnt > 0 Then
            IPercent = CInt(CSng(ICnt) / CSng(NCnt) * 1000)
        End If
        PER = IPercent / 10
        ' PER is a Double and is converted implicitly for the scroll bar's Value.
        fShwStat.HScroll1.Value = PER


        fShwStat.lblNumCopied.Text = ICnt.ToString
        fShwStat.lblPercentComplete.Text = PER.ToString
        fShwStat.Refresh()

        Application.DoEvents()
        UpdateStatusForm = fShwStat.INTERUPT

    End Function

    ''' <summary>
    ''' Shows a new phase message and total, then resets the bar to 1 of NCnt; the cancel flag from
    ''' that call is not used.
    ''' </summary>
    Public Sub UpdateStatusText(ByVal sTxt As String, ByVal NCnt As Integer)

        fShwStat.SS.Items.Item("lblStatus").Text = sTxt
        fShwStat.lblNumRecs.Text = NCnt.ToString
        fShwStat.Show()
        UpdateStatusForm(1, NCnt)

    End Sub

End Class
