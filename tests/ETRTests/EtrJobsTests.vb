Imports ETR
Imports ET_Creator

''' <summary>
''' ETR started as Module1.Main starts it, its menus and buttons pressed, every dialog
''' answered as a user would (through ModalDriver), on data sources made here; then the rules they
''' rest on: the .etd and preferences keywords and the data sources' open errors.
''' </summary>
Public Class EtrJobsTests

    ''' <summary>
    ''' Shared so that SqlRun, which is Shared, can use it. The host and port are joined by a comma,
    ''' which is SqlClient's "host,port" form. When ETR_SQLSERVER_PORT is unset, the If falls back
    ''' to 1433.
    ''' </summary>
    Private Shared ReadOnly strServer As String = "127.0.0.1," & If(Environment.GetEnvironmentVariable("ETR_SQLSERVER_PORT"), "1433")
    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets its own folder. The "N" format
    ''' gives 32 hex digits and no dashes. The folder exists before any job runs, and Run deletes
    ''' it; the preferences-file rule test deletes it itself.
    ''' </summary>
    Private ReadOnly strDir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "EtrJobs_" & Guid.NewGuid.ToString("N"))).FullName
    ''' <summary>
    ''' Answer looks here before its defaults. An entry therefore overrides the default handling of
    ''' frmDBSelector, DialogForm or MessageBoxForm. A job may replace an entry or remove one while
    ''' it runs, and the change applies to the next dialog handled.
    ''' </summary>
    Private ReadOnly Acts As New Dictionary(Of String, Action(Of Form))     ' the user's part in a form, by the form's type
    ''' <summary>
    ''' Recorded only the first time Handle sees a form, in that order. The tests compare it joined
    ''' with commas.
    ''' </summary>
    Private ReadOnly Shown As New List(Of String)       ' each dialog's type, or a message box's caption
    ''' <summary>
    ''' Filled by Answer's default for ET.SelMenuS, which closes the menu right after recording it.
    ''' </summary>
    Private ReadOnly Menus As New List(Of String)       ' each selection menu's available elements
    Private ReadOnly Sqls As New List(Of String)        ' the Sql in frmCreateEletabFromSql when it was run
    ''' <summary>
    ''' Handle takes a name from here only the first time it sees a file dialog. The queue's order
    ''' must therefore match the order in which the file dialogs open. A dialog that finds the queue
    ''' empty gets "".
    ''' </summary>
    Private ReadOnly FileNames As New Queue(Of String)  ' what is typed into the next file dialogs
    ''' <summary>
    ''' Also serves Run as the list of every form to dispose before Mainfrm closes.
    ''' </summary>
    Private ReadOnly Dialogs As New Dictionary(Of Form, String)   ' each dialog seen (a file dialog: the name it gets)
    ''' <summary>
    ''' Matched with StartsWith, so "Delete" covers both delete confirmations. "Folder does not
    ''' exist" covers "Folder does not exist.  Create it?". Any other message box without an Act is
    ''' just closed.
    ''' </summary>
    Private Const strYes As String = "Delete|Exit|Folder does not exist"   ' message boxes answered Yes, by caption
    ''' <summary>
    ''' Only the first exception is kept. Run rethrows it after the driver has finished, so a failed
    ''' assertion inside a dialog still fails the test.
    ''' </summary>
    Private Failure As Exception
    ''' <summary>
    ''' Set by StartEtr, and Nothing in tests that never start ETR; Run closes it only when it is
    ''' set and still open.
    ''' </summary>
    Private Frm As Mainfrm

    ''' <summary>Runs Job with every modal dialog answered; closes ETR and deletes strDir at the end.</summary>
    Private Sub Run(ByVal Job As Action)
        ' ETR_ORACLE_DIR is process-wide. It is saved here and restored in Finally, so a job that
        ' sets it cannot leak the value into later tests, even when the job fails.
        Dim strOracle As String = Environment.GetEnvironmentVariable("ETR_ORACLE_DIR")
        Try
            ' Each modal form the job opens is passed to Handle. The driver's part ends at End
            ' Using, after the dialogs and Mainfrm are gone.
            Using New ModalDriver(AddressOf Handle)
                Job()
                For Each f As Form In Dialogs.Keys : f.Dispose() : Next   ' while their owner lives: Mono's finalizer of a form ends the process once its owner is gone
                ' Frm is Nothing when the job never called StartEtr, and already disposed when the
                ' job closed it itself.
                If Frm IsNot Nothing AndAlso Not Frm.IsDisposed Then Frm.Close()
            End Using
            ' Rethrown only after the Using, once every form is gone. The original exception is
            ' kept as InnerException so its stack trace survives.
            If Failure IsNot Nothing Then Throw New Exception("In a dialog: " & Failure.Message, Failure)
        Finally
            Environment.SetEnvironmentVariable("ETR_ORACLE_DIR", strOracle)
            ' Module state is shared between tests. Resetting it here, even after a failure, keeps
            ' one test's tables out of the next.
            ResetEtr()
            Directory.Delete(strDir, True)
        End Try
    End Sub

    ''' <summary>
    ''' Each dialog once its Load is over (a message box it showed answered); a file dialog gets its name
    ''' once it has set itself up, and again until it closes. A failure is kept and the dialog closed.
    ''' </summary>
    Private Sub Handle(ByVal f As Form)
        ' The file dialog and message box classes are told apart by name only.
        Dim strType As String = f.GetType().Name
        If Not Dialogs.ContainsKey(f) Then
            ' A file dialog takes the next queued name only now. In AccessFileNotFound,
            ' Missing.mdb goes to the first dialog and Sales.mdb to the second.
            Dialogs(f) = If(strType = "DialogForm" AndAlso FileNames.Count > 0, FileNames.Dequeue(), "")
            Shown.Add(If(strType = "MessageBoxForm", f.Text, strType))
            ' The first time, a file dialog is only recorded. It is answered 200 ms later, once it
            ' has set itself up.
            If strType = "DialogForm" Then Later(f) : Return
        End If
        ' A deferred tick may arrive after its dialog has closed. This return is also what ends a
        ' file dialog's chain of retries.
        If f.IsDisposed OrElse Not f.Visible Then Return
        ' A form is disabled while a modal dialog of its own is up, so it is tried again 200 ms
        ' later.
        If Not f.Enabled Then Later(f) : Return
        Try
            Answer(f)
        Catch ex As Exception
            ' Assertion failures inside an Act land here too. Only the first is kept, and the
            ' dialog is still closed below.
            If Failure Is Nothing Then Failure = ex
        End Try
        If strType = "DialogForm" Then
            ' File dialogs are answered again every 200 ms, the same name typed and Open or Save
            ' pressed, until they close.
            Later(f)
        ElseIf Not f.IsDisposed AndAlso f.DialogResult = DialogResult.None Then
            f.Close()
        End If
    End Sub

    ''' <summary>
    ''' This is a one-shot: the timer disposes itself on its first tick, so each call gives exactly
    ''' one later Handle. It ticks on the UI thread from whichever modal loop is running.
    ''' </summary>
    Private Sub Later(ByVal f As Form)
        Dim Tmr As New Timer With {.Interval = 200}
        AddHandler Tmr.Tick, Sub()
                                 Tmr.Dispose()
                                 Handle(f)
                             End Sub
        Tmr.Start()
    End Sub

    Private Sub Answer(ByVal f As Form)
        Dim strType As String = f.GetType().Name
        ' A job's own Act wins over every default below.
        If Acts.ContainsKey(strType) Then
            Acts(strType)(f)
        ElseIf TypeOf f Is frmDBSelector Then
            ' The default answer is Use Current Data Source. It needs an open source, which
            ' StartEtr opens when it gets an ITyp greater than 0.
            Assert.True(CType(f, frmDBSelector).btnUseCurrent.Enabled)
            CType(f, frmDBSelector).btnUseCurrent.PerformClick()
        ElseIf TypeOf f Is ET.SelMenuS Then
            ' The available items are joined with "|", e.g. "Anders|Blauer|Chop-suey", and the
            ' menu is then closed without a choice.
            Menus.Add(String.Join("|", CType(f, ET.SelMenuS).lbAvl.Items.Cast(Of Object)))
            f.Close()
        ElseIf strType = "DialogForm" Then      'a file dialog: the name typed, then Open or Save
            ' The comparison with GetType(ComboBox) excludes derived combo types. Last picks the
            ' final match in Ctls' order, and it throws if there is none.
            Ctls(f).OfType(Of ComboBox).Last(Function(c) c.GetType() Is GetType(ComboBox)).Text = Dialogs(f)
            Ctls(f).OfType(Of Button).First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
        ElseIf strType = "MessageBoxForm" AndAlso strYes.Split("|"c).Any(Function(s) f.Text.StartsWith(s)) Then
            ' Setting DialogResult on a modal form closes it with that result.
            f.DialogResult = DialogResult.Yes
        Else
            ' Unlisted boxes, such as "Savefile Input Report:", are closed whatever their buttons.
            f.Close()
        End If
    End Sub

    Private Shared Function Ctls(ByVal c As Control) As IEnumerable(Of Control)
        ' Depth-first, each control before its children: a form holding panel P, which holds
        ' button B, gives P, then B. The sequence is lazy, so it reads the controls as they are at
        ' enumeration.
        Return c.Controls.Cast(Of Control).SelectMany(Function(k) {k}.Concat(Ctls(k)))
    End Function

    ''' <summary>
    ''' Module1.Main's part (fresh module state, preferences file in strDir), the source the Add
    ''' dialog's "Use Current Data Source" takes, then Mainfrm shown: welcome, preferences, Add.
    ''' </summary>
    Private Sub StartEtr(Optional ByVal ITyp As Integer = 0, Optional ByVal strSource As String = "")
        ' The keywords are set up before the file is named and written, as in Module1.Main.
        Module1.Pref.InitKeyWords()
        Module1.Pref.PreferencesFile = Path.Combine(strDir, "ETRPreferences.txt")
        ' Every folder points into strDir, so saves and opens stay inside it. The Excel and MDA
        ' folders are left empty, and "/End=" closes the list.
        File.WriteAllLines(Module1.Pref.PreferencesFile, {"/SaveFile_Directory=" & strDir, "/DB_Directory=" & strDir, "/Excel_Directory=", "/MDA_Directory=", "/DefSqlServerServer=" & strServer, "/End="})
        ' AboutHelpWebPagesAndExit compares this against Mainfrm's HP.HelpNamespace.
        Helpfile = Application.StartupPath & "\ETRHelp.chm"
        ' This must come before OpenSource, which opens the source on the fresh EtCreator made
        ' here; resetting afterwards would drop that source.
        ResetEtr()
        If ITyp > 0 Then OpenSource(ITyp, strSource)
        Frm = New Mainfrm
        ' frmMain is set before Show, because Show runs Mainfrm's Load, which shows the startup
        ' dialogs, "frmSplash" then "frmDBSelector" in Shown.
        frmMain = Frm
        Frm.Show()
    End Sub

    ''' <summary>ETR's module state as a start finds it (Mainfrm_Load adds the grid's columns to tabET).</summary>
    Private Shared Sub ResetEtr()
        ' New, empty objects, so a start finds no tables, no rows and no open source.
        ETabs = New ET.clsETEleTabs : tabET = New DataTable : bs = New BindingSource : EtCreator = New clsEletabCreator
    End Sub

    Private Sub OpenSource(ByVal ITyp As Integer, ByVal strSource As String)
        ' Clearing first keeps no catalogue, user or password from an earlier source.
        EtCreator.ds.dsInfo.Clear()
        EtCreator.ds.dsInfo.IDatabaseType = ITyp
        EtCreator.ds.dsInfo.gDSN = strSource
        ' An open failure fails the test at once, rather than later in the Add dialog.
        Assert.True(EtCreator.ds.OpenDataSource())
    End Sub

    ''' <summary>The Add dialog's part for a file source: its type, Select Data Source, the file.</summary>
    Private Sub PickFile(ByVal strType As String, ByVal strFile As String)
        ' The name is queued before the Add dialog opens, so that its file dialog takes it.
        FileNames.Enqueue(strFile)
        Acts("frmDBSelector") = Sub(f)
                                    ' Find with True searches nested containers by control Name.
                                    ' Indexing (0) throws if no control has that name.
                                    CType(f.Controls.Find(strType, True)(0), RadioButton).Checked = True
                                    CType(f, frmDBSelector).btnSelect.PerformClick()
                                End Sub
    End Sub

    ''' <summary>The Sql form's part: a table picked in "Select Initial Table", the Sql run, the name, OK.</summary>
    Private Sub SqlForm(ByVal strTable As String, ByVal strName As String)
        Acts("frmCreateEletabFromSql") = Sub(f)
                                              Dim s As frmCreateEletabFromSql = CType(f, frmCreateEletabFromSql)
                                              ' Nothing leaves the table the form picked for
                                              ' itself, as in the workbook test.
                                              If strTable IsNot Nothing Then s.cmbTable.SelectedItem = strTable
                                              ' The text is recorded before Test Sql, so Sqls
                                              ' holds what the table choice wrote, e.g. "Select *
                                              ' From Customers".
                                              Sqls.Add(s.txtSql.Text)
                                              s.btnTestSql.PerformClick()
                                              ' The name becomes the first column of the table's
                                              ' grid row.
                                              s.txtName.Text = strName
                                              s.btnOK.PerformClick()
                                          End Sub
    End Sub

    ''' <summary>Mainfrm's grid: name;type;location;source name, a row each.</summary>
    Private Function Grid() As String
        ' Rows are joined with "|" and cells with ";". CStr gives "" for a cell holding Nothing,
        ' and an empty grid gives "".
        Return String.Join("|", Frm.dgETs.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join(";", r.Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value)))))
    End Function

    ''' <summary>An Access database (an SQLite file, as the Jet stand-in keeps it): Customers and Cities.</summary>
    Private Function MakeDb(ByVal strName As String) As String
        Dim strFile As String = Path.Combine(strDir, strName)
        Dim strCnn As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFile
        Dim Cat As New ADOX.Catalog
        ' Creates the empty database file at strFile.
        Cat.Create(strCnn)
        ' Releases the catalogue's connection before OleDb opens the same file.
        Cat.ActiveConnection = Nothing
        Using cnn As New OleDb.OleDbConnection(strCnn)
            cnn.Open()
            ' Each row is the command text followed by its parameter values. There are three
            ' customers, in Berlin, Mannheim and Bern, and each of those cities has a country.
            For Each Row As Object() In {New Object() {"CREATE TABLE Customers (ID Integer, Name Text(50), City Text(50))"},
                    New Object() {"CREATE TABLE Cities (City Text(50), Country Text(50))"},
                    New Object() {"INSERT INTO Customers VALUES (?, ?, ?)", 1, "Anders", "Berlin"}, New Object() {"INSERT INTO Customers VALUES (?, ?, ?)", 2, "Blauer", "Mannheim"},
                    New Object() {"INSERT INTO Customers VALUES (?, ?, ?)", 3, "Chop-suey", "Bern"}, New Object() {"INSERT INTO Cities VALUES (?, ?)", "Berlin", "Germany"},
                    New Object() {"INSERT INTO Cities VALUES (?, ?)", "Mannheim", "Germany"}, New Object() {"INSERT INTO Cities VALUES (?, ?)", "Bern", "Switzerland"}}
                Dim cmd As New OleDb.OleDbCommand(CStr(Row(0)), cnn)
                ' OleDb binds "?" parameters by position and ignores their names, so every
                ' parameter can be called "p".
                For Each v As Object In Row.Skip(1) : cmd.Parameters.AddWithValue("p", v) : Next
                cmd.ExecuteNonQuery()
            Next
        End Using
        Return strFile
    End Function

    ''' <summary>An .xlsx workbook (Office Open XML) whose first sheet, Products, is not first by name.</summary>
    Private Function MakeXlsx() As String
        Const M As String = "http://schemas.openxmlformats.org/"
        ' R opens a relationships part up to its first Relationship's type. Each use completes
        ' that type and target and closes the part.
        Const R As String = "<Relationships xmlns=""" & M & "package/2006/relationships""><Relationship Id=""r1"" Type=""" & M & "officeDocument/2006/relationships/"
        Dim strFile As String = Path.Combine(strDir, "Products.xlsx")
        ' Products is listed first but Aa sorts first. A reader that picks the first sheet by name
        ' would therefore get Aa, not Products.
        Dim Parts As New Dictionary(Of String, String) From {
            {"[Content_Types].xml", "<Types xmlns=""" & M & "package/2006/content-types""><Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/><Default Extension=""xml"" ContentType=""application/xml""/><Override PartName=""/xl/workbook.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml""/></Types>"},
            {"_rels/.rels", R & "officeDocument"" Target=""xl/workbook.xml""/></Relationships>"},
            {"xl/workbook.xml", "<workbook xmlns=""" & M & "spreadsheetml/2006/main"" xmlns:r=""" & M & "officeDocument/2006/relationships""><sheets><sheet name=""Products"" sheetId=""1"" r:id=""r1""/><sheet name=""Aa"" sheetId=""2"" r:id=""r2""/></sheets></workbook>"},
            {"xl/_rels/workbook.xml.rels", R & "worksheet"" Target=""worksheets/sheet1.xml""/><Relationship Id=""r2"" Type=""" & M & "officeDocument/2006/relationships/worksheet"" Target=""worksheets/sheet2.xml""/></Relationships>"},
            {"xl/worksheets/sheet1.xml", "<worksheet xmlns=""" & M & "spreadsheetml/2006/main""><sheetData>" & String.Concat({"ID|Product", "1|Chai", "2|Chang", "3|Aniseed Syrup"}.Select(
                Function(Line) "<row>" & String.Concat(Line.Split("|"c).Select(Function(v) If(IsNumeric(v), "<c><v>" & v & "</v></c>", "<c t=""inlineStr""><is><t>" & v & "</t></is></c>"))) & "</row>")) & "</sheetData></worksheet>"},
            {"xl/worksheets/sheet2.xml", "<worksheet xmlns=""" & M & "spreadsheetml/2006/main""><sheetData/></worksheet>"}}
        ' ZipArchive's Dispose writes the archive's directory and closes the file stream it owns.
        Using z As New IO.Compression.ZipArchive(File.Create(strFile), IO.Compression.ZipArchiveMode.Create)
            For Each Part In Parts
                ' Each entry's writer is closed before the next CreateEntry, since in Create mode
                ' only one entry stream may be open at a time.
                Using w As New StreamWriter(z.CreateEntry(Part.Key).Open()) : w.Write(Part.Value) : End Using
            Next
        End Using
        Return strFile
    End Function

    Private Shared Sub SqlRun(ByVal strDb As String, ByVal strCmd As String, ParamArray Vals() As Object)
        Using cnn As New SqlClient.SqlConnection("Server=" & strServer & ";uid=etr;pwd=pw;database=" & strDb)
            cnn.Open()
            Dim cmd As New SqlClient.SqlCommand(strCmd, cnn)
            ' Parameters are named @p0, @p1… by position, so the command text must use those names
            ' in that order.
            For I As Integer = 0 To Vals.Length - 1 : cmd.Parameters.AddWithValue("@p" & I, Vals(I)) : Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>A table's sort, display, Excel Out and MDA Out settings, as the .etd file keeps them.</summary>
    Private Shared Function Settings(ByVal et As ET.clsETEleTab) As String
        ' Inside the With, the dotted members belong to et.MDABuilder. The others belong to the
        ' table.
        With et.MDABuilder
            ' Only entries 1 and 2 of each array are read, and Booleans print as True or False.
            ' Any setting lost on the way through an .etd file changes the joined string.
            Return String.Join(" ", New Object() {et.NAtrSrt, et.IAtrSrt(1), et.IAtrSrt(2), et.NAtrDsp, et.IAtrDsp(1), et.IAtrDsp(2), et.NEESel, et.IEESel(1), et.IEESel(2),
                et.NAgg, et.IAgg(1), et.NAggGrp, et.IAggGrp(1), et.bTotalsOnly, et.NEEDecPlc, .NDimFld, .IDimFld(1), .NMeasSel, .MeasSel(1),
                .IDimensionalAttributesOption, .bUseETSortAtrs, .bAddMeasureDim, .MDAOutDBI.IDatabaseType, .MDAOutDBI.strDbFile})
        End With
    End Function

    ' ----- Jobs

    <Fact>
    Public Sub Preferences_FolderCreatedOnRequest_WrittenAndReadBack()
        Run(Sub()
                ' With no source open, Use Current would be disabled, so the Add dialog is closed
                ' instead.
                Acts("frmDBSelector") = Sub(f) f.Close()
                Acts("frmPreferences") = Sub(f)
                                             Dim p As frmPreferences = CType(f, frmPreferences)
                                             ' The "db" folder does not exist yet. OK then raises
                                             ' "Folder does not exist.  Create it?", which strYes
                                             ' answers Yes.
                                             p.txtDefDb.Text = Path.Combine(strDir, "db")
                                             p.txtSqlServerServer.Text = strServer
                                             p.txtSqlServerDatabase.Text = "Sales"
                                             p.btnOK.PerformClick()
                                         End Sub
                StartEtr()
                Frm.tsmiPreferences.PerformClick()
                ' A separate clsPref reads the file, so the assertion sees what was written to
                ' disk, not Module1.Pref's memory.
                Dim PrefIn As New ETR.clsPref With {.PreferencesFile = Module1.Pref.PreferencesFile}
                PrefIn.InitKeyWords()
                PrefIn.Read()
                Assert.True(Directory.Exists(Path.Combine(strDir, "db")))
                ' DefSFDir is still strDir from StartEtr's file, because the form did not change
                ' it.
                Assert.Equal(Path.Combine(strDir, "db") & " " & strServer & " Sales " & strDir, PrefIn.DefDBDir & " " & PrefIn.DefSqlServerServer & " " & PrefIn.DefSqlServerDatabase & " " & PrefIn.DefSFDir)
            End Sub)
        Assert.Equal("frmSplash,frmDBSelector,frmPreferences,Folder does not exist.  Create it?,Default Database Folder Created.", String.Join(",", Shown))
    End Sub

    <Fact>
    Public Sub AccessTableFromTheSqlForm_ItsRowInTheGrid_ItsMenu()
        Run(Sub()
                Dim strDb As String = MakeDb("Sales.mdb")
                ' The first file dialog is cancelled by its Cancel button. It had taken "" because
                ' the queue was still empty.
                Acts("DialogForm") = Sub(d) Ctls(d).OfType(Of Button).First(Function(b) b.Text = "Cancel").PerformClick()
                Acts("frmDBSelector") = Sub(f)
                                            Dim s As frmDBSelector = CType(f, frmDBSelector)
                                            s.rbAccess.Checked = True
                                            s.btnSelect.PerformClick()      ' the file dialog cancelled: the Add dialog stays up
                                            Assert.Equal(DialogResult.None, s.DialogResult)
                                            Assert.False(s.btnUseCurrent.Enabled)           ' Select closed the earlier source
                                            ' Removing the Act brings back the default answer: the
                                            ' queued name is typed and Open pressed.
                                            Acts.Remove("DialogForm") : FileNames.Enqueue(strDb)
                                            s.btnSelect.PerformClick()
                                        End Sub
                SqlForm("Customers", "Cust")
                StartEtr(1, MakeDb("Earlier.mdb"))
                Assert.Equal("Select * From Customers", Sqls.Single())
                ' The location column is the folder with a trailing "/", and the source column is
                ' the file name.
                Assert.Equal("Cust;Access;" & strDir & "/;Sales.mdb", Grid())
                ' The menu lists the three customers' names.
                Assert.Equal("Anders|Blauer|Chop-suey", Menus.Single())
            End Sub)
        Assert.Equal("frmSplash,frmDBSelector,DialogForm,DialogForm,frmCreateEletabFromSql,SelMenuS,Save the Element Table Definition?", String.Join(",", Shown.Take(7)))
    End Sub

    <Fact>
    Public Sub AccessFileNotFound_AnotherChosen_IsTheTablesSource()
        Run(Sub()
                PickFile("rbAccess", Path.Combine(strDir, "Missing.mdb"))
                FileNames.Enqueue(MakeDb("Sales.mdb"))
                ' Only the not-found box gets Yes. That answer opens the second file dialog, which
                ' takes Sales.mdb from the queue.
                Acts("MessageBoxForm") = Sub(f) f.DialogResult = If(f.Text = "Data Source File not found.", DialogResult.Yes, DialogResult.No)
                SqlForm("Customers", "Cust")
                StartEtr()
                Assert.Equal("Cust;Access;" & strDir & "/;Sales.mdb", Grid())
                Assert.Equal("Anders|Blauer|Chop-suey", Menus.Single())
            End Sub)
        Assert.Equal("frmSplash,frmDBSelector,DialogForm,Data Source File not found.,DialogForm,frmCreateEletabFromSql", String.Join(",", Shown.Take(6)))
    End Sub

    <Fact>
    Public Sub TableMenu_JoinThroughFrmAtIdx_GeneratesTheSql()
        Run(Sub()
                ' Table Menu's dialogs write the Sql, trimmed here before it is recorded.
                Acts("frmCreateEletabFromSql") = Sub(f)
                                                      Dim s As frmCreateEletabFromSql = CType(f, frmCreateEletabFromSql)
                                                      s.btnTableMenu.PerformClick()
                                                      Sqls.Add(s.txtSql.Text.Trim())
                                                      s.btnTestSql.PerformClick()
                                                      ' Clearing first leaves Country as the only title
                                                      ' field, so the menu lists the customers' countries:
                                                      ' Berlin, Mannheim and Bern give Germany, Germany,
                                                      ' Switzerland.
                                                      s.lbTitleFields.ClearSelected()
                                                      s.lbTitleFields.SelectedItem = "Country"
                                                      s.btnOK.PerformClick()
                                                  End Sub
                ' Runs inside the Sql form's btnTableMenu click, as a nested modal dialog.
                Acts("frmCreateEletabFromTable") = Sub(f)
                                                        Dim t As frmCreateEletabFromTable = CType(f, frmCreateEletabFromTable)
                                                        t.cmbTable.SelectedItem = "Customers"
                                                        t.btnSelectAllFields.PerformClick()
                                                        t.btnAddTables.PerformClick()
                                                        t.btnOK.PerformClick()
                                                    End Sub
                ' Runs inside the table form's Add Tables click. It links Customers.City to Cities
                ' through its City column, with Country as the title, and that link becomes the
                ' Where clause asserted below.
                Acts("frmAtIdx") = Sub(f)
                                       Dim a As frmAtIdx = CType(f, frmAtIdx)
                                       a.cmbAtr.SelectedItem = "Customers.City" : a.cmbTab.SelectedItem = "Cities"
                                       a.cmbIdx.SelectedItem = "City" : a.cmbTit.SelectedItem = "Country"
                                       a.btnAdd.PerformClick()
                                       a.btnOk.PerformClick()
                                   End Sub
                StartEtr(1, MakeDb("Sales.mdb"))
                ' Table and field names come out qualified and joined, the tables in square
                ' brackets.
                Assert.Equal("Select Customers.ID, Customers.Name, Customers.City, Cities.Country From [Customers], [Cities] Where Customers.City=Cities.City", Sqls.Single())
                Assert.Equal("Customers;Access;" & strDir & "/;Sales.mdb", Grid())
                Assert.Equal("Germany|Germany|Switzerland", Menus.Single())
            End Sub)
    End Sub

    <Fact>
    Public Sub ExcelWorkbook_FirstSheetFillsTheSql()
        Run(Sub()
                ' The default frmDBSelector answer cannot be used here, because no source is open
                ' at start; PickFile chooses the workbook instead.
                PickFile("rbExcelFile", MakeXlsx())
                SqlForm(Nothing, "Products")
                StartEtr()
                ' The sheet name is bracketed with a trailing "$", and it is Products, the first
                ' sheet in workbook order.
                Assert.Equal("Select * From [Products$]", Sqls.Single())
                Assert.Equal("Products;Excel;" & strDir & "/;Products.xlsx", Grid())
                ' The sheet's rows are Chai, Chang, Aniseed Syrup; the asserted menu order is
                ' alphabetical.
                Assert.Equal("Aniseed Syrup|Chai|Chang", Menus.Single())
            End Sub)
    End Sub

    <Fact>
    Public Sub SqlServer_LoginListsTheDatabases_TableFromOne()
        ' Eight hex digits keep the name unique between runs.
        Dim strDb As String = "EtrJobs_" & Guid.NewGuid.ToString("N").Substring(0, 8)
        SqlRun("master", "CREATE DATABASE " & strDb)
        Try
            SqlRun(strDb, "CREATE TABLE Shippers (ShipperID int, CompanyName nvarchar(40))")
            For Each strName As String In {"Speedy Express", "United Package", "Federal Shipping"}
                ' ShipperID is just the name's length: 14, 14 and 16.
                SqlRun(strDb, "INSERT INTO Shippers VALUES (@p0, @p1)", strName.Length, strName)
            Next
            Run(Sub()
                    ' Select here opens frmSqlConnection rather than a file dialog.
                    Acts("frmDBSelector") = Sub(f)
                                                CType(f, frmDBSelector).rbSqlServer.Checked = True
                                                CType(f, frmDBSelector).btnSelect.PerformClick()
                                            End Sub
                    Acts("frmSqlConnection") = Sub(f)
                                                   Dim c As frmSqlConnection = CType(f, frmSqlConnection)
                                                   c.rbSqlServerAuth.Checked = True : c.txtUsername.Text = "etr" : c.txtPassword.Text = "pw"
                                                   ModalDriver.Click(c, "btnLoadDatabases")
                                                   ' The login must list the new database before it can
                                                   ' be chosen.
                                                   Assert.Contains(strDb, c.cmbSSDatabase.Items.Cast(Of Object).Select(Function(o) o.ToString()))
                                                   c.cmbSSDatabase.Text = strDb
                                                   c.btnOK.PerformClick()
                                               End Sub
                    SqlForm("Shippers", "Shippers")
                    StartEtr()
                    ' For this source type, the location and source columns hold the server and
                    ' the database.
                    Assert.Equal("Shippers;Sql Server;" & strServer & ";" & strDb, Grid())
                    Assert.Equal("Federal Shipping|Speedy Express|United Package", Menus.Single())
                    ' Saved without the password, which opening the file asks for again.
                    Dim strEtd As String = Path.Combine(strDir, "s.etd")
                    ' The save goes through the Save button, which asks for the file, so the name
                    ' is queued first.
                    FileNames.Enqueue(strEtd) : Frm.btnSave.PerformClick()
                    Assert.DoesNotContain("pw", File.ReadAllLines(strEtd))
                    ' "Delete All Element Tables?" is answered Yes through strYes.
                    Frm.btnDeleteAll.PerformClick()
                    ' Opening asks for the login again. The same Act answers it, which is why
                    ' frmSqlConnection is counted twice.
                    FileNames.Enqueue(strEtd) : Frm.OpenToolStripMenuItem.PerformClick()
                    Assert.Equal("Shippers;Sql Server;" & strServer & ";" & strDb, Grid())
                    Assert.Equal(2, Shown.Where(Function(s) s = "frmSqlConnection").Count())
                End Sub)
        Finally
            ' Pooled connections keep the database in use, which would make DROP DATABASE fail.
            SqlClient.SqlConnection.ClearAllPools()
            SqlRun("master", "DROP DATABASE " & strDb)
        End Try
    End Sub

    <Fact>
    Public Sub Oracle_DataSourceNameOpensItsFile()
        Run(Sub()
                ' Run restores the variable afterwards.
                Environment.SetEnvironmentVariable("ETR_ORACLE_DIR", strDir)
                ' The file is ORCL.db in the folder the variable names. The name "orcl" typed
                ' below is expected to open it.
                MakeDb("ORCL.db")
                Acts("frmDBSelector") = Sub(f)
                                            CType(f, frmDBSelector).rbOracle.Checked = True
                                            CType(f, frmDBSelector).btnSelect.PerformClick()
                                        End Sub
                Acts("frmOracleConnection") = Sub(f)
                                                  CType(f, frmOracleConnection).txtDSN.Text = "orcl"
                                                  CType(f, frmOracleConnection).btnOK.PerformClick()
                                              End Sub
                SqlForm("Customers", "Staff")
                StartEtr()
                ' The values are asserted exactly as they appear.
                Assert.Equal("Staff;Oracle;orcl;PTMN", Grid())
                Assert.Equal("Anders|Blauer|Chop-suey", Menus.Single())
            End Sub)
    End Sub

    <Fact>
    Public Sub EditKeepsTheSqlAndReplacesTheTable_DeleteThenDeleteAll()
        Run(Sub()
                SqlForm("Customers", "Cust")
                StartEtr(1, MakeDb("Sales.mdb"))
                ' The second table, Cities, is added from the same open source.
                SqlForm("Cities", "Cities")
                Frm.btnAddET.PerformClick()
                ' Replacing the Act makes the Edit below record and change the Cust table's Sql
                ' form.
                Acts("frmCreateEletabFromSql") = Sub(f)
                                                      Dim s As frmCreateEletabFromSql = CType(f, frmCreateEletabFromSql)
                                                      Sqls.Add(s.txtSql.Text)
                                                      s.btnTestSql.PerformClick()
                                                      s.lbTitleFields.ClearSelected()
                                                      s.lbTitleFields.SelectedItem = "City"
                                                      s.btnOK.PerformClick()
                                                  End Sub
                ' The current cell picks the row that Edit and Delete act on, here Cust.
                Frm.dgETs.CurrentCell = Frm.dgETs.Rows(0).Cells(0)
                Frm.btnEditET.PerformClick()
                ' The edit form opens with the table's own Sql, unchanged.
                Assert.Equal("Select * From Customers", Sqls.Last())
                ' There are three menus: Cust's names, Cities' countries, then Cust's cities after
                ' the edit, Berlin|Bern|Mannheim.
                Assert.Equal("Anders|Blauer|Chop-suey,Germany|Germany|Switzerland,Berlin|Bern|Mannheim", String.Join(",", Menus))
                ' Cust keeps its place as the first row.
                Assert.Equal("Cust;Access;" & strDir & "/;Sales.mdb|Cities;Access;" & strDir & "/;Sales.mdb", Grid())
                Assert.Equal("City", ETabs.Item("Cust").TitFld(1))
                ' Cust is still the current row, so Cities becomes the only row.
                Frm.btnDeleteET.PerformClick()
                Assert.Equal("Cities", Grid().Split(";"c)(0))
                Frm.btnDeleteAll.PerformClick()
                Assert.Equal("", Grid())
                Assert.False(Frm.btnEditET.Enabled)
            End Sub)
        Assert.Equal("Delete Element Table?,Delete All Element Tables?", String.Join(",", Shown.Where(Function(s) s.StartsWith("Delete"))))
    End Sub

    <Fact>
    Public Sub SaveSaveAsOpen_TablesRebuiltWithTheirSettings_LastEtrOnClose()
        Run(Sub()
                SqlForm("Customers", "Cust")
                StartEtr(1, MakeDb("Sales.mdb"))
                ' The Add dialog's Use Current now takes this workbook.
                OpenSource(3, MakeXlsx())
                SqlForm(Nothing, "Products")
                Frm.btnAddET.PerformClick()
                Dim et As ET.clsETEleTab = ETabs.Item(1)
                ' Settings reads entries 1 and 2 only, so the leading 0 of each array here is
                ' never compared.
                et.SetSort(2, {0, 3, 4})
                et.SetDisplay(2, {0, 2, 4})
                et.NEESel = 2 : et.IEESel = {0, 2, 1} : et.NAgg = 1 : et.IAgg = {0, 1} : et.NAggGrp = 1 : et.IAggGrp = {0, 3}
                et.bTotalsOnly = True : et.NEEDecPlc = 2
                With et.MDABuilder
                    .NDimFld = 1 : .IDimFld(1) = 3 : .NMeasSel = 1 : .MeasSel = {0, 1} : .IDimensionalAttributesOption = 2
                    .bUseETSortAtrs = True : .bAddMeasureDim = False : .MDAOutDBI.IDatabaseType = 1 : .MDAOutDBI.strDbFile = Path.Combine(strDir, "Out.mdb")
                End With
                Dim strSettings As String = Settings(et)
                ' A new, empty folder that holds only a.etd.
                Dim strA As String = Path.Combine(Directory.CreateDirectory(Path.Combine(strDir, "etd")).FullName, "a.etd")   ' into an empty folder
                Dim strB As String = Path.Combine(strDir, "b.etd")
                FileNames.Enqueue(strA) : Frm.btnSave.PerformClick()         ' the Save button always asks for the file
                ' The file is deleted, so the Save below must write it anew.
                File.Delete(strA)
                ' No name is queued. The Save item writes to the file already in use without
                ' asking.
                Frm.SaveToolStripMenuItem.PerformClick()                         ' Save: the same file again
                FileNames.Enqueue(strB) : Frm.SaveAsToolStripMenuItem.PerformClick()
                ' Both files are written from the same tables, so their texts match.
                Assert.Equal(File.ReadAllText(strA), File.ReadAllText(strB))
                Frm.btnDeleteAll.PerformClick()
                FileNames.Enqueue(strB) : Frm.OpenToolStripMenuItem.PerformClick()
                Dim strGrid As String = Grid()
                Assert.Equal("Cust;Access;" & strDir & "/;Sales.mdb|Products;Excel;" & strDir & "/;Products.xlsx", strGrid)
                ' Every setting made above survives the write and read.
                Assert.Equal(strSettings, Settings(ETabs.Item("Cust")))
                Assert.Equal("Aniseed Syrup|Chai|Chang", Menus.Last())
                ETabs.Item("Products").NEEDecPlc = 3
                ' Both tables already exist, so the open skips the file's tables. The 3 set just
                ' before proves Products was not read over.
                FileNames.Enqueue(strB) : Frm.OpenToolStripMenuItem.PerformClick()   ' again, the current tables kept: the file's are skipped
                Assert.Equal(strGrid, Grid())
                Assert.Equal(3, ETabs.Item("Products").NEEDecPlc)
                Frm.btnDeleteAll.PerformClick()
                FileNames.Enqueue(strB) : Frm.tsbOpen.PerformClick()            ' the toolbar's Open
                Assert.Equal(strGrid, Grid())
                Frm.Close()
                ' Close writes "Last ETR.etd" into the save folder. It matches b.etd because the
                ' tables have not changed since it was opened.
                Assert.Equal(File.ReadAllText(strB), File.ReadAllText(Path.Combine(strDir, "Last ETR.etd")))
            End Sub)
        ' Four writes report the box: Save, Save, Save As, and Close.
        Assert.Equal(4, Shown.Where(Function(s) s.StartsWith("Element Tables Written")).Count())
    End Sub

    <Fact>
    Public Sub AboutHelpWebPagesAndExit()
        Dim strAbout As String = ""
        Run(Sub()
                Acts("frmDBSelector") = Sub(f) f.Close()
                Acts("frmAbout") = Sub(f)
                                       ' The caption is kept outside the job, because the form is
                                       ' gone by the time Run returns.
                                       strAbout = f.Text
                                       f.Close()
                                   End Sub
                StartEtr()
                Frm.AboutToolStripMenuItem.PerformClick()
                ' Neither help item opens a dialog, as the Shown assertion below confirms.
                Frm.ContentsToolStripMenuItem.PerformClick()
                Frm.IndexToolStripMenuItem.PerformClick()
                Assert.Equal(Application.StartupPath & "\ETRHelp.chm", Frm.HP.HelpNamespace)
                For Each Item As ToolStripItem In {Frm.ETRWebPageToolStripMenuItem, Frm.tsmiContactSS}
                    Try
                        Item.PerformClick()
                    Catch ex As ComponentModel.Win32Exception
                        ' Mono 6.8 hands no URL to xdg-open: the call itself is the job here.
                        Assert.Contains("Process.Start", ex.StackTrace)
                    End Try
                Next
                ' "Exit the Program?" is answered Yes, which hides Mainfrm.
                Frm.btnExit.PerformClick()
                Assert.False(Frm.Visible)
            End Sub)
        Assert.Equal("About ETR", strAbout)
        Assert.Equal("frmSplash,frmDBSelector,frmAbout,Exit the Program?", String.Join(",", Shown))
    End Sub

    ' ----- The rules the jobs rest on

    <Fact>
    Public Sub EtdFile_OldVersionRefused_SqlLinesJoined_UnknownKeywordSkipped_NothingReadAfterEnd_CancelledSaveAsWritesNothing()
        Run(Sub()
                ' A creator used alone, without Mainfrm; its .etd file lies in strDir.
                Dim ec As New clsEletabCreator With {.EtDeffile = Path.Combine(strDir, "t.etd")}
                ec.Init(New ET_Creator.clsPref With {.DefEtdDir = strDir})
                Dim Tabs As New ET.clsETEleTabs
                File.WriteAllLines(ec.EtDeffile, {"/Version=3", "/End="})
                ' A Version 3 file is refused with "Savefile is Outdated or unreadable.".
                Assert.False(ec.ReadEtdSavefile(Tabs))
                File.WriteAllLines(ec.EtDeffile, {"/Version=4", "/DBSource=", "1", MakeDb("Sales.mdb"), "", "", "", "0", "/Sql=", "Select * From Customers", "Where ID > 1",
                    "/Name=Two", "/Index=ID", "/TitFlds=1", "Name", "/SqlNAtr=2", "Name", "City", "/Colour=blue", "/DateTrunc=False", "/Create=",
                    "/SrtAtr=", "2", "9999", "/DspAtr=", "9999", "/HierOn=0", "/AfterReadHier=", "/End=", "/Name=Late", "/Create="})
                ' The two Sql lines are joined with a line break. /Colour is unknown and skipped.
                ' "/Name=Late" comes after /End=, so only one table is read.
                Assert.True(ec.ReadEtdSavefile(Tabs))
                Dim et As ET.clsETEleTab = Tabs.Item(1)
                ' NElmt is 2 because Where ID > 1 leaves customers 2 and 3 of the three.
                Assert.Equal("1 Two|Select * From Customers" & vbCrLf & "Where ID > 1|2 False 2:2,3 1:3", Tabs.Count & " " & et.Desc & "|" & et.RSSql & "|" &
                    et.NElmt & " " & et.bDateTrunc & " " & et.NAtrSrt & ":" & et.IAtrSrt(1) & "," & et.IAtrSrt(2) & " " & et.NAtrDsp & ":" & et.IAtrDsp(1))
                Acts("DialogForm") = Sub(f) Ctls(f).OfType(Of Button).First(Function(b) b.Text = "Cancel").PerformClick()
                ' The save dialog is cancelled. EtDeffile is then left as "".
                ec.WriteEtdSavefile(True)
                Assert.Equal("", ec.EtDeffile)
            End Sub)
        Assert.Equal("Savefile is Outdated or unreadable.,Savefile Input Report:,DialogForm", String.Join(",", Shown))
    End Sub

    <Fact>
    Public Sub PreferencesFile_KeywordsInAnyOrder_UnknownSkipped_PodByPresence_NothingReadAfterEnd()
        ' Not run through Run, so no ETR start and no dialogs; strDir is deleted directly below.
        Dim PrefIn As New ETR.clsPref With {.PreferencesFile = Path.Combine(strDir, "ETRPreferences.txt")}
        PrefIn.InitKeyWords()
        ' /POD has the value "no". The later /DB_Directory comes after /End=.
        File.WriteAllLines(PrefIn.PreferencesFile, {"/DefSqlServerServer=127.0.0.1", "/POD=no", "/Colour=blue", "/DB_Directory=/data/db", "/End=", "/DB_Directory=/late"})
        PrefIn.Read()
        Directory.Delete(strDir, True)
        ' bPOD is True despite "no", since the keyword's presence alone sets it. The read also
        ' puts the server value in DBI.strServer.
        Assert.Equal("/data/db 127.0.0.1 True 127.0.0.1", PrefIn.DefDBDir & " " & PrefIn.DefSqlServerServer & " " & PrefIn.bPOD & " " & DBI.strServer)
    End Sub

    <Fact>
    Public Sub OpeningASource_MissingFile_NotAnExcelFile_UnknownDatabase_UnknownOracleName_FailWithTheirMessages()
        Run(Sub()
                Environment.SetEnvironmentVariable("ETR_ORACLE_DIR", strDir)
                File.WriteAllText(Path.Combine(strDir, "Sales.csv"), "ID,Name")
                Dim ds As New MDGenSubs.clsDataSource
                For Each strSource As String In {"1|" & Path.Combine(strDir, "None.mdb"), "3|" & Path.Combine(strDir, "Sales.csv"), "2|" & strServer, "4|NOSUCH"}
                    ds.dsInfo.Clear()
                    ds.dsInfo.IDatabaseType = CInt(strSource.Split("|"c)(0))
                    ds.dsInfo.gDSN = strSource.Split("|"c)(1)
                    ' The catalogue and login are set for every source, though they matter only to
                    ' the server type.
                    ds.dsInfo.gCat = "NoSuchDb" : ds.dsInfo.gSqlServerAuthType = "Sql Server" : ds.dsInfo.gUsn = "etr" : ds.dsInfo.gPwd = "pw"
                    Assert.False(ds.OpenDataSource())
                    ' After each failure the data source reports itself closed.
                    Assert.Equal("Current Data Source: Closed", ds.strCurDataSource)
                Next
            End Sub)
        ' The expected list ends with a fifth, empty caption.
        Assert.Equal("Data Source File not found.,Unexpected File Extension.,Database open error.,Database open error.,", String.Join(",", Shown))
    End Sub

    <Fact>
    Public Sub LimitedVersion_RefusesATableOfMoreThan3000Rows()
        Run(Sub()
                Dim ec As New clsEletabCreator With {.bLimitedVersion = True, .DataTbl = New DataTable}
                ec.DataTbl.Columns.Add("ID")
                ' 3001 rows, one more than the limit in the test's name.
                For I As Integer = 1 To 3001 : ec.DataTbl.Rows.Add(I) : Next
                ' Refused with exactly one message box, "Limited Version Table Size Exceeded".
                Assert.False(ec.CreateEletab(0, False, Nothing))
            End Sub)
        Assert.Equal("Limited Version Table Size Exceeded", Shown.Single())
    End Sub

End Class
