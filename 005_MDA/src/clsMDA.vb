' Keeps a multidimensional array of numbers in a database and gives access to it by element
' position in each dimension. DbOpen connects, works out which dimensions hold areas, branches,
' measures and time, builds one element table per dimension in EleTabs, and derives the strides
' that turn a position tuple into a record number in the numbers table. Reads and writes go
' through DbReadByPos and DbWriteByPos. Any position beyond a dimension's base elements is sent to
' GetCalcValue, which builds the value from other reads, recursing as needed. DbCopy2NewMDA copies
' the current structure, selected elements and nonzero values into a new database. DbOpen must
' succeed before any other member that touches EleTabs, DTabs or the strides.
Option Explicit On

Imports GenSubs.GSubs
Imports System.Data.odbc
Imports System.Windows.Forms
Public Class clsMDA 

    ''' <summary>
    ''' Upper bound on the number of dimensions; the per-dimension arrays below are sized MaxDim + 1
    ''' so they can be indexed from 1.
    ''' </summary>
    Const MaxDim As Integer = 7
    ''' <summary>
    ''' Row count above which DbOpen flags the first attribute entry of a dimension's display list;
    ''' the copy routine also uses it as the final status scroll value.
    ''' </summary>
    Const MaxRowsIDSort As Integer = 100
    ''' <summary>
    ''' Set to 1 only after DbOpen reaches its end without error, and reset to 0 by DbClose.
    ''' </summary>
    Public IDbOpen As Integer
    Private mvarNDim As Integer

    ''' <summary>
    ''' Count of base (non-calculated) elements per dimension, indexed 1..NDim; positions above this
    ''' count in a dimension are calculations.
    ''' </summary>
    Private mvarNElmtNonCalc(MaxDim + 1) As Integer ' nonCalculations
    Private mvarNElmtA(MaxDim + 1) As Integer
    ''' <summary>
    ''' Stride of each dimension in the numbers table, filled at the end of DbOpen.
    ''' </summary>
    Private mvarNumRecsPerEle(MaxDim + 1) As Integer
    Public DimTit(MaxDim + 1) As String

    Private mvarMaxTitLen As Integer
    Private mvarDirectory As String
    Private mvarName As String
    Private mvarFullName As String
    Private mvarMaxNAtFld As Integer

    ''' <summary>
    ''' Element DataTables per dimension at 1..NDim, plus one extra empty table at NDim + 1; DbClose
    ''' disposes all of them.
    ''' </summary>
    Private DTabs(MaxDim + 3) As System.Data.DataTable
    Private EleTab As clsMDAEleTab
    Public EleTabs As clsMDAEleTabs
    Private WithEvents et As clsMDAEleTab


    Public IAreaDim As Integer
    Public IBrnDim As Integer
    Public IMeasDim As Integer
    Public ITimeDim As Integer
    Public HelpFile As String
    ''' <summary>
    ''' Order in which DbReadByPos and DbWriteByPos test dimensions for calculated elements; the
    ''' first calculated dimension found decides which calculation is evaluated.
    ''' </summary>
    Public IDimOrder() As Integer
    Public IDBType As Integer
    Public DB As New clsDatabase(1, "test_Init")


    ''' <summary>
    ''' Sets IRtn to 0 on success and 1 on any failure; a caught exception also shows a message box,
    ''' and IDbOpen stays unchanged on failure.
    ''' </summary>
    Public Sub DbOpen(ByVal IDBTypeI As Integer, ByRef IRtn As Integer)
        ' Initialize and open database
        Dim ErrMsg As String = ""
        Dim EleTitlesUsed() As String
        Dim IElementOrder() As Integer
        Dim IdDimP, NDimP As Integer
        Dim Names(1) As String

        Try
            Dim DBNameI As String
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' find Name of data directory
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''


            DBNameI = mvarFullName

            IRtn = 0
            mvarMaxTitLen = 40
            If DB.Connect() = False Then
                IRtn = 1
                Exit Sub
            End If
            ' The database type must be read after Connect and before Open, because each element
            ' table takes it as IDBTyp.
            IDBType = DB.DBI.IDatabaseType
            If DB.Open() = False Then
                IRtn = 1
                Exit Sub
            End If
            mvarNDim = DB.NDim
            DimTit = DB.DimTit
            ' FlgDimTyps needs mvarNDim and DimTit, so it must follow the two assignments above;
            ' EleTabs then receives its results.
            FlgDimTyps()
            DB.CalcTables.Create()
            ' Separate directory and filename from full filename
            FileParts(DBNameI, mvarDirectory, mvarName)

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' Establish Data Loops
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            EleTabs = New clsMDAEleTabs

            EleTabs.IAreaDim = IAreaDim
            EleTabs.IBrnDim = IBrnDim
            EleTabs.IMeasDim = IMeasDim
            EleTabs.ITimeDim = ITimeDim

            mvarMaxNAtFld = 0
            ' IDimOrder starts as the identity order 1..NDim before the swap after the loop.
            ReDim IDimOrder(mvarNDim)
            For IdDimP = 1 To mvarNDim
                IDimOrder(IdDimP) = IdDimP
                DTabs(IdDimP) = DB.DimTables(IdDimP).GetAllElements()
                ' Connect ElementTables to Base Tables
                EleTab = New clsMDAEleTab()
                EleTab.bDateTrunc = True

                EleTab.bSaveHierInfo = True
                EleTab.bMDABtnVisible = False
                EleTab.IDimNumber = IdDimP
                EleTab.IDBTyp = IDBType - 1 ' 0 in old system
                NDimP = DTabs(IdDimP).Columns.Count
                ' IElementOrder is all zeros apart from the optional first entry set below;
                ' EleTitlesUsed is 1-based, with entry i holding the name of column i - 1.
                ReDim IElementOrder(NDimP), EleTitlesUsed(0 To NDimP + 1)

                ' Only Names(1) is filled, with the name of the table's second column, which is
                ' passed as the single title field.
                Names(1) = DTabs(IdDimP).Columns(1).ColumnName
                For i = 1 To NDimP
                    EleTitlesUsed(i) = DTabs(IdDimP).Columns(i - 1).ColumnName

                Next i

                If DTabs(IdDimP).Rows.Count > MaxRowsIDSort Then
                    IElementOrder(1) = 1
                End If
                ' The index column name follows the rule "<dimension title>_ID", the same rule the
                ' SQL in the attribute aggregation functions uses.
                EleTab.TabSetup(cnnI:=DB.Cnn, DTI:=DTabs(IdDimP), UNamei:="", TableNameI:=DimTit(IdDimP), strTabIdx:=DimTit(IdDimP) & "_ID", NTitFldsI:=1, _
                                strTitFldsI:=Names, NAt:=NDimP,
                                strAtFldTit:=EleTitlesUsed, IDspOnly:=IElementOrder)
                EleTab.Helpfile = HelpFile
                EleTab.IHelpOn = 1

                EleTabs.Add(EleTab, Key:=DimTit(IdDimP))
                ' count Of Elements In Each Dimension
                NElmtNonCalc(IdDimP) = EleTab.NElmtNonCalc

                If NDimP > mvarMaxNAtFld Then
                    mvarMaxNAtFld = NDimP
                End If
            Next IdDimP
            ' Exchanges the measure and area entries of IDimOrder, which changes which dimension's
            ' calculation wins when a position tuple holds calculated elements in both.
            clsQp.Swap(IDimOrder(IMeasDim), IDimOrder(IAreaDim))
            DTabs(mvarNDim + 1) = New DataTable
            ' Each dimension starts with an empty selection.
            For IdDimP = 1 To NDim
                EleTabs.Item(IdDimP).Nse = 0
            Next IdDimP

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' Set the number of records per element for each dimension
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            NumRecsPerEle(mvarNDim) = 1
            ' Strides run from the last dimension, which varies fastest, to the first. Example:
            ' base counts 4, 5 and 6 give strides 30, 6 and 1, so positions (2,3,4) map to record
            ' 1 + 30 + 12 + 3 = 46.
            For ID = mvarNDim - 1 To 1 Step -1
                NumRecsPerEle(ID) = NumRecsPerEle(ID + 1) * NElmtNonCalc(ID + 1)
            Next ID

            IDbOpen = 1
        Catch ex As Exception
            MsgBox("Error opening database: " & DB.DatabaseName & vbNewLine & ex.Message, MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Database open error.")
            IRtn = 1

        End Try

    End Sub
    ''' <summary>
    ''' Returns True when the new database could not be created, or when the copy was cancelled or
    ''' failed. It returns False after a complete build. The status form is closed only on the paths
    ''' that reach the end.
    ''' </summary>
    Public Function DbCopy2NewMDA(ByVal DBI As clsDBAccessInfo, ByVal bPlus As Boolean, ByVal IDim As Integer, ByVal strEleTitles() As String, ByVal NNewElements As Integer) As Boolean
        ' Create database with current multidimensional array
        ' properties and data.


        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim DBCan As New clsDatabase(DBI)
        Dim IRtn As Boolean

        ' If the structure cannot be created, nothing is copied and the result is True.
        If CreateNewDbWCurDbTableStructure(DB2:=DBCan) = False Then
            Return True
        Else
            IRtn = CopyDimNumTables2NewDB(DB2:=DBCan, bPlus:=bPlus, IDim:=IDim, strNewEleTitles:=strEleTitles, NNewElements:=NNewElements)
        End If
        DBCan.Close()
        If IRtn Then
            MessageBox.Show(DBCan.DatabaseName & " creation was cancelled.", "MDA Build Cancelled.", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("MDA Database:" & vbCrLf & vbCrLf & DBCan.DatabaseName & vbCrLf & vbCrLf & " has been built.", "MDA Database Build Completed.", MessageBoxButtons.OK)

        End If

        DBCan.CloseStatusForm()
        Return IRtn
    End Function

    ''' <summary>
    ''' Builds a 2-D title array indexed (dimension, field), with row and column 0 unused and sized
    ''' to the widest dimension. It returns the result of DB2.Create.
    ''' </summary>
    Public Function CreateNewDbWCurDbTableStructure(ByVal DB2 As clsDatabase) As Boolean
        ' Create new database with the dimension table structure of the current database

        Dim IDimP As Integer
        Dim ISeP As Integer
        Dim NAtFldsD() As Integer = New Integer(NDim) {}
        Dim strAtFlds(,) As String = Nothing

        Dim MaxNtfld As Integer
        For IDimP = 1 To NDim
            NAtFldsD(IDimP) = EleTabs(IDimP).NAtFlds
            If EleTabs(IDimP).NAtFlds > MaxNtfld Then
                MaxNtfld = EleTabs(IDimP).NAtFlds
            End If
        Next
        ReDim strAtFlds(NDim, MaxNtfld)
        For IDimP = 1 To NDim
            For ISeP = 1 To EleTabs(IDimP).NAtFlds
                strAtFlds(IDimP, ISeP) = EleTabs(IDimP).AtFldTit(IFld:=ISeP)
            Next
        Next
        Return DB2.Create(NDim:=NDim, DimTit:=DimTit, NAtr:=NAtFldsD, _
                     AtributesColumns:=strAtFlds)
    End Function

    ''' <summary>
    ''' When bPlus is set, every element is copied and NNewElements blank base elements are added
    ''' after the existing ones in dimension IDim. The selection is switched to all elements for the
    ''' copy and restored at the end. Returns True on cancel or error.
    ''' </summary>
    Private Function CopyDimNumTables2NewDB(ByVal DB2 As clsDatabase, ByVal bPlus As Boolean, ByVal IDim As Integer, ByVal strNewEleTitles() As String, ByVal NNewElements As Integer) As Boolean
        ' This routine populates dimension tables and numerical
        '  data tables
        '   with data from dimension table and numeric table in originating database
        ' Returns True when the build was cancelled or failed.

        Dim strAtFlds() As String
        Dim bCancel As Boolean = False
        Dim strCom(,) As String = Nothing

        Dim IDimP As Integer
        Dim IRec As Integer
        Dim MeasVal As Double
        Dim ISeP As Integer
        Dim IAtFld As Integer
        Dim IEPP(NDim) As Integer
        Dim NAtFlds As Integer
        Dim NRecs As Integer
        Dim eNewIse As Integer
        Dim strEleT As String
        Dim strEleP As String
        Dim OutRecA() As Integer
        Dim F As Boolean = Nothing

        Try
            For IDimP = 1 To NDim
                ' The selection is saved into NseCan/IseCan before SelectAll replaces it; the
                ' restore loop after the Try block reads these back.
                If bPlus Then
                    ' Save the current selection and select all elements
                    EleTabs(IDimP).NseCan = Nse(IDimP)
                    EleTabs(IDimP).IseCan = New Integer(Nse(IDimP)) {}
                    For ISeP = 1 To Nse(IDimP)
                        EleTabs(IDimP).IseCan(ISeP) = Ise(ISeP, IDimP)
                    Next
                    SelectAll(IDimP)
                End If
                ' IEPP holds each dimension's element count in the new database: the selected
                ' count, plus the added elements for IDim when bPlus is set.
                IEPP(IDimP) = Nse(IDimP)
                If bPlus And IDimP = IDim Then
                    IEPP(IDimP) += NNewElements
                End If
            Next

            If bCancel = False Then
                ' Build the dimension tables

                For IDimP = 1 To NDim
                    DB2.UpdateStatusText("Building " & DimTit(IDimP) & " Table...", IEPP(IDimP))

                    ' The first two attribute fields and the last one (the element type) are
                    ' handled separately, so three are dropped from the count.
                    NAtFlds = EleTabs(IDimP).NAtFlds - 3 ' minus  0 base dimensions + 2 ID subtotal and calc fields

                    ReDim strAtFlds(NAtFlds)
                    ' New element IDs are the positions 1..IEPP, so elements are renumbered in
                    ' selection order in the new database.
                    For ISeP = 1 To IEPP(IDimP)
                        If bPlus And IDimP = IDim And ISeP > Nse(IDimP) Then
                            ' strNewEleTitles is read from index 1; the first added element takes
                            ' entry 1.
                            eNewIse = ISeP - Nse(IDimP)
                            strEleT = strNewEleTitles(eNewIse)
                            strEleP = "Base_Element"
                            For IAtFld = 1 To NAtFlds
                                strAtFlds(IAtFld) = ""
                            Next
                        Else

                            strEleT = RQ(Etit(Ise(ISeP, IDimP), IDimP))
                            ' The last attribute field holds the element type; calculated elements
                            ' are stored as "Pre_Calculated" so their computed values are kept as
                            ' data.
                            strEleP = EleTabs(IDimP).GetAtVal(Ise(ISeP, IDimP), EleTabs(IDimP).NAtFlds).ToString
                            If strEleP = "Calculation" Then
                                strEleP = "Pre_Calculated"
                            End If
                            ' Attribute fields 3..NAtFlds-1 are shifted down by two into
                            ' strAtFlds(1..).
                            For IAtFld = 3 To EleTabs(IDimP).NAtFlds - 1
                                strAtFlds(IAtFld - 2) = EleTabs(IDimP).GetAtVal(Ise(ISeP, IDimP), IAtFld).ToString
                            Next
                        End If


                        DB2.DimTables(IDimP).Insert(ISeP, strEleT, NAtFlds, strAtFlds, strEleP)

                        If bCancel Then ' canceled in create dimension table
                            Exit For
                        End If

                        ' The status form returns True when the user cancels, which stops this
                        ' dimension and, through the outer check, all remaining ones.
                        bCancel = DB2.UpdateStatusForm(ISeP, IEPP(IDimP))
                        If bCancel Then Exit For
                    Next
                    If bCancel Then Exit For

                Next

            End If


            If bCancel = False Then
                ' Build the numbers table
                NRecs = 1
                For IDimP = 1 To NDim
                    NRecs = NRecs * Nse(IDimP)
                Next
                DB2.UpdateStatusText("Building Numbers Table...", NRecs)
                Dim NSeD(MaxDim) As Integer
                Dim Numtab As Integer
                NSeD(NDim) = 1
                ' Strides of the new database, built from IEPP the same way DbOpen builds
                ' NumRecsPerEle. Example: counts (2,3) give strides 3 and 1.
                For IDimP = NDim - 1 To 1 Step -1
                    NSeD(IDimP) = NSeD(IDimP + 1) * IEPP(IDimP + 1)
                Next
                Numtab = 1
                Dim IRecBeg As Integer = 0
                ' The odometer starts at (1,…,1,0), so the first increment in EtGetOutRecPlus
                ' yields (1,…,1,1).
                ReDim OutRecA(NDim + 0)
                For IDimP = 1 To NDim - 1
                    OutRecA(IDimP) = 1
                Next
                OutRecA(NDim) = 0

                IRec = 0

                F = False

                While F = False

                    EtGetOutRecPlus(F, OutRecA, bPlus:=bPlus, ILastOldEle:=Nse(IDim), IDim:=IDim, MeasVal:=MeasVal)
                    If F Then Exit While

                    ' The new record number is 1-based. With strides 3 and 1, positions (2,1) give
                    ' 1 + (2 - 1) * 3 = 4.
                    IRec = OutRecA(NDim)
                    For IDimP = 1 To NDim - 1
                        IRec = IRec + (OutRecA(IDimP) - 1) * NSeD(IDimP)
                    Next
                    ' Zero values are not inserted, so the new numbers table holds only nonzero
                    ' cells.
                    If MeasVal <> 0 Then
                        Try
                            DB2.NumTable.Insert(IRec, NDim, OutRecA, MeasVal)
                        Catch exc As Exception
                            MessageBox.Show("Build error encountered.", "Build error encountered.")
                            bCancel = True
                            Exit While
                        End Try
                    End If
                    bCancel = DB2.UpdateStatusForm(IRec, NRecs)
                    If bCancel Then Exit While
                End While

            End If
            Cursor.Current = Cursors.Default
            DB2.fShwStat.HScroll1.Value = MaxRowsIDSort
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MessageBox.Show("Exception during MDA Database Build: " & ex.Message, "Problem with Build")
            bCancel = True
        End Try
        DB2.Close()
        ' Clears the all-elements selection and puts back the saved count, positions and selection
        ' flags.
        If bPlus Then   'only bPlus saved the selection and selected all
        For IDimP = 1 To NDim
            SetZeroSel(IDimP)
            NseSet(IDimP, EleTabs(IDimP).NseCan)
            For ISeP = 1 To Nse(IDimP)
                IseSet(ISeP, IDimP, EleTabs(IDimP).IseCan(ISeP))
                IseFSet(EleTabs(IDimP).IseCan(ISeP), IDimP, 1)
            Next
        Next
        End If
        Return bCancel
    End Function
    ''' <summary>
    ''' Works as an odometer over selected positions 1..Nse(d), with the last dimension changing
    ''' fastest; bEnd becomes True once the first dimension overflows. IElp is passed ByVal, but it
    ''' is an array, so the increments reach the caller's array.
    ''' </summary>
    Sub EtGetOutRecPlus(ByRef bEnd As Boolean, ByVal IElp() As Integer, ByVal bPlus As Boolean, ByVal ILastOldEle As Integer, ByVal IDim As Integer, ByRef MeasVal As Double)

        ' After the first call to this routine with "IElp" as any array dimensioned at least NDim elements,
        ' the IElp array passed in subsequent calls is filled with the next element
        ' combination values until the last combination has been found, after which bEnd = True.
        ' On return, the IElp array will
        '  contain the indices set to the next element combination to be used, one for each of the dimensions.

        ' MeasVal contains the value at the new combination of elements,
        ' or zero for a combination containing an added element.

        ' On the first entry, bEnd should be defined but set to False.


        Dim ISeP As Integer
        Dim IOutRec(NDim) As Integer
        ' Get next combination of elements.

        For ISeP = NDim To 1 Step -1
            IElp(ISeP) += 1
            If IElp(ISeP) > Nse(ISeP) Then
                If ISeP = 1 Then
                    bEnd = True
                    Exit Sub
                End If
                IElp(ISeP) = 1
            Else
                Exit For
            End If
        Next ISeP
        ' The value stays zero for positions past ILastOldEle in IDim when bPlus is set, since
        ' those elements have no data in the source.
        MeasVal = 0
        If bPlus = False Or IElp(IDim) <= ILastOldEle Then
            For ISeP = 1 To NDim
                ' Each selected position is converted through the element table's IseID before the
                ' read.
                IOutRec(ISeP) = EleTabs(ISeP).IseID(IElp(ISeP))
            Next
            DbReadByPos(IOutRec, MeasVal)
        End If
    End Sub
    Public Sub EditCalcs(ByVal IDim As Integer)
        EleTabs.EditCalcs(IDim)
    End Sub

    ''' <summary>
    ''' Requires a successful DbOpen, since every DTabs entry up to NDim + 1 is disposed.
    ''' </summary>
    Public Sub DbClose()
        Dim ID As Integer
        For ID = 1 To mvarNDim
            DTabs(ID).Dispose()
        Next ID
        DTabs(mvarNDim + 1).Dispose()
        DB.Close()
        IDbOpen = 0
    End Sub
    ''' <summary>
    ''' IEP holds one position per dimension, 1-based. A position above the base count marks a
    ''' calculated element, so GetCalcValue evaluates it; otherwise the value is read directly.
    ''' </summary>
    Public Sub DbReadByPos(ByRef IEP() As Integer, ByRef Valu As Double)
        'Goal: Read module variable array as a function of the
        'list of variables in ie$().

        Dim ID As Integer
        Dim bCalcDim As Boolean = False


        For ID = 1 To NDim
            If IEP(IDimOrder(ID)) > NElmtNonCalc(IDimOrder(ID)) Then
                bCalcDim = True
                Exit For
            End If
        Next ID

        If bCalcDim Then
            ' After Exit For, ID still points at the IDimOrder entry where the calculated
            ' dimension was found.
            GetCalcValue(IDimOrder(ID), IEP, Valu)
        Else
            DbReadByPosA(IEP, Valu)
        End If
    End Sub
    ''' <summary>
    ''' Converts the positions to a 1-based record number with the strides from DbOpen; every
    ''' position must be a base element.
    ''' </summary>
    Public Sub DbReadByPosA(ByRef IEP() As Integer, ByRef Valu As Double)
        Dim ID As Integer
        Dim ISrc As Integer

        ISrc = 1
        For ID = 1 To NDim
            ISrc = ISrc + (IEP(ID) - 1) * NumRecsPerEle(ID)
        Next ID

        Valu = DB.NumTable.Read(ISrc)
    End Sub
    ''' <summary>
    ''' Writes to a tuple that holds any calculated element are ignored without notice.
    ''' </summary>
    Public Sub DbWriteByPos(ByRef IEP() As Integer, ByRef Valu As Double)
        Dim ID As Integer
        Dim bCalcDim As Boolean = False


        For ID = 1 To NDim
            If IEP(IDimOrder(ID)) > NElmtNonCalc(IDimOrder(ID)) Then
                bCalcDim = True
                Exit For
            End If
        Next

        If bCalcDim Then Exit Sub
        DbWriteByPosA(IEP, Valu)
    End Sub
    Public Sub DbWriteByPosA(ByRef IEP() As Integer, ByRef Valu As Double)
        'Goal: Write the value at the element combination in IEP().
        Dim ID As Integer
        Dim ISrc As Integer

        ISrc = 1
        For ID = 1 To NDim
            ISrc = ISrc + (IEP(ID) - 1) * NumRecsPerEle(ID)
        Next ID

        ' Updates the existing record or inserts a new one at the same stride-derived number.
        If DB.NumTable.Exists(ISrc) Then
            DB.NumTable.Update(ISrc, Valu)
        Else
            DB.NumTable.Insert(ISrc, mvarNDim, IEP, Valu)
        End If

    End Sub
    ''' <summary>
    ''' Calculations follow the base elements, so the calculation index is the position minus the
    ''' base count. Example: with 10 base elements, position 12 uses Calcs(2). IEP is a local copy,
    ''' so the caller's array is not changed. Valu stays 0 for unknown types and zero denominators.
    ''' </summary>
    Public Sub GetCalcValue(ByVal ICalcDim As Integer, ByRef IEPI() As Integer, ByRef Valu As Double)
        ' Return the calculated EndoMeasure combination
        Dim ICal As Integer
        Dim ISub As Integer
        Dim Calc As clsCalculation
        Dim CalColl As Collection
        Dim I, ICn, ICm As Integer
        Dim IEt1 As Integer
        Dim objM As Object
        Dim strc As String = ""
        Dim F2 As Double = 0.0
        Dim F1 As Double = 0.0
        Dim IEP(NDim + 1) As Integer

        For I = 1 To NDim
            IEP(I) = IEPI(I)
        Next

        ICm = IEPI(ICalcDim) - NElmtNonCalc(ICalcDim)
        CalColl = EleTabs(ICalcDim).Calcs
        Calc = CalColl(IEP(ICalcDim) - NElmtNonCalc(ICalcDim))
        Valu = 0.0
        Select Case Calc.IType
            Case CalcType.Aggregation
                If Calc.List.Count = 0 Then
                    ' The element list is built once from Value1 and cached in Calc.List; later
                    ' calls reuse it.
                    Calc.GetAggElements(EleElementTab:=EleTabs(ICalcDim), strET:=Calc.Value1, ColEle:=Calc.List)
                End If
                If Calc.List.Count > 0 Then
                    For Each objM In Calc.List
                        IEP(ICalcDim) = CInt(objM)
                        ' Reads go back through DbReadByPos, so list members that are themselves
                        ' calculations are evaluated recursively.
                        DbReadByPos(IEP, F1)
                        Valu = Valu + F1
                    Next
                End If

            ' Result is the sum over List minus the sum over List2; each list is filled lazily
            ' from Value1 and Value2.
            Case CalcType.Subtraction
                If Calc.List.Count = 0 Then
                    Calc.GetAggElements(EleElementTab:=EleTabs(ICalcDim), strET:=Calc.Value1, ColEle:=Calc.List)
                End If
                If Calc.List.Count > 0 Then
                    For Each objM In Calc.List
                        IEP(ICalcDim) = CInt(objM)
                        DbReadByPos(IEP, F1)
                        Valu = Valu + F1
                    Next
                End If
                If Calc.List2.Count = 0 Then
                    Calc.GetAggElements(EleElementTab:=EleTabs(ICalcDim), strET:=Calc.Value2, ColEle:=Calc.List2)
                End If
                If Calc.List2.Count > 0 Then
                    For Each objM In Calc.List2
                        IEP(ICalcDim) = CInt(objM)
                        DbReadByPos(IEP, F1)
                        Valu = Valu - F1
                    Next
                End If

            ' The list of base elements whose attribute column Value1 equals Value2 comes from a
            ' database query and is cached in Calc.List.
            Case CalcType.SumAtribute ' sum of elements which have the same attribute which Calc.Value1
                ' is a list of aggregated elements.
                If Calc.List Is Nothing OrElse Calc.List.Count = 0 Then
                    Calc.List = GetCalcSumAttributeAggList(Calc, ICalcDim:=ICalcDim)
                End If

                If Calc.List.Count > 0 Then
                    For Each objM In Calc.List
                        IEP(ICalcDim) = CInt(objM)
                        DbReadByPos(IEP, F1)
                        Valu = Valu + F1
                    Next
                End If


            ' The matching list is cached in List3, while List and List2 hold the attribute names
            ' and values used to build the query.
            Case CalcType.SumAtributeCombos ' sum of elements which have the same attributes which are
                ' combined with brackets (3 way attribute values)

                If Calc.List3 Is Nothing OrElse Calc.List3.Count = 0 Then
                    Calc.List3 = GetCalcSumAttributeComboAggList(Calc, ICalcDim:=ICalcDim)
                End If

                If Calc.List3.Count > 0 Then
                    For Each objM In Calc.List3
                        IEP(ICalcDim) = CInt(objM)
                        DbReadByPos(IEP, F1)

                        Valu = Valu + F1
                    Next
                End If
            ' The numerator puts measure element Value1 into the measure dimension, bounded below
            ' the calculation's position. The denominator also sets dimension Value2 to element
            ' Value3. Example: 25 over 200 gives 12.5.
            Case CalcType.Share
                IEP(IMeasDim) = ValIntRange(Calc.Value1, 1, IEPI(ICalcDim) - 1)
                DbReadByPos(IEP, F2)
                ICn = ValIntRange(Calc.Value2, 1, NDim)
                IEP(ICn) = ValIntRange(Calc.Value3, 1, NElmtA(ICn))
                DbReadByPos(IEP, F1)
                If Math.Abs(F1) > 0 Then Valu = F2 / F1 * 100.0

            ' Same two reads as Share; the result is (F2 - F1) / F1 * 100, so 110 against 100
            ' gives 10.
            Case CalcType.PercentDifference
                IEP(IMeasDim) = ValIntRange(Calc.Value1, 1, IEPI(ICalcDim) - 1)
                DbReadByPos(IEP, F2)
                ICn = ValIntRange(Calc.Value2, 1, NDim)
                IEP(ICn) = ValIntRange(Calc.Value3, 1, NElmtA(ICn))
                DbReadByPos(IEP, F1)
                If Math.Abs(F1) > 0 Then Valu = ((F2 - F1) / F1 * 100.0)

            ' Dimension Value2 is moved back by Value3 positions. If that falls before the first
            ' element (position 5 with lag 5, for example), nothing is read and the result stays
            ' 0.
            Case CalcType.PercentDifferencePerviousPeriod
                IEP(IMeasDim) = ValIntRange(Calc.Value1, 1, IEPI(ICalcDim) - 1)
                DbReadByPos(IEP, F2)
                ICn = ValIntRange(Calc.Value2, 1, NDim)
                ICm = ValIntRange(Calc.Value3, 1, NElmtA(ICn))
                IEP(ICn) -= ICm
                If IEP(ICn) >= 1 Then
                    DbReadByPos(IEP, F1)
                    If Math.Abs(F1) > 0 Then Valu = ((F2 - F1) / F1 * 100.0)
                End If
            ' Sums the selected elements of the calculation's dimension whose database position
            ' lies before the calculation itself, so it never reads itself or later calculations.
            Case CalcType.SumAllSelected
                For ICal = 1 To Nse(ICalcDim)
                    IEP(ICalcDim) = IDBP(Ise(ICal, ICalcDim), ICalcDim)
                    If IEP(ICalcDim) < IEPI(ICalcDim) Then
                        DbReadByPos(IEP, F1)
                        Valu = Valu + F1
                    End If
                Next
            ' Uses element Value1 in the calculation's dimension and adds values along dimension
            ' Value2 in selection order, stopping after the caller's element. With months 1..12
            ' selected and month 3 requested, months 1 to 3 are summed; if the caller's element is
            ' not selected, all selected elements are summed.
            Case CalcType.AccumAnElement ' eg. YTD
                IEP(ICalcDim) = ValIntRange(Calc.Value1, 1, IEPI(ICalcDim) - 1)

                ICn = ValIntRange(Calc.Value2, 1, NDim)
                For ISub = 1 To Nse(ICn)
                    IEP(ICn) = IDBP(Ise(ISub, ICn), ICn)
                    DbReadByPos(IEP, F1)
                    Valu = Valu + F1
                    If IEP(ICn) = IEPI(ICn) Then Exit For
                Next

            ' Takes the value at element Value2 of dimension Value1. If Value3 resolves to an
            ' element before the caller's position in that dimension, it multiplies by the value
            ' there. A numeric Value4 other than the literal "1.0" multiplies the result again.
            Case CalcType.Multilply
                ICn = ValIntRange(Calc.Value1, 1, NDim)
                IEP(ICn) = ValIntRange(Calc.Value2, 1, IEPI(ICn) - 1)
                DbReadByPos(IEP, Valu)
                IEt1 = ValIntRange(Calc.Value3, 1, IEPI(ICn))
                If IEt1 < IEPI(ICn) Then
                    IEP(ICn) = IEt1
                    DbReadByPos(IEP, F1)
                    Valu = Valu * F1
                End If
                If Calc.Value4 <> "1.0" And IsNumeric(Calc.Value4) Then
                    F1 = ValDbl(Calc.Value4)   ' parameter for multiplication
                    Valu = Valu * F1
                End If
            ' Same operands as Multilply, but divides; a zero divisor gives 0. The Value4 factor
            ' then multiplies the quotient.
            Case CalcType.Division
                ICn = ValIntRange(Calc.Value1, 1, NDim)
                IEP(ICn) = ValIntRange(Calc.Value2, 1, IEPI(ICn) - 1)
                DbReadByPos(IEP, Valu)
                IEt1 = ValIntRange(Calc.Value3, 1, IEPI(ICn))
                If IEt1 < IEPI(ICn) Then
                    IEP(ICn) = IEt1
                    DbReadByPos(IEP, F1)
                    If Math.Abs(F1) > 0 Then Valu = Valu / F1 Else Valu = 0.0
                End If
                If Calc.Value4 <> "1.0" And IsNumeric(Calc.Value4) Then
                    F2 = ValDbl(Calc.Value4)   ' parameter for multiplication
                    Valu = Valu * F2
                End If


            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Returns the ID column values of the base elements whose column Value1 equals Value2; the
    ''' result is empty when no row matches.
    ''' </summary>
    Function GetCalcSumAttributeAggList(ByVal Calc As clsCalculation, ByVal ICalcDim As Integer) As ArrayList
        Dim DTab As DataTable
        Dim DR As DataRow
        Dim SQl As String
        Dim ColEle As New ArrayList
        SQl = "Select " & AddBraket(Me.DimTit(ICalcDim) & "_ID") & " from " & AddBraket(Me.DimTit(ICalcDim)) & " Where " &
        AddBraket(Calc.Value1) & " = '" & FixSQLConst(Calc.Value2) & "' and MDA_Element_Type='Base_Element' "
        DTab = DB.GetTab(strQry:=SQl, setName:="Calcs")
        If DTab.Rows.Count > 0 Then
            For Each DR In DTab.Rows
                ColEle.Add(DR(0))
            Next
        End If
        Return ColEle
    End Function
    Function GetCalcSumAttributeComboAggList(ByVal Calc As clsCalculation, ByVal ICalcDim As Integer) As ArrayList
        Dim DTab As DataTable
        Dim DR As DataRow
        Dim SQl As String
        Dim i As Integer
        Dim ColEle As New ArrayList
        SQl = "Select " & AddBraket(Me.DimTit(ICalcDim) & "_ID") & " from " & AddBraket(Me.DimTit(ICalcDim)) & " Where " &
        "MDA_Element_Type='Base_Element' and "
        ' The attribute names in List and values in List2 are paired by index, so List2 needs at
        ' least as many entries as List.
        If Calc.List.Count = 0 Then
            Calc.GetAtrComboValues(EleTabs(ICalcDim).cnn, Calc.Value1, Calc.List)
        End If
        If Calc.List2.Count = 0 Then
            Calc.GetAtrComboValues(EleTabs(ICalcDim).cnn, Calc.Value2, Calc.List2)
        End If
        For i = 0 To Calc.List.Count - 1
            SQl = SQl & AddBraket(Calc.List(i).ToString) & " = '" & FixSQLConst(Calc.List2(i).ToString) & "' and "
        Next
        ' Cuts the final "and " and leaves a trailing space. With an empty List, it cuts the "and
        ' " after the Base_Element test instead.
        SQl = SQl.Remove(SQl.Length - 4)
        DTab = DB.GetTab(strQry:=SQl, setName:="Calcs")
        If DTab.Rows.Count > 0 Then
            For Each DR In DTab.Rows
                ColEle.Add(DR(0))
            Next
        End If
        Return ColEle
    End Function

    ''' <summary>
    ''' Selected count of a dimension, or 0 for a dimension number outside 1..EleTabs.Count.
    ''' </summary>
    Public Function Nse(ByVal IDDm As Integer) As Integer

        If IDDm > 0 And IDDm <= EleTabs.Count Then
            Return EleTabs(IDDm).Nse
        Else
            Return 0
        End If

    End Function
    Public Sub NseSet(ByVal IDDm As Integer, ByVal IVal As Integer)
        If IDDm > EleTabs.Count Then Exit Sub

        EleTabs(IDDm).Nse = IVal
        Exit Sub
    End Sub
    Public Sub IseFSet(ByVal IEEl As Integer, ByVal IDDm As Integer, ByVal ISet As Integer)
        'Sets the selection flag of element IEEl in dimension IDDm

        EleTabs(IDDm).IseF(IEEl) = ISet
    End Sub
    Public Sub SetZeroSel(ByVal IDim As Integer)
        EleTabs(IDim).SetZeroSel()
    End Sub
    ''' <summary>
    ''' Selects every element in natural order, so position i holds element i, sets each selection
    ''' flag to 1, and sets the count to NElmtA.
    ''' </summary>
    Public Sub SelectAll(ByVal IDim As Integer)
        Dim Ie As Integer
        If IDim < 1 Or IDim > NDim Then Exit Sub
        For Ie = 1 To NElmtA(IDim)
            IseSet(Ie, IDim, Ie)
            IseFSet(Ie, IDim, 1)
        Next Ie
        NseSet(IDim, NElmtA(IDim))
    End Sub

    ''' <summary>
    ''' Linear search over the selection; returns 0 when the element is not selected.
    ''' </summary>
    Public Function IsePos(ByVal IEle As Integer, ByVal IDim As Integer) As Integer
        'returns position of element in selected list
        Dim ISe As Integer
        IsePos = 0
        For ISe = 1 To Nse(IDim)
            If (Me.Ise(ISe, IDim) = IEle) Then
                IsePos = ISe
                Exit For
            End If
        Next ISe
    End Function

    Public Sub IseSet(ByVal IElePos As Integer, ByVal IDDm As Integer, ByVal IEleSet As Integer)

        EleTabs(IDDm).Ise(IElePos) = IEleSet


    End Sub
    ''' <summary>
    ''' Title prefixes are matched without regard to case, and a later matching dimension overrides
    ''' an earlier one. The negative starting values -1, -2, -(N-1) and -N hold each type's default
    ''' dimension.
    ''' </summary>
    Private Sub FlgDimTyps()
        'Identifies which dimension numbers are the Area, Measure, Branch and Time dimensions

        Dim I As Integer
        Dim DimTypFlg(MaxDim + 1) As Integer
        Dim DimType As String

        IAreaDim = -1
        IBrnDim = -2
        IMeasDim = -(mvarNDim - 1)
        ITimeDim = -mvarNDim

        For I = 1 To NDim
            If Len(DimTit(I)) >= 4 Then
                DimType = DimTit(I).ToUpper().Substring(0, 4)
                If DimType = "TIME" Or DimType = "DATE" Then
                    ITimeDim = I
                End If
                If DimType = "MEAS" Or DimType = "CALC" Then
                    IMeasDim = I
                End If
                If DimType = "AREA" Then
                    IAreaDim = I
                End If
                If DimType = "BRAN" Then
                    IBrnDim = I
                End If
            End If
            If Len(DimTit(I)) >= 3 Then
                If Mid(UCase(DimTit(I)), 1, 3) = "GEO" Then
                    IAreaDim = I
                End If
            End If
            If Len(DimTit(I)) >= 6 Then
                If Mid(UCase(DimTit(I)), 1, 6) = "MARKET" Then  ' Geography = Market Hierarchy
                    IAreaDim = I
                End If
            End If
        Next

        If IAreaDim > 0 Then DimTypFlg(IAreaDim) = 1
        If IBrnDim > 0 Then DimTypFlg(IBrnDim) = 1
        If IMeasDim > 0 Then DimTypFlg(IMeasDim) = 1
        If ITimeDim > 0 Then DimTypFlg(ITimeDim) = 1

        ' A type that no title matched keeps its default dimension, unless a named type already
        ' holds it; then it takes the first unflagged dimension. Example: with four titles where
        ' only the first starts "MEAS", measure is 1, area moves to 2, branch to 3, and time keeps
        ' 4.
        If IAreaDim < 0 And DimTypFlg(Math.Abs(IAreaDim)) = 1 Then
            For I = 1 To NDim
                If DimTypFlg(I) = 0 Then
                    DimTypFlg(I) = 1
                    IAreaDim = I
                    Exit For
                End If
            Next I
        End If
        If IBrnDim < 0 And DimTypFlg(Math.Abs(IBrnDim)) = 1 Then
            For I = 1 To NDim
                If DimTypFlg(I) = 0 Then
                    DimTypFlg(I) = 1
                    IBrnDim = I
                    Exit For
                End If
            Next I
        End If
        If IMeasDim < 0 And DimTypFlg(Math.Abs(IMeasDim)) = 1 Then
            For I = 1 To NDim
                If DimTypFlg(I) = 0 Then
                    DimTypFlg(I) = 1
                    IMeasDim = I
                    Exit For
                End If
            Next I
        End If
        If ITimeDim < 0 And DimTypFlg(Math.Abs(ITimeDim)) = 1 Then
            For I = 1 To NDim
                If DimTypFlg(I) = 0 Then
                    DimTypFlg(I) = 1
                    ITimeDim = I
                    Exit For
                End If
            Next I
        End If
        ' Types that kept their defaults are turned positive here.
        IAreaDim = Math.Abs(IAreaDim)
        IBrnDim = Math.Abs(IBrnDim)
        IMeasDim = Math.Abs(IMeasDim)
        ITimeDim = Math.Abs(ITimeDim)
    End Sub

    Public Sub Present(ByVal Mode As Integer, ByVal IDm As Integer)
        ' Goal: Present element tables for selecting elements.
        EleTabs.ISelat2Display = IDm
        EleTabs.Present(Mode, IDm)

        Exit Sub
    End Sub


    Default Public Property Calcs(ByVal IDim As Integer) As Collection
        Get
            Calcs = EleTabs(IDim).Calcs
        End Get
        Set(ByVal kolI As Collection)
            EleTabs(IDim).Calcs = kolI
        End Set

    End Property
    ''' <summary>
    ''' Total element count of a dimension from its element table; out-of-range numbers give 1, so
    ''' products over dimensions are not zeroed.
    ''' </summary>
    Public ReadOnly Property NElmtA(ByVal I As Integer) As Integer
        Get
            If I < 1 Or I > mvarNDim Then
                NElmtA = 1
            Else
                NElmtA = EleTabs(I).NElmt
            End If
        End Get
    End Property
    Public Property FullName() As String
        Get
            FullName = mvarFullName
        End Get
        Set(ByVal vData As String)
            mvarFullName = vData 'Assign the value to the instance variable
        End Set
    End Property
    Public Property Name() As String
        Get
            Name = mvarName
        End Get
        Set(ByVal vData As String)
            mvarName = vData
        End Set
    End Property
    Public Property Directory() As String
        Get
            Directory = mvarDirectory
        End Get
        Set(ByVal vData As String)
            mvarDirectory = vData
        End Set
    End Property
    Public Property MaxTitLen() As Integer
        Get
            MaxTitLen = mvarMaxTitLen
        End Get
        Set(ByVal vData As Integer)
            mvarMaxTitLen = vData
        End Set
    End Property
    ''' <summary>
    ''' Largest element count over all dimensions, starting from dimension 1.
    ''' </summary>
    Public ReadOnly Property MaxInDim() As Integer

        Get
            Dim d As Integer


            MaxInDim = NElmtA(1)
            For d = 2 To mvarNDim


                If NElmtA(d) > MaxInDim Then MaxInDim = NElmtA(d)
            Next d
        End Get
    End Property
    Public Property NDim() As Integer
        Get
            NDim = mvarNDim
        End Get
        Set(ByVal vData As Integer)
            mvarNDim = vData
        End Set
    End Property

    ''' <summary>
    ''' Out-of-range dimensions read as 1, and writes to them are dropped.
    ''' </summary>
    Public Property NElmtNonCalc(ByVal I As Integer) As Integer
        Get
            If I > mvarNDim Or I < 1 Then
                NElmtNonCalc = 1
            Else
                NElmtNonCalc = mvarNElmtNonCalc(I)
            End If
        End Get
        Set(ByVal Value As Integer)
            If I <= mvarNDim And I > 0 Then
                mvarNElmtNonCalc(I) = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' No range check is made; valid indices are 0..MaxDim + 1.
    ''' </summary>
    Public Property NumRecsPerEle(ByVal I As Integer) As Integer
        Get
            NumRecsPerEle = mvarNumRecsPerEle(I)
        End Get
        Set(ByVal vData As Integer)
            mvarNumRecsPerEle(I) = vData
        End Set
    End Property

    Public Function Etit(ByVal IEEl As Integer, ByVal IDim As Integer) As String
        Etit = EleTabs(IDim).FullTitle(IEEl)
    End Function
    Public Function EtitChange(ByVal IEEl As Integer, ByVal IDim As Integer, ByVal NewEtit As String) As Boolean
        Return EleTabs(IDim).TitleChange(IPos:=IEEl, strTitle:=NewEtit)

    End Function


    Public Function EtitDBP(ByVal IEEl As Integer, ByVal IDim As Integer) As String
        EtitDBP = EleTabs(IDim).IDFullTitle(IEEl)
    End Function
    Public Function Display(ByVal IEEl As Integer, ByVal IDim As Integer) As String
        Display = EleTabs(IDim).Display(IEEl)
    End Function

    ''' <summary>
    ''' Maps a selection position to its element and then to that element's ID; it returns 0 for a
    ''' dimension outside 1..NDim.
    ''' </summary>
    Public Function IseDBP(ByVal IEle As Integer, ByVal IDim As Integer) As Integer
        If IDim <= 0 Then Exit Function
        If IDim > mvarNDim Then Exit Function
        IseDBP = IDBP(EleTabs(IDim).Ise(IEle), IDim)
    End Function
    Public Function IDBP(ByVal IEle As Integer, ByVal IDim As Integer) As Integer

        IDBP = EleTabs(IDim).ID(IEle)
        Exit Function
    End Function

    ''' <summary>
    ''' Element at selection position IEEl, or 0 when the dimension is out of range.
    ''' </summary>
    Public Function Ise(ByVal IEEl As Integer, ByVal IDDm As Integer) As Integer

        If IDDm > 0 And IDDm <= mvarNDim Then
            Ise = EleTabs(IDDm).Ise(IEEl)
        End If
    End Function

    Public Function IseF(ByVal IEEl As Integer, ByVal IDDm As Integer) As Integer

        IseF = CInt(EleTabs(IDDm).IseF(IEEl))
    End Function

End Class
