Imports System.Data.OleDb
Imports MDA

''' <summary>
''' The MDA viewer's library as examples/MDAExample joins it (open, selection menu,
''' calculations, Excel exports, print preview, copies) and GSubs.GetSelm, on an MDA database made
''' with MDA's clsDatabase.Create; then the rules these rest on (calculation types, aggregation keys,
''' strides of Numbers_ID). ShowCreateTableForms is tested in MdaOutTests.
''' </summary>
Public Class MDALibTests

    ''' <summary>
    ''' The server string is host, comma, port, the form SQL Server connection strings take; the
    ''' port comes from ETR_SQLSERVER_PORT when it is set, else 1433.
    ''' </summary>
    Private Shared ReadOnly strServer As String = "127.0.0.1," & If(Environment.GetEnvironmentVariable("ETR_SQLSERVER_PORT"), "1433")
    ''' <summary>
    ''' Each test instance makes its own folder under the temp path, and Run deletes it with
    ''' everything in it, so no file from MakeMDA outlasts the test.
    ''' </summary>
    Private ReadOnly strDir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "MDALib_" & Guid.NewGuid.ToString("N"))).FullName
    ''' <summary>
    ''' Run points this at the driver's own list, so a test can still read which modal forms
    ''' appeared after the driver is disposed.
    ''' </summary>
    Private Shown As New List(Of String)

    ''' <summary>
    ''' Region (attribute Manager): East Ann, North Bob, South Ann; Product: Apples, Pears; Measures:
    ''' Sales, Units. Cell (r, p, m) holds r*100 + p*10 + m at Numbers_ID 1 + (r-1)*4 + (p-1)*2 + (m-1),
    ''' except (3, 2, 2) when bGap.
    ''' </summary>
    Private Function MakeMDA(Optional ByVal bGap As Boolean = False) As clsDBAccessInfo
        Dim DBI As New clsDBAccessInfo With {.strDbFile = Path.Combine(strDir, "Sales.mdb")}
        Dim DB As New clsDatabase(DBI)
        ' Attribute column names by dimension: only Region gets one, Manager, and every other slot
        ' stays Nothing.
        Dim Cols(3, 4) As String
        Cols(1, 3) = "Manager"
        ' The arrays passed here are 1-based with slot 0 left empty, matching dimension numbers 1
        ' to 3.
        Assert.True(DB.Create(3, {"", "Region", "Product", "Measures"}, {0, 4, 3, 3}, Cols))
        DB.CloseStatusForm()
        Dim Eles() As String = {"", "East,North,South", "Apples,Pears", "Sales,Units"}
        Dim Managers() As String = {"Ann", "Bob", "Ann"}
        For D As Integer = 1 To 3
            For J As Integer = 1 To Eles(D).Split(","c).Length
                ' Element J of dimension D takes position J. The third argument is 1 only for
                ' Region, the one dimension with an attribute. Managers(J - 1) stays in range for
                ' every dimension because none has more than three elements.
                DB.DimTables(D).Insert(J, Eles(D).Split(","c)(J - 1), If(D = 1, 1, 0), {"", Managers(J - 1)}, "Base_Element")
            Next
        Next
        ' A position maps to Numbers_ID with strides 4, 2 and 1, since each Region spans 2 x 2
        ' cells and each Product 2. For example, (2, 1, 2) gives 1 + 4 + 0 + 1 = 6 and holds 212.
        For R As Integer = 1 To 3 : For P As Integer = 1 To 2 : For M As Integer = 1 To 2
                    ' With bGap only (3, 2, 2) is skipped, so Numbers_ID 1 + 8 + 2 + 1 = 12 has no
                    ' row.
                    If Not (bGap And R = 3 And P = 2 And M = 2) Then DB.NumTable.Insert(1 + (R - 1) * 4 + (P - 1) * 2 + (M - 1), 3, {0, R, P, M}, R * 100 + P * 10 + M)
                Next : Next : Next
        ' Closed here, so OpenMDA opens a file no other object holds.
        DB.Close()
        Return DBI
    End Function

    ''' <summary>Opens an MDA database as the example does (DB.DBI set, then DbOpen).</summary>
    Private Shared Function OpenMDA(ByVal DBI As clsDBAccessInfo) As clsMDA
        Dim MDAx As New clsMDA, IRtn As Integer
        ' The access info is copied into the viewer's own DB before DbOpen reads it.
        DBI.Copy(MDAx.DB.DBI)
        MDAx.DbOpen(DBI.IDatabaseType, IRtn)
        ' DbOpen reports through IRtn, and 0 is the only result the tests accept.
        Assert.Equal(0, IRtn)
        Return MDAx
    End Function

    Private Shared Function Value(ByVal MDAx As clsMDA, ByVal R As Integer, ByVal P As Integer, ByVal M As Integer) As Double
        ' Value is the function's implicit return variable, filled by reference. Slot 0 of the
        ' position is unused, as in the other 1-based arrays.
        MDAx.DbReadByPos({0, R, P, M}, Value)
    End Function

    ''' <summary>
    ''' Runs Start in strDir with each modal form handed to Handler (default: closed) and recorded in
    ''' Shown; the folder is removed afterwards.
    ''' </summary>
    Private Sub Run(ByVal Start As Action, Optional ByVal Handler As Action(Of Form) = Nothing)
        Try
            ' The driver answers every modal form while Start runs; with no Handler it closes each
            ' one.
            Using Drv As New ModalDriver(Handler)
                Shown = Drv.Shown
                Start()
            End Using
        Finally
            ' This is in Finally, so the folder goes even when an assertion inside Start fails.
            Directory.Delete(strDir, True)
        End Try
    End Sub

    ''' <summary>The Excel stand-in's last sheet window: its title, then one line per row (cells joined by ";"); closed.</summary>
    Private Shared Function Sheet() As String
        ' GetType Is matches only a plain Form, never a subclass, so the viewer's own windows are
        ' passed over and the newest plain window is taken.
        Dim frm As Form = Application.OpenForms.Cast(Of Form).Last(Function(f) f.GetType() Is GetType(Form))
        Dim strRows As String = frm.Text
        ' The grid is taken to be the window's first control.
        For Each Row As DataGridViewRow In CType(frm.Controls(0), DataGridView).Rows
            ' Each row adds "|" and then its cells joined by ";", so the result reads
            ' title|row|row.
            strRows &= "|" & String.Join(";", Row.Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value)))
        Next
        ' Closing the window keeps a later Sheet call from reading it again.
        frm.Close()
        Return strRows
    End Function

    ' ----- Jobs

    <Fact>
    Public Sub Open_ReadsDimensionsAndCells_WriteIsKept()
        Run(Sub()
                Dim MDAx As clsMDA = OpenMDA(MakeMDA())
                ' DimTit is 1-based: Skip(1) drops slot 0, and Take(NDim) stops at the last
                ' dimension.
                Assert.Equal("Region|Product|Measures", String.Join("|", MDAx.DimTit.Skip(1).Take(MDAx.NDim)))
                Assert.Equal("3|2|2", String.Join("|", {1, 2, 3}.Select(Function(D) MDAx.NElmtNonCalc(D))))
                Assert.Equal("North", MDAx.DB.DimTables(1).Read(2))
                ' 212 is 2*100 + 1*10 + 2, the value MakeMDA put at (2, 1, 2).
                Assert.Equal(212.0, Value(MDAx, 2, 1, 2))
                MDAx.DbWriteByPos({0, 2, 1, 2}, 7.25)
                MDAx.DB.DimTables(1).InsertAttribute(2, "Manager", "Cy")
                MDAx.DbClose()
                ' Reopening from a new access info that holds only the file path proves the write
                ' and the attribute reached the file.
                MDAx = OpenMDA(New clsDBAccessInfo With {.strDbFile = Path.Combine(strDir, "Sales.mdb")})
                Assert.Equal(7.25, Value(MDAx, 2, 1, 2))
                ' The neighbouring cell, Numbers_ID 5, still holds 211, so the write touched only
                ' ID 6.
                Assert.Equal(211.0, Value(MDAx, 2, 1, 1))
                ' The attribute is replaced in place, and Region still has three elements.
                Assert.Equal("Cy|3", MDAx.DB.DimTables(1).ReadAttribute(2, "Manager") & "|" & MDAx.DB.DimTables(1).GetAllElements().Rows.Count)
                MDAx.DbClose()
                ' A dimension title with a space: its table's ID column takes the whole name.
                Dim DB As New clsDatabase(New clsDBAccessInfo With {.strDbFile = Path.Combine(strDir, "Space.mdb")})
                Assert.True(DB.Create(1, {"", "Sales Region"}, {0, 3}, New String(1, 3) {}))
                DB.CloseStatusForm()
                DB.DimTables(1).Insert(1, "East", 0, Nothing, "Base_Element")
                Assert.Equal("East", DB.DimTables(1).Read(1))
                DB.Close()
            End Sub)
        ' Nothing in this test may open a modal form.
        Assert.Empty(Shown)
    End Sub

    <Fact>
    Public Sub Present_OKKeepsTheSelection_CancelRestoresIt()
        ' The loop and the handler share bOK, so the handler sees whether the current Present call
        ' is the one to confirm.
        Dim MDAx As clsMDA = Nothing, strTab As String = "", bOK As Boolean
        Run(Sub()
                MDAx = OpenMDA(MakeMDA())
                ' For Each reuses the outer bOK as its loop variable: the first menu is cancelled
                ' and the second confirmed.
                For Each bOK In {False, True}
                    MDAx.Present(1, 2)
                Next
                MDAx.DbClose()
            End Sub,
            Sub(f)
                Dim Menu As frmSelMenuS = CType(f, frmSelMenuS)
                ' This records the menu's state on opening. "Product0" both times means the
                ' cancelled Select All left nothing selected.
                strTab &= Menu.Selat.Desc & Menu.Selat.Nse & " "
                Menu.SelAllButton()
                ModalDriver.Click(f, If(bOK, "btnOK", "btnCancel"))
            End Sub)
        Assert.Equal("Product0 Product0 ", strTab)
        ' After the confirmed Select All, only Product has its 2 elements selected; Region and
        ' Measures stay at 0.
        Assert.Equal("0|2|0", String.Join("|", {1, 2, 3}.Select(Function(D) MDAx.Nse(D))))
        ' ICancel reads 0 after the last menu closed with OK.
        Assert.Equal(0, MDAx.EleTabs(2).ICancel)
    End Sub

    <Fact>
    Public Sub AggregationMadeInFrmCalcDef_IsStoredAndReadBack()
        Dim MDAx As clsMDA = Nothing
        Run(Sub()
                Dim DBI As clsDBAccessInfo = MakeMDA()
                MDAx = OpenMDA(DBI)
                MDAx.EleTabs.bFlagChangeHistoryMessage = False     'its once-a-session warning already seen
                ' EditCalcs on Region opens frmCalc, whose Add button opens frmCalcDef; the
                ' handler below answers both.
                MDAx.EditCalcs(1)
                MDAx.DbClose()
                ' Reopening from the same access info shows the calculation was stored in the
                ' file.
                MDAx = OpenMDA(DBI)
                Dim Calc As clsCalculation = MDAx.EleTabs(1).Calcs(1)
                ' The calculated element follows the 3 base regions, so Region now counts 4
                ' elements.
                Assert.Equal("East+South|Aggregation|4", Calc.Title & "|" & Calc.IType.ToString & "|" & MDAx.EleTabs(1).NElmt)
                ' Position 4 sums East and South for Apples and Sales: 111 + 311 = 422.
                Assert.Equal(111.0 + 311.0, Value(MDAx, 4, 1, 1))
                Assert.Equal("1|3", String.Join("|", Calc.List.ToArray))
                MDAx.DbClose()
            End Sub,
            Sub(f)
                If TypeOf f Is frmCalc Then
                    ModalDriver.Click(f, "btnAdd")
                    ModalDriver.Click(f, "btnOk")
                ElseIf TypeOf f Is frmCalcDef Then
                    Dim Def As frmCalcDef = CType(f, frmCalcDef)
                    ' Elements 1 and 3 go straight into the form's calculation, in that order,
                    ' before OK.
                    Def.Calc.List.AddRange({1, 3})
                    Def.txtTitle.Text = "East+South"
                    Def.btnOk.PerformClick()
                End If
            End Sub)
        ' Only these two forms appear, in this order.
        Assert.Equal("frmCalc,frmCalcDef", String.Join(",", Shown))
    End Sub

    <Fact>
    Public Sub ExcelExports_DimensionAndGrid_FillTheSheets()
        Dim strSheets As String = ""
        Run(Sub()
                Dim MDAx As clsMDA = OpenMDA(MakeMDA())
                ' This exports Region's table. The handler confirms its dialog, and Sheet reads
                ' the window that follows.
                MDAx.EleTabs(1).ExportExcel()
                strSheets = Sheet()
                MDAx.DbClose()
                ' With AllowUserToAddRows off, the grid has no empty new row at its end to export.
                Dim Grid As New DataGridView With {.AllowUserToAddRows = False}
                Grid.Columns.Add("Region", "Region") : Grid.Columns.Add("Value", "Value")
                Grid.Rows.Add("East", 111.0) : Grid.Rows.Add("North", 211.0)
                ' OutputExcel2 shows no dialog of its own, as the Shown assertion below requires.
                Call New ExcelExport2().OutputExcel2("Grid", Grid, 2, 2)
                strSheets &= " / " & Sheet()
            End Sub,
            Sub(f) If TypeOf f Is ExcelExport Then CType(f, ExcelExport).btnOK.PerformClick() Else f.Close())
        Assert.Equal("ExcelExport", String.Join(",", Shown))
        ' The dimension sheet lists every column of Region's table, including its ID and element
        ' type columns.
        Assert.Equal("Region|Region_ID;Region;Manager;MDA_Element_Type|1;East;Ann;Base_Element|2;North;Bob;Base_Element|3;South;Ann;Base_Element" &
                     " / Grid|;Value|East;111|North;211", strSheets)
    End Sub

    <Fact>
    Public Sub PrintGrid_ShowsThePreviewOfNumbersAndText()
        Run(Sub()
                Dim DT As New DataTable
                DT.Columns.Add("Region") : DT.Columns.Add("Value", GetType(Double))
                ' One number and one missing value are given, so both kinds of cell get drawn.
                DT.Rows.Add("East", 111.5) : DT.Rows.Add("North", DBNull.Value)
                Call New clsPrintGrid().Print("Grid", DT)
            End Sub,
            Sub(f)
                For I As Integer = 1 To 20      'lets the preview draw its pages (or, with no printer installed, say so)
                    Application.DoEvents() : Threading.Thread.Sleep(50)
                Next
                f.Close()
            End Sub)
        ' The preview needs an installed printer (CUPS); with one, no error box may follow it.
        Assert.Equal(If(Drawing.Printing.PrinterSettings.InstalledPrinters.Count > 0, "PrintPreviewDialog", "PrintPreviewDialog,MessageBoxForm"), String.Join(",", Shown))

        ' The pages themselves, drawn on a bitmap: a column wider than the page gets a page of its own.
        Dim DTWide As New DataTable
        DTWide.Columns.Add("Region") : DTWide.Columns.Add("Note")
        DTWide.Rows.Add("East", New String("x"c, 60))
        Dim PG As New clsPrintGrid, NPages As Integer, Args As Drawing.Printing.PrintPageEventArgs
        Const Flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        ' The private fields are set through reflection, so the page handler can be called without
        ' opening a preview.
        GetType(clsPrintGrid).GetField("DT", Flags).SetValue(PG, DTWide)
        GetType(clsPrintGrid).GetField("Heading", Flags).SetValue(PG, "Grid")
        Using Bmp As New Drawing.Bitmap(400, 300), G As Drawing.Graphics = Drawing.Graphics.FromImage(Bmp)
            Do
                ' Each pass needs a fresh argument object because the handler sets HasMorePages on
                ' the one it gets. The 200 x 250 margin box is what bounds a page.
                Args = New Drawing.Printing.PrintPageEventArgs(G, New Drawing.Rectangle(10, 10, 200, 250), New Drawing.Rectangle(0, 0, 400, 300), New Drawing.Printing.PageSettings())
                GetType(clsPrintGrid).GetMethod("PrintGrid", Flags).Invoke(PG, {Nothing, Args})
                ' NPages < 10 ends the loop even if HasMorePages never turns False.
                NPages += 1
            Loop While Args.HasMorePages And NPages < 10
        End Using
        ' The first call returns with HasMorePages set, and the second ends the document.
        Assert.Equal(2, NPages)
    End Sub

    <Fact>
    Public Sub CopyPlusAnElement_ToAccess_AndBuilderCopy_ToSqlServer()
        ' Type 2 is the SQL Server kind; Dump in MdaOutTests sets it the same way for names that
        ' are not .mdb files.
        Dim SSDBI As New clsDBAccessInfo With {.IDatabaseType = 2, .IAuthType = 2}
        ' A random database name keeps runs from colliding on the shared server.
        SSDBI.SetSS(strServer, "MDALib_" & Guid.NewGuid.ToString("N").Substring(0, 8), "etr", "pw", 2, True)
        Run(Sub()
                Dim MDAx As clsMDA = OpenMDA(MakeMDA())
                MDAx.EleTabs(1).AddSel(3, 1)     'South alone selected in Region
                MDAx.EleTabs(2).AddSel(2, 1)     'Pears alone in Product
                Dim CopyDBI As New clsDBAccessInfo With {.strDbFile = Path.Combine(strDir, "Copy.mdb")}
                ' The Access copy gains "Plums" as a third Product element, as CopyA shows below.
                Assert.False(MDAx.DbCopy2NewMDA(CopyDBI, True, 2, {"", "Plums"}, 1))
                ' Each pair is the count selected and the first selected position of a dimension.
                ' The copy left South and Pears selected and Measures empty.
                Assert.Equal("1:3|1:2|0:0", String.Join("|", {1, 2, 3}.Select(Function(D) MDAx.Nse(D) & ":" & If(MDAx.Nse(D) > 0, MDAx.Ise(1, D), 0))))
                Assert.True(MDAx.EleTabs(1).IseF(3) And Not MDAx.EleTabs(1).IseF(1))
                ' Selecting both measures lets the builder copy them.
                MDAx.SelectAll(3)
                ' The builder copies only the selected elements into the SQL Server database:
                ' South and Pears with both measures.
                Call New clsMDAtoNewMDABuilder().MDABuildSetup(MDAx, SSDBI)
                MDAx.DbClose()
                Dim CopyA As clsMDA = OpenMDA(CopyDBI), CopyS As clsMDA = OpenMDA(SSDBI)
                Assert.Equal("Apples|Pears|Plums", String.Join("|", {1, 2, 3}.Select(Function(I) CopyA.EleTabs(2).IDFullTitle(I))))
                ' The Access copy keeps 322 at (3, 2, 2), and Plums, added empty, reads 0.
                Assert.Equal("322|0", Value(CopyA, 3, 2, 2) & "|" & Value(CopyA, 3, 3, 2))
                ' In the SQL Server copy, South and Pears are renumbered to position 1 of their
                ' dimensions, so 322 sits at (1, 1, 2).
                Assert.Equal("South|Pears|1|1|322", CopyS.Etit(1, 1) & "|" & CopyS.Etit(1, 2) & "|" & CopyS.EleTabs(1).NElmt & "|" & CopyS.EleTabs(2).NElmt & "|" & Value(CopyS, 1, 1, 2))
                CopyA.DbClose()
                CopyS.DbClose()
                ' The SQL Server database is dropped, so the server keeps nothing from the test.
                Assert.True(New clsDatabase(SSDBI).DBSSDelete())
            End Sub)
        ' Two message boxes appear over the whole test, and the default handler closes them.
        Assert.Equal("MessageBoxForm,MessageBoxForm", String.Join(",", Shown))
    End Sub

    <Fact>
    Public Sub GetSelm_ReturnsTheTickedItemsInTickOrder()
        Dim Ele() As String = {"", "Region", "Product", "Measures"}
        ' The arrays are 1-based like Ele, so slots 1 to 3 hold the three items.
        Dim ISef(3), ISe(3), NSel, IRtn, NPreTicked As Integer, NEle As Integer = 3
        Run(Sub() GenSubs.GSubs.GetSelm(Ele, ISef, NEle, "Dimensions", NSel, ISe, IRtn),
            Sub(f)
                Dim clb As CheckedListBox = CType(f.Controls.Find("clbColumns", True)(0), CheckedListBox)
                NPreTicked = clb.CheckedItems.Count     ' no earlier selection: all come ticked
                ModalDriver.Click(f, "btnUnSelectAll")
                ' Measures (list index 2) is ticked before Region (index 0), so tick order differs
                ' from list order.
                clb.SetItemChecked(2, True)
                clb.SetItemChecked(0, True)
                ModalDriver.Click(f, "btnOK")
            End Sub)
        ' ISe gives the picks as 1-based positions in tick order, 3 then 1. ISef flags each item:
        ' 1 for Region and Measures, 0 for Product. IRtn is 0 after OK.
        Assert.Equal("3|0|2|3,1|1,0,1", NPreTicked & "|" & IRtn & "|" & NSel & "|" & ISe(1) & "," & ISe(2) & "|" & ISef(1) & "," & ISef(2) & "," & ISef(3))
    End Sub

    ' ----- Rules

    <Fact>
    Public Sub GetSelm_Cancel_ReturnsIRtn1_ItsWindowTakesInputAgain()
        Dim Ele() As String = {"", "Region", "Product"}
        Dim ISef(2), ISe(2), NSel, IRtn As Integer, NEle As Integer = 2
        ' An owner window is shown and activated first, so the dialog opens over it.
        Dim Owner As New Form
        Run(Sub()
                Owner.Show()
                Owner.Activate()
                GenSubs.GSubs.GetSelm(Ele, ISef, NEle, "Dimensions", NSel, ISe, IRtn)
            End Sub, Sub(f) ModalDriver.Click(f, "btnCancel"))
        ' Cancel gives IRtn 1 and no selection.
        Assert.Equal("1|0", IRtn & "|" & NSel)
        ' The owner is enabled again once the dialog has closed.
        Assert.True(Owner.Enabled)
    End Sub

    <Fact>
    Public Sub CalculationTypes_OnKnownNumbers()
        Run(Sub()
                Dim MDAx As clsMDA = OpenMDA(MakeMDA())
                ' Measures calculations 1-7 sit at positions 3-9; Region's one at position 4.
                Dim Calcs() As String = {"12,3,1,2,1.0", "11,3,1,2,2", "4,1,1,2,", "5,1,1,2,", "8,1,1,1,", "1,,,,", "2,,,,"}
                ' Each string gives IType and then Value1 to Value4; an empty field passes "" for
                ' a value the type does not use.
                For Each C As String() In Calcs.Select(Function(x) x.Split(","c))
                    MDAx.EleTabs(3).Calcs.Add(New clsCalculation With {.IType = CInt(C(0)), .Value1 = C(1), .Value2 = C(2), .Value3 = C(3), .Value4 = C(4)})
                Next
                ' Calcs(3)(6) is the sixth one added, type 1 at position 8; its list takes
                ' measures 1 and 2.
                MDAx.Calcs(3)(6).List.AddRange({1, 2})
                ' The seventh, type 2 at position 9, takes measure 2 from List and measure 1 from
                ' List2.
                MDAx.Calcs(3)(7).List.Add(2) : MDAx.Calcs(3)(7).List2.Add(1)
                ' Region's calculation lands at position 4, after East, North and South.
                MDAx.EleTabs(1).Calcs.Add(New clsCalculation With {.IType = CalcType.SumAllSelected})
                ' All three regions are selected, so the sum takes in each of them.
                MDAx.SelectAll(1)
                Dim Vals As New List(Of String)
                ' Worked numbers at East and Apples: 111 / 112 = 0.991; 111 x 112 = 12432, doubled
                ' to 24864; 111 / 211 = 52.607 %; (111 - 211) / 211 = -47.393 %. South against
                ' North: (311 - 211) / 211 = 47.393 %. North Pears: 221 + 222 = 443 and 222 - 221
                ' = 1. Pears Sales over all regions: 121 + 221 + 321 = 663.
                For Each IEP As Integer() In {({1, 1, 3}), ({1, 1, 4}), ({1, 1, 5}), ({1, 1, 6}), ({3, 1, 7}), ({1, 1, 7}), ({2, 2, 8}), ({2, 2, 9}), ({4, 2, 1})}
                    Dim V As Double
                    ' The dimension is 1 for the Region calculation and 3 for the measure ones;
                    ' the position array has 0 in its unused slot 0.
                    MDAx.GetCalcValue(If(IEP(0) = 4, 1, 3), {0, IEP(0), IEP(1), IEP(2)}, V)
                    ' Rounded and written with the invariant culture, so the decimal point is "."
                    ' whatever the locale.
                    Vals.Add(Math.Round(V, 3).ToString(Globalization.CultureInfo.InvariantCulture))
                Next
                ' Division, Multiply (x2), Share, % difference, % difference from 1 period back (South,
                ' then East with none before), Aggregation, Subtraction, Sum of the selected regions.
                Assert.Equal("0.991|24864|52.607|-47.393|47.393|0|443|1|663", String.Join("|", Vals))
                MDAx.DbClose()
            End Sub)
    End Sub

    <Fact>
    Public Sub AggregationKeys_KeepTheirListsInOrder_ClearOutDropsOnlyTheirs_CopiesShareNoList()
        Run(Sub()
                Dim MDAx As clsMDA = OpenMDA(MakeMDA())
                ' The calculation methods below all work through Region's element table or its
                ' connection.
                Dim et As clsMDAEleTab = MDAx.EleTabs(1), cnn As OleDbConnection = et.cnn
                ' Fresh GUIDs as keys mean no rows are stored under them beforehand.
                Dim Calc As New clsCalculation With {.IType = CalcType.Subtraction, .Value1 = Guid.NewGuid.ToString, .Value2 = Guid.NewGuid.ToString}
                Dim strOther As String = Guid.NewGuid.ToString
                ' Each key stores its own list; strOther, under a third key, is not one of the
                ' calculation's values.
                Calc.PutAggElements(et, Calc.Value1, New ArrayList({3, 1}))
                Calc.PutAggElements(et, Calc.Value2, New ArrayList({2}))
                Calc.PutAtrComboValues(cnn, strOther, New ArrayList({"Manager", "Region"}))
                Dim L1, L2, L3 As New ArrayList
                Calc.GetAggElements(et, Calc.Value1, L1) : Calc.GetAggElements(et, Calc.Value2, L2)
                Calc.GetAtrComboValues(cnn, strOther, L3)
                ' Each list comes back in the order it was stored, 3 before 1.
                Assert.Equal("3,1|2|Manager,Region", String.Join(",", L1.ToArray) & "|" & String.Join(",", L2.ToArray) & "|" & String.Join(",", L3.ToArray))
                ' ClearOut removes the rows stored under the calculation's own keys, Value1 and
                ' Value2.
                Calc.ClearOut(cnn)
                Calc.GetAggElements(et, Calc.Value1, L1) : Calc.GetAtrComboValues(cnn, strOther, L3)
                ' Value1's list is now empty, while strOther keeps its 2 entries.
                Assert.Equal("0|2", L1.Count & "|" & L3.Count)
                Dim Copy As clsCalculation = Nothing
                Calc.List.Add(5)
                ' CopyTo fills Copy, which starts as Nothing.
                Calc.CopyTo(Copy)
                Copy.List.Add(6)
                ' Adding to the copy's list leaves the original at 1 entry, so the two do not
                ' share a List; Value2 is carried over.
                Assert.Equal("1|2|" & Calc.Value2, Calc.List.Count & "|" & Copy.List.Count & "|" & Copy.Value2)
                MDAx.DbClose()
            End Sub)
    End Sub

    <Fact>
    Public Sub NumbersId_FollowsTheStrides_CalculatedPositionsAreNotWritten()
        Run(Sub()
                Dim DBI As clsDBAccessInfo = MakeMDA(bGap:=True)
                Dim MDAx As clsMDA = OpenMDA(DBI)
                ' For 3 x 2 x 2 elements, each Region spans 4 records, each Product 2 and each
                ' Measure 1.
                Assert.Equal("4|2|1", String.Join("|", {1, 2, 3}.Select(Function(D) MDAx.NumRecsPerEle(D))))
                ' Writing at the gap creates the row MakeMDA left out, Numbers_ID 12.
                MDAx.DbWriteByPos({0, 3, 2, 2}, 9.5)
                ' Measures has only 2 base elements, so nothing is written at position 3, whose ID
                ' would be 13.
                MDAx.DbWriteByPos({0, 3, 2, 3}, 1.0)
                Dim DT As DataTable = MDAx.DB.GetTab("Select * from Numbers Where Numbers_ID >= 11 Order by Numbers_ID", "N")
                ' From ID 11 on, only IDs 11 and 12 exist: 321 from MakeMDA and the 9.5 just
                ' written, each with its three dimension positions.
                Assert.Equal("11:3,2,1=321|12:3,2,2=9.5", String.Join("|", DT.Rows.Cast(Of DataRow).Select(Function(r) r(0) & ":" & r(1) & "," & r(2) & "," & r(3) & "=" & CDbl(r(4)).ToString(Globalization.CultureInfo.InvariantCulture))))
                MDAx.DbClose()
            End Sub)
    End Sub

End Class
