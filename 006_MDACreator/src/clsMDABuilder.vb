' Builds a multidimensional database from the rows of DataTbl, writing either a Jet/Access file
' through ADOX and ADODB or a new SQL Server database through SqlClient. CreateMDA checks the size
' limit and calls MDABuildSetup, which shows the setup dialog, optionally finds attribute fields
' for each dimension, sorts the rows into DV and then runs one of the two build routines. Each
' build creates one table of distinct element titles per dimension, a Dimensions list, a Numbers
' table with one row per nonzero cell keyed by a row-major cell number, and two calculation
' tables. The methods share state through public fields (NDim, NElmt, EleTit, ITit, DimTit,
' AttrSel, DV, IRow and the counters I, J, K). The fill routines expect NElmt, EleTit and ITit to
' be set as GetDistinctDimTitles sets them. Most Boolean results mean cancelled or failed when
' True, and fShwStat carries progress and the user's interrupt.
Imports System.Data.SqlClient
Imports GenSubs.GSubs

Partial Public Class clsMDABuilder
    ''' <summary>
    ''' When True, CreateMDA refuses any DataTbl with more rows than NLimitedVersionRecs before any
    ''' build work starts.
    ''' </summary>
    Public bLimitedVersion As Boolean = False
    Public NLimitedVersionRecs As Integer = 3000
    Public ds As New clsDataSource
    Public Helpfile As String
    Public HP As New HelpProvider
    ''' <summary>
    ''' Upper bound for the 1-based dimension arrays (indexes 1 to 7). The added Measures dimension
    ''' counts toward this bound.
    ''' </summary>
    Public Const MaxDim As Integer = 7
    ''' <summary>
    ''' GetValFromTableRow turns the text "NA" into this value and "ND" into VALND. A genuine number
    ''' equal to either value is nudged down by 0.00001 so the two cases never coincide.
    ''' </summary>
    Public Const VALNA As Integer = -128
    Public Const VALND As Integer = -256
    '
    '-------------------------
    'Measure Creation Variables
    '-------------------------
    '
    Public NMeasSel As Integer 'Number of Measures Chosen
    ''' <summary>
    ''' 1-based and sized to NDTFlds in MDABuildSetup. Entries 1..NMeasSel also become the element
    ''' titles of the Measures dimension.
    ''' </summary>
    Public MeasTit() As String 'Measure Titles
    ''' <summary>
    ''' Data table field number for each chosen measure, passed to GetValFromTableRow.
    ''' </summary>
    Public MeasSel() As Integer 'Measure Selected Table Field
    Public MeasTyp() As Integer 'Measure Field Type
    '
    Public MeasVal() As Double  'Table to save Measure Values
    ''' <summary>
    ''' Per-measure value read from the current row. It is indexed by measure number, whereas
    ''' MeasVal is indexed by element of the last dimension.
    ''' </summary>
    Public MeasAdd() As Double  'Table to save Measure Value to Add to Measure table
    ''' <summary>
    ''' Set by GetValFromTableRow when a measure came from "NA" or "ND". Once set, TableGetOutRec
    ''' stops reading that measure for the rest of the current output record.
    ''' </summary>
    Public MeasNAND() As Boolean 'Is measure value NA or ND
    '
    '----------------------------------
    'Variables for creating the Dimensions
    '----------------------------------
    '
    Public NDimFld As Integer 'Number of Fields that form the dimensions
    ''' <summary>
    ''' Largest element count over all dimensions, including the measure count. It sizes the first
    ''' bound of EleTit and ITit.
    ''' </summary>
    Public MaxNElmt As Integer 'Max number of dimensional elements
    Public strFlds() As String
    Public Tit As String
    ''' <summary>
    ''' Title seen last for each dimension in TableGetOutRec. A change in any of dimensions
    ''' 1..NDim-1 ends the current output record. It is reset with ReDim before each Numbers fill.
    ''' </summary>
    Public LastTit() As String 'Last title to be checked for unique
    '
    '----------------------------------------
    'Variables for the Build
    '----------------------------------------
    '
    'MDAOutDatabaseType, MDASServer, MDADb, MDASSAuthenticationType (1 Windows Integrated Security),
    'MDASSUsername, MDASSPassword: MDAOutDBI's values (clsMDABuilder.Attributes.vb)
    Public fShwStat As frmShwStat
    Public VALL As Double
    Public PER As Double
    Public IRtn As Integer  'Return code
    Public IDBFunc As Integer    'Build Function Executed
    ''' <summary>
    ''' Set by SrchCL2D. TableGetOutRec treats 0 as a title that was not found.
    ''' </summary>
    Public IMode As Integer    'IRow search PASS or FAIL
    Public IPOS As Integer    'Position at which  was found
    Public IRow As Integer
    Public IFld As Integer
    ''' <summary>
    ''' Element ID of the current output record in each dimension. IElp(NDim) is set per measure or
    ''' per row while values are accumulated.
    ''' </summary>
    Public IElp() As Integer
    Public NDTFlds As Integer
    Public Nelmta() As Integer = New Integer(MaxDim) {}
    ''' <summary>
    ''' Only used to estimate the database size shown on the status form.
    ''' </summary>
    Public NOutRecs As Integer 'Calculated Number of Output Records
    Public IAccRec As Integer
    Public rw As DataRow
    Public DataTbl As DataTable
    Public DV As DataView
    ''' <summary>
    ''' NAttrSel(D) is the number of attribute fields for dimension D. AttrSel(J, D) is the data
    ''' table field number of its Jth attribute. Both are re-created after the setup dialog, which
    ''' drops any earlier choice.
    ''' </summary>
    Public NAttrSel() As Integer
    Public AttrSel(,) As Integer 'First is the field Number. Second is the Field on the original
    Public NAccRec As Integer
    Public IPercent As Integer
    Public IDBSize As Integer
    Public IWritRec As Integer
    Public I As Integer
    Public J As Integer
    Public K As Integer
    Public L As Integer
    ''' <summary>
    ''' Set once the last source row has been consumed, or on a read error in TableGetOutRec.
    ''' </summary>
    Public bEnd As Boolean = False
    '
    '----------------------------------------
    'Variables for database creation
    '----------------------------------------
    '
    Public strCnn As String
    ''' <summary>
    ''' Dimension count. It includes the synthetic Measures dimension when bAddMeasureDim is True,
    ''' because GetDistinctDimTitles increments it.
    ''' </summary>
    Public NDim As Integer = 0
    ''' <summary>
    ''' Number of distinct elements in each dimension, counted by GetDistinctDimTitles.
    ''' </summary>
    Public NElmt(MaxDim) As Integer
    Public IX(MaxDim) As Integer
    ''' <summary>
    ''' Width of the title column in every dimension table, for both the Access and the SQL Server
    ''' schema.
    ''' </summary>
    Public MaxTitLen As Integer = 40
    Public DimTit(MaxDim) As String
    ''' <summary>
    ''' Data table field number behind each real dimension. It is used for sorting and for reading
    ''' titles row by row.
    ''' </summary>
    Public IDimFld(MaxDim) As Integer
    Public bUseETSortAtrs As Boolean = False
    ''' <summary>
    ''' When True the last dimension is not a table field. Its elements are the selected measures,
    ''' and every measure of a row goes into its own cell.
    ''' </summary>
    Public bAddMeasureDim As Boolean = True
    Public IDimensionalAttributesOption As Integer = 0
    'Attributes Option 
    '   0        No dimensional attributes will be included.
    '   1        All Data Table fields will be included as Attributes of each
    '             dimension (with certain restrictions).
    '   2        For each dimension selected, the program will look for Possible 
    '             attributes without Dimensional Attribute Override.
    '   3        For each dimension selected, the user will select the attributes.
    Public bPossibleAttr() As Boolean
    ''' <summary>
    ''' Candidate attribute field numbers for the dimension being examined. With option 3 it simply
    ''' lists every field from 1 to NDTFlds.
    ''' </summary>
    Public IAvailAttrFld() As Integer
    Public NAvailAttrFld As Integer
    ''' <summary>
    ''' Name and eFldType of each data table field (1-based). They drive the sort string, the column
    ''' names of attributes and the formatting of values in StrV2.
    ''' </summary>
    Public AtFldTit() As String
    Public AtFldTyp() As Integer
    ''' <summary>
    ''' Number of source rows. It is the upper limit of IRow.
    ''' </summary>
    Public NSrc As Integer
    ''' <summary>
    ''' EleTit(E, D) is the title of element E in dimension D. ITit(E, D) is the ID that element was
    ''' written with. SortCWB moves both together, so a search in the re-sorted titles still yields
    ''' the stored ID.
    ''' </summary>
    Public EleTit(,) As String
    Public ITit(,) As Integer
    ''' <summary>
    ''' When True, StrV2 renders dates as yyyy/MM/dd, so values that differ only in time of day form
    ''' one element.
    ''' </summary>
    Public bDateTrunc As Boolean = True
    Public NAtrSrt As Integer = 0
    Public IAtrSrt() As Integer
    Public IAtrPosinTab() As Integer
    Public Pref As New clsPref
    Public bMDAccess As Boolean = False
    '
    Public Sub Init(ByVal Pref2 As clsPref)
        Pref = Pref2
    End Sub
    ''' <summary>
    ''' Shows the source selector with the ET option disabled and then the SQL table form. The
    ''' result is True only when both dialogs end with OK.
    ''' </summary>
    Public Function ShowCreateTableForms() As Boolean
        Dim bOK As Boolean = False
        Dim aForm As New frmDBSelector
        aForm.ds = ds
        aForm.MDABuilder = Me
        aForm.DisableET = True
        If aForm.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim frmCT As New frmCreateTableFromSql
            frmCT.MDABuilder = Me
            If ds.IDBTyp = eDBType.Excel Then
                ' For Excel the query is prefilled with the whole worksheet, addressed as the
                ' sheet name plus "$" in brackets, and tested at once.
                frmCT.txtSql.Text = "SELECT * FROM [" & ds.WorkSheetName & "$]"
                frmCT.btnTestSql.PerformClick()
            End If
            bOK = frmCT.ShowDialog = Windows.Forms.DialogResult.OK
        End If
        aForm.Dispose()
        Return bOK
    End Function
    ''' <summary>
    ''' Returns True on success, the inverse of the cancel flag that MDABuildSetup returns. The
    ''' row-limit check comes first so nothing is built for an oversized table.
    ''' </summary>
    Public Function CreateMDA(ByVal DBI As MDA.clsDBAccessInfo) As Boolean
        Dim bCancel As Boolean
        Dim sAppName As String = "MDAccess"
        bCancel = False
        ' sAppName only changes the wording of the limit message.
        If Not bMDAccess Then sAppName = "Element Table Reporter"
        If bLimitedVersion And DataTbl.Rows.Count > NLimitedVersionRecs Then
            MessageBox.Show("The Table Sizes processed by the Limited Version of " & sAppName & vbCrLf & _
                "are restricted to " & NLimitedVersionRecs.ToString & " records." & vbCrLf & vbCrLf & _
                "The table sizes processed by the Release Version of " & sAppName & vbCrLf & _
                "will depend upon the resources available on the computer." & vbCrLf & vbCrLf & _
                "To obtain a copy of the Release Version, " & vbCrLf & _
                "please see the information on the Brightfield web site. " & _
                vbCrLf & vbCrLf & "www.brightfield.example" & vbCrLf & vbCrLf & _
                "Thank you for using, and your interest in " & sAppName & "." & vbCrLf & vbCrLf, _
                "Limited Version Table Size Exceeded", MessageBoxButtons.OK)
            Return False
        End If
        bCancel = MDABuildSetup(DBI)
        ' The viewer is offered only after a successful build, and only when this code is not
        ' already running inside MDAccess.
        If Not bCancel And Not bMDAccess Then StartMDAccess()
        Return Not bCancel
    End Function
    ''' <summary>
    ''' Returns silently when no MDAccess folder is set or the executable is missing. bAsk is fixed
    ''' at True, so the user is always asked before launch.
    ''' </summary>
    Public Sub StartMDAccess()
        Dim bAsk As Boolean = True
        If Len(Pref.MDAccessDir) <= 0 Then Exit Sub
        Dim sAppName As String = Pref.MDAccessDir & "\MDAccess2.exe"
        If Not GenSubs.GSubs.FileExists(sAppName) Then Exit Sub
        Dim DResp As DialogResult = Windows.Forms.DialogResult.Yes
        If bAsk Then DResp = MessageBox.Show("Start MDAccess to View Data?", "Start MDAccess?", MessageBoxButtons.YesNo)
        If DResp = Windows.Forms.DialogResult.Yes Then
            Try
                ' Both the program path and the database path are wrapped in quotes so paths with
                ' spaces reach the program intact.
                Shell("""" & sAppName & """ """ & MDADb & """", AppWinStyle.MinimizedFocus)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Problem starting MDAccess program.")
            End Try
        End If
    End Sub
    Public Sub ShowHelp(ByVal frm As Form, ByVal strIndexSubject As String)
        HP.HelpNamespace = Me.Helpfile
        Help.ShowHelp(frm, HP.HelpNamespace, HelpNavigator.KeywordIndex, strIndexSubject)
    End Sub
    ''' <summary>
    ''' Returns True when the user cancels at any stage or the build fails. NDTFlds and NSrc are
    ''' taken from DataTbl before the dialog so the measure arrays fit the table.
    ''' </summary>
    Public Function MDABuildSetup(ByVal DBI As MDA.clsDBAccessInfo) As Boolean
        NDTFlds = DataTbl.Columns.Count
        NSrc = DataTbl.Rows.Count
        ReDim Preserve MeasTit(NDTFlds)
        ReDim Preserve MeasSel(NDTFlds)
        ' The count restarts at zero before each setup dialog.
        NDim = 0

        Dim bCancel As Boolean
        Dim fBldMDA As New frmMDABuilder(Me)
        fBldMDA.Sett(DBI)
        If fBldMDA.ShowDialog <> Windows.Forms.DialogResult.OK Then Return True
        ' Sized with the NDim in effect after the dialog. The attribute search and the sort read
        ' these arrays.
        ReDim AttrSel(NDTFlds, NDim)
        ReDim NAttrSel(NDim)

        ' The status form exists before the attribute search because FindDimensionalAttributes
        ' closes it when the user cancels.
        fShwStat = New frmShwStat
        UpdateStatusText("Begin Build...", DataTbl.Rows.Count)
        If IDimensionalAttributesOption <> 0 Then
            bCancel = FindDimensionalAttributes()
            If bCancel Then Return True
        End If

        ' The Numbers fill reads DV row by row and needs equal dimension titles on consecutive
        ' rows, so the sort must come before either build.
        DoNewSort()

        If MDAOutDatabaseType = EOutDatabaseTypes.eAccess Then
            bCancel = MDAAccessBuildDatabase()
        Else
            bCancel = MDASSBuildDatabase()
        End If
        Return bCancel

    End Function
    ''' <summary>
    ''' Visits each real dimension; the Measures dimension is skipped. Option 2 asks first for each
    ''' dimension, option 3 lets the user pick from all fields, and any other nonzero option takes
    ''' every field found. Cancel closes the status form and returns True. Declining the "Cancel the
    ''' build?" question leaves the loop, so the remaining dimensions get no attributes and the
    ''' build goes on.
    ''' </summary>
    Public Function FindDimensionalAttributes() As Boolean
        Dim frm As frmMDA_AttributesForDims
        Dim DResp As DialogResult
        Dim IA As Integer
        Dim NumDims As Integer = NDim
        If bAddMeasureDim Then NumDims -= 1
        For ID As Integer = 1 To NumDims
            Dim sDimTit As String = DimTit(ID)
            If IDimensionalAttributesOption = 2 Then
                DResp = MessageBox.Show("Find Possible Attributes for the '" & sDimTit & _
                                           "' Dimension? (Optional)" & vbCrLf & vbCrLf & _
                                           "(An Attribute Field must have only one Value across all records for each Dimensional Element Value)", _
                                           "Find Attributes for " & sDimTit & " (Optional)", _
                                            MessageBoxButtons.YesNoCancel)
            Else
                DResp = Windows.Forms.DialogResult.Yes
            End If
            If DResp = Windows.Forms.DialogResult.Cancel Then
                fShwStat.Close()
                fShwStat.Dispose()
                Return True
            End If
            If DResp = Windows.Forms.DialogResult.Yes Then
                If IDimensionalAttributesOption = 3 Then
                    ' Option 3 offers every data table field as a candidate.
                    ReDim IAvailAttrFld(NDTFlds)
                    NAvailAttrFld = NDTFlds
                    For IA = 1 To NAvailAttrFld
                        IAvailAttrFld(IA) = IA
                    Next IA
                    frm = New frmMDA_AttributesForDims(Me, ID, sDimTit)
                    DResp = frm.ShowDialog
                    If DResp = Windows.Forms.DialogResult.Cancel Then
                        If MessageBox.Show("Cancel the MDA Database Build?", _
                                            "Cancel the Database Build.", MessageBoxButtons.YesNo) <> Windows.Forms.DialogResult.Yes Then Exit For
                        fShwStat.Close()
                        fShwStat.Dispose()
                        Return True
                    End If
                ElseIf IDimensionalAttributesOption = 2 Then
                    FindPossibleAttributeFields(ID)
                    If NAvailAttrFld = 0 Then
                        MessageBox.Show("No Attribute Fields are available in the Data Table Fields for Dimension: " & sDimTit, _
                                         "No Attribute Fields available for " & sDimTit, MessageBoxButtons.OK)
                    Else
                        frm = New frmMDA_AttributesForDims(Me, ID, sDimTit)
                        DResp = frm.ShowDialog
                        If DResp = Windows.Forms.DialogResult.Cancel Then
                            If MessageBox.Show("Cancel the MDA Database Build?", _
                                                "Cancel the Database Build.", MessageBoxButtons.YesNo) <> Windows.Forms.DialogResult.Yes Then Exit For
                            fShwStat.Close()
                            fShwStat.Dispose()
                            Return True
                        End If
                    End If
                Else
                    ' Takes every field found for this dimension as an attribute, without asking.
                    FindPossibleAttributeFields(ID)
                    NAttrSel(ID) = NAvailAttrFld
                    For IA = 1 To NAvailAttrFld
                        AttrSel(IA, ID) = IAvailAttrFld(IA)
                    Next IA
                End If
            End If
        Next ID
        Return (False)
    End Function
    ''' <summary>
    ''' Builds the list of sort fields with no duplicates, using bPossAttr as a "not yet listed"
    ''' marker. Example: dimension A on field 3 with attribute field 4, and dimension B on field 5.
    ''' With option 3 the order is 3, 5, 4. With any other option each dimension follows its
    ''' attributes, giving 4, 3, 5.
    ''' </summary>
    Public Sub DoNewSort()
        Dim bPossAttr() As Boolean
        Dim ISrtFld(NDTFlds) As Integer
        ReDim bPossAttr(NDTFlds)
        For I = 1 To NDTFlds
            bPossAttr(I) = True
        Next I
        Dim Nd As Integer = NDim
        If bAddMeasureDim Then Nd = NDim - 1
        Dim N2 As Integer = 0
        For I = 1 To Nd
            ' With option 3 the dimension fields are sorted before all attributes (which may
            ' have several values per element); otherwise each comes after its attributes.
            If IDimensionalAttributesOption = 3 Then
                If bPossAttr(IDimFld(I)) Then
                    N2 = N2 + 1
                    ISrtFld(N2) = IDimFld(I) 'Possible Attribute Field.
                    bPossAttr(IDimFld(I)) = False
                End If
            End If
        Next I
        For I = 1 To Nd
            For J = 1 To NAttrSel(I)
                If bPossAttr(AttrSel(J, I)) = True Then
                    N2 = N2 + 1
                    ISrtFld(N2) = AttrSel(J, I)
                    bPossAttr(AttrSel(J, I)) = False
                End If
            Next
            If Not IDimensionalAttributesOption = 3 Then
                If bPossAttr(IDimFld(I)) Then
                    N2 = N2 + 1
                    ISrtFld(N2) = IDimFld(I)
                    bPossAttr(IDimFld(I)) = False
                End If
            End If
        Next I
        ' SetSort replaces DV, which every later read of GetAtVal uses.
        UpdateStatusText("Sorting the Data Table...", NSrc)
        SetSort(N2, ISrtFld)
    End Sub
    ''' <summary>
    ''' Creates the Access schema. The Dimensions list holds one row per title. Each dimension table
    ''' holds ID, title, one column per attribute and MDA_Element_Type. Numbers holds an ID, one ID
    ''' column per dimension, the value and NA, with a foreign key to each dimension table. Two
    ''' empty calculation tables follow. Errors are not caught here; they surface in the caller.
    ''' </summary>
    Private Function CreateMDAAccessTables(ByRef MYCat As ADOX.Catalog) As Boolean
        Dim myConn As New ADODB.Connection
        Dim rs As New ADODB.Recordset
        Dim tbl As New ADOX.Table
        Dim NewI As New ADOX.Index
        Dim T() As ADOX.Table = Nothing
        ' T(1..NDim) hold the dimension tables until their foreign keys are made. T(0) is reused
        ' for Numbers and then the calculation tables.
        ReDim T(NDim)
        Dim NewF As ADOX.Column
        Dim NewK As ADOX.Key
        tbl = New ADOX.Table
        tbl.Name = "Dimensions"
        tbl.Columns.Append("Value", ADOX.DataTypeEnum.adVarWChar, 50)
        MYCat.Tables.Append(tbl)
        myConn = MYCat.ActiveConnection
        ' 2 and 3 are the ADO values for a dynamic cursor and optimistic locking, needed for
        ' AddNew/Update.
        rs.Open("Select * From Dimensions", myConn, 2, 3)
        For I = 1 To NDim
            rs.AddNew()
            rs.Fields("Value").Value = DimTit(I)
            rs.Update()
        Next I
        rs.Close()
        For I = 1 To NDim
            T(I) = New ADOX.Table
            T(I).Name = DimTit(I)
            With T(I)
                ' Column order matters: FillMDAAccessTables writes by position, with 0 the ID, 1
                ' the title, 2 onward the attributes, and MDA_Element_Type last.
                .Columns.Append(DimTit(I) & "_ID", ADOX.DataTypeEnum.adInteger)
                .ParentCatalog = MYCat
                .Columns.Append(DimTit(I), ADOX.DataTypeEnum.adVarWChar, MaxTitLen)
                If NAttrSel(I) > 0 Then
                    For J = 1 To NAttrSel(I)
                        NewF = New ADOX.Column
                        ' The column needs its parent catalog before provider properties such as
                        ' Nullable can be set.
                        NewF.let_ParentCatalog(MYCat)
                        NewF.Name = RQ(AtFldTit(AttrSel(J, I)))
                        NewF.Type = ADOX.DataTypeEnum.adVarWChar
                        NewF.Properties("Nullable").Value = True
                        .Columns.Append(NewF, ADOX.DataTypeEnum.adVarWChar)
                    Next J
                End If
                .Columns.Append("MDA_Element_Type", ADOX.DataTypeEnum.adVarWChar)
                NewI = New ADOX.Index
                With NewI
                    .Name = DimTit(I) & "_IDX"
                    .PrimaryKey = True
                    .Unique = True
                    .Columns.Append(DimTit(I) & "_ID", ADOX.DataTypeEnum.adVarWChar)
                End With
                .Indexes.Append(NewI)
            End With
            MYCat.Tables.Append(T(I))
            NewI = Nothing
        Next I

        'Re-establish the Connection
        myConn = MYCat.ActiveConnection
        T(0) = New ADOX.Table
        T(0).Name = "Numbers"
        With T(0)
            ' Numbers_ID first, then the dimension IDs in dimension order, then the value and NA
            ' flag. The fill writes fields 1..NDim, NDim+1 and NDim+2 by position in this order.
            .Columns.Append("Numbers_ID", ADOX.DataTypeEnum.adInteger)
            For I = 1 To NDim
                .Columns.Append(DimTit(I) & "_ID", ADOX.DataTypeEnum.adInteger)
            Next I
            .Columns.Append("Numbers", ADOX.DataTypeEnum.adDouble)
            .Columns.Append("NA", ADOX.DataTypeEnum.adSmallInt)
            NewI = New ADOX.Index

            With NewI
                .Name = "Numbers_IDX"
                .PrimaryKey = True
                .Unique = True
                .Columns.Append("Numbers_ID", ADOX.DataTypeEnum.adVarWChar)
            End With
            .Indexes.Append(NewI)
        End With
        NewI = Nothing
        MYCat.Tables.Append(T(0))

        'Create the Foreign Keys of the Numbers table
        For I = 1 To NDim
            ' One foreign key per dimension, linking its ID column in Numbers to the matching
            ' column of the dimension table.
            NewK = New ADOX.Key
            With NewK
                .Name = "Numbers" & T(I).Name
                .RelatedTable = T(I).Name    'Related Table 
                .Type = ADOX.KeyTypeEnum.adKeyForeign
                .Columns.Append(T(I).Name & "_ID", ADOX.DataTypeEnum.adVarWChar)
                .Columns(T(I).Name & "_ID").RelatedColumn = T(I).Name & "_ID" 'Related Field
            End With
            T(0).Keys.Append(NewK, ADOX.KeyTypeEnum.adKeyPrimary)
            NewK = Nothing
            T(I) = Nothing
        Next I

        T(0) = Nothing
        T(0) = New ADOX.Table
        ' Created empty; the build writes no rows to it.
        T(0).Name = "MDA_Calculations"

        With T(0)
            .Columns.Append("Dimension_No", ADOX.DataTypeEnum.adInteger)
            .Columns.Append("Item_ID", ADOX.DataTypeEnum.adInteger)
            .Columns.Append("Calc_Type", ADOX.DataTypeEnum.adInteger)
            .Columns.Append("Val1", ADOX.DataTypeEnum.adVarWChar)
            .Columns.Append("Val2", ADOX.DataTypeEnum.adVarWChar)
            .Columns.Append("Val3", ADOX.DataTypeEnum.adVarWChar)
            .Columns.Append("Val4", ADOX.DataTypeEnum.adVarWChar)
        End With
        MYCat.Tables.Append(T(0))


        T(0) = New ADOX.Table
        T(0).Name = "MDA_Calculations_Agg"
        With T(0)
            .Columns.Append("ID", ADOX.DataTypeEnum.adVarWChar, 36)
            .Columns.Append("Val1", ADOX.DataTypeEnum.adVarWChar)
        End With
        MYCat.Tables.Append(T(0))
        Return (False)

    End Function
    ''' <summary>
    ''' Builds the same schema as CreateMDAAccessTables with T-SQL. It opens a new connection to the
    ''' target database and hands it back through myConn for FillMDASSTables. On any exception it
    ''' shows the details and returns True.
    ''' </summary>
    Private Function CreateMDASSTables(ByRef myConn As System.Data.SqlClient.SqlConnection) As Boolean
        'This is called if the DatabaseType is SQL Server.  This will create the Tables in the 
        'Sql Server Database.
        'Establish the SqlConnection.
        Dim strCmd As String
        Try
            If MDASSAuthenticationType = ESSAuthenticationType.eWindowsAuthentication Then
                strCmd = "Server=" & MDASServer & ";database=" & MDADb & ";Integrated Security=SSPI;"
            Else
                strCmd = "Server=" & MDASServer & ";uid=" & MDASSUsername & _
                        ";pwd=" & MDASSPassword & ";database=" & MDADb
            End If

            myConn = New System.Data.SqlClient.SqlConnection(strCmd)
            myConn.Open()

            'Create the table of dimension titles
            strCmd = "CREATE TABLE Dimensions (Value varchar(50))"
            Dim command As New System.Data.SqlClient.SqlCommand(strCmd, myConn)
            command.ExecuteNonQuery()
            For I = 1 To NDim
                strCmd = "INSERT Dimensions VALUES (@Value)"
                command = New System.Data.SqlClient.SqlCommand(strCmd, myConn)
                ' A Nothing title is inserted as an empty string.
                command.Parameters.AddWithValue("@Value", If(DimTit(I), ""))
                command.ExecuteNonQuery()
            Next I
            For I = 1 To NDim
                ' Each dimension table is named after its title, with the ID as clustered primary
                ' key and the title limited to MaxTitLen characters.
                strCmd = "CREATE TABLE " & AddBraket(DimTit(I)) & "( " & _
                            AddBraket(DimTit(I) & "_ID") & " int  PRIMARY KEY CLUSTERED, " & _
                            AddBraket(DimTit(I)) & " varchar(" & MaxTitLen.ToString & "), "
                If NAttrSel(I) > 0 Then
                    For J = 1 To NAttrSel(I)
                        strCmd = strCmd & RQ(AtFldTit(AttrSel(J, I))) & " varchar(50) NULL, "
                    Next J
                End If
                strCmd = strCmd & "MDA_Element_Type varchar(15))"
                command = New System.Data.SqlClient.SqlCommand(strCmd, myConn)
                command.ExecuteNonQuery()
            Next I
            ' The column order matches the positional INSERT in FillMDASSTables: ID, one ID per
            ' dimension, value, then NA.
            strCmd = "CREATE TABLE Numbers ( Numbers_ID int  PRIMARY KEY CLUSTERED, "
            For I = 1 To NDim
                strCmd = strCmd & AddBraket(DimTit(I) & "_ID") & " int, "
            Next I
            strCmd = strCmd & "Numbers float, "
            strCmd = strCmd & "NA smallint) "
            command = New System.Data.SqlClient.SqlCommand(strCmd, myConn)
            command.ExecuteNonQuery()

            strCmd = "CREATE TABLE MDA_Calculations ( Dimension_No int, Item_ID int, Calc_Type int, Val1 varchar(50), Val2 varchar(50), Val3 varchar(50), Val4 varchar(50)) "
            command = New System.Data.SqlClient.SqlCommand(strCmd, myConn)
            command.ExecuteNonQuery()

            strCmd = "CREATE TABLE MDA_Calculations_Agg ( ID varchar(36), Val1 varchar(50)) "
            command = New System.Data.SqlClient.SqlCommand(strCmd, myConn)
            command.ExecuteNonQuery()

            CreateMDASSTables = False
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Return True
        End Try

    End Function
    ''' <summary>
    ''' First writes every dimension table, then the Numbers table. Element IDs are the positions in
    ''' EleTit before SortCWB re-sorts it, and ITit carries those IDs through the sort. Returns True
    ''' when the user cancels, when there are no source rows, or on an error. Each of these leads
    ''' MDAAccessBuildDatabase to delete the file.
    ''' </summary>
    Private Function FillMDAAccessTables(ByRef MYCat As ADOX.Catalog) As Boolean
        Dim myConn As New ADODB.Connection
        Dim rs As New ADODB.Recordset
        FillMDAAccessTables = False
        Dim AtVal(,) As String = Nothing
        Dim Calc() As Integer
        Try


            ' The measure arrays are sized by the element count of the last dimension, because
            ' MeasVal is indexed by IElp(NDim).
            ReDim Preserve MeasTyp(NElmt(NDim))
            ReDim Preserve MeasVal(NElmt(NDim))
            ReDim Preserve MeasAdd(NElmt(NDim))
            ReDim Preserve MeasNAND(NElmt(NDim))
            myConn = MYCat.ActiveConnection

            If Not FillMDAAccessTables Then
                For I = 1 To NDim
                    UpdateStatusText("Building " & DimTit(I) & " Table...", NElmt(I))
                    rs.Open(AddBraket(DimTit(I)), myConn, 2, 3)
                    ' The Measures dimension has no attribute columns, so MDA_Element_Type is
                    ' field 2 there.
                    If I = NDim And bAddMeasureDim Then
                        For J = 1 To NElmt(I)
                            rs.AddNew()
                            rs.Fields(0).Value = J
                            rs.Fields(1).Value = RQ(MeasTit(J))
                            rs.Fields(2).Value = "Base_Element"
                            rs.Update()
                        Next J
                    Else
                        ' SetAttributeValues fills AtVal(element, attribute) for this dimension.
                        ' AtVal keeps its previous contents when the dimension has no attributes,
                        ' but then the K loop below does not run.
                        If NAttrSel(I) > 0 Then
                            ReDim AtVal(NElmt(I), NAttrSel(I))
                            SetAttributeValues(I, AtVal)
                        End If
                        For J = 1 To NElmt(I)
                            rs.AddNew()
                            rs.Fields(0).Value = J
                            rs.Fields(1).Value = RQ(EleTit(J, I).ToString)
                            For K = 1 To NAttrSel(I)
                                rs.Fields(K + 1).Value = RQ(AtVal(J, K))
                            Next K
                            rs.Fields(NAttrSel(I) + 2).Value = "Base_Element"
                            If FillMDAAccessTables Then Exit For
                            rs.Update()
                            ' A cancel during a dimension table stops both loops and skips the
                            ' Numbers phase.
                            If UpdateStatusForm(J, NElmt(I)) Then
                                FillMDAAccessTables = True
                                Exit For
                            End If
                        Next J
                        If FillMDAAccessTables Then Exit For
                    End If
                    rs.Close()
                Next I
            End If
            If Not FillMDAAccessTables Then
                UpdateStatusText("Building Numbers Table...", NSrc)
                For I = 1 To NDim
                    ' Sorts the titles of each real dimension after the dimension tables have been
                    ' written, so the stored IDs stay as they were and are recovered through ITit.
                    If I < NDim Or Not bAddMeasureDim Then SortCWB(EleTit, ITit, NElmt(I), I)
                Next I
                ' Row-major strides. Example: NElmt = 4, 5, 2 gives Calc = 10, 2, 1. The cell with
                ' IDs (2, 3, 1) gets IAccRec = 1 + (3-1)*2 + (2-1)*10 = 15, within 1..40.
                ReDim Calc(MaxDim)
                Calc(NDim) = 1
                For I = NDim - 1 To 1 Step -1
                    Calc(I) = Calc(I + 1) * NElmt(I + 1)
                Next I
                IRow = 1
                ' An empty source is reported as True, so the caller treats it like a cancel.
                If NSrc < 1 Then Return (True)
                IWritRec = 0
                ReDim IElp(NDim)
                ' Clearing LastTit makes the first row look up every title.
                ReDim LastTit(NDim)
                IAccRec = 0
                rs.Open("Numbers", myConn, 2, 3)
                bEnd = False
                ' Each pass of TableGetOutRec consumes one group of rows that share the titles of
                ' dimensions 1..NDim-1 and leaves the sums in MeasVal.
                Do While Not bEnd
                    TableGetOutRec(bEnd)
                    ' A cancel seen while reading writes nothing more.
                    FillMDAAccessTables = fShwStat.INTERUPT
                    If FillMDAAccessTables Then Exit Do

                    For J = 1 To NElmt(NDim)
                        IElp(NDim) = J
                        ' Only nonzero cells get a Numbers row. A sum of exactly zero is not
                        ' stored, and an NA/ND cell is stored because its value is negative.
                        If MeasVal(J) <> 0 Then
                            rs.AddNew()
                            For I = 1 To NDim
                                rs.Fields(I).Value = IElp(I)
                            Next I
                            rs.Fields(NDim + 1).Value = MeasVal(J)
                            rs.Fields(NDim + 2).Value = MeasNAND(J)
                            IAccRec = J
                            For I = 1 To NDim - 1
                                IAccRec = IAccRec + (IElp(I) - 1) * Calc(I)
                            Next
                            rs.Fields("Numbers_ID").Value = IAccRec
                            Try
                                rs.Update()
                            Catch ex As Exception
                                MessageBox.Show("Build error encountered.", "Build error encountered.")
                                FillMDAAccessTables = True
                                Exit Do
                            End Try
                        End If
                    Next J
                    ' Progress is reported by source row, not by rows written.
                    FillMDAAccessTables = UpdateStatusForm(IRow, NSrc)
                    If bEnd Or FillMDAAccessTables Then Exit Do
                Loop
                rs.Close()
            End If
            myConn.Close()
        Catch ex As Exception
            MessageBox.Show("Exception during MDA Database Build: " & ex.Message, "Problem with Build")
            Return True
        End Try
    End Function
    ''' <summary>
    ''' Mirrors FillMDAAccessTables with INSERT statements sent over the open connection. The
    ''' connection is closed and disposed at the end whether the fill succeeds, is cancelled or
    ''' fails.
    ''' </summary>
    Private Function FillMDASSTables(ByRef myConn As System.Data.SqlClient.SqlConnection) As Boolean
        Dim AtVal(,) As String = Nothing
        Dim Calc() As Integer
        Dim strCmd As String
        Dim command As System.Data.SqlClient.SqlCommand
        FillMDASSTables = False
        Try
            ReDim Preserve MeasTyp(NElmt(NDim))
            ReDim Preserve MeasVal(NElmt(NDim))
            ReDim Preserve MeasAdd(NElmt(NDim))
            ReDim Preserve MeasNAND(NElmt(NDim))

            If Not FillMDASSTables Then
                For I = 1 To NDim
                    UpdateStatusText("Building " & DimTit(I) & " Table...", NElmt(I))
                    If I = NDim And bAddMeasureDim Then
                        For J = 1 To NElmt(I)
                            strCmd = "INSERT " & AddBraket(DimTit(I)) & " VALUES (" & _
                                     J.ToString & ", " & "'" & RQ(MeasTit(J)) & "', 'Base_Element') "
                            command = New System.Data.SqlClient.SqlCommand(strCmd, myConn)
                            command.ExecuteNonQuery()
                        Next J
                    Else
                        If NAttrSel(I) > 0 Then
                            ReDim AtVal(NElmt(I), NAttrSel(I))
                            SetAttributeValues(I, AtVal)
                        End If
                        For J = 1 To NElmt(I)
                            strCmd = "INSERT " & AddBraket(DimTit(I)) & " VALUES (" & _
                                       J.ToString & ", " & "'" & RQ(EleTit(J, I).ToString) & "', "
                            For K = 1 To NAttrSel(I)
                                strCmd = strCmd & "'" & RQ(AtVal(J, K)) & "', "
                            Next K
                            strCmd = strCmd & "'Base_Element') "
                            command = New System.Data.SqlClient.SqlCommand(strCmd, myConn)
                            command.ExecuteNonQuery()

                            If FillMDASSTables Then Exit For

                            If UpdateStatusForm(J, NElmt(I)) Then
                                FillMDASSTables = True
                                Exit For
                            End If
                        Next J
                        If FillMDASSTables Then Exit For
                    End If
                Next I
            End If
            If Not FillMDASSTables Then
                UpdateStatusText("Building Numbers Table...", NSrc)
                For I = 1 To NDim
                    If I < NDim Or Not bAddMeasureDim Then SortCWB(EleTit, ITit, NElmt(I), I)
                Next I
                ReDim Calc(MaxDim)
                Calc(NDim) = 1
                For I = NDim - 1 To 1 Step -1
                    Calc(I) = Calc(I + 1) * NElmt(I + 1)
                Next I
                IRow = 1
                If NSrc < 1 Then Return (True)
                IWritRec = 0
                ReDim IElp(NDim)
                ReDim LastTit(NDim)
                IAccRec = 0

                bEnd = False
                Do While Not bEnd
                    TableGetOutRec(bEnd)
                    FillMDASSTables = fShwStat.INTERUPT
                    If FillMDASSTables Then Exit Do
                    For J = 1 To NElmt(NDim)
                        IElp(NDim) = J
                        If MeasVal(J) <> 0 Then
                            IAccRec = J
                            For I = 1 To NDim - 1
                                IAccRec = IAccRec + (IElp(I) - 1) * Calc(I)
                            Next
                            strCmd = "INSERT Numbers VALUES (" & IAccRec.ToString & ", "
                            For I = 1 To NDim
                                strCmd = strCmd & IElp(I).ToString & ", "
                            Next I
                            ' The invariant culture keeps the decimal separator a period, as T-SQL
                            ' numeric literals require, whatever the machine's locale.
                            strCmd = strCmd & MeasVal(J).ToString(System.Globalization.CultureInfo.InvariantCulture) & ", "
                            ' CInt(True) is -1 in Visual Basic, so Abs makes the NA column 1 for
                            ' NA/ND and 0 otherwise.
                            strCmd = strCmd & Math.Abs(CInt(MeasNAND(J))).ToString & ") "
                            Try
                                command = New System.Data.SqlClient.SqlCommand(strCmd, myConn)
                                command.ExecuteNonQuery()
                            Catch ex As Exception
                                MessageBox.Show("Build error encountered." & vbCrLf & _
                                                ex.Message, "Build error encountered.")
                                FillMDASSTables = True
                                Exit Do
                            End Try
                        End If
                    Next J
                    FillMDASSTables = UpdateStatusForm(IRow, NSrc)
                    If bEnd Or FillMDASSTables Then Exit Do
                Loop
            End If
        Catch ex As Exception
            MessageBox.Show("Exception during MDA Database Build: " & ex.Message, "Problem with Build")
            FillMDASSTables = True
        End Try
        myConn.Close()
        myConn.Dispose()
    End Function

    ''' <summary>
    ''' Returns True on cancel or failure, and in that case deletes the partly built file. The size
    ''' label is an estimate: for example NOutRecs = 50000 gives 50000*8\1000 + 176 = 576k.
    ''' </summary>
    Private Function MDAAccessBuildDatabase() As Boolean
        Dim myConn As New ADODB.Connection
        Dim rs As New ADODB.Recordset
        Dim rs2 As New ADODB.Recordset
        Dim MYCat As New ADOX.Catalog

        If fShwStat Is Nothing Then
            fShwStat = New frmShwStat
        End If
        IDBSize = NOutRecs * 8 \ 1000 + 176
        fShwStat.lblDiskSpace.Text = CStr(IDBSize) & "k"
        fShwStat.lblNumRecs.Text = CStr(NSrc)
        UpdateStatusText("Create Database...", NSrc)
        ' Jet 4.0 creates the database file at the MDADb path.
        strCnn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MDADb & ";"
        MYCat.Create(strCnn)
        MDAAccessBuildDatabase = CreateMDAAccessTables(MYCat)
        If Not MDAAccessBuildDatabase Then
            MDAAccessBuildDatabase = FillMDAAccessTables(MYCat)
        End If

        ' Detaches the catalog's connection before the file may be deleted.
        MYCat.ActiveConnection = Nothing
        If MDAAccessBuildDatabase Then
            MessageBox.Show(MDADb & " creation was cancelled.  The file will be deleted.", _
                            "MDA Build Cancelled.", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Try
                Kill(MDADb)
            Catch ex As Exception
                MessageBox.Show("Unable to Delete file: " & vbCrLf & MDADb & vbCrLf & vbCrLf & ex.Message, _
                                 "Unable to Delete file.", MessageBoxButtons.OK)
            End Try
        Else
            fShwStat.HScroll1.Value = 100
            MessageBox.Show("MDA Database:" & vbCrLf & vbCrLf & MDADb & _
                            vbCrLf & vbCrLf & " has been built." & vbCrLf & vbCrLf, _
                            "MDA Database Build Completed.", MessageBoxButtons.OK, _
                             MessageBoxIcon.Information)
        End If
        fShwStat.Close()
        fShwStat.Dispose()
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
    End Function
    ''' <summary>
    ''' Returns True on cancel or failure. Unlike the Access path, a cancelled SQL Server database
    ''' is left in place; only the connection is closed.
    ''' </summary>
    Private Function MDASSBuildDatabase() As Boolean
        Dim myConn As SqlConnection = Nothing

        If fShwStat Is Nothing Then
            fShwStat = New frmShwStat
        End If
        IDBSize = NOutRecs * 8 \ 1000 + 176
        fShwStat.lblDiskSpace.Text = CStr(IDBSize) & "k"
        fShwStat.lblNumRecs.Text = CStr(NSrc)

        UpdateStatusText("Create Database...", NSrc)

        MDASSBuildDatabase = CreateSSDatabase(myConn)
        If Not MDASSBuildDatabase Then
            MDASSBuildDatabase = CreateMDASSTables(myConn)
        End If

        ' Filling runs only when both the database and the tables were created.
        If Not MDASSBuildDatabase Then MDASSBuildDatabase = FillMDASSTables(myConn)
        If MDASSBuildDatabase Then
            If Not myConn Is Nothing AndAlso myConn.State = ConnectionState.Open Then myConn.Close()
            MessageBox.Show(MDADb & " creation was cancelled.", _
                            "MDA Build Cancelled.", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            fShwStat.HScroll1.Value = 100
            MessageBox.Show("MDA Database:" & vbCrLf & vbCrLf & MDADb & _
                            vbCrLf & vbCrLf & " has been built." & vbCrLf & vbCrLf, _
                            "MDA Database Build Completed.", MessageBoxButtons.OK, _
                             MessageBoxIcon.Question)
        End If
        fShwStat.Close()
        fShwStat.Dispose()
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
    End Function
    ''' <summary>
    ''' Connects to master and counts databases with the target name through a parameter. If one
    ''' exists, the user must agree before it is dropped, and then the database is created. Returns
    ''' True on any error or when the user declines. myConn is left open on master.
    ''' </summary>
    Public Function CreateSSDatabase(ByRef myConn As System.Data.SqlClient.SqlConnection) As Boolean
        'Create a new Sql Server Database
        Dim MyCmd As SqlClient.SqlCommand
        Dim IFND As Integer
        Dim strCmd As String
        Try
            If MDASSAuthenticationType = ESSAuthenticationType.eWindowsAuthentication Then
                strCmd = "Server=" & MDASServer & ";Initial Catalog=master;Integrated Security=SSPI;"
            Else
                strCmd = "Server=" & MDASServer & ";uid=" & MDASSUsername & ";pwd=" & _
                MDASSPassword & ";database=master"
            End If
            myConn = New System.Data.SqlClient.SqlConnection(strCmd)
            myConn.Open()
            strCmd = "USE master SELECT Count(*) FROM sys.databases WHERE [name]=@name"
            MyCmd = New SqlCommand(strCmd, myConn)
            MyCmd.Parameters.AddWithValue("@name", If(MDADb, ""))
            IFND = CInt(MyCmd.ExecuteScalar)
        Catch ex As Exception
            MsgBox("There was a problem checking for the old database: " & MDADb & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Information, "Database Overwrite Problem.")
            Return (True)
        End Try
        If IFND > 0 Then
            Dim IResp As Integer = MsgBox(MDADb & " already exists." & vbCrLf & vbCrLf & _
                                        "Overwrite it?", _
                                        MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, _
                                        "Overwrite the Sql Server Database?")
            ' Both No and Cancel stop the build.
            If IResp = MsgBoxResult.No Or IResp = MsgBoxResult.Cancel Then Return (True)
            Try
                ' Doubling "]" keeps the name inside the bracket quoting; for example a]b becomes
                ' [a]]b].
                strCmd = "DROP DATABASE [" & Replace(MDADb, "]", "]]") & "]"
                MyCmd = New SqlCommand(strCmd, myConn)
                MyCmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("There was a problem deleting the old database: " & MDADb & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Information, "Database Overwrite Problem.")
                Return (True)
            End Try
        End If
        Try
            strCmd = "CREATE DATABASE [" & Replace(MDADb, "]", "]]") & "]"
            MyCmd = New SqlCommand(strCmd, myConn)
            MyCmd.ExecuteNonQuery()
            CreateSSDatabase = False
        Catch ex As Exception
            MsgBox("There was a problem creating the new database: " & MDADb & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Information, "Database Creating Problem.")
            Return (True)
        End Try
    End Function
    ''' <summary>
    ''' Reads rows of DV from IRow onward while the titles of dimensions 1..NDim-1 stay the same,
    ''' adding each measure into MeasVal at its last-dimension element. It returns with IRow on the
    ''' first row of the next group, or with bEnd True after row NSrc. Example: rows (A1, 5), (A1,
    ''' 3), (A2, 4) with one measure give MeasVal(1) = 8 on the first call and 4 on the second.
    ''' </summary>
    Public Sub TableGetOutRec(ByRef bEnd As Boolean)
        'Read the table to get the next record.
        Dim bUnmatch As Boolean = False
        Dim bUnmatchM As Boolean = False
        Dim I As Integer
        Dim IFld As Integer
        Try

            ' On cancel it returns with bEnd unchanged, and the caller then reads
            ' fShwStat.INTERUPT.
            If UpdateStatusForm(IRow, NSrc) Then
                fShwStat.Close()
                Exit Sub
            End If
            For I = 1 To NDim - 1
                IFld = IDimFld(I)
                Tit = GetAtVal(IRow, IFld)
                If Tit <> LastTit(I) Then
                    ' The position SrchCL2D finds in the sorted EleTit column is translated
                    ' through ITit into the element ID stored in the dimension table.
                    SrchCL2D(Tit, EleTit, I, NElmt(I), IMode, IPOS, False)
                    IPOS = ITit(IPOS, I)
                    ' Only the first unmatched title in each call is shown. The row is still used
                    ' with whatever IPOS holds.
                    If IMode = 0 Then
                        If Not bUnmatch Then
                            MessageBox.Show(Tit & " not found in Titles.", "Oops - problem", MessageBoxButtons.OK)
                        End If
                        bUnmatch = True
                    End If
                    IElp(I) = IPOS
                    LastTit(I) = Tit
                End If
            Next I
            ' The cell totals are cleared at the start of every output record.
            For I = 1 To NElmt(NDim)
                MeasVal(I) = 0
                MeasNAND(I) = False
            Next I
            Do While Not bEnd
                For I = 1 To NMeasSel
                    ' A measure already flagged NA/ND keeps its NA/ND value, and later rows of the
                    ' group are not read for it.
                    If Not MeasNAND(I) Then MeasAdd(I) = GetValFromTableRow(IRow, MeasSel(I), MeasNAND(I))
                Next I
                ' Without a Measures dimension the last dimension is a real field that may change
                ' from row to row inside a group. Each row therefore looks up its own MeasVal
                ' slot, and all measures of that row add into it.
                If Not bAddMeasureDim Then
                    IFld = IDimFld(NDim)
                    Tit = GetAtVal(IRow, IFld)
                    If Tit <> LastTit(NDim) Then
                        SrchCL2D(Tit, EleTit, NDim, NElmt(NDim), IMode, IPOS, False)
                        IPOS = ITit(IPOS, NDim)
                        If IMode = 0 Then
                            If Not bUnmatchM Then
                                MessageBox.Show(Tit & " not found in Titles.", "Oops - problem", MessageBoxButtons.OK)
                            End If
                            bUnmatchM = True
                        End If
                        IElp(NDim) = IPOS
                        LastTit(NDim) = Tit
                    End If
                End If
                For I = 1 To NMeasSel
                    If bAddMeasureDim Then IElp(NDim) = I
                    ' An NA/ND value replaces the cell total instead of being added to it.
                    If MeasNAND(I) Then
                        MeasVal(IElp(NDim)) = MeasAdd(I)
                    Else
                        'Add the Value from the Table to the Matrix Element Value 
                        MeasVal(IElp(NDim)) += MeasAdd(I)
                    End If
                Next I

                IRow = IRow + 1 'Increment the Table Row
                If IRow > NSrc Then
                    bEnd = True
                Else
                    ' Only dimensions 1..NDim-1 mark a group boundary. Changes in the last
                    ' dimension stay within the same call.
                    For I = 1 To NDim - 1
                        Tit = GetAtVal(IRow, IDimFld(I))
                        If Tit <> LastTit(I) Then Exit Sub
                    Next I
                End If
            Loop
        Catch ex As Exception
            MessageBox.Show("Exception occurred on Input Row " & IRow.ToString & _
                            " during MDA Database Numbers Table create: " & vbCrLf & ex.Message, _
                             "Unexpected Input Data", MessageBoxButtons.OK)
            bEnd = True
        End Try
    End Sub
    ''' <summary>
    ''' Maps Y to 1, N to 0, NA and ND to VALNA and VALND with bNAND set, and dates to 0; other text
    ''' that is not numeric also gives 0. Example: the text "NA" returns -128 with bNAND True, while
    ''' a numeric -128 returns -128.00001 with bNAND False.
    ''' </summary>
    Public Function GetValFromTableRow(ByVal IRow As Integer, ByVal IFld As Integer, _
                                        ByRef bNAND As Boolean) As Double
        'Finds the value in the table that will be added to the measure table.
        bNAND = False
        Dim Tit As String = GetAtVal(IRow, IFld)
        Select Case AtFldTyp(IFld)
            Case eFldType.String
                If Tit = "Y" Then
                    Tit = "1"
                ElseIf Tit = "N" Then
                    Tit = "0"
                ElseIf Tit = "NA" Then
                    Tit = "-128"
                    bNAND = True
                ElseIf Tit = "ND" Then
                    Tit = "-256"
                    bNAND = True
                End If
            ' Date fields always contribute 0.
            Case eFldType.DateTime
                Tit = "0"
        End Select
        Try
            VALL = Convert.ToDouble(Tit)
        Catch
            VALL = 0
        End Try
        If Not bNAND Then
            If VALL = VALNA Then
                VALL = VALNA - 0.00001
            ElseIf VALL = VALND Then
                VALL = VALND - 0.00001
            End If
        End If

        Return VALL
    End Function
    ''' <summary>
    ''' Shows progress in tenths of a percent and pumps messages so the cancel button can set
    ''' INTERUPT, whose value is returned. Example: ICnt 250 of NCnt 1000 gives IPercent 250 and PER
    ''' 25. ICnt is capped at NCnt so the bar never passes 100.
    ''' </summary>
    Public Function UpdateStatusForm(ByVal ICnt As Integer, ByVal NCnt As Integer) As Boolean
        'Check Interupt Key
        If ICnt > NCnt Then ICnt = NCnt
        IPercent = CInt(CSng(ICnt) / CSng(NCnt) * 1000)
        PER = IPercent / 10
        fShwStat.HScroll1.Value = CInt(PER)
        fShwStat.lblNumCopied.Text = ICnt.ToString
        fShwStat.lblPercentComplete.Text = PER.ToString
        fShwStat.Refresh()
        Application.DoEvents()
        UpdateStatusForm = fShwStat.INTERUPT
    End Function
    ''' <summary>
    ''' Any exception from the status form is swallowed, so a status update never stops the build.
    ''' </summary>
    Public Sub UpdateStatusText(ByVal sTxt As String, ByVal NCnt As Integer)
        Try
            '
            ' Show Status Form
            '
            fShwStat.SS.Items("lblStatus").Text = sTxt
            fShwStat.lblNumRecs.Text = NCnt.ToString
            fShwStat.Show()
        Catch e As Exception
            'Status Form is already being displayed.
        End Try
    End Sub
    ''' <summary>
    ''' Matches case-insensitively. Any name not listed, such as int64 or double, becomes
    ''' eFldType.Number.
    ''' </summary>
    Public Shared Function ISetFldTyp(ByRef strFldType As String) As Integer
        'Sets IFldTyp value.
        'Setup default field types.
        Select Case LCase(strFldType)
            Case "string"
                ISetFldTyp = eFldType.String
            Case "date", "datetime"
                ISetFldTyp = eFldType.DateTime
            Case "int32", "integer", "int16"
                'Int64 or Long not included.
                ISetFldTyp = eFldType.Integer
            Case Else
                ISetFldTyp = eFldType.Number
        End Select
        Return ISetFldTyp
    End Function

    ''' <summary>
    ''' Makes two passes over the dimension fields. The first counts distinct titles to find
    ''' MaxNElmt, the Measures dimension is then appended, and the second fills EleTit and ITit in
    ''' sorted order. Each dimension title is used as a DV column name, so it must match a data
    ''' table column.
    ''' </summary>
    Public Function GetDistinctDimTitles(ByRef DV As DataView) As Boolean
        'DV Dimension Fields Sorted.
        'Get the number of distinct elements and their titles in a form suitable
        'for the matrix titles.
        'Building MD Matrix form fields
        Dim D As Integer
        Dim sTit As String
        Dim NE As Integer
        MaxNElmt = 0
        For D = 1 To NDim
            DV.Sort = AddBraket(DimTit(D))
            NE = 0
            If DV.Count > 0 Then
                NE = 1
                sTit = StrV2(DV(0), DimTit(D), AtFldTyp(IDimFld(D)))
                ' Counts changes between adjacent sorted values. For example a, a, b, c gives NE =
                ' 3.
                For J = 1 To DV.Count
                    If sTit <> StrV2(DV(J - 1), DimTit(D), AtFldTyp(IDimFld(D))) Then
                        NE += 1
                        sTit = StrV2(DV(J - 1), DimTit(D), AtFldTyp(IDimFld(D)))
                    End If
                Next J
                NElmt(D) = NE
                If NE > MaxNElmt Then MaxNElmt = NE
            End If
        Next D
        If bAddMeasureDim Then
            NDim += 1
            ' The Measures dimension gets titles and elements only while NDim stays within MaxDim,
            ' although NDim has already been incremented.
            If NDim <= 7 Then
                If NMeasSel >= MaxNElmt Then MaxNElmt = NMeasSel
                DimTit(NDim) = "Measures"
                J = 0
                D = 0
                ' Keeps the Measures title unique among the other dimension titles by trying
                ' Measures1, Measures2 and so on. The scan restarts after each rename.
                Do While D < NDim - 1
                    D += 1
                    If DimTit(D) = DimTit(NDim) Then
                        J = J + 1
                        DimTit(NDim) = "Measures" & J.ToString
                        D = 0
                    End If
                Loop
                NElmt(NDim) = NMeasSel
            End If
        End If
        ' Sized after the Measures dimension is added so its column fits.
        ReDim EleTit(MaxNElmt, NDim)
        ReDim ITit(MaxNElmt, NDim)
        For D = 1 To NDim
            If D < NDim Or Not bAddMeasureDim Then
                DV.Sort = AddBraket(DimTit(D))
                NE = 0
                If DV.Count > 0 Then
                    NE = 1
                    EleTit(NE, D) = StrV2(DV(0), DimTit(D), AtFldTyp(IDimFld(D)))
                    ITit(NE, D) = NE
                    For J = 2 To DV.Count
                        If EleTit(NE, D) <> StrV2(DV(J - 1), DimTit(D), AtFldTyp(IDimFld(D))) Then
                            NE += 1
                            EleTit(NE, D) = StrV2(DV(J - 1), DimTit(D), AtFldTyp(IDimFld(D)))
                            ITit(NE, D) = NE
                        End If
                    Next J
                    NElmt(D) = NE
                End If
            Else
                ' Measure titles become the elements of the Measures dimension in selection order,
                ' with IDs 1..NMeasSel.
                For J = 1 To NElmt(NDim)
                    EleTit(J, NDim) = MeasTit(J)
                    ITit(J, NDim) = J
                Next J
            End If
        Next D
    End Function
    ''' <summary>
    ''' Joins the names of ISortFld(1..NSort) with commas and replaces DV with a new view over
    ''' DataTbl in that order.
    ''' </summary>
    Public Sub SetSort(ByVal NSort As Integer, ByVal ISortFld() As Integer)
        'Create the sort order of the data for the MDA Database creation.
        Dim SortStr As String = ""
        For I = 1 To NSort
            SortStr = SortStr & AtFldTit(ISortFld(I))
            If I <> NSort Then SortStr = SortStr & ", "
        Next I
        DV = New DataView(DataTbl, Nothing, SortStr, DataViewRowState.CurrentRows)
        DV.Sort = SortStr
    End Sub
    ''' <summary>
    ''' DBNull becomes the text "null", so missing values form an element of their own rather than
    ''' failing.
    ''' </summary>
    Public Function StrV2(ByRef rw As DataRowView, ByVal fld As String, ByVal IFldTyp As Integer) As String
        'Provide the datarow, the field name to get the data from,
        'and the field type as indicated in the format description file.
        'and return the value as a string.  If date, use the format program
        'option to format the output.
        Dim strTmp As String
        If IsDBNull(rw(fld)) Then
            StrV2 = "null"
            Exit Function
        End If
        Select Case IFldTyp
            Case eFldType.String, eFldType.Number
                strTmp = rw(fld).ToString
            Case eFldType.DateTime
                If bDateTrunc Then
                    strTmp = Format(rw(fld), "yyyy/MM/dd")
                Else
                    strTmp = rw(fld).ToString
                End If
            Case eFldType.Integer
                ' Integers are rendered with zero decimal places.
                strTmp = FormatNumber(rw(fld), 0)
            Case Else
                strTmp = rw(fld).ToString

        End Select
        StrV2 = strTmp
    End Function
    ''' <summary>
    ''' IRec is 1-based, while DV is indexed from 0. Field numbers beyond the table yield "null".
    ''' </summary>
    Public Function GetAtVal(ByRef IRec As Integer, ByRef IFld As Integer) As String
        'Get the  Value for the Dimension Title Table, for the 
        'given iFld and iDim.
        If IFld > NDTFlds Then
            Return ("null")
        End If
        Return StrV2(DV(IRec - 1), AtFldTit(IFld), AtFldTyp(IFld))
    End Function
    ''' <summary>
    ''' Shell sort on column IDim of Titls for elements 1..N, moving ITTAB in step. The gap starts
    ''' at N/2 and halves until it reaches 0; for example N = 5 uses gaps 2 and then 1.
    ''' </summary>
    Private Shared Sub SortCWB(ByRef Titls(,) As String, ByRef ITTAB(,) As Integer, ByRef N As Integer, ByRef IDim As Integer)
        Dim Es As String
        Dim Ie As Integer
        Dim I As Integer
        Dim M As Integer
        Dim J As Integer
        Dim L As Integer
        Dim K As Integer
        K = N
5:      'Get new increment
        K = Int(K / 2)
        If K = 0 Then Exit Sub
        J = N - K
        M = 1
3:      'Get first element Index
        I = M
7:      'Compare elements at I and I+K.  If disordered, exchange 
        'them and step back by the increment
        L = I + K
        ' Pairs already in order need no swap and go straight to the next starting index.
        If Titls(I, IDim) <= Titls(L, IDim) Then GoTo 8
        Es = Titls(I, IDim)
        Titls(I, IDim) = Titls(L, IDim)
        Titls(L, IDim) = Es
        Ie = ITTAB(I, IDim)
        ITTAB(I, IDim) = ITTAB(L, IDim)
        ITTAB(L, IDim) = Ie
        ' After a swap the element moved down is compared again one gap lower, until it is in
        ' order or reaches index 1.
        I = I - K
        If I >= 1 Then GoTo 7
8:      'Increment and try again
        M = M + 1
        If M <= J Then GoTo 3
        GoTo 5
    End Sub
End Class
