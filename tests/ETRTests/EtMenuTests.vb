''' <summary>
''' ET's selection menu, searches, Organize and Excel Out, on element tables that
''' clsETEleTab.TabSetup builds from an Access table read through the OleDb stand-in, as ETR's
''' Show and Show All present them; then the rules these rest on.
''' </summary>
Public Class EtMenuTests

    ''' <summary>
    ''' Holds the first exception thrown inside a dialog handler. Present throws it once the modal
    ''' menu has returned, because the handler itself only closes the dialog.
    ''' </summary>
    Private Failure As Exception

    ''' <summary>Sites by name: the available list's order after TabSetup.</summary>
    Private Const SitesByName As String = "Alpha Site|Beta Site|Delta Works|Epsilon Yard|Eta Site|Gamma Works|Iota Mill|Kappa_Site|Theta Mill|Zeta Yard|"

    ''' <summary>
    ''' An element table as ETR makes it: a new .mdb (ADOX), a table filled with parameters, read
    ''' back with OleDb, then TabSetup with the title field and the attribute fields given.
    ''' </summary>
    Private Shared Function LoadET(ByVal strDesc As String, ByVal strCreate As String, ByVal Rows As Object()(), ByVal strTit As String, ByVal strAts As String()) As ET.clsETEleTab
        ' A GUID in the name gives each load its own file, so tests running side by side never
        ' share a database; the Finally below deletes it.
        Dim strFile As String = Path.Combine(Path.GetTempPath(), "EtMenu_" & Guid.NewGuid.ToString("N") & ".mdb")
        Dim strCnn As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFile
        Dim dt As New DataTable
        Try
            Dim Cat As New ADOX.Catalog
            ' Cat.Create makes the empty database file, and clearing ActiveConnection lets go of
            ' the catalog's connection before OleDb opens the same file.
            Cat.Create(strCnn)
            Cat.ActiveConnection = Nothing
            Using cnn As New OleDb.OleDbConnection(strCnn)
                cnn.Open()
                Call New OleDb.OleDbCommand(strCreate, cnn).ExecuteNonQuery()
                ' The table name is taken as the third space-separated word of the CREATE
                ' statement, so "CREATE TABLE Sites (ID ..." gives "Sites"; the statement must
                ' keep that shape.
                Dim strTable As String = strCreate.Split(" "c)(2)
                For Each Row As Object() In Rows
                    ' One "?" is written per value in the row. OleDb binds parameters by position,
                    ' so every parameter can share the name "p".
                    Dim cmd As New OleDb.OleDbCommand("INSERT INTO " & strTable & " VALUES (" & String.Join(", ", Row.Select(Function(v) "?")) & ")", cnn)
                    For Each v As Object In Row
                        ' A Nothing in the row becomes DBNull, which is how Theta Mill's Amount is
                        ' stored as NULL.
                        cmd.Parameters.AddWithValue("p", If(v, DBNull.Value))
                    Next
                    cmd.ExecuteNonQuery()
                Next
                ' Everything is read into dt while the connection is still open, so the rest of
                ' the method works from memory after the file is gone.
                Call New OleDb.OleDbDataAdapter("SELECT * FROM " & strTable, cnn).Fill(dt)
            End Using
        Finally
            ' The file is deleted even when a step above fails; the table has already been copied
            ' into dt by then.
            File.Delete(strFile)
        End Try
        Dim et As New ET.clsETEleTab With {.ExcelOn = True, .IHelpOn = 1}
        Dim NAt As Integer = strAts.Length
        ' Both arrays run from 0 to NAt and index 0 is left unused, which matches the 1-based
        ' attribute numbering used by the table.
        Dim IDspOnly(NAt) As Integer, IPos(NAt) As Integer
        For I As Integer = 1 To NAt
            ' IPos holds each attribute's 1-based column position. For Sites the table's columns
            ' are ID, Name, Region, Scope, Amount, so Region gets 3, Scope 4 and Amount 5.
            IPos(I) = dt.Columns(strAts(I - 1)).Ordinal + 1
        Next
        ' A leading "" is put before the title field and before the attribute names, so attribute
        ' 1 lands at index 1 of each array passed.
        et.TabSetup(Nothing, dt, "", strDesc, "ID", 1, {"", strTit}, NAt, {""}.Concat(strAts).ToArray(), IDspOnly, IPos)
        Return et
    End Function

    ''' <summary>Ten sites in four regions and three scopes; Theta Mill has no amount.</summary>
    Private Shared Function Sites() As ET.clsETEleTab
        ' The row values follow the column order of the CREATE statement. The Nothing for Theta
        ' Mill is what later shows as "null" and is left out of totals.
        Return LoadET("Site", "CREATE TABLE Sites (ID Integer, Name Text(50), Region Text(20), Scope Text(5), Amount Double)", {
            New Object() {1, "Alpha Site", "North", "A", 10.5}, New Object() {2, "Beta Site", "North", "B", 20.0},
            New Object() {3, "Gamma Works", "South", "A", 5.25}, New Object() {4, "Delta Works", "South", "B", 7.0},
            New Object() {5, "Epsilon Yard", "East", "A", 100.0}, New Object() {6, "Zeta Yard", "East", "C", 1.0},
            New Object() {7, "Eta Site", "North", "A", 3.0}, New Object() {8, "Theta Mill", "South", "C", Nothing},
            New Object() {9, "Iota Mill", "West", "B", 8.0}, New Object() {10, "Kappa_Site", "West", "A", 9.0}},
            "Name", {"Region", "Scope", "Amount"})
    End Function

    ''' <summary>
    ''' Shows the menu modally as ETR's Show does (or Show All, with tabs) and hands every modal
    ''' dialog to Handler. A failure in a dialog closes it, so nothing waits, and fails the test.
    ''' Returns the dialogs shown, in order.
    ''' </summary>
    Private Function Present(ByVal et As Object, ByVal Handler As Action(Of Form)) As String
        ' Each modal form goes to this callback. Catching here means a failed assertion closes its
        ' own dialog rather than leaving the modal loop waiting forever.
        Using driver As New ModalDriver(
            Sub(f)
                Try
                    Handler(f)
                Catch ex As Exception
                    ' Only the first failure is kept, since a dialog closed this way can set off
                    ' further failures in the dialogs that opened it.
                    If Failure Is Nothing Then Failure = ex
                    f.Close()
                End Try
            End Sub)
            ' This call blocks until the menu closes. A clsETEleTabs is shown with its tabs (Show
            ' All), while a single table is shown on its own.
            If TypeOf et Is ET.clsETEleTabs Then CType(et, ET.clsETEleTabs).Present(1, 1) Else CType(et, ET.clsETEleTab).Present(1)
            ' The dialog's exception is passed along as the inner exception, so its stack trace is
            ' kept.
            If Failure IsNot Nothing Then Throw New Exception("In a dialog: " & Failure.Message, Failure)
            ' Shown lists the dialogs in the order they opened, and the tests compare it with
            ' strings such as "SelMenuS,TitSrch,frmAttrbutF".
            Return String.Join(",", driver.Shown)
        End Using
    End Function

    Private Shared Function Sel(ByVal et As ET.clsETEleTab) As String
        ' Lists the display texts in selection order, each followed by "|". Ise maps a 1-based
        ' selection position to an element index.
        Return String.Concat(Enumerable.Range(1, et.Nse).Select(Function(I) et.Display(et.Ise(I)) & "|"))
    End Function

    Private Shared Function Avl(ByVal et As ET.clsETEleTab) As String
        ' Does the same as Sel for the available list, in its current sort order.
        Return String.Concat(Enumerable.Range(1, et.NAvl).Select(Function(I) et.Display(et.IAvl(I)) & "|"))
    End Function

    Private Shared Function Items(ByVal Coll As IEnumerable) As String
        ' Tree nodes are listed by their Text and anything else by ToString, so plain string
        ' sequences can be passed too.
        Return String.Concat(Coll.Cast(Of Object).Select(Function(o) If(TypeOf o Is TreeNode, CType(o, TreeNode).Text, o.ToString()) & "|"))
    End Function

    ''' <summary>The list box entries at the given positions become the only ones selected.</summary>
    Private Shared Sub Pick(ByVal lb As ListBox, ParamArray IItems() As Integer)
        ' The list gets focus first, as a user's click would give it; the menu's buttons are then
        ' used on the focused list.
        lb.Focus()
        lb.ClearSelected()
        For Each I As Integer In IItems
            ' Positions are 0-based in the list box's current order, for example 0, 2 and 4 of
            ' lbAvl are Alpha Site, Delta Works and Eta Site.
            lb.SetSelected(I, True)
        Next
    End Sub

    ''' <summary>
    ''' The Excel stand-in's sheet window that the export opened: one line per row, cells joined by
    ''' ";", bold rows marked "*". The window is closed.
    ''' </summary>
    Private Shared Function Sheet() As String
        ' The sheet window is the most recent open form whose type is exactly Form, not a
        ' subclass, so the menu and its dialogs are skipped. Last throws if no such window is
        ' open.
        Dim frm As Form = Application.OpenForms.Cast(Of Form).Last(Function(f) f.GetType() Is GetType(Form))
        Dim strRows As String = frm.Text & vbLf
        ' The sheet's grid is expected as the window's first control.
        For Each Row As DataGridViewRow In CType(frm.Controls(0), DataGridView).Rows
            ' CStr of an empty cell gives "", which is why the blank spacer rows read ";;".
            strRows &= If(Row.DefaultCellStyle.Font IsNot Nothing AndAlso Row.DefaultCellStyle.Font.Bold, "*", "") &
                String.Join(";", Row.Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value))) & vbLf
        Next
        ' The window is closed so that a later lookup of the last plain form cannot find it again.
        frm.Close()
        Return strRows
    End Function

    ' ----- Jobs

    <Fact>
    Public Sub SelectRemoveSelectAll_OKKeepsTheSelection_CancelRestoresIt()
        Dim et As ET.clsETEleTab = Sites()
        Dim strSel As String = ""
        Present(et, Sub(f)
                        Dim m As ET.SelMenuS = CType(f, ET.SelMenuS)
                        ' Positions 0, 2 and 4 in the name order are Alpha Site, Delta Works and
                        ' Eta Site.
                        Pick(m.lbAvl, 0, 2, 4)
                        m.cmdSel.PerformClick()
                        ' With lbSel focused, the same button removes entries. Position 1 is Delta
                        ' Works, which leaves Alpha Site and Eta Site.
                        Pick(m.lbSel, 1)
                        m.cmdSel.PerformClick()
                        strSel = Items(m.lbSel.Items)
                        m.btnOK.PerformClick()
                    End Sub)
        Assert.Equal("Alpha Site|Eta Site|", strSel)
        Assert.Equal("Alpha Site|Eta Site|", Sel(et))

        Dim strShown As String = ""
        Dim NAll As Integer
        Present(et, Sub(f)
                        Dim m As ET.SelMenuS = CType(f, ET.SelMenuS)
                        strShown = Items(m.lbSel.Items)
                        ' lbAvl is focused so that Select All works on the available list. Nse is
                        ' read while the dialog is still open, before Cancel puts the old
                        ' selection back.
                        m.lbAvl.Focus()
                        m.cmdSelAll.PerformClick()
                        NAll = et.Nse
                        m.btnCancel.PerformClick()
                    End Sub)
        Assert.Equal("Alpha Site|Eta Site|", strShown)
        Assert.Equal(10, NAll)
        Assert.Equal("Alpha Site|Eta Site|", Sel(et))
        ' Counting the IseF flags checks that the per-element flags were restored along with the
        ' list: exactly two are set.
        Assert.Equal(2, Enumerable.Range(1, et.NElmt).Count(Function(I) et.IseF(I)))
    End Sub

    <Fact>
    Public Sub ShowAll_EachTableOnItsTab_CancelRestoresEveryTable()
        Dim et As ET.clsETEleTab = Sites()
        Dim et2 As ET.clsETEleTab = LoadET("Worker", "CREATE TABLE Crew (ID Integer, Name Text(20), Role Text(20))",
            {New Object() {1, "Ann", "Lead"}, New Object() {2, "Bob", "Crew"}, New Object() {3, "Cid", "Crew"}}, "Name", {"Role"})
        ' Each table is added under its Desc, which becomes its tab's caption ("Site", "Worker").
        Dim ETabs As New ET.clsETEleTabs
        ETabs.Add(et, et.Desc)
        ETabs.Add(et2, et2.Desc)
        Dim strTabs As String = "", strOnTab2 As String = "", strBack As String = ""
        ' Cancel runs first, so it also leaves both selections empty for the OK run that follows.
        For Each bOK As Boolean In {False, True}
            Present(ETabs, Sub(f)
                               Dim m As ET.SelMenuS = CType(f, ET.SelMenuS)
                               strTabs = Items(m.TabStrip1.TabPages.Cast(Of TabPage).Select(Function(t) t.Text))
                               ' On the Site tab, position 1 of the available list is Beta Site.
                               Pick(m.lbAvl, 1)
                               m.cmdSel.PerformClick()
                               m.TabStrip1.SelectedIndex = 1
                               ' Setting SelectedIndex is followed by a direct call of the menu's
                               ' tab click handler, which switches the lists to the Worker table.
                               m.TabStrip1_ClickEvent(m.TabStrip1, EventArgs.Empty)
                               strOnTab2 = Items(m.lbAvl.Items)
                               ' Position 2 on the Worker tab is Cid.
                               Pick(m.lbAvl, 2)
                               m.cmdSel.PerformClick()
                               m.TabStrip1.SelectedIndex = 0
                               m.TabStrip1_ClickEvent(m.TabStrip1, EventArgs.Empty)
                               ' Coming back to tab 0 should show Beta Site again, so each table
                               ' keeps its own selection while the other tab is in use.
                               strBack = Items(m.lbSel.Items)
                               If bOK Then m.btnOK.PerformClick() Else m.btnCancel.PerformClick()
                           End Sub)
            Assert.Equal("Site|Worker|", strTabs)
            Assert.Equal("Ann|Bob|Cid|", strOnTab2)
            Assert.Equal("Beta Site|", strBack)
            Assert.Equal(If(bOK, "Beta Site|", ""), Sel(et))
            Assert.Equal(If(bOK, "Cid|", ""), Sel(et2))
        Next
    End Sub

    <Fact>
    Public Sub SearchByNameThenByAttribute_ShrinksTheAvailableList()
        Dim et As ET.clsETEleTab = Sites()
        Dim strByName As String = "", strByAtt As String = "", strValues As String = ""
        Dim NListed As Integer
        Dim strShown As String = Present(et,
            Sub(f)
                ' The handler is entered once for the menu and once more for each search dialog
                ' the menu opens, so it branches on the dialog's type.
                If TypeOf f Is ET.SelMenuS Then
                    Dim m As ET.SelMenuS = CType(f, ET.SelMenuS)
                    m.SearchByName.PerformClick()
                    strByName = Avl(et)
                    ' The attribute dialog offers only the regions found in the shrunken list:
                    ' Alpha, Beta and Eta are North and Kappa_Site is West. That gives
                    ' "North|West|", and choosing North leaves three names.
                    m.SearchByAtt.PerformClick()
                    strByAtt = Avl(et)
                    NListed = m.lbAvl.Items.Count
                    m.btnOK.PerformClick()
                ElseIf TypeOf f Is ET.TitSrch Then
                    Dim t As ET.TitSrch = CType(f, ET.TitSrch)
                    t.optContainsString.PerformClick()
                    t.Text1.Text = "site"
                    t.btnOK.PerformClick()
                ElseIf TypeOf f Is ET.frmAttrbutF Then
                    Dim a As ET.frmAttrbutF = CType(f, ET.frmAttrbutF)
                    strValues = Items(a.lbValues.Items)
                    a.btnOK.PerformClick() ' North, the first value, is selected on load
                Else
                    ' Any unexpected dialog is closed, so it would then show up in strShown and
                    ' fail the first assertion.
                    f.Close()
                End If
            End Sub)
        Assert.Equal("SelMenuS,TitSrch,frmAttrbutF", strShown)
        Assert.Equal("Alpha Site|Beta Site|Eta Site|Kappa_Site|", strByName)
        Assert.Equal("North|West|", strValues)
        Assert.Equal("Alpha Site|Beta Site|Eta Site|", strByAtt)
        Assert.Equal(3, NListed)
    End Sub

    <Fact>
    Public Sub Organize_SetsSortOrderDisplayedFieldsAndHierarchy()
        Dim et As ET.clsETEleTab = Sites()
        Dim strRegions As String = "", strSouth As String = ""
        Present(et, Sub(f)
                        If TypeOf f Is ET.frmTitOrderF Then
                            Dim o As ET.frmTitOrderF = CType(f, ET.frmTitOrderF)
                            ' Checking sort field 0 makes Region the first sort key, giving the
                            ' Source "Region, Name". Checking display field 2 adds Amount to each
                            ' displayed name, for example "Theta Mill null".
                            o.lbAvlOrd.SetItemChecked(0, True)
                            o.lbAvlDsp.SetItemChecked(2, True)
                            o.chkHierOn.Checked = True
                            o.btnOK.PerformClick()
                            ' The Organize dialog returns here, and the menu part below runs only
                            ' for the menu itself.
                            Exit Sub
                        End If
                        Dim m As ET.SelMenuS = CType(f, ET.SelMenuS)
                        m.cmdOrgiz.PerformClick()
                        Dim Root As TreeNode = m.tvAvl.Nodes(0)
                        strRegions = Items(Root.Nodes)
                        ' Root.Nodes(2) is South in East, North, South, West order; it is expanded
                        ' before its children are read.
                        Root.Nodes(2).Expand()
                        strSouth = Items(Root.Nodes(2).Nodes)
                        m.tvAvl.Focus()
                        ' Selecting the South node and then pressing select is expected to select
                        ' its three elements in tree order.
                        m.tvAvl.SelectedNode = Root.Nodes(2)
                        m.cmdSel.PerformClick()
                        m.btnOK.PerformClick()
                    End Sub)
        Assert.Equal("Region, Name", et.Source)
        Assert.Equal(1, et.IHierOn)
        Assert.Equal("Epsilon Yard 100|Zeta Yard 1|Alpha Site 10.5|Beta Site 20|Eta Site 3|Delta Works 7|Gamma Works 5.25|Theta Mill null|Iota Mill 8|Kappa_Site 9|", Avl(et))
        Assert.Equal("East|North|South|West|", strRegions)
        Assert.Equal("Delta Works 7|Gamma Works 5.25|Theta Mill null|", strSouth)
        Assert.Equal(strSouth, Sel(et))
    End Sub

    <Fact>
    Public Sub ExcelOut_PutsTheChosenColumnsAggregatesAndTotalsInTheSheet()
        Dim et As ET.clsETEleTab = Sites()
        ' Sorts by Region and then by name, as the expected sheet rows show.
        et.SetSort(2, {0, 1, 4})
        Dim strSheet As String = ""
        Dim strSortCols As String = "", strAggs As String = ""
        Dim strShown As String = Present(et,
            Sub(f)
                If TypeOf f Is ET.SelMenuS Then
                    CType(f, ET.SelMenuS).btnExcel.PerformClick()
                    strSheet = Sheet()
                    CType(f, ET.SelMenuS).btnOK.PerformClick()
                Else
                    Dim x As ET.frmExcelExport = CType(f, ET.frmExcelExport)
                    ' This button fills lbSelected with the current sort columns, here only
                    ' Region.
                    x.btnSelectSort.PerformClick()
                    strSortCols = Items(x.lbSelected.Items)
                    ' Columns 1 and 4 become the sheet's Name and Amount columns. Amount is the
                    ' only aggregate candidate offered.
                    x.clbColumns.SetItemChecked(1, True)
                    x.clbColumns.SetItemChecked(4, True)
                    strAggs = Items(x.clbAgg.Items)
                    x.clbAgg.SetItemChecked(0, True)
                    x.clbAggGrp.SetItemChecked(0, True)
                    x.clbAggGrp.SetItemChecked(1, True)
                    ' Two decimal places turn 10.5 into 10.50 and 5.25 into 5.25.
                    x.nudDecPlc.Value = 2
                    x.btnOK.PerformClick()
                End If
            End Sub)
        Assert.Equal("SelMenuS,frmExcelExport", strShown)
        Assert.Equal("Region|", strSortCols)
        Assert.Equal("Amount|", strAggs)
        ' Worked totals: East 100 + 1 = 101, North 10.5 + 20 + 3 = 33.5, South 7 + 5.25 = 12.25
        ' with Theta Mill's null left out, West 8 + 9 = 17, giving a grand total of 163.75.
        Assert.Equal(Join({"Site", "*Region;Name;Amount",
            "East;Epsilon Yard;100.00", "East;Zeta Yard;1.00", "*East;;101.00", ";;",
            "North;Alpha Site;10.50", "North;Beta Site;20.00", "North;Eta Site;3.00", "*North;;33.50", ";;",
            "South;Delta Works;7.00", "South;Gamma Works;5.25", "South;Theta Mill;null", "*South;;12.25", ";;",
            "West;Iota Mill;8.00", "West;Kappa_Site;9.00", "*West;;17.00", "*Grand Total;;163.75", ";;", ""}, vbLf), strSheet)
    End Sub

    ' ----- The rules the jobs rest on

    <Fact>
    Public Sub TabSetup_SortsByNameAndCollectsSortedDistinctValues_SetSortKeepsTheSelection()
        Dim et As ET.clsETEleTab = Sites()
        Assert.Equal(10, et.NElmt)
        Assert.Equal(SitesByName, Avl(et))
        ' Distinct values: four regions, three scopes (A, B, C), and ten amounts, which are nine
        ' numbers plus null.
        Assert.Equal({4, 3, 10}, {et.NAtVal(1), et.NAtVal(2), et.NAtVal(3)})
        Assert.Equal("East|North|South|West|", Items(Enumerable.Range(1, 4).Select(Function(I) et.AtVal(I, 1))))
        ' Null comes first and the numbers sort by value, not as text, which is why 9 comes before
        ' 10.5 and 100 comes last.
        Assert.Equal("null|1|3|5.25|7|8|9|10.5|20|100|", Items(Enumerable.Range(1, 10).Select(Function(I) et.AtVal(I, 3))))

        ' Element 2, Beta Site, is put into the selection before the sort changes.
        et.AddSel(2, 1)
        et.SetSort(2, {0, 2, 3})
        Assert.Equal("Scope, Amount, Name", et.Source)
        ' Worked order: scope A by amount gives 3 Eta, 5.25 Gamma, 9 Kappa, 10.5 Alpha, 100
        ' Epsilon; B gives 7 Delta, 8 Iota, 20 Beta; C gives null Theta, 1 Zeta.
        Assert.Equal("Eta Site|Gamma Works|Kappa_Site|Alpha Site|Epsilon Yard|Delta Works|Iota Mill|Beta Site|Theta Mill|Zeta Yard|", Avl(et))
        Assert.Equal("Beta Site|", Sel(et))
        ' Beta Site stays selected after the re-sort, and its flag follows the element, not its
        ' position.
        Assert.True(et.IseF(et.Ise(1)))
    End Sub

    <Fact>
    Public Sub Hierarchy_TwoSortLevelsMakeTwoTreeLevels_ANodeSelectsItsElements_TheRootSelectsAll()
        Dim et As ET.clsETEleTab = Sites()
        ' Three sort keys give Region, Scope and name, so the tree gets two grouping levels
        ' (NHicLev 2).
        et.SetSort(3, {0, 1, 2, 4})
        et.IHierOn = 1
        Dim strLevels As String = "", strNorth As String = ""
        Dim NAll As Integer
        Present(et, Sub(f)
                        Dim m As ET.SelMenuS = CType(f, ET.SelMenuS)
                        Dim Root As TreeNode = m.tvAvl.Nodes(0)
                        Root.Nodes(2).Expand()
                        ' South's scopes are A (Gamma Works), B (Delta Works) and C (Theta Mill),
                        ' so South's node 1 holds only Delta Works.
                        Root.Nodes(2).Nodes(1).Expand()
                        strLevels = Items(Root.Nodes) & Items(Root.Nodes(2).Nodes) & Items(Root.Nodes(2).Nodes(1).Nodes)
                        m.tvAvl.Focus()
                        ' Selecting the North node adds its elements in tree order: Alpha Site and
                        ' Eta Site under A, then Beta Site under B.
                        m.tvAvl.SelectedNode = Root.Nodes(1)
                        m.cmdSel.PerformClick()
                        strNorth = Sel(et)
                        ' Selecting the root then selects all ten elements.
                        m.tvAvl.SelectedNode = Root
                        m.cmdSel.PerformClick()
                        NAll = et.Nse
                        m.btnOK.PerformClick()
                    End Sub)
        Assert.Equal(2, et.NHicLev)
        Assert.Equal("East|North|South|West|" & "A|B|C|" & "Delta Works|", strLevels)
        Assert.Equal("Alpha Site|Eta Site|Beta Site|", strNorth)
        Assert.Equal(10, NAll)

        ' A whole-number level of 1000 or more, shown with digit grouping, as MyFindFirst's key.
        Dim Plants As ET.clsETEleTab = LoadET("Plant", "CREATE TABLE Plants (ID Integer, Name Text(20), Capacity Integer)",
            {New Object() {1, "Ash", 1500}, New Object() {2, "Elm", 800}, New Object() {3, "Oak", 2000}}, "Name", {"Capacity"})
        Plants.SetSort(1, {0, 1})
        ' The wanted value is found by comparing with FormatNumber(1500, 0), which groups digits
        ' as the current culture does.
        Dim IVal As Integer = Enumerable.Range(1, Plants.NAtVal(1)).First(Function(I) Plants.AtVal(I, 1) = FormatNumber(1500, 0))
        Assert.Equal(1, Plants.MyFindFirst(1, {0, IVal}, 0))     ' read back without an error; a key short of the name matches no row, so ICurRw + 1 comes back
    End Sub

    <Fact>
    Public Sub ListView_SelectedRowsDraggedBelowTheLast_KeepTheSelectionsOrder()
        Dim et As ET.clsETEleTab = Sites()
        ' The list view form of the menu is used here, with elements 1 to 4 selected in that order
        ' and tagged ID1 to ID4.
        et.ILVAvail = 1
        For I As Integer = 1 To 4 : et.AddSel(I, I) : Next
        Dim strRows As String = ""
        Const Flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Present(et, Sub(f)
                        Dim lv As ListView = CType(f.Controls.Find("lvSel", True)(0), ListView)
                        lv.Items(0).Selected = True : lv.Items(1).Selected = True
                        ' The drop handler reads these private fields; both are set to 1 before
                        ' the handler is invoked directly, since no real drag takes place.
                        For Each strField As String In {"ISelMode", "IDragAvl"} : GetType(ET.SelMenuS).GetField(strField, Flags).SetValue(f, 1) : Next
                        ' A drop point at y = 100000 lies below the last row, so ID1 and ID2 move
                        ' to the end and the list reads ID3, ID4, ID1, ID2.
                        GetType(ET.SelMenuS).GetMethod("lvSel_DragDrop", Flags).Invoke(f, {lv, New DragEventArgs(Nothing, 0, 0, 100000, DragDropEffects.Move, DragDropEffects.Move)})
                        strRows = String.Concat(lv.Items.Cast(Of ListViewItem).Select(Function(i) CStr(i.Tag) & "|"))
                        CType(f, ET.SelMenuS).btnOK.PerformClick()
                    End Sub)
        Assert.Equal("ID3|ID4|ID1|ID2|", strRows)
        ' The table's selection order should follow the reordered list.
        Assert.Equal(strRows, String.Concat(Enumerable.Range(1, et.Nse).Select(Function(I) "ID" & et.Ise(I) & "|")))
    End Sub

    <Fact>
    Public Sub TitSrch_BeginsWithContainsAndWords_WithWildcardsAndCase()
        Dim et As ET.clsETEleTab = Sites()
        Dim Found As New List(Of String)
        Present(et, Sub(f)
                        If TypeOf f Is ET.SelMenuS Then
                            CType(f, ET.SelMenuS).SearchByName.PerformClick()
                            CType(f, ET.SelMenuS).btnCancel.PerformClick()
                            Exit Sub
                        End If
                        Dim t As ET.TitSrch = CType(f, ET.TitSrch)
                        ' Each search: option, case sensitive, wildcards, text.
                        For Each Srch As Object() In {
                                New Object() {t.optBeginsWith, False, True, "e*a"}, New Object() {t.optBeginsWith, True, True, "e*a"},
                                New Object() {t.optBeginsWith, True, True, "E*a"}, New Object() {t.optBeginsWith, False, True, "?eta"},
                                New Object() {t.optContainsString, False, True, "*e?a"}, New Object() {t.optContainsString, False, True, "s?te"},
                                New Object() {t.optContainsString, False, False, "s?te"}, New Object() {t.optContainsWord, False, False, "site"},
                                New Object() {t.optContainsWord, False, False, "sit"}, New Object() {t.optContainsWord, False, False, "yard"},
                                New Object() {t.optContainsString, False, True, "???????????"}}      ' eleven pieces: names of 11 or more
                            ' Worked cases: "?eta" finds Beta Site and Zeta Yard; "*e?a" finds
                            ' Beta, Zeta, Eta and Theta; as a word, "site" also finds Kappa_Site,
                            ' so the underscore splits words there.
                            CType(Srch(0), RadioButton).PerformClick()
                            t.chkCaseSensitive.CheckState = If(CBool(Srch(1)), CheckState.Checked, CheckState.Unchecked)
                            t.chkWildcards.CheckState = If(CBool(Srch(2)), CheckState.Checked, CheckState.Unchecked)
                            t.Text1.Text = CStr(Srch(3))
                            t.btnSearch.PerformClick()
                            ' The match count is the text after the last colon of Label2.
                            Found.Add(t.Label2.Text.Split(":"c).Last().Trim())
                        Next
                        t.btnCancel.PerformClick()
                    End Sub)
        Assert.Equal({"2", "0", "2", "2", "4", "4", "0", "4", "0", "2", "3"}, Found.ToArray())
    End Sub

    <Fact>
    Public Sub GetData_NestedGroupsRollUpIntoTotals_TotalsOnly_NullsLeftOut()
        Dim et As ET.clsETEleTab = Sites()
        ' Region and Scope become the groups, and the sheet shows Region, Scope and Amount.
        et.SetSort(3, {0, 1, 2, 4})
        Dim strSheet As String = ""
        Present(et, Sub(f)
                        If TypeOf f Is ET.SelMenuS Then
                            CType(f, ET.SelMenuS).btnExcel.PerformClick()
                            strSheet = Sheet()
                            CType(f, ET.SelMenuS).btnOK.PerformClick()
                        Else
                            Dim x As ET.frmExcelExport = CType(f, ET.frmExcelExport)
                            x.btnSelectSort.PerformClick()
                            x.clbColumns.SetItemChecked(4, True)
                            x.clbAgg.SetItemChecked(0, True)
                            x.btnAggGrpSelAll.PerformClick()
                            ' Only group and grand total rows are written. Worked values: North A
                            ' is 10.5 + 3 = 13.50, and South C is 0.00 because Theta Mill's null
                            ' adds nothing.
                            x.chkTotalsOnly.Checked = True
                            x.nudDecPlc.Value = 2
                            x.btnOK.PerformClick()
                        End If
                    End Sub)
        Assert.Equal(Join({"Site", "*Region;Scope;Amount",
            "*East;A;100.00", "*East;C;1.00", "*East;;101.00", "*North;A;13.50", "*North;B;20.00", "*North;;33.50",
            "*South;A;5.25", "*South;B;7.00", "*South;C;0.00", "*South;;12.25", "*West;A;9.00", "*West;B;8.00", "*West;;17.00",
            "*Grand Total;;163.75", ";;", ""}, vbLf), strSheet)
    End Sub

End Class
