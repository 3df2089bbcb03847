Imports MDA_Creator

''' <summary>
''' MDA Out from ET's selection menu into an Access database file and into the SQL
''' Server stand-in, each opened again with MDA's clsDatabase, and the data table that
''' clsMDABuilder.ShowCreateTableForms makes from a source; then the rules the build rests on.
''' </summary>
Public Class MdaOutTests

    ''' <summary>
    ''' The server string is host, comma, port; the port comes from ETR_SQLSERVER_PORT when it is
    ''' set, else 1433.
    ''' </summary>
    Private Shared ReadOnly strServer As String = "127.0.0.1," & If(Environment.GetEnvironmentVariable("ETR_SQLSERVER_PORT"), "1433")
    ''' <summary>
    ''' Each test instance gets its own folder, and the tests delete it themselves.
    ''' </summary>
    Private ReadOnly strDir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "MdaOut_" & Guid.NewGuid.ToString("N"))).FullName
    ''' <summary>
    ''' Answer, or a test's own handler, appends a line for each dialog in the order they appeared;
    ''' the tests compare the whole list.
    ''' </summary>
    Private ReadOnly Log As New List(Of String)
    ''' <summary>
    ''' Only the first exception raised inside a dialog handler is kept, and Run throws it once the
    ''' driver is done.
    ''' </summary>
    Private Failure As Exception
    ' What the dialogs are given: the output (an .mdb path, a SQL Server database name, or "" to
    ' cancel), dimension and measure fields, attribute option, the attributes ticked ("Dim=Field,..."
    ' or "Cancel") and the message box captions answered Yes.
    Private strOut, strDims, strMeas, strAttrs, strYes As String
    ''' <summary>
    ''' IOpt picks one of four attribute radio buttons by index 0 to 3. bNoMeasDim sets
    ''' frmMDABuilder's box for leaving out the measure dimension.
    ''' </summary>
    Private IOpt As Integer, bNoMeasDim As Boolean

    ''' <summary>Sales: ID, Region, Product, Manager, Yr, Sales, Units, Colour, Rating.</summary>
    Private Shared ReadOnly Rows As Object()() = {
        New Object() {1, "East", "Apples", "Ann", "2020", 10.5, 3, "red", "4"}, New Object() {2, "East", "Pears", "Ann", "2020", 4.2, 1, "green", "NA"},
        New Object() {3, "West", "Apples", "Bob", "2020", 7.0, 2, "red", "2"}, New Object() {4, "West", "Apples", "Bob", "2021", 8.0, 2, "red", "ND"},
        New Object() {5, "East", "Apples", "Ann", "2021", 11.0, 4, "green", "Y"}, New Object() {6, "North", "Pears", "Cy", "2021", 2.5, 1, "yellow", "N"},
        New Object() {7, "East", "Apples", "Ann", "2020", 1.5, 1, "green", "3"}}

    ''' <summary>The Numbers of Sales by Region, Product, Yr and the measures Sales, Units, Rating.</summary>
    Private Const strNumbers As String = "Numbers: 1:1.1.1.1=12 2:1.1.1.2=4 3:1.1.1.3=7 4:1.1.2.1=11 5:1.1.2.2=4 6:1.1.2.3=1 " &
        "7:1.2.1.1=4.2 8:1.2.1.2=1 9:1.2.1.3=-128NA 22:2.2.2.1=2.5 23:2.2.2.2=1 25:3.1.1.1=7 26:3.1.1.2=2 27:3.1.1.3=2 " &
        "28:3.1.2.1=8 29:3.1.2.2=2 30:3.1.2.3=-256NA"

    ''' <summary>
    ''' Runs Start with every modal dialog handed to Handler (Answer unless given). A failure in a
    ''' dialog closes it, so nothing waits, and fails the test.
    ''' </summary>
    Private Sub Run(ByVal Start As Action, Optional ByVal Handler As Action(Of Form) = Nothing)
        ' Answer plays the user unless a test brings its own handler.
        Handler = If(Handler, AddressOf Answer)
        Using New ModalDriver(Sub(f)
                                  ' A handler exception would otherwise leave its modal dialog
                                  ' open and the test waiting. Instead the form is closed and the
                                  ' error saved.
                                  Try
                                      Handler(f)
                                  Catch ex As Exception
                                      If Failure Is Nothing Then Failure = ex
                                      f.Close()
                                  End Try
                              End Sub)
            Start()
        End Using
        ' This is raised only after the driver is disposed, with the dialog's exception kept as
        ' the inner exception.
        If Failure IsNot Nothing Then Throw New Exception("In a dialog: " & Failure.Message, Failure)
    End Sub

    ''' <summary>
    ''' The user's part in MDA Out: presses MDA Out in the menu, fills frmMDABuilder, ticks the
    ''' attributes offered, answers message boxes by caption. Log gets what was shown.
    ''' </summary>
    Private Sub Answer(ByVal f As Form)
        If TypeOf f Is ET.SelMenuS Then
            Dim m As ET.SelMenuS = CType(f, ET.SelMenuS)
            ' Clicking MDA Out runs the whole build inside this click, and its dialogs come back
            ' through Answer. When it returns, a disposed menu shows the build closed it.
            m.btnMDAccess.PerformClick()
            Log.Add(If(m.IsDisposed, "menu closed", "menu open"))
            ' A menu still open is closed, so the modal loop of Present ends.
            If Not m.IsDisposed Then m.Close()
        ElseIf TypeOf f Is frmMDABuilder Then
            Dim fb As frmMDABuilder = CType(f, frmMDABuilder)
            Log.Add("frmMDABuilder")
            ' An empty strOut cancels the builder form.
            If strOut = "" Then fb.btnCancel.PerformClick() : Return
            If strOut.EndsWith(".mdb") Then
                fb.txtMDAFile.Text = strOut
            Else
                ' Anything not ending in .mdb is taken as a SQL Server database name and entered
                ' on the second tab with SQL Server login.
                fb.tabDatabase.SelectedIndex = 1
                fb.txtSServer.Text = strServer : fb.rbSqlServerAuth.Checked = True
                fb.txtUsername.Text = "etr" : fb.txtPassword.Text = "pw" : fb.Controls.Find("cmbSSDatabase", True)(0).Text = strOut
            End If
            ' IndexOf gives -1 for a name not in the list. SetItemChecked then throws, which fails
            ' the test through Run.
            For Each s As String In strDims.Split(","c) : fb.clbDims.SetItemChecked(fb.clbDims.Items.IndexOf(s), True) : Next
            For Each s As String In strMeas.Split(","c) : fb.clbMeasures.SetItemChecked(fb.clbMeasures.Items.IndexOf(s), True) : Next
            fb.chkNoMeasureDim.Checked = bNoMeasDim
            Dim rb As RadioButton() = {fb.rbNoAttributes, fb.rbAllAttributes, fb.rbPromptAttributes, fb.rbForceAttributes}
            ' Index order 0 to 3 is none, all, prompt and force; the tests use 1, 2 and 3.
            rb(IOpt).Checked = True
            fb.btnOK.PerformClick()
        ElseIf TypeOf f Is frmMDA_AttributesForDims Then
            Dim fa As frmMDA_AttributesForDims = CType(f, frmMDA_AttributesForDims)
            ' The dimension name is the label's text after its colon.
            Dim strDim As String = fa.Label1.Text.Split(":"c)(1).Trim()
            Log.Add(strDim & " offers " & String.Join(",", fa.clbAvailAttr.Items.Cast(Of Object)))
            For I As Integer = 0 To fa.clbAvailAttr.Items.Count - 1
                ' An item is ticked only when strAttrs names this dimension and lists the item.
                ' For example, "Region=Manager,Colour" ticks those two for Region and nothing for
                ' Product or Yr.
                fa.clbAvailAttr.SetItemChecked(I, strAttrs.StartsWith(strDim & "=") AndAlso strAttrs.Substring(strDim.Length + 1).Split(","c).Contains(fa.clbAvailAttr.Items(I).ToString()))
            Next
            ' "Cancel" presses Cancel instead of OK.
            If strAttrs = "Cancel" Then fa.btnCancel.PerformClick() Else fa.btnOK.PerformClick()
        Else
            ' A message box, by its caption; the build's end also tells the progress shown.
            Dim Stat As MDA.frmShwStat = Application.OpenForms.OfType(Of MDA.frmShwStat).FirstOrDefault()
            ' For the "MDA Database Build" box, the progress label's percentage is appended,
            ' giving entries like "MDA Database Build Completed. 100%".
            Log.Add(f.Text & If(f.Text.StartsWith("MDA Database Build") AndAlso Stat IsNot Nothing, " " & Stat.Controls.Find("lblPercentComplete", True)(0).Text & "%", ""))
            ' Captions are matched by prefix against each "|"-separated part of strYes. A match
            ' sets DialogResult to Yes, which ends the box with Yes; any other box is closed.
            If strYes IsNot Nothing AndAlso strYes.Split("|"c).Any(Function(s) f.Text.StartsWith(s)) Then f.DialogResult = DialogResult.Yes Else f.Close()
        End If
    End Sub

    ''' <summary>A build from dt with the builder's own dialogs, as MDA Out starts it.</summary>
    Private Function Build(ByVal dt As DataTable, Optional ByVal b As clsMDABuilder = Nothing) As Boolean
        ' A builder can be passed in when a test needs its settings or watches its progress
        ' window.
        b = If(b, New clsMDABuilder)
        b.DataTbl = dt
        ' CreateMDA gets an empty access info; Answer chooses the output in frmMDABuilder.
        Run(Sub() Build = b.CreateMDA(New MDA.clsDBAccessInfo))
    End Function

    ''' <summary>A data table: the columns of strCols (a trailing # makes it Double), then the rows.</summary>
    Private Shared Function Tab(ByVal strCols As String, ParamArray TabRows As Object()()) As DataTable
        Dim dt As New DataTable
        For Each s As String In strCols.Split(","c)
            ' "Qty#" becomes a Double column named Qty; a name without # becomes a String column.
            dt.Columns.Add(s.TrimEnd("#"c), If(s.EndsWith("#"), GetType(Double), GetType(String)))
        Next
        ' Each row's values follow the column order of strCols.
        For Each r As Object() In TabRows : dt.Rows.Add(r) : Next
        Return dt
    End Function

    ''' <summary>
    ''' The element table as ETR makes it (clsEletabCreator, as frmCreateEletabFromSql's OK) from
    ''' Sales in an Access database file in strDir, with every field an attribute.
    ''' </summary>
    Private Function MakeEt() As ET.clsETEleTab
        Dim strFile As String = Path.Combine(strDir, "Sales.mdb")
        Dim Cat As New ADOX.Catalog
        ' ADOX creates an empty Jet database file. Clearing ActiveConnection lets go of the
        ' catalog's connection before the creator opens the file.
        Cat.Create("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFile)
        Cat.ActiveConnection = Nothing
        Dim c As New ET_Creator.clsEletabCreator
        c.Init(New ET_Creator.clsPref)
        c.ds.dsInfo.IDBTyp = Global.ET.eDBType.Access : c.ds.dsInfo.gDSN = strFile
        Assert.True(c.ds.OpenDataSource())
        ' The columns follow the order of each entry in Rows.
        Call New OleDb.OleDbCommand("CREATE TABLE Sales (ID Integer, Region Text(10), Product Text(10), Manager Text(10), Yr Text(4), Sales REAL, Units Integer, Colour Text(10), Rating Text(4))", c.ds.cnn).ExecuteNonQuery()
        For Each Row As Object() In Rows
            ' OLE DB parameters are positional, so every parameter can share the name "p".
            Dim cmd As New OleDb.OleDbCommand("INSERT INTO Sales VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?)", c.ds.cnn)
            For Each v As Object In Row : cmd.Parameters.AddWithValue("p", v) : Next
            cmd.ExecuteNonQuery()
        Next
        ' The whole table is loaded into DataTbl, and then the file connection is closed.
        GenSubs.GSubs.OpenTable("Select * From Sales", c.DataTbl, c.ds.cnn)
        c.ds.CloseDB()
        ' ID is the key field and Region the one title field.
        c.TblName = "Sales" : c.ETName = "Sales" : c.IDfld = "ID" : c.NTitFlds = 1 : c.TitFlds = {"", "Region"}
        ' Slot 0 stays "" and the slots from 1 on hold every column, so each field is offered as
        ' an attribute.
        c.AtFldTit = {""}.Concat(c.DataTbl.Columns.Cast(Of DataColumn).Select(Function(col) col.ColumnName)).ToArray()
        ' IDspOnly gets one zero per attribute, plus slot 0.
        c.NAtFlds = c.AtFldTit.Length - 1 : c.IDspOnly = New Integer(c.NAtFlds) {}
        Dim et As ET.clsETEleTab = Nothing
        Assert.True(c.CreateEletab(0, False, et))
        Return et
    End Function

    ''' <summary>
    ''' The MDA database as MDA's clsDatabase opens it: a line per dimension table (ID, title and
    ''' attributes of each element) and the Numbers ("Numbers_ID:dimension IDs=value", NA flagged).
    ''' </summary>
    Private Shared Function Dump(ByVal strDb As String) As String
        Dim DBI As New MDA.clsDBAccessInfo With {.strDbFile = strDb}
        ' A name without .mdb is a SQL Server database, opened with the same login the tests use.
        If Not strDb.EndsWith(".mdb") Then DBI.SetSS(strServer, strDb, "etr", "pw", 2, False) : DBI.IDatabaseType = 2
        Dim db As New MDA.clsDatabase(DBI)
        ' Opening runs under a driver with no handler, so any dialog it raises is closed rather
        ' than waited on.
        Using New ModalDriver()
            Assert.True(db.Connect() AndAlso db.Open())
        End Using
        Try
            Dim s As String = ""
            For I As Integer = 1 To db.NDim
                ' Each element prints every field of its row except the last, joined by spaces.
                s &= db.DimTables(I).DimTit & ": " & String.Join(" | ", db.DimTables(I).GetAllElements().Rows.Cast(Of DataRow).Select(
                    Function(r) String.Join(" ", r.ItemArray.Take(r.ItemArray.Length - 1)))) & vbLf
            Next
            ' A Numbers row holds its ID, then one position per dimension, then the value; "NA" is
            ' appended when the NA column is nonzero.
            Return s & "Numbers: " & String.Join(" ", db.GetTab("SELECT * FROM Numbers ORDER BY Numbers_ID", "Numbers").Rows.Cast(Of DataRow).Select(
                Function(r) r(0) & ":" & String.Join(".", r.ItemArray.Skip(1).Take(db.NDim)) & "=" & r("Numbers") & If(CInt(r("NA")) <> 0, "NA", "")))
        Finally
            db.Close()
        End Try
    End Function

    Private Shared Sub SqlRun(ByVal strDb As String, ByVal strCmd As String, ParamArray Vals() As Object)
        ' Each call opens its own connection to the given database; "master" is used to create and
        ' drop test databases.
        Using cnn As New SqlClient.SqlConnection("Server=" & strServer & ";uid=etr;pwd=pw;database=" & strDb)
            cnn.Open()
            Dim cmd As New SqlClient.SqlCommand(strCmd, cnn)
            ' Values bind to @p0, @p1 and so on, in order.
            For I As Integer = 0 To Vals.Length - 1 : cmd.Parameters.AddWithValue("@p" & I, Vals(I)) : Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ' ----- Jobs

    <Fact>
    Public Sub MdaOutToAccess_Option3_MenuClosesAndTheViewerStartsWithTheFile()
        Try
            Dim et As ET.clsETEleTab = MakeEt()
            ' The viewer's folder, as Preferences sets it: a script that notes its arguments.
            File.WriteAllText(Path.Combine(strDir, "MDAccess2.exe"), "#!/bin/sh" & vbLf & "echo ""$@"" > """ & strDir & "/args.txt""" & vbLf)
            ' The script is made executable, so it can be started as the viewer.
            Process.Start("chmod", "+x """ & Path.Combine(strDir, "MDAccess2.exe") & """").WaitForExit()
            et.MDABuilder.Pref.MDAccessDir = strDir
            strOut = Path.Combine(strDir, "Out.mdb") : strDims = "Region,Product,Yr" : strMeas = "Sales,Units,Rating"
            ' Option 3 shows an attribute form for every dimension. Only Region gets Manager and
            ' Colour ticked, and "Start MDAccess?" is answered Yes.
            IOpt = 3 : strAttrs = "Region=Manager,Colour" : strYes = "Start MDAccess?"
            ' Present opens the selection menu; Answer clicks MDA Out in it and drives the build.
            Run(Sub() et.Present(1))

            Dim strAll As String = "offers ID,Region,Product,Manager,Yr,Sales,Units,Colour,Rating"
            ' Every field is offered for each dimension. The viewer question comes after the
            ' build's end box and before the menu closes.
            Assert.Equal({"frmMDABuilder", "Region " & strAll, "Product " & strAll, "Yr " & strAll,
                          "MDA Database Build Completed. 100%", "Start MDAccess?", "menu closed"}, Log)
            ' Colour has two values in East: the first met, the rows sorted by the dimensions, is kept.
            Assert.Equal("Region: 1 East Ann green | 2 North Cy yellow | 3 West Bob red" & vbLf & "Product: 1 Apples | 2 Pears" & vbLf &
                         "Yr: 1 2020 | 2 2021" & vbLf & "Measures: 1 Sales | 2 Units | 3 Rating" & vbLf & strNumbers, Dump(strOut))
            ' The viewer runs as its own process, so its argument file is polled for up to ten
            ' seconds.
            Dim strArgs As String = Path.Combine(strDir, "args.txt")
            For I As Integer = 1 To 100
                If File.Exists(strArgs) AndAlso File.ReadAllText(strArgs) <> "" Then Exit For
                Threading.Thread.Sleep(100)
            Next
            ' The viewer gets the output file path as its only argument; echo adds the newline.
            Assert.Equal(strOut & vbLf, File.ReadAllText(strArgs))
        Finally
            Directory.Delete(strDir, True)
        End Try
    End Sub

    <Fact>
    Public Sub MdaOutToSqlServer_Option2_OffersOnlyQualifyingAttributes()
        ' A random database name, which is also used to drop the database afterwards.
        strOut = "MdaOut_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Try
            Dim et As ET.clsETEleTab = MakeEt()
            ' Option 2 asks for each dimension whether to look for attributes, and "Find
            ' Attributes for" is answered Yes each time.
            strDims = "Region,Product,Yr" : strMeas = "Sales,Units,Rating" : IOpt = 2 : strAttrs = "Region=Manager" : strYes = "Find Attributes for"
            Run(Sub() et.Present(1))

            ' Only fields with one value for each element are offered. Region offers Manager but
            ' not Colour, which has two values in East; Product and Yr have no such field.
            Assert.Equal({"frmMDABuilder", "Find Attributes for Region (Optional)", "Region offers Manager",
                          "Find Attributes for Product (Optional)", "No Attribute Fields available for Product",
                          "Find Attributes for Yr (Optional)", "No Attribute Fields available for Yr",
                          "MDA Database Build Completed. 100%", "menu closed"}, Log)
            ' strNumbers follows strides 12, 6, 3 and 1 for 3 regions, 2 products, 2 years and 3
            ' measures. East, Apples, 2020 holds Sales 10.5 + 1.5 = 12 at ID 1. East, Pears, 2020
            ' holds Rating "NA" as -128, flagged, at ID 1 + 6 + 2 = 9. North, Pears, 2021 with
            ' Rating "N" has no row at ID 1 + 12 + 6 + 3 + 2 = 24.
            Assert.Equal("Region: 1 East Ann | 2 North Cy | 3 West Bob" & vbLf & "Product: 1 Apples | 2 Pears" & vbLf &
                         "Yr: 1 2020 | 2 2021" & vbLf & "Measures: 1 Sales | 2 Units | 3 Rating" & vbLf & strNumbers, Dump(strOut))
        Finally
            Directory.Delete(strDir, True)
            ' The database exists only if the build ran to its end, which "menu closed" in the log
            ' shows.
            If Log.Contains("menu closed") Then SqlRun("master", "DROP DATABASE [" & strOut & "]")
        End Try
    End Sub

    <Fact>
    Public Sub ShowCreateTableForms_SqlServerSource_TableMenuJoinsASecondTable()
        ' A random database name, created and dropped on master.
        Dim strDb As String = "J17_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        ' bCreated lets Finally drop the database only once it exists.
        Dim bCreated As Boolean
        Try
            SqlRun("master", "CREATE DATABASE [" & strDb & "]")
            bCreated = True
            SqlRun(strDb, "CREATE TABLE Sales (ID int, Region varchar(10), MgrID int, Sales float)")
            SqlRun(strDb, "CREATE TABLE Managers (ID int, Name varchar(10))")
            ' East's MgrID is 2 and West's is 1, so the join pairs East with Ann and West with
            ' Bob.
            SqlRun(strDb, "INSERT INTO Sales VALUES (@p0, @p1, @p2, @p3), (@p4, @p5, @p6, @p7)", 1, "East", 2, 10.5, 2, "West", 1, 7.0)
            SqlRun(strDb, "INSERT INTO Managers VALUES (@p0, @p1), (@p2, @p3)", 1, "Bob", 2, "Ann")
            ' A table whose name has a space, used by the second run.
            SqlRun(strDb, "CREATE TABLE [Sales Reps] (ID int, Name varchar(10))")
            SqlRun(strDb, "INSERT INTO [Sales Reps] VALUES (@p0, @p1)", 1, "Cy")
            Dim b As New clsMDABuilder, bOK As Boolean, strSql As String = "", strTable As String = "Sales"
            ' Pick clears the list box and then selects each named item.
            Dim Pick = Sub(lb As ListBox, s() As String)
                           lb.ClearSelected()
                           For Each Item As String In s : lb.SetSelected(lb.Items.IndexOf(Item), True) : Next
                       End Sub
            Dim Handler As Action(Of Form) =
                Sub(f)
                    Log.Add(f.GetType().Name)
                    If TypeOf f Is frmDBSelector Then
                        CType(f, frmDBSelector).rbSqlServer.Checked = True : CType(f, frmDBSelector).btnSelect.PerformClick()
                    ElseIf TypeOf f Is frmSqlConnection Then
                        With CType(f, frmSqlConnection)
                            .txtDSN.Text = strServer : .txtCatalog.Text = strDb : .rbSqlServerAuth.Checked = True
                            .txtUsername.Text = "etr" : .txtPassword.Text = "pw" : .btnOK.PerformClick()
                        End With
                    ElseIf TypeOf f Is frmCreateTableFromSql Then
                        With CType(f, frmCreateTableFromSql)
                            ' The table menu opens frmCreateTableFromTable, and when that closes
                            ' its result is in the SQL box.
                            .btnTableMenu.PerformClick()
                            strSql = .txtSql.Text
                            ' The SQL is tested and then accepted, which fills the builder's
                            ' DataTbl.
                            .btnTestSql.PerformClick() : .btnOK.PerformClick()
                        End With
                    ElseIf TypeOf f Is frmCreateTableFromTable Then
                        ' Fields picked in two clicks, then Sales.MgrID linked to Managers; or all of a table's fields.
                        With CType(f, frmCreateTableFromTable)
                            .cmbTable.SelectedItem = strTable
                            ' For any table but Sales, ID and Name are picked in one click and
                            ' accepted with no join.
                            If strTable <> "Sales" Then Pick(.lbAvlAtr, {"ID", "Name"}) : .btnSelectFields.PerformClick() : .btnOK.PerformClick() : Return
                            Pick(.lbAvlAtr, {"Region", "MgrID"}) : .btnSelectFields.PerformClick()
                            Pick(.lbAvlAtr, {"Sales"}) : .btnSelectFields.PerformClick()
                            ' Adding tables leads to frmAtIdx, where the join is defined.
                            .btnAddTables.PerformClick() : .btnOK.PerformClick()
                        End With
                    ElseIf TypeOf f Is frmAtIdx Then
                        With CType(f, frmAtIdx)
                            ' The entry at index 1 links to Managers by ID and shows Name; the
                            ' expected SQL below shows that entry is MgrID.
                            .cmbAtr.SelectedIndex = 1 : .cmbTab.SelectedItem = "Managers"
                            .cmbIdx.SelectedItem = "ID" : .cmbTit.SelectedItem = "Name"
                            .btnAdd.PerformClick() : .btnOk.PerformClick()
                        End With
                    Else
                        f.Close()
                    End If
                End Sub
            Run(Sub() bOK = b.ShowCreateTableForms(), Handler)

            Assert.True(bOK)
            Assert.Equal({"frmDBSelector", "frmSqlConnection", "frmCreateTableFromSql", "frmCreateTableFromTable", "frmAtIdx"}, Log)
            ' The fields come in the order picked, followed by the linked Name, with the link in
            ' the Where clause.
            Assert.Equal("Select [Sales].Region, [Sales].MgrID, [Sales].Sales, [Managers].[Name] From [Sales], [Managers] Where [Sales].MgrID=Managers.ID", strSql.Trim())
            ' The rows are sorted by Region, so East comes before West whatever order the server
            ' returns.
            Assert.Equal("Region MgrID Sales Name|East 2 10.5 Ann|West 1 7 Bob", String.Join("|", {String.Join(" ", b.DataTbl.Columns.Cast(Of DataColumn))}.Concat(
                b.DataTbl.Select("", "Region").Select(Function(r) String.Join(" ", r.ItemArray)))))
            ' The builder's connection stays open after the forms, so it is closed here.
            b.ds.cnn.Close()

            ' A new builder is used for the second run, on the table whose name has a space.
            strTable = "Sales Reps" : b = New clsMDABuilder
            Run(Sub() bOK = b.ShowCreateTableForms(), Handler)
            Assert.True(bOK)
            ' ID and Name are every field of the table, so the SQL selects * with the table name
            ' bracketed.
            Assert.Equal("Select * From [Sales Reps]", strSql.Trim())
            Assert.Equal("1 Cy", String.Join(" ", b.DataTbl.Rows(0).ItemArray))
            b.ds.cnn.Close()
        Finally
            Directory.Delete(strDir, True)
            If bCreated Then SqlRun("master", "DROP DATABASE [" & strDb & "]")
        End Try
    End Sub

    ' ----- Rules

    <Fact>
    Public Sub DimensionTitles_ElementIDs_AndNumbersIdFromTheStrides()
        ' Titles sorted by the table (case aside) get the IDs; Numbers must map binary-sorted
        ' lookups back to them. Strides: 3 x 2 x 2 elements give 4, 2, 1.
        strOut = Path.Combine(strDir, "Out.mdb") : strDims = "Site.Area,Kind" : strMeas = "Qty,Cost"
        ' Answer drives the build with Access output, the two dimension fields and the two
        ' measures.
        Try
            Assert.True(Build(Tab("Site.Area,Kind,Qty#,Cost#", {"cherry", "x", 1, 10}, {"apple", "Y", 2, 20}, {"Banana", "x", 3, 30},
                                  {"apple", "Y", 4, 40}, {"Banana", "Y", 5, 0}, {"apple", "x", 0, 0})))
            ' "Site.Area" is stored as Site_Area, and the strides are 4, 2 and 1. Apple x sums to
            ' 0 for both measures and gets no rows at IDs 1 and 2. Apple Y sums 2 + 4 = 6 and 20 +
            ' 40 = 60 at IDs 3 and 4. Banana Y has Qty 5 at ID 7, but its Cost is 0, so ID 8 has
            ' no row.
            Assert.Equal("Site_Area: 1 apple | 2 Banana | 3 cherry" & vbLf & "Kind: 1 x | 2 Y" & vbLf & "Measures: 1 Qty | 2 Cost" & vbLf &
                         "Numbers: 3:1.2.1=6 4:1.2.2=60 5:2.1.1=3 6:2.1.2=30 7:2.2.1=5 9:3.1.1=1 10:3.1.2=10", Dump(strOut))

            ' A title with a space, into SQL Server: the tables' ID columns take it bracketed.
            strOut = "MdaOut_" & Guid.NewGuid.ToString("N").Substring(0, 8) : strDims = "Sales Region"
            ' strOut no longer ends in .mdb, so this one-dimension build goes to a new SQL Server
            ' database.
            Assert.True(Build(Tab("Sales Region,Qty#,Cost#", {"East", 1, 2})))
            Assert.Equal("Sales Region: 1 East" & vbLf & "Measures: 1 Qty | 2 Cost" & vbLf & "Numbers: 1:1.1=1 2:1.2=2", Dump(strOut))
            ' The database is opened directly with MDA's classes, without Dump.
            Dim DBI As New MDA.clsDBAccessInfo With {.IDatabaseType = 2}
            DBI.SetSS(strServer, strOut, "etr", "pw", 2, False)
            Dim DB As New MDA.clsDatabase(DBI)
            Assert.True(DB.Connect() AndAlso DB.Open())
            Assert.Equal("East", DB.DimTables(1).Read(1))        ' found by its ID column, [Sales Region_ID]
            DB.Close()
            ' The test database is dropped on master.
            SqlRun("master", "DROP DATABASE [" & strOut & "]")
        Finally
            Directory.Delete(strDir, True)
        End Try
    End Sub

    <Fact>
    Public Sub MeasureDimension_RenamedPastDataDimensions_OrLeftOutForOneMeasure()
        strOut = Path.Combine(strDir, "Out.mdb") : strDims = "Measures,Measures1" : strMeas = "Qty"
        Try
            ' The data dimensions are called Measures and Measures1, so the measure dimension is
            ' named Measures2.
            Assert.True(Build(Tab("Measures,Measures1,Qty#", {"a", "p", 1}, {"b", "q", 2})))
            ' The strides are 2, 1 and 1, so b, q, Qty lands at 1 + 2 + 0 + 0... that is, ID 1 + 2
            ' + 1 = 4.
            Assert.Equal("Measures: 1 a | 2 b" & vbLf & "Measures1: 1 p | 2 q" & vbLf & "Measures2: 1 Qty" & vbLf & "Numbers: 1:1.1.1=1 4:2.2.1=2", Dump(strOut))

            ' Without it the last dimension is a data field, and each row adds into its own cell.
            strOut = Path.Combine(strDir, "Out2.mdb") : strDims = "Region,Yr" : bNoMeasDim = True
            ' The strides are 2 and 1. East 2020 appears twice and sums 1 + 4 = 5 at ID 1; West
            ' 2020 holds 3 at ID 3, and West 2021 has no row.
            Assert.True(Build(Tab("Region,Yr,Qty#", {"East", "2020", 1}, {"East", "2021", 2}, {"West", "2020", 3}, {"East", "2020", 4})))
            Assert.Equal("Region: 1 East | 2 West" & vbLf & "Yr: 1 2020 | 2 2021" & vbLf & "Numbers: 1:1.1=5 2:1.2=2 3:2.1=3", Dump(strOut))
        Finally
            Directory.Delete(strDir, True)
        End Try
    End Sub

    <Fact>
    Public Sub Markers_NAandNDWinTheirCell_YIsOne_RealMarkerValuesAreShifted()
        strOut = Path.Combine(strDir, "Out.mdb") : strDims = "Item" : strMeas = "Rating,Amount"
        Try
            ' Rating is a String column holding numbers and markers; Amount is Double.
            Assert.True(Build(Tab("Item,Rating,Amount#", {"a", "3", 1}, {"a", "NA", 1}, {"a", "5", 1}, {"b", "ND", -128}, {"c", "Y", -256}, {"d", "N", 2})))
            ' Item a has Rating 3, NA and 5; NA wins, giving -128 flagged at ID 1, and its Amount
            ' sums to 3. For b, ND gives -256 flagged, and the real Amount -128 is shifted to
            ' -128.00001. For c, Y gives 1, and the Amount -256 becomes -256.00001. For d, N
            ' leaves ID 7 empty.
            Assert.Equal("Item: 1 a | 2 b | 3 c | 4 d" & vbLf & "Measures: 1 Rating | 2 Amount" & vbLf &
                         "Numbers: 1:1.1=-128NA 2:1.2=3 3:2.1=-256NA 4:2.2=-128.00001 5:3.1=1 6:3.2=-256.00001 8:4.2=2", Dump(strOut))
        Finally
            Directory.Delete(strDir, True)
        End Try
    End Sub

    <Fact>
    Public Sub AttributeOption1_TakesEveryFieldWithOneValuePerElement_WithoutAsking()
        ' IOpt 1 takes every qualifying field, with no attribute form and no question per
        ' dimension.
        strOut = Path.Combine(strDir, "Out.mdb") : strDims = "Region,Product" : strMeas = "Sales" : IOpt = 1
        Try
            Assert.True(Build(Tab("ID#,Region,Product,Manager,Yr,Sales#,Units#,Colour,Rating", Rows)))
            Assert.Equal({"frmMDABuilder", "MDA Database Build Completed. 100%"}, Log)
            ' Region gets Manager, one per region; Colour varies in East and ID in each region
            ' with two or more rows. Product gets nothing, since each product has more than one
            ' manager.
            Assert.StartsWith("Region: 1 East Ann | 2 North Cy | 3 West Bob" & vbLf & "Product: 1 Apples | 2 Pears" & vbLf, Dump(strOut))
        Finally
            Directory.Delete(strDir, True)
        End Try
    End Sub

    <Fact>
    Public Sub CancelledAttributeChoice_StopsTheBuild_MenuStaysOpen_NoViewerOffered()
        Try
            Dim et As ET.clsETEleTab = MakeEt()
            ' A viewer file is in the folder, so the log can show that no viewer question follows
            ' a cancelled build.
            File.WriteAllText(Path.Combine(strDir, "MDAccess2.exe"), "")
            et.MDABuilder.Pref.MDAccessDir = strDir
            strOut = Path.Combine(strDir, "Out.mdb") : strDims = "Region,Product" : strMeas = "Sales"
            ' "Cancel" cancels Region's attribute form, and "Cancel the Database Build." is
            ' answered Yes.
            IOpt = 3 : strAttrs = "Cancel" : strYes = "Cancel the Database Build."
            Run(Sub() et.Present(1))
            ' Only Region's form appears, so the cancel stops the build before Product; the menu
            ' stays open.
            Assert.Equal({"frmMDABuilder", "Region offers ID,Region,Product,Manager,Yr,Sales,Units,Colour,Rating", "Cancel the Database Build.", "menu open"}, Log)
            ' No output file is written.
            Assert.False(File.Exists(strOut))
        Finally
            Directory.Delete(strDir, True)
        End Try
    End Sub

    <Fact>
    Public Sub CancelInTheProgressWindow_WhileTheNumbersAreRead_WritesNothingMore()
        strOut = Path.Combine(strDir, "Out.mdb") : strDims = "Region,Product" : strMeas = "Qty,Cost"
        Dim b As New clsMDABuilder, dt As DataTable = Tab("Region,Product,Qty#,Cost#")
        ' 50 rows, each with a region of its own.
        For I As Integer = 1 To 50 : dt.Rows.Add("R" & I, "x", I, I) : Next
        ' Cancel is pressed as the progress window takes input while a group after the first is read.
        Dim Tmr As New Timer With {.Interval = 1}
        ' The timer ticks on the UI thread while the build pumps messages, so its stack shows
        ' where the build is. Cancel is pressed only inside TableGetOutRec, once the copied count
        ' has moved past 1.
        AddHandler Tmr.Tick, Sub()
                                 If Environment.StackTrace.Contains("TableGetOutRec") AndAlso b.fShwStat.lblNumCopied.Text <> "1" Then b.fShwStat.btnCancel.PerformClick()
                             End Sub
        Tmr.Start()
        ' CreateMDA returns False when it is cancelled.
        Assert.False(Build(dt, b))
        ' The timer is disposed, so it does not fire during later work.
        Tmr.Dispose()
        ' The log holds the builder form and the cancellation box, with no end-of-build box.
        Assert.Equal({"frmMDABuilder", "MDA Build Cancelled."}, Log)
        Assert.False(File.Exists(strOut))
        ' This deletion sits outside any Finally, so it runs only if the asserts above pass.
        Directory.Delete(strDir, True)
    End Sub

    <Fact>
    Public Sub LimitedVersion_RefusesTablesOver3000Rows_BeforeAnyDialog()
        Dim dt As DataTable = Tab("Region,Qty#")
        ' 3001 rows whose regions cycle through R0, R1 and R2 by I Mod 3.
        For I As Integer = 1 To 3001 : dt.Rows.Add("R" & I Mod 3, I) : Next
        Dim b As New clsMDABuilder With {.bLimitedVersion = True}
        ' With strOut empty, frmMDABuilder is cancelled whenever it appears.
        strOut = ""
        ' The folder is deleted at the start, because nothing is written to it here.
        Directory.Delete(strDir, True)
        ' The build is refused before frmMDABuilder, and only the size box is logged.
        Assert.False(Build(dt, b))
        Assert.Equal({"Limited Version Table Size Exceeded"}, Log)
        ' 3000 rows pass the check: the builder form now appears and is cancelled. Log holds both
        ' runs.
        dt.Rows.RemoveAt(0)
        Assert.False(Build(dt, b))
        Assert.Equal({"Limited Version Table Size Exceeded", "frmMDABuilder"}, Log)
    End Sub

End Class
