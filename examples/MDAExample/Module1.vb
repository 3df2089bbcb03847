''' <summary>
''' The part of the MDA viewer (MDAccess2, not in this code) that calls the MDA library: opens an MDA database
''' (Access file or SQL Server) with clsMDA.DbOpen and runs the library's selection menu, calculations,
''' exports, print preview and copies, GSubs.GetSelm, and clsMDABuilder.ShowCreateTableForms.
''' Start: mono MDAExample.exe [MDA database .mdb]
''' </summary>
Module Module1
    ''' <summary>
    ''' An argument is opened as an MDA database file before the form shows; if that open fails, the
    ''' form still starts, with no database open.
    ''' </summary>
    <STAThread()> Sub Main(ByVal Args() As String)
        Application.EnableVisualStyles()
        Dim F As New frmMDAExample
        If Args.Length > 0 Then F.OpenMDA(New clsDBAccessInfo With {.strDbFile = Args(0)})
        Application.Run(F)
    End Sub
End Module

Public Class frmMDAExample
    Inherits Form
    ''' <summary>
    ''' Nothing while no database is open: a failed DbOpen in OpenMDA sets it back to Nothing, and
    ''' AddButton's guard tests it.
    ''' </summary>
    Public MDAx As clsMDA
    Private lblDb As New Label With {.AutoSize = True, .Text = "No MDA database open"}
    Private cmbDim As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 140}
    Private txtNewEle As New TextBox With {.Width = 140}
    Private dgv As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False}
    ''' <summary>
    ''' 1-based: IGrid(1..NGrid) hold dimension numbers and slot 0 is unused. OpenMDA sets them to
    ''' 1..NDim, and ChooseGridDims replaces them with the chosen list.
    ''' </summary>
    Private IGrid(0) As Integer, NGrid As Integer        'dimensions listed in the grid, in order
    ''' <summary>
    ''' Rebuilt by each LoadGrid in the same order as the table's rows, so a grid row index finds
    ''' the element IDs that dgv_CellEndEdit writes to.
    ''' </summary>
    Private RowIEP As New List(Of Integer())             'element IDs of each grid row

    Public Sub New()
        Text = "MDA Example"
        Size = New Size(980, 640)
        Dim Bar As New FlowLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True}
        AddButton(Bar, "Open Access...", AddressOf OpenAccess)
        AddButton(Bar, "Open SQL Server...", AddressOf OpenSqlServer)
        AddButton(Bar, "Build from data source...", AddressOf BuildFromSource)
        Bar.Controls.Add(lblDb)
        Bar.SetFlowBreak(lblDb, True)
        Bar.Controls.Add(New Label With {.Text = "Dimension:", .AutoSize = True})
        Bar.Controls.Add(cmbDim)
        AddButton(Bar, "Selection menu", Sub() MDAx.Present(1, cmbDim.SelectedIndex + 1))
        AddButton(Bar, "Calculations", Sub() MDAx.EditCalcs(cmbDim.SelectedIndex + 1))
        AddButton(Bar, "Excel (dimension)", Sub() MDAx.EleTabs(cmbDim.SelectedIndex + 1).ExportExcel())
        AddButton(Bar, "Grid dimensions...", AddressOf ChooseGridDims)
        Bar.SetFlowBreak(Bar.Controls(Bar.Controls.Count - 1), True)
        AddButton(Bar, "Excel (grid)", Sub() Call New ExcelExport2().OutputExcel2(GridTitle(), dgv, dgv.Columns.Count, dgv.Rows.Count))
        AddButton(Bar, "Print grid", Sub() Call New clsPrintGrid().Print(GridTitle(), CType(dgv.DataSource, DataTable)))
        Bar.Controls.Add(New Label With {.Text = "New element:", .AutoSize = True})
        Bar.Controls.Add(txtNewEle)
        AddButton(Bar, "Copy (DbCopy2NewMDA)...", Sub() CopyMDA(False))
        AddButton(Bar, "Copy (clsMDAtoNewMDABuilder)...", Sub() CopyMDA(True))
        Controls.Add(dgv)
        Controls.Add(Bar)
        AddHandler dgv.CellEndEdit, AddressOf dgv_CellEndEdit
    End Sub

    Private Sub AddButton(ByVal Bar As FlowLayoutPanel, ByVal strText As String, ByVal Act As Action)
        Dim Btn As New Button With {.Text = strText, .AutoSize = True}
        ' Every button but the open and build ones needs an open database; the grid follows each one.
        AddHandler Btn.Click, Sub()
                                  ' The open and build buttons are the first three controls added
                                  ' to Bar in New, at indexes 0 to 2. Adding any control ahead of
                                  ' them would change which buttons this test lets through.
                                  If MDAx Is Nothing And Bar.Controls.IndexOf(Btn) > 2 Then Exit Sub
                                  Act()
                                  If MDAx IsNot Nothing Then LoadGrid()
                              End Sub
        Bar.Controls.Add(Btn)
    End Sub

    Public Function OpenMDA(ByVal DBI As clsDBAccessInfo) As Boolean
        Dim IRtn As Integer
        ' The old database is closed before the new one is tried, so a failed open leaves none
        ' open.
        If MDAx IsNot Nothing Then MDAx.DbClose()
        MDAx = New clsMDA
        DBI.Copy(MDAx.DB.DBI)
        MDAx.FullName = MDAx.DB.DatabaseName
        MDAx.DbOpen(DBI.IDatabaseType, IRtn)
        ' Any IRtn other than 0 is a failed open; with MDAx set to Nothing, every guarded button
        ' does nothing.
        If IRtn <> 0 Then MDAx = Nothing : lblDb.Text = "No MDA database open" : Return False
        lblDb.Text = MDAx.FullName
        cmbDim.Items.Clear()
        NGrid = MDAx.NDim
        ReDim IGrid(NGrid)
        For I As Integer = 1 To MDAx.NDim
            cmbDim.Items.Add(MDAx.DimTit(I))
            IGrid(I) = I
            MDAx.SelectAll(I)          'DbOpen leaves each dimension unselected; the viewer starts with all
        Next
        cmbDim.SelectedIndex = 0
        LoadGrid()
        Return True
    End Function

    Private Sub OpenAccess()
        Dim Dlg As New OpenFileDialog With {.Filter = "MDA database (*.mdb)|*.mdb|All files|*.*"}
        If Dlg.ShowDialog = DialogResult.OK Then OpenMDA(New clsDBAccessInfo With {.strDbFile = Dlg.FileName})
    End Sub

    Private Function AskSqlServer(ByVal strTitle As String, ByVal strDb As String) As clsDBAccessInfo
        Dim strPort As String = Environment.GetEnvironmentVariable("ETR_SQLSERVER_PORT")
        Dim S As String = InputBox("Server;Database;User;Password", strTitle,
                                   "127.0.0.1," & If(String.IsNullOrEmpty(strPort), "1433", strPort) & ";" & strDb & ";sa;sa")
        ' InputBox gives "" on Cancel, so Cancel and an emptied box both return Nothing.
        If S = "" Then Return Nothing
        ' The three extra separators make at least five parts, so missing fields read as empty:
        ' "srv;db" gives srv, db, "", "".
        Dim P() As String = (S & ";;;").Split(";"c)
        Dim DBI As New clsDBAccessInfo With {.IDatabaseType = 2}
        DBI.SetSS(P(0), P(1), P(2), P(3), 2, True)
        Return DBI
    End Function

    Private Sub OpenSqlServer()
        Dim DBI As clsDBAccessInfo = AskSqlServer("Open SQL Server MDA database", "")
        If DBI IsNot Nothing Then OpenMDA(DBI)
    End Sub

    ' The data table from a source of the builder's own choosing, then the build (MDA Out's forms).
    Private Sub BuildFromSource()
        Dim Bldr As New MDA_Creator.clsMDABuilder
        If Not Bldr.ShowCreateTableForms() Then Exit Sub
        ' On success, the database opened is the one described by the builder's MDAOutDBI, not the
        ' new clsDBAccessInfo passed to CreateMDA.
        If Bldr.CreateMDA(New clsDBAccessInfo) Then OpenMDA(Bldr.MDAOutDBI)
    End Sub

    ' Which dimensions the grid lists, and in which order; the others stay at their first selection.
    Private Sub ChooseGridDims()
        Dim N As Integer = MDAx.NDim, NSel As Integer = NGrid, IRtn As Integer
        Dim Ele(N) As String, ISef(N) As Integer, ISe(N) As Integer
        For I As Integer = 1 To N
            Ele(I) = MDAx.DimTit(I)
        Next
        For I As Integer = 1 To NGrid
            ISe(I) = IGrid(I)
            ISef(IGrid(I)) = 1
        Next
        GenSubs.GSubs.GetSelm(Ele, ISef, N, "Dimensions listed in the grid", NSel, ISe, IRtn)
        If IRtn = 0 Then IGrid = ISe : NGrid = NSel
    End Sub

    ' One row per combination of the selected elements of the grid's dimensions.
    Public Sub LoadGrid()
        ' IP(D) is the 1-based position within dimension D's selection, and IEP(D) is the element
        ' ID at that position; both are indexed by dimension, 1 to NDim.
        Dim DT As New DataTable, IP(MDAx.NDim) As Integer, IEP(MDAx.NDim) As Integer, V As Double, K As Integer
        RowIEP.Clear()
        For K = 1 To NGrid
            DT.Columns.Add(MDAx.DimTit(IGrid(K)))
        Next
        DT.Columns.Add("Value", GetType(Double))
        K = 1
        For D As Integer = 1 To MDAx.NDim
            IP(D) = 1
            ' K serves as a flag here. A dimension with nothing selected has no combination, so
            ' the table keeps only its column headers.
            If MDAx.Nse(D) = 0 Then K = 0
        Next
        Do While K >= 1
            For D As Integer = 1 To MDAx.NDim
                IEP(D) = MDAx.EleTabs(D).IseID(IP(D))
            Next
            MDAx.DbReadByPos(IEP, V)
            Dim R As DataRow = DT.NewRow
            For K = 1 To NGrid
                R(K - 1) = MDAx.Etit(MDAx.Ise(IP(IGrid(K)), IGrid(K)), IGrid(K))
            Next
            R("Value") = V
            DT.Rows.Add(R)
            RowIEP.Add(CType(IEP.Clone, Integer()))
            ' This is an odometer step over the grid's dimensions: the last one moves fastest, and
            ' one that passes its Nse count goes back to 1 and carries into the one before. With 2
            ' and 3 selected, the rows run (1,1), (1,2), (1,3), (2,1), (2,2), (2,3), and the next
            ' carry takes K to 0. With NGrid 0, K stays 0 and the grid has one row.
            K = NGrid
            Do While K >= 1
                IP(IGrid(K)) += 1
                If IP(IGrid(K)) <= MDAx.Nse(IGrid(K)) Then Exit Do
                IP(IGrid(K)) = 1
                K -= 1
            Loop
        Loop
        dgv.DataSource = DT
        ' Only the Value column stays editable, which dgv_CellEndEdit relies on when it converts
        ' the edited cell to a Double.
        For K = 0 To NGrid - 1
            dgv.Columns(K).ReadOnly = True
        Next
    End Sub

    Private Function GridTitle() As String
        Return IO.Path.GetFileNameWithoutExtension(MDAx.FullName)
    End Function

    Private Sub dgv_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        Dim V As Double = CDbl(dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
        ' This writes to the element IDs the row was built from. The grid is not reloaded, so
        ' other rows keep the values they were read with.
        MDAx.DbWriteByPos(RowIEP(e.RowIndex), V)
    End Sub

    ' The selection (and the new element, if one is typed, added to the chosen dimension) into a
    ' new Access or SQL Server database.
    Private Sub CopyMDA(ByVal bBuilder As Boolean)
        Dim DBI As clsDBAccessInfo
        ' Yes suggests "MDACopy" as the SQL Server database name. No asks for an .mdb path,
        ' without a prompt when the file exists.
        If MessageBox.Show("Into a SQL Server database? (No: into an Access file)", "Copy to a new MDA database", MessageBoxButtons.YesNo) = DialogResult.Yes Then
            DBI = AskSqlServer("New SQL Server MDA database", "MDACopy")
            If DBI Is Nothing Then Exit Sub
        Else
            Dim Dlg As New SaveFileDialog With {.Filter = "MDA database (*.mdb)|*.mdb", .OverwritePrompt = False}
            If Dlg.ShowDialog <> DialogResult.OK Then Exit Sub
            DBI = New clsDBAccessInfo With {.strDbFile = Dlg.FileName}
        End If
        ' IDim is the 1-based dimension chosen in the combo. A non-empty new-element box selects
        ' the Plus forms.
        Dim IDim As Integer = cmbDim.SelectedIndex + 1, bPlus As Boolean = txtNewEle.Text <> ""
        If bBuilder And bPlus Then
            Call New clsMDAtoNewMDABuilder().MDABuildSetupPlus(MDAx, DBI, IDim, txtNewEle.Text)
        ElseIf bBuilder Then
            Call New clsMDAtoNewMDABuilder().MDABuildSetup(MDAx, DBI)
        Else
            ' The typed title is at index 1 of the array, with "" at 0; the last argument is 1
            ' when a title was typed, else 0.
            MDAx.DbCopy2NewMDA(DBI, bPlus, IDim, New String() {"", txtNewEle.Text}, If(bPlus, 1, 0))
        End If
    End Sub
End Class
