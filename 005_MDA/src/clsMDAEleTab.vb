Imports System.Data.OleDb
Imports GenSubs.GSubs

Public Class clsMDAEleTab

    Public NAtFlds As Integer
    Public NAtFldsO As Integer
    Public NAtFldsExt As Integer            'NAtFlds of added Access tables for queries

    Public NElmtNonCalc As Integer

    Public Calcs As New Collection
    Public Nse As Integer             'Number selected
    Private IseA() As Integer           'Contains Selections
    Private IseFA() As Boolean        'Is True if Selected

    Public NAtrSrt As Integer
    Public IAtrSrt() As Integer
    Public NAtrDsp As Integer
    Public IAtrDsp() As Integer

    Private IdxFldTyp As Integer          'idx fld type
    Public IdxFldIdx As Integer           'used for hier opt

    Public IdxFld As String               'Index Fld
    Public Name As String
    Public Desc As String

    Public cnn As OleDbConnection             'connection to access application DB
    Public DT As DataTable               'Datatable which is view's main table
    Public DV As DataView                'Sort dataview
    Private Adt As OleDbDataAdapter
    Private Dset As DataSet
    Private Col As DataColumn
    Public Source As String           'string used to sort DV.including at fld nums 
    Public ICurRec As Integer            'Current Record  For Actual Selection Menu

    Public mAtVals(,) As String                  'Att values
    Public mNAtVals() As Integer

    Private mAtFldTit() As String     'Access Hier
    Private mAtFldTyp() As Integer    '0 - string 1 - memo 2 = date 3 = Number
    Private mAtFldTab() As String
    Private mAtFldTabIdx() As String
    Private mAtFldTabFld() As String

    Private NTitFlds As Integer               'Number of Fields for Title'
    Private TitFlds() As String               'Fields for Title'

    Private mDspOnly() As Integer

    Private mFstRec As Object          'Top record used for Part Hier
    Public ISorted As Integer           'Flag Set when sorted

    Public IPeople As Integer
    Public IHelpOn As Integer
    Public ExcelOn As Boolean
    Public CalculationsOn As Boolean = False
    Public CalcTableName As String = "MDA_Calculations"
    Public CalcFieldName As String = "MDA_Element_Type"

    'Cancel Variables
    Public NseCan As Integer
    Public IseCan() As Integer
    Private strSourceCan As String

    'Access Sort Hierarchy Variables
    Public IHierOn As Integer
    Public IncludeFldName As Integer
    Public ISepNodesLeaves As Integer
    Public NHicLev As Integer
    Public NAvl As Integer             'Number Available 
    Private IAvlA() As Integer          'Indicates Sort order

    Public IFullTable As Integer
    Public IAtSetup As Integer

    Public ILVAvail As Integer                'Shows Available selections as a Listview
    Public IModalCancel As Integer          'Modal Dialogs Cancel Set
    Public ICancel As Integer               'Holds Cancel ID after this dialog is unloaded
    Public IChanged As Integer
    Private objSrchVal() As Object
    Private SelMenuF As frmSelMenuS
    Private I As Integer
    Private J As Integer
    Private strTmp As String

    Public Event Help(ByRef IHelp As Integer)
    Public Event Unload(ByRef ICancel As Integer)
    Friend bNameAsked As Boolean = False

    Private UName As String
    Public DefaultUName As String
    Public TableNameOnly As String        'Database table name
    Public TableName As String             'TableName including schema or owner if any
    Public bDateTrunc As Boolean = False
    Public RSSql As String
    'Additional variables needed for Excel
    Public NEEDecPlc As Integer
    Public NEESel As Integer     'Number of Columns being exported
    Public IEESel() As Integer   'Columns being exported
    Public TabTits() As String
    Public NTabTits As Integer
    Public NAgg As Integer
    Public IAgg() As Integer
    Public NAggGrp As Integer
    Public IAggGrp() As Integer
    Public IDBTyp As Integer
    Public DataSource As String
    Public bTotalsOnly As Boolean = False
    Public bEEJustNum As Boolean = True
    Public bSaveHierInfo As Boolean = False
    Public Helpfile As String
    Public bMDABtnVisible As Boolean = False
    Public MDAccessDBDir As String = ""
    Public IDimNumber As Integer

    Public MaxAtrValues As Integer                'Holds largest number of Atr Values
    Public OverRideHeading As String = ""
    ReadOnly Property NElmt() As Integer
        Get
            ' Counts calculation rows too, and rows marked Deleted until AcceptChanges.
            Return DT.Rows.Count
        End Get
    End Property

    ''' <summary>
    ''' Maps a position in the available list to a view position; Sort makes it the identity.
    ''' </summary>
    Default Property IAvl(ByVal I As Integer) As Integer
        Get
            Return IAvlA(I)
        End Get
        Set(ByVal Value As Integer)
            IAvlA(I) = Value
        End Set
    End Property

    Public ReadOnly Property IAtrSrtP(ByVal I As Integer) As Integer
        Get
            Return IAtrSrt(I)
        End Get
    End Property
    Public ReadOnly Property IAtrDspP(ByVal I As Integer) As Integer
        Get
            Return IAtrDsp(I)
        End Get
    End Property

    Public ReadOnly Property IseID(ByVal I As Integer) As Integer
        'Returns database identifier for this dimension selection
        Get
            Return ID(IseA(I))
        End Get
    End Property
    Public Property Ise(ByVal I As Integer) As Integer
        Get
            Return IseA(I)
        End Get
        Set(ByVal Value As Integer)
            IseA(I) = Value
        End Set
    End Property
    Public Property IseF(ByVal I As Integer) As Boolean
        Get
            Return IseFA(I)
        End Get
        Set(ByVal Value As Boolean)
            IseFA(I) = Value
        End Set
    End Property
    Public ReadOnly Property NAtVal(ByVal I As Integer) As Integer
        Get
            Return mNAtVals(I)
        End Get
    End Property
    Public ReadOnly Property AtFldTit(ByVal IFld As Integer) As String
        Get
            Return mAtFldTit(IFld)
        End Get
    End Property
    Public ReadOnly Property AtFldTyp(ByVal IFld As Integer) As Integer
        Get
            Return mAtFldTyp(IFld)
        End Get
    End Property
    Public ReadOnly Property AtDesc(ByVal I As Integer, ByVal IFld As Integer, ByVal IncFldName As Integer) As String
        Get
            'Returns description for a member (I) of Attribute (IFld) 
            'If IncFldName is set, returns title for member as well
            If IncFldName Then
                Return AtFldTit(IFld) & ": " & mAtVals(I, IFld)
            Else
                Return mAtVals(I, IFld)
            End If
        End Get
    End Property

    Public ReadOnly Property AtVal(ByVal I As Integer, ByVal IFld As Integer) As String
        Get
            Return mAtVals(I, IFld)
        End Get
    End Property

    Public ReadOnly Property TitFld(ByVal I As Integer) As String
        Get
            Return TitFlds(I)
        End Get
    End Property


    Public ReadOnly Property DspOnly(ByVal I As Integer)
        Get
            Return mDspOnly(I)
        End Get
    End Property


    Public Sub SetDisplay(ByRef NAtrDspI As Integer, ByRef IAtrDspI() As Integer)
        'Call this function to set Display for a table View
        Dim I As Integer
        NAtrDsp = NAtrDspI
        For I = 1 To NAtrDsp
            IAtrDsp(I) = IAtrDspI(I)
        Next I
    End Sub
    ''' <summary>
    ''' IDs(1..NseOld) are database IDs, turned back into current view positions. Zero or unmatched
    ''' IDs are dropped, and the rest keep their stored order. Each lookup scans the whole view.
    ''' </summary>
    Public Sub GetSelections(ByVal IDs() As Integer, ByRef NseOld As Integer)
        'Returns present selections from master table.  I added this for cases where variables have been
        'added or dropped from program , e.g. LOS in 2010.

        SetZeroSel()
        For I = 1 To NseOld
            If IDs(I) = 0 Then Continue For
            For J = 1 To NElmt
                If IDs(I) = ID(J) Then
                    AddSel(J, Nse + 1)
                    Exit For
                End If
            Next J
        Next I

    End Sub

    ''' <summary>
    ''' Entries equal to IDeletedID are left unchanged.
    ''' </summary>
    Public Sub FixSelections(ByVal IDeletedID As Integer, ByVal IDs() As Integer, ByRef NseOld As Integer)
        'Called with IDeletedID = ID that has been deleted so that selections can be fixed.
        'Included selections can only but greater than this number need to have their
        'selection identifiers reduced by 1.
        For I = 1 To NseOld
            If IDs(I) > IDeletedID Then
                IDs(I) -= 1
            End If
        Next

    End Sub

    ''' <summary>
    ''' IDs must have room for indexes 1..Nse. Positions beyond NElmt are skipped and not counted in
    ''' NseOld.
    ''' </summary>
    Public Sub SetSelections(ByVal IDs() As Integer, ByRef NseOld As Integer)
        'Sets IDs array to 1..NseOld based on current selections in the menu

        J = 0
        For I = 1 To Nse
            If Ise(I) <= NElmt Then 'Could be problem if last one is de-selected in Actual Menu
                J += 1
                IDs(J) = ID(Ise(I))
            End If
        Next
        NseOld = J

    End Sub
   

    ''' <summary>
    ''' Selections are stored as view positions, which change when Sort rebuilds DV. They are
    ''' converted to database IDs first and mapped back afterward. The title pseudo-attribute
    ''' NAtFlds+1 is forced to be the last sort key, so records within the lowest group come out in
    ''' title order.
    ''' </summary>
    Public Sub SetSort(ByRef NAtrSrtI As Integer, ByRef IAtrSrtI() As Integer)

        'This must be called because all grouping plus Title's of the screen
        'are invoked once when the order changes and once when the display changes. 
        'This gets complicated.

        Dim SelID(Nse), IO As Integer
        Dim I As Integer, J As Integer

        SetSelections(SelID, IO)
        NAtrSrt = NAtrSrtI
        For I = 1 To NAtrSrt
            IAtrSrt(I) = IAtrSrtI(I)
        Next I
        If IAtrSrtP(NAtrSrt) <> NAtFlds + 1 Then
            NAtrSrt += 1
            IAtrSrt(NAtrSrt) = NAtFlds + 1
        End If

        If NAtrSrt <= 0 Then
            MessageBox.Show("No Sort Order Specified.", "Unexpected Parameters.", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ISorted = 0
            Source = ""
            Exit Sub
        End If

        Dim TmpSor As String = ""
        For I = 1 To NAtrSrt
            ' NAtFlds+1 expands to every title field. Example: sorting on attribute 2 titled
            ' Region, with title fields Last and First, gives Source = "Region, Last, First".
            If IAtrSrt(I) = NAtFlds + 1 Then
                For J = 1 To NTitFlds
                    TmpSor &= TitFlds(J)
                    If J <> NTitFlds Then TmpSor &= ", "
                Next
            Else
                TmpSor &= mAtFldTit(IAtrSrt(I))
            End If
            If I <> NAtrSrt Then TmpSor &= ", "
        Next
        ' DV is rebuilt only when the key list changed or ISorted was cleared. Callers that add
        ' rows clear ISorted to force the rebuild.
        If ISorted = 0 Or TmpSor <> Source Then
            Source = TmpSor
            Sort()
            ISorted = 1
        End If

        GetSelections(SelID, IO)

    End Sub

    Public Sub GetSortOrd(ByRef NAtrSrtO As Integer, ByRef IAtrSrtO() As Integer)
        'Called after initial set to return NAtrSrt
        Dim I As Integer
        NAtrSrtO = NAtrSrt
        For I = 1 To NAtrSrt
            IAtrSrtO(I) = IAtrSrt(I)
        Next I
    End Sub

    Public Function Display(ByRef IPos As Integer) As String

        'Returns desciption for a cube position IPos
        Dim I As Integer

        Display = ""
        ' Display fields are joined by single spaces, and an index above NAtFlds means the title.
        ' Region West followed by the title gives West Alpha, Beta.
        For I = 1 To NAtrDsp
            If IAtrDsp(I) > NAtFlds Then
                Display &= FullTitle(IPos)
            Else
                Display &= GetAtDesc(IPos, IAtrDsp(I))
            End If
            If I < NAtrDsp Then Display &= " "
        Next

        If NAtrDsp = 0 Then
            Display = FullTitle(IPos)
        End If

    End Function

    Public Function GetAtVal(ByRef IRec As Integer, ByRef IFld As Integer) As String
        'Run Like Access Val function
        'Gets Shape file attribute value as a string.
        'Dates are stroed in Ole Automation Int

        If IFld > NAtFlds Then
            GetAtVal = FullTitle(IRec)
            Exit Function
        End If
        GetAtVal = StrV2(DV(IRec - 1), mAtFldTit(IFld), mAtFldTyp(IFld))

    End Function
    Public Function GetAtDesc(ByRef IRec As Integer, ByRef IFld As Integer) As String

        'Returns Att Value for Record Irec and Attribute IFld
        GetAtDesc = GetAtVal(IRec, IFld)


    End Function
    ''' <summary>
    ''' Calcs is cleared before the check, so any failure leaves it empty.
    ''' </summary>
    Public Sub GetCalcs()
        Dim Calc As clsCalculation
        Dim DataTbl As DataTable = Nothing
        OpenTable("Select * From " & CalcTableName & " Inner Join " & AddBraket(TableNameOnly) &
                  " On " & CalcTableName & ".Item_ID = " & AddBraket(TableNameOnly) & "." & AddBraket(TableNameOnly & "_ID") &
                  " Where " & CalcTableName & ".Dimension_No = " & IDimNumber.ToString & " Order by Item_ID ", DataTbl, True)
        Calcs.Clear()
        If DataTbl Is Nothing OrElse DataTbl.Rows.Count <= 0 Then Exit Sub
        For Each Dr As DataRow In DataTbl.Rows
            Calc = New clsCalculation
            Calc.Title = CStr(Dr(TableNameOnly))
            Calc.IType = CInt(Dr("Calc_Type"))
            Calc.Value1 = Dr("Val1").ToString.Trim
            Calc.Value2 = Dr("Val2").ToString.Trim
            Calc.Value3 = Dr("Val3").ToString.Trim
            Calc.Value4 = Dr("Val4").ToString.Trim
            Calcs.Add(Calc)
        Next
    End Sub
    Public Function GetNumNonCalc() As Integer

        Dim SqlString As String
        Dim DataTbl As DataTable = Nothing


        ' Under SQL null logic, rows whose MDA_Element_Type is NULL fail the Not test and are not
        ' counted. On error the message is shown and 0 is returned.
        SqlString = "Select Count(*) from [" & TableNameOnly & "] Where Not (MDA_Element_Type = 'Calculation') "
        Dim DBCmd As OleDbCommand = New OleDbCommand(SqlString, cnn)
        DBCmd.CommandText = SqlString
        Try
            GetNumNonCalc = CInt(DBCmd.ExecuteScalar)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error Getting Eletab Table Count.", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Rebuilds every calculation for this dimension. Calculation rows leave DT and both database
    ''' tables, then each item in Calcs is inserted again with a new ID. Selections are saved by
    ''' ID first, because view positions shift.
    ''' </summary>
    Public Sub PutCalcs(ByVal bAdd As Boolean)
        'Add or modify calculations
        Dim Calc As clsCalculation
        Dim DataTbl As DataTable = Nothing
        Dim SqlString As String
        Dim DBCmd As OleDbCommand
        Dim Recs As Integer, I As Integer
        Dim IDs(Nse) As Integer, NSeOld As Integer
        Dim CalcRec As Integer

        SetSelections(IDs, NSeOld)

        'First delete calculations from DT which will have been loaded
        For I = DT.Rows.Count To 1 Step -1
            ' Walks backward so that deleting a row never shifts an index still to be visited. A
            ' row whose check throws, for example when CalcFieldName is not a column, is left in
            ' place.
            Try
                If IsDTCalculation(I) Then DT.Rows(I - 1).Delete()
            Catch ex As Exception
            End Try
        Next
        ' Rows.Count includes rows marked Deleted until AcceptChanges, so NElmt is correct again
        ' only after this call.
        DT.AcceptChanges()

        'Delete from table MDA_Calculations Table
        SqlString = "Delete from " & AddBraket(CalcTableName) & " Where Dimension_No=" & IDimNumber.ToString
        DBCmd = New OleDbCommand(SqlString, cnn)
        DBCmd.CommandText = SqlString
        Try
            DBCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error deleting MDA_Calculations Recs.", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        'Delete from Eletab Dimension Table
        SqlString = "Delete from " & AddBraket(TableNameOnly) & " Where MDA_Element_Type='Calculation'"
        DBCmd = New OleDbCommand(SqlString, cnn)
        DBCmd.CommandText = SqlString
        Try
            DBCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error deleting Eletab Table Calculation Recs.", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' New calculation IDs follow the remaining row count. With 120 non-calculation rows and
        ' three calculations, they become 121, 122 and 123.
        Recs = NElmt
        For Each Calc In Calcs
            Recs += 1
            I = AddCalcTableRow(Calc, Recs)
        Next

        DT.AcceptChanges()
        
        ' Calculation rows can add new attribute values. NElmt bounds the distinct values of any
        ' attribute, since each row gives at most one. SetAtrValues leaves DV sorted by the last
        ' attribute it processed, so the Source order is restored next, before IDs are mapped
        ' back.
        SetAtrValues(NElmt)

        DV.Sort = Source
        GetSelections(IDs, NSeOld)
        ' Forces Sort even though Source is unchanged, since DT now holds new rows.
        ISorted = 0
        ReSort()
        ' Recomputes the IDs assigned above, starting from the row count left after the
        ' calculation rows were removed.
        Recs = NElmt - Calcs.Count
        For Each Calc In Calcs
            Recs += 1
            CalcRec = FindCalcIDPos(Recs)
            If Calc.bAdded Then
                AddSel(CalcRec, Nse + 1)
            End If
        Next


    End Sub

    ''' <summary>
    ''' Writes one calculation in three places, in this order: the calculations table, the dimension
    ''' table, then DT. A failed database insert is reported and the next step still runs. The
    ''' return value is the row count of the last insert only.
    ''' </summary>
    Private Function AddCalcTableRow(ByVal Calc As clsCalculation, ByVal IRec As Integer) As Integer
        'Add Calculation to the system
        'For type CalcType.SumAtribute. Add calculated atribute so can 
        'be sorted like normal attribute


        Dim DBCmd As OleDbCommand
        Dim I As Integer
        Dim Obj As Object
        Dim Str As String
        Dim DR As DataRow

        'Add record to Calculations Table
        Str = "Insert into " & AddBraket(CalcTableName) &
            " (Dimension_No, Item_ID, Calc_Type, Val1, Val2, Val3, Val4) values (" &
            IDimNumber.ToString & "," & IRec.ToString & "," & CInt(Calc.IType).ToString & "," &
            FixSqlConstQ(Calc.Value1) & "," & FixSqlConstQ(Calc.Value2) & "," &
            FixSqlConstQ(Calc.Value3) & "," & FixSqlConstQ(Calc.Value4) & ")"

        DBCmd = New OleDbCommand(Str, cnn)
        DBCmd.CommandText = Str
        Try
            AddCalcTableRow = DBCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error adding " & CalcTableName & " rec.", MessageBoxButtons.OK, MessageBoxIcon.Error)
            AddCalcTableRow = 0
        End Try

        'Add blank calculation record to Eletab Table
        If Calc.IType = CalcType.SumAtribute And Calc.Value1.ToLower <> "mda_element_type" Then
            'Do this if calculation is for one attribute (not using ratio calc)

            Str = "Insert into " & AddBraket(TableNameOnly) & " (" & AddBraket(TableNameOnly & "_ID") & ", " & AddBraket(TableNameOnly) &
                ", " & AddBraket(Calc.Value1) & ", MDA_Element_Type) values (" & IRec.ToString & ",'" & Replace(Calc.Title, "'", "''") & "','" &
                Replace(Calc.Value2, "'", "''") & "','Calculation')"
        ElseIf Calc.IType = CalcType.SumAtributeCombos Then
            'Do this when calculation is based on several atribute combinations.  The combinations
            'are stored in Values 1 & 2 separated by comas
            Str = "Insert into " & AddBraket(TableNameOnly) & " (" & AddBraket(TableNameOnly & "_ID") & ", " & AddBraket(TableNameOnly) & ", "

            'Number of values in lists is number of atribute values *2 because first list is elec types, second is elec values
            If Calc.List.Count = 0 Then Calc.GetAtrComboValues(cnn, Calc.Value1.Trim, Calc.List)
            ' List holds column names and List2 the values, in the same order. They are loaded
            ' from the database only when empty.
            If Calc.List2.Count = 0 Then Calc.GetAtrComboValues(cnn, Calc.Value2.Trim, Calc.List2)

            'Note: first atributes in these lists must be elec type and not element_type fld
            'Also, these reference their values by using Insert Into ... statement that has a fld list and Values list
            'eg. Insert into fldlist values valuelist

            For Each Obj In Calc.List
                'Install list of Atribute names
                If Obj.ToString.ToLower <> "mda_element_type" Then Str &= AddBraket(Obj.ToString) & ", "
            Next

            Str &= "MDA_Element_Type) values (" & IRec.ToString & ",'" & Replace(Calc.Title, "'", "''") & "',"

            'Get 2 parallel Values arrays from the lists (First array holds the Ini values and second array holds the secondary)
            For I = 0 To Calc.List2.Count - 1
                ' Pairs List(I) with List2(I) by index, so List must have at least as many entries
                ' as List2. The mda_element_type skip matches the one applied to the column names.
                If Calc.List(I).ToString.ToLower <> "mda_element_type" Then Str &= "'" & Replace(Calc.List2(I).ToString, "'", "''") & "', "
            Next
            Str &= "'Calculation')"
        Else
            ' The dimension table's ID column is the table name plus _ID, and its title column
            ' carries the table name itself. GetCalcs joins on the same names.
            Str = "Insert into " & AddBraket(TableNameOnly) & " (" & AddBraket(TableNameOnly & "_ID") & ", " & AddBraket(TableNameOnly) &
            ", MDA_Element_Type) values (" & IRec.ToString & ",'" & Replace(Calc.Title, "'", "''") & "','Calculation')"
        End If

        DBCmd = New OleDbCommand(Str, cnn)
        DBCmd.CommandText = Str
        Try
            AddCalcTableRow = DBCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error adding " & TableNameOnly & " rec.", MessageBoxButtons.OK, MessageBoxIcon.Error)
            AddCalcTableRow = 0
        End Try


        'Now add record to DataTable that contains Calculation information
        'Put in blank calc record to set any atributes to calc value
        DR = DT.NewRow
        ' Column 0 receives the ID here, while ID() reads column IdxFldIdx; both are expected to
        ' be the same column.
        DR(0) = IRec
        DR(TableNameOnly) = Calc.Title
        DR(CalcFieldName) = "Calculation"
        ' For SumAtribute, Value1 names an attribute column and Value2 is the value this row gets
        ' there, so it sorts into that attribute's group. An attribute named mda_element_type is
        ' skipped, keeping 'Calculation' as the only value written to that column.
        If Calc.IType = CalcType.SumAtribute And Calc.Value1.ToLower <> "mda_element_type" Then
            DR(Calc.Value1.Trim) = Calc.Value2.Trim
        ElseIf Calc.IType = CalcType.SumAtributeCombos Then
            For I = 0 To Calc.List.Count - 1
                If Calc.List(I).ToLower <> "mda_element_type" Then DR(Calc.List(I).Trim) = Calc.List2(I).Trim
            Next
        End If
        DT.Rows.Add(DR)

    End Function
    Public Function FullTitle(ByRef IPos As Integer) As String

        Dim FPos As Integer
        Dim TPart As String, SPart As String

        SPart = ""
        TPart = ""
        If IPos < 1 Or IPos > NElmt Then
            FullTitle = " "
            Exit Function
        End If
        ' Non-empty title fields are joined with ", ": Alpha, empty, Beta gives Alpha, Beta. A
        ' null field yields the text null. An out-of-range IPos returns a single space.
        For FPos = 1 To NTitFlds
            TPart = StrV2(DV(IPos - 1), TitFlds(FPos), 1)
            If Len(TPart) > 0 Then
                If Len(SPart) > 0 Then
                    SPart = SPart & ", " & TPart
                Else
                    SPart = TPart
                End If
            End If
        Next
        FullTitle = Trim(SPart)

    End Function
    Public Function TitleChange(ByVal IPos As Integer, ByVal strTitle As String) As Boolean

        'This makes the assumption that the title field for source tables has a single column
        'to allow a change in title

        If NTitFlds = 1 Then
            ' Uses ID - 1 as the DT row index, so IDs must follow DataTable order starting at 1.
            ' Sort rebuilds the view, so selections are saved by ID and mapped back afterward.
            Dim SelID(Nse), IO As Integer
            SetSelections(SelID, IO)
            DT.Rows(ID(IPos) - 1).Item(TitFlds(1)) = strTitle
            Sort()
            GetSelections(SelID, IO)
            TitleChange = True
        Else
            TitleChange = False
        End If

    End Function

    Public Function IDFullTitle(ByRef ID As Integer) As String
        'Uses first title field (assumes user has overrided display routine)
        Dim TPart As String, SPart As String

        SPart = ""
        TPart = ""
        If ID < 1 Or ID > NElmt Then
            IDFullTitle = " "
            Exit Function
        End If
        TPart = DT.Rows(ID - 1).Item(TitFlds(1))
        IDFullTitle = Trim(TPart)

    End Function

    Public Function ID(ByRef IPos As Integer) As Integer
        'Returns Main Table ID value for table position IPos
        Return CInt(DV(IPos - 1)(IdxFldIdx))
    End Function
    Public Function IsDTCalculation(ByRef IRow As Integer) As Boolean
        ' IRow is a DataTable row number starting at 1, while IsDVCalculation takes a view
        ' position.
        IsDTCalculation = DT.Rows(IRow - 1).Item(CalcFieldName).ToString.Equals("Calculation")
    End Function

    Public Function IsDVCalculation(ByRef IPos As Integer) As Boolean
        IsDVCalculation = DV(IPos - 1)(CalcFieldName).ToString.Equals("Calculation")
    End Function
    ''' <summary>
    ''' Binary search over rows 1..INum of column IFld in CRay, which must be in ascending order by
    ''' VB string comparison. LoInd and HiInd are exclusive bounds, starting at 0 and INum+1. When
    ''' the value is not found, IPos is the row where CLook would be inserted, and INum = 0 gives
    ''' IPos = 1. Example with INum = 4 and values a, c, e, g, looking for d: mid 2 (c) moves LoInd
    ''' to 2, mid 3 (e) moves HiInd to 3, the bounds are now adjacent, so IMode = 0 and IPos = 3.
    ''' </summary>
    Private Sub SrchCL2(ByRef CLook As String, ByRef CRay(,) As String, ByRef IFld As Integer, ByRef INum As Integer, ByRef IMode As Integer, ByRef IPos As Integer)

        '*****************************************************************
        ' "Sequential Search by Value - Find Match i Array" (2400)
        '*****************************************************************
        ' Input
        '
        '       Clook - Desired Value
        '       CRay  - 2 Dimensional Array that contains attribute values
        '       IFld - Desired Attribute Column
        '       INum - Upper Limit (Must end value in CRay)
        '       IMode - 0 or not found
        ' Output
        '
        '       IMODE - 1 - Found
        '               0 - Not found
        '       IPos - Position in Array if found or point to insert position
        '

        Dim LoInd As Integer
        Dim HiInd As Integer

        LoInd = 0
        HiInd = INum + 1

        If INum = 0 Then GoTo NotFnd

STep6:  'Calculate mid point

        IPos = Int((HiInd - LoInd) / 2) + LoInd
        If CLook > CRay(IPos, IFld) Then GoTo STep11
        If CLook < CRay(IPos, IFld) Then GoTo STep8

        'Success exit
STep7:  IMode = 1
        Exit Sub

STep8:  HiInd = IPos
        If HiInd - LoInd <= 1 Then GoTo NotFnd
        GoTo STep6

STep11:
        LoInd = IPos
        If HiInd - LoInd <= 1 Then GoTo NotFnd
        GoTo STep6

NotFnd:  'Fail Exit
        IMode = 0
        IPos = HiInd

    End Sub
    Public Sub ReadHierF()
        'This loads the arrays IAtrSrt And IAtrDsp for the fields that are going to be used 
        'in the hierarchy in displaying grouups and in the display of finally selected items.
        'Old Way was to read in the whole line from the  present sorted order to 9999 as the 
        'last displayed elements to display in a line.  This would read them in to both
        'arrays. It now reads in each line from where it is first encountered.  The new way
        'can imply either sort order or displayed field changes but not both simultaneously.
        'New format for file is:
        'Attribute_Number whose position ascending in the file reflects a progressively 
        '                 lower level of the tree.
        '9999  (to indicate end of sort order list).
        'Attribute_Number whose position in file ascending reflects the display order.
        '9999 indicates end.
        'IHierOn
        'IncludeFldName
        'ISepNodesLeaves
        'LVAvailable
        Dim IEnd As Integer
        Dim DataTbl As DataTable = Nothing
        Dim I As Integer, J As Integer

        NAtrSrt = 0
        NAtrDsp = 0

        ' Rows are keyed by TableName (owner and table name). When none exist, the same key built
        ' with DefaultUName is tried.
        If Not OpenTable("Select * From t_GARTEVO_EleTabsHierarchy2 Where Table_Rs='" & Replace(TableName, "'", "''") & "' Order by Rec_Order", DataTbl, False) Then GoTo ReadEnd
        If DataTbl.Rows.Count = 0 Then
            'Try with default Username
            DataTbl.Dispose()
            Dset.Dispose()
            OpenTable("Select * From t_GARTEVO_EleTabsHierarchy2 Where Table_Rs='" & Replace(Trim(DefaultUName & " " & TableNameOnly), "'", "''") & "' Order by Rec_Order", DataTbl, False)
            If DataTbl.Rows.Count = 0 Then
                Exit Sub
            End If
        End If

        IEnd = 0
        For I = 0 To DataTbl.Rows.Count - 1
            If IEnd = 9999 Then Exit For
            IEnd = CInt(Val(DataTbl.Rows(I).Item("Valu").ToString))
            'If the attribute number doesn't exist, don't load it
            If IEnd > NAtFlds Then Continue For
            If mDspOnly(IEnd) Then Continue For

            NAtrSrt += 1
            IAtrSrt(NAtrSrt) = IEnd
        Next

        IEnd = 0

        ' The display list accepts NAtFlds+1 for the title. Example: rows 3, 1, 9999, 4, 6, 9999,
        ' 1, 0, 1, 0 give sort 3, 1; display 4, 6; IHierOn 1; IncludeFldName 0; ISepNodesLeaves 1;
        ' ILVAvail 0.
        For J = I To DataTbl.Rows.Count - 1
            If IEnd = 9999 Then Exit For
            IEnd = CInt(Val(DataTbl.Rows(J).Item("Valu").ToString))
            If IEnd > NAtFlds + 1 Then Continue For

            NAtrDsp += 1
            IAtrDsp(NAtrDsp) = IEnd
        Next
        I = J

        ' The four flags follow in the order WritHierF writes them. Any that are missing keep
        ' their current values.
        If I < DataTbl.Rows.Count Then
            IHierOn = CInt(Val(DataTbl.Rows(I).Item("Valu").ToString))
            I += 1
        End If
        If I < DataTbl.Rows.Count Then
            IncludeFldName = CInt(Val(DataTbl.Rows(I).Item("Valu").ToString))
            I += 1
        End If

        If I < DataTbl.Rows.Count Then
            ISepNodesLeaves = CInt(Val(DataTbl.Rows(I).Item("Valu").ToString))
            I += 1
        End If

        If I < DataTbl.Rows.Count Then
            ILVAvail = CInt(Val(DataTbl.Rows(I).Item("Valu").ToString))
        End If

        'Clean up
        DataTbl.Dispose()
        Dset.Dispose()

ReadEnd:
    End Sub
    Public Sub WritHierF()
        'Written as a table
        Dim DBCmd As OleDbCommand
        Dim SqlString As String
        Dim Err As Integer
        Dim HierTbl As DataTable
        Dim I As Integer, J As Integer

        HierTbl = New DataTable
        If Not bSaveHierInfo Then Exit Sub
        ' Err holds the Boolean as an Integer (True is -1, False is 0), so Not Err still tests for
        ' success. The table is created only when the select fails.
        Err = OpenTable("Select * from t_GARTEVO_EleTabsHierarchy2", HierTbl, False)
        If Not Err Then Err = CreateHierTable()
        If Not Err Then Exit Sub

        HierTbl.Dispose()
        Dset.Dispose()

        ' All rows for this key are replaced. Rec_Order numbers them from 1 in the layout
        ' ReadHierF expects.
        SqlString = "Delete from t_GARTEVO_EleTabsHierarchy2 where Table_Rs='" & Replace(TableName, "'", "''") & "'"
        DBCmd = New OleDbCommand(SqlString, cnn)
        DBCmd.CommandText = SqlString
        Try
            DBCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error deleting t_GARTEVO_EleTabsHierarchy2 Recs.", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        I = 0
        For J = 1 To NAtrSrt
            Err = AddHierTableRow(I, TableName, IAtrSrt(J).ToString)
        Next
        Err = AddHierTableRow(I, TableName, "9999")

        For J = 1 To NAtrDsp
            Err = AddHierTableRow(I, TableName, CStr(IAtrDsp(J)))
        Next
        Err = AddHierTableRow(I, TableName, "9999")

        Err = AddHierTableRow(I, TableName, CStr(IHierOn))
        Err = AddHierTableRow(I, TableName, CStr(IncludeFldName))
        Err = AddHierTableRow(I, TableName, CStr(ISepNodesLeaves))
        Err = AddHierTableRow(I, TableName, CStr(ILVAvail))

    End Sub
    Private Function AddHierTableRow(ByRef IRec As Integer, ByVal TblName As String, ByVal v As String) As Integer

        IRec += 1

        Dim DBCmd As OleDbCommand
        Dim Str As String

        Str = "Insert into t_GARTEVO_EleTabsHierarchy2 (Rec_Order,Table_Rs,Valu) values (" & IRec.ToString & ",'" & Replace(TableName, "'", "''") & "','" & Replace(v, "'", "''") & "')"
        DBCmd = New OleDbCommand(Str, cnn)
        DBCmd.CommandText = Str
        Try
            AddHierTableRow = DBCmd.ExecuteNonQuery
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error adding t_GARTEVO_EleTabsHierarchy2 rec.", MessageBoxButtons.OK, MessageBoxIcon.Error)
            AddHierTableRow = 0
        End Try
    End Function

    ''' <summary>
    ''' DataView.Find needs exactly one key per sort column. objSrchVal has NAtrSrt entries, which
    ''' matches Source only when the title part contributes a single column. When NSrc is below
    ''' NAtrSrt the view is scanned for the first row matching levels 1..NSrc instead. When no row
    ''' matches, the result falls back to ICurRw + 1.
    ''' </summary>
    Public Function MyFindFirst(ByRef NSrc As Integer, ByVal IParents_Inx() As Integer, ByRef ICurRw As Integer) As Integer

        'Finds first reference in database to current (partial) hierarchy NSrc.
        'This is used for the SelMenu treeview (PnodesH.
        'ICurRw is current VisView position.

        Dim CurAtr As Integer, IPos As Integer

        'Form the test string
        For CurAtr = 1 To NAtrSrt
            'Blank out trailing attributes
            If CurAtr <= NSrc Then
                objSrchVal(CurAtr - 1) = ObjVal(AtVal(IParents_Inx(CurAtr), IAtrSrtP(CurAtr)), AtFldTyp(IAtrSrtP(CurAtr)))
            Else
                objSrchVal(CurAtr - 1) = Nothing
            End If

        Next

        'Now use find to locate position in current dataview
        If NSrc < NAtrSrt Then
            IPos = 0
            For IRow As Integer = 1 To DV.Count
                Dim bMatch As Boolean = True
                For CurAtr = 1 To NSrc
                    If GetAtVal(IRow, IAtrSrtP(CurAtr)) <> AtVal(IParents_Inx(CurAtr), IAtrSrtP(CurAtr)) Then
                        bMatch = False
                        Exit For
                    End If
                Next
                If bMatch Then
                    IPos = IRow
                    Exit For
                End If
            Next
        Else
            IPos = DV.Find(objSrchVal) + 1
        End If
        If IPos = 0 Then IPos = ICurRw + 1
        MyFindFirst = IPos

    End Function

    Public Sub Present(ByRef Mode As Integer)

        SelMenuF = New frmSelMenuS
        SelMenuF.SelAts = Nothing
        ' The view must be sorted before the form reads positions.
        If ISorted = 0 Then ReSort()
        SelMenuF.Selat = Me
        If Mode = 0 Then
            SelMenuF.Show()
        Else
            SelMenuF.ShowDialog()
        End If
    End Sub
    Public Sub SetCancel()
        Dim I As Integer

        ' Snapshot of Source and selection positions for Cancel.
        strSourceCan = Source
        NseCan = Nse
        ReDim IseCan(NseCan)
        For I = 1 To Nse
            IseCan(I) = Ise(I)
        Next

    End Sub
    Public Sub Cancel()

        ' Re-sorts only if the order changed. Saved positions above NElmt are not restored.
        If Source <> strSourceCan Then
            Source = strSourceCan
            ISorted = 0
            Sort()
        End If

        Nse = NseCan
        ReDim IseFA(NElmt)
        For I = 1 To NseCan
            If I <= NElmt And IseCan(I) <= NElmt Then
                Ise(I) = IseCan(I)
                IseF(IseCan(I)) = True
            End If
        Next
    End Sub
    ''' <summary>
    ''' NHicLev is the number of grouping levels: the sort list minus a trailing title entry.
    ''' Example: sort 3, 1, NAtFlds+1 gives 2. Zero levels turns the hierarchy off.
    ''' </summary>
    Public Sub CreatePartHier()

        NHicLev = NAtrSrt
        If NHicLev >= 1 Then
            If IAtrSrtP(NHicLev) = NAtFlds + 1 Then NHicLev = NHicLev - 1
        End If
        If NHicLev <= 0 Then GoTo DoFullHier
        IHierOn = 1

        'Save for future sessions

        If bSaveHierInfo Then WritHierF()

STep60: Exit Sub

DoFullHier:
        IHierOn = 0
    End Sub
    ''' <summary>
    ''' IFstRec is a position in the available list (Me(n)) and must be 1..NAvl on entry. It returns
    ''' the first position from there whose first ILevInx-1 sort attributes equal the parent values;
    ''' IParents_Inx holds indexes into mAtVals. With ILevInx = 1 there are no parents, so IFstRec
    ''' matches at once.
    ''' </summary>
    Public Function GetFirstParentalMatchRec(ByRef IFstRec As Integer, ByVal ILevInx As Integer, ByVal IParents_Inx() As Integer) As Boolean

        'Searches forward in table for first record that matches appropriate parents
        'Returns position or zero if not found

        Dim INotMatch As Integer, IFld As Integer, ITemp As Integer

        ITemp = IFstRec

        Do
            'Check all the parents to see whether they match what is expected.
            INotMatch = 1
            For IFld = 1 To ILevInx - 1
                If GetAtVal(Me(ITemp), IAtrSrtP(IFld)) <> AtVal(IParents_Inx(IFld), IAtrSrtP(IFld)) Then
                    INotMatch = 0
                    Exit For
                End If
            Next
            If INotMatch Then
                IFstRec = ITemp
                Return True
            End If

            'Match not found so move to next record
            ITemp += 1
            If ITemp > NAvl Then
                Return False
            End If
        Loop

    End Function
    Private Sub FlagChildren(ByRef I As Integer, ByVal ILevInx As Integer, ByVal IAtrFld As Integer, ByVal IParents_Inx() As Integer, ByRef IChld() As Integer)

        'Scans downline and flags those attributes with respect to IAtrFld that are children
        'of the parent hierarchy previously determined.  IChld needs to be made in calling program and
        'reddim to Redim IChld(NAtVals(IAtrFld))

        Dim IFld As Integer

        ReDim IChld(NAtVal(IAtrFld))

        For J = 1 To NAtVal(IAtrFld)
AboveJ9:
            ' A match flags J and retests the same J on the next record. Scanning ends when
            ' records run out or any parent value changes.
            If GetAtVal(Me(I), IAtrFld) = AtVal(J, IAtrFld) Then
                'Might be a Match but need to demonstrate that all parent levels match also
                IChld(J) = 1
                I += 1
                If I > NAvl Then Return
                For IFld = 1 To ILevInx - 1
                    If GetAtVal(Me(I), IAtrSrtP(IFld)) <> AtVal(IParents_Inx(IFld), IAtrSrtP(IFld)) Then
                        Return
                    End If
                Next
                GoTo AboveJ9
            End If
        Next

    End Sub

    ''' <summary>
    ''' Builds one level of tree nodes under ParentNode. Group levels 1..NHicLev add one node per
    ''' value present under the parents. Level NHicLev+1 adds record leaves only when
    ''' ISepNodesLeaves is 0. In every case the parent is marked expanded at the end.
    ''' </summary>
    Public Sub PartHier(ByRef ParentNode As TreeNode, ByRef IParents_Inx() As Integer, ByRef ILevInx As Integer, ByRef IFullExpand As Integer, ByVal IFstRec As Integer)
        Dim Nd As TreeNode
        Dim JAtrSrt, IChld() As Integer, ReadOK As Boolean
        Dim JAt As Integer, I As Integer, J As Integer
        Dim PNd As clsPNode

        ReDim IChld(0)

        'Searches database for child nodes and finds their ranges if they exist
        'IFstRec contains the record no that is the first record in the hierarchy

        If Not GetFirstParentalMatchRec(IFstRec, ILevInx, IParents_Inx) Then
            Exit Sub
        Else
            I = IFstRec    'IMDB has been set by the above procedure and is guaranteed to match
            'except where IHierOn = 0
        End If

L15:

        If ILevInx = NHicLev + 1 And ISepNodesLeaves = 0 Then
            'Put leaves in with nodes
            JAtrSrt = IAtrSrtP(ILevInx - 1)
            ReadOK = False
            JAt = IParents_Inx(NHicLev)
L17:
            If GetAtVal(Me(I), JAtrSrt) = AtVal(JAt, JAtrSrt) Then

                ReadOK = True
                'Note: ID field is not currently in DV
                SelMenuF.CreateTNode(ParentNode, ILevInx, 1, Me(I), Display(Me(I)), JAt)
                I += 1
            Else
                I += 1
            End If
            If I > NAvl Then GoTo NodeDone
            ' Records are skipped until the first leaf matches. After that, the scan ends at the
            ' first record whose parent values differ.
            If ReadOK Then
                For J = 1 To ILevInx - 1
                    If GetAtVal(Me(I), IAtrSrtP(J)) <> AtVal(IParents_Inx(J), IAtrSrtP(J)) Then
                        GoTo NodeDone
                    End If
                Next
            End If
            GoTo L17
        ElseIf ILevInx <= NHicLev Then
            JAtrSrt = IAtrSrtP(ILevInx)
            If ILevInx = 1 Then SelMenuF.ProgressBarSetup(NAtVal(JAtrSrt))

            FlagChildren(I, ILevInx, JAtrSrt, IParents_Inx, IChld)


            For J = 1 To NAtVal(JAtrSrt)
                If IChld(J) > 0 Then

                    'This section makes the actual node

                    IParents_Inx(ILevInx) = J
                    Nd = SelMenuF.CreateTNode(ParentNode, ILevInx, 0, J, AtDesc(J, JAtrSrt, IncludeFldName), J)

                    If IFullExpand Then
                        ' The child search starts at IFstRec, the first record found for this
                        ' parent, since its children cannot appear earlier in sort order.
                        PartHier(Nd, IParents_Inx, ILevInx + 1, IFullExpand, IFstRec)
                    ElseIf ILevInx < NHicLev Or ISepNodesLeaves = 0 Then
                        ' A TreeView node shows an expander only when it has a child, so a
                        ' placeholder child is added until the node is filled.
                        SelMenuF.CreateTNode(Nd, ILevInx + 1, 1, 0, "FalseChild 1", J)
                    End If
                End If
                If ILevInx = 1 Then
                    SelMenuF.ProgressBar1.Value = J
                End If
            Next

            If ILevInx = 1 Then
                SelMenuF.ProgressBar1.Visible = False
            End If
        End If
NodeDone:
        PNd = CType(SelMenuF.PNodes(ParentNode.Tag), clsPNode)
        PNd.IExpanded = True

    End Sub
    Public Function FixSQLConst2(ByRef strConst As String, ByRef IDatatyp As Integer) As String
        'Formats varibles to a string that can be inserted in an SQL command
        'Hopefully: if IDatatyp <> 3, this string is already inside of "
        'Same function is in clsMDADBTAb

        Dim DT2 As Date

        ' Types other than 0 and 2, and the exact text Null, are returned unchanged.
        FixSQLConst2 = strConst
        If strConst = "Null" Then Exit Function
        '*********** Modifcation for LOS to incorporate a new datatype for 
        'some variables which is type 3 - INT and native to Access - another option would be to
        'treat as type 0 which are strings enclosed in '.  Value for variable read in as string
        'so the string '6' instead of the integer 6.  This shoud work fine and does with Access
        'Will test when have ODBC. Works fine with ODBC and MS SQL.
        '9/11/2011
        'Only types 0 and 2 are changed here; the constant is made a Q for both.

        If IDatatyp = 0 Then
            FixSQLConst2 = FixSqlConstQ(strConst)
        ElseIf IDatatyp = 2 Then
            If bDateTrunc Then
                'Daylight saving time issue.  PC occasionally changes values to
                'midnight which then causes PC to go back to day before. 
                Try
                    ' Characters 0-3, 5-6 and 8-9 are read as year, month and day, matching
                    ' StrV2's yyyy/MM/dd. Any parse failure substitutes the current time.
                    DT2 = New DateTime(Convert.ToInt32(strConst.Substring(0, 4)), Convert.ToInt32(strConst.Substring(5, 2)), Convert.ToInt32(strConst.Substring(8, 2)))
                    FixSQLConst2 = FixSqlConstQ(DT2.ToString)
                Catch ex As Exception
                    FixSQLConst2 = FixSqlConstQ(Now.ToString)
                End Try

            Else
                FixSQLConst2 = "'" & strConst & "'"
            End If
        End If

    End Function

    Public Sub SortIAvl()
        'See whether didAvl list is in proper sort order after deleting records.
        'If not, sort them.
        Dim I As Integer
        For I = 1 To NAvl - 1
            ' The first out-of-order pair is enough to trigger a full sort.
            If IAvl(I) > IAvl(I + 1) Then
                MsgBox("Current Available Selection List will be put in Sort Order.", vbInformation, "ReOrdering Available List")
                SortBW(IAvlA, IAvlA, NAvl, 1)
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Table_Rs holds 50 characters and Valu 25, so the saved key must fit. SQL Server returns
    ''' False without creating the table, so nothing is saved there unless the table already exists.
    ''' An unlisted IDBTyp leaves the command empty; executing it fails and is reported.
    ''' </summary>
    Public Function CreateHierTable() As Boolean
        Dim DBCmd As OleDbCommand
        Dim Str As String
        Dim HierTbl As New DataTable
        Str = ""
        Select Case IDBTyp
            Case DBType.Oracle
                Str = "Create Table t_GARTEVO_EleTabsHierarchy2 (Rec_Order Numeric" &
                ",Table_Rs Varchar2(50),Valu Varchar2(25))"
            Case DBType.Access
                Str = "Create Table t_GARTEVO_EleTabsHierarchy2 (Rec_Order integer" &
                ",Table_Rs Text(50),Valu Text(25))"
            Case DBType.MySQL
                Str = "Create Table t_GARTEVO_EleTabsHierarchy2 (Rec_Order int" &
                ",Table_Rs Varchar(50),Valu Varchar(25))"
            Case DBType.SQLServer
                Return False
        End Select
        Try
            DBCmd = New OleDbCommand(Str, cnn)
            DBCmd.CommandText = Str
            DBCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error creating table t_GARTEVO_EleTabsHierarchy2.", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        Return True
    End Function
    Public Sub TabSetup(ByRef cnnI As OleDbConnection, ByRef DTI As DataTable, ByVal UNamei As String, ByRef TableNameI As String,
                        ByRef strTabIdx As String, ByRef NTitFldsI As Integer,
                        ByRef strTitFldsI() As String, ByRef NAt As Integer, ByRef strAtFldTit() As String, ByRef IDspOnly() As Integer)
        Dim strConstr As String = ""
        Dim strVal As String
        Dim Tmp As Integer, LastVal As String

        cnn = cnnI
        DT = DTI
        ' Case-sensitive comparison makes ABC and abc separate attribute values and separate
        ' groups.
        DT.CaseSensitive = True

        UName = UNamei
        TableNameOnly = TableNameI
        ' TableName is the owner and table name joined by a space, trimmed when there is no owner.
        ' It is the key for saved hierarchy rows.
        TableName = Trim(UName & " " & TableNameI)
        Desc = TableNameI

        IdxFld = strTabIdx
        NTitFlds = NTitFldsI

        ReDim TitFlds(NTitFlds)
        For I = 1 To NTitFlds
            TitFlds(I) = strTitFldsI(I)
        Next

        NAtFlds = NAt
        ReDim mAtFldTit(NAtFlds + 1)

        ReDim mAtFldTyp(NAtFlds + 1)
        ReDim Preserve mAtFldTab(NAtFlds + 1)
        ReDim Preserve mAtFldTabIdx(NAtFlds + 1)
        ReDim Preserve mAtFldTabFld(NAtFlds + 1)

        ReDim mNAtVals(NAtFlds)
        ReDim objSrchVal(NAtFlds - 1)

        ReDim mDspOnly(NAtFlds)

        Dim TLoc As Integer, NLoc As Integer, IDLoc As Integer

        'Find whether name, id or title already exist as attributes
        For I = 1 To NAtFlds
            mAtFldTit(I) = strAtFldTit(I)
            mDspOnly(I) = IDspOnly(I)
            If mAtFldTit(I) = "Name" Then NLoc = 1
            If mAtFldTit(I) = "Title" Then TLoc = 1
            If mAtFldTit(I) = "IDentifier" Then IDLoc = 1
            If mAtFldTit(I) = CalcFieldName Then CalculationsOn = True
        Next

        ' Index NAtFlds+1 is the title pseudo-attribute. Its name is the first of Name, Title or
        ' IDentifier, checked in that order, that no real attribute uses, else ID Name.
        If NLoc = 0 Then
            mAtFldTit(NAtFlds + 1) = "Name"
        ElseIf TLoc = 0 Then
            mAtFldTit(NAtFlds + 1) = "Title"
        ElseIf IDLoc = 0 Then
            mAtFldTit(NAtFlds + 1) = "IDentifier"
        Else
            mAtFldTit(NAtFlds + 1) = "ID Name"
        End If

        DV = New DataView(DT, Nothing, mAtFldTit(1), DataViewRowState.CurrentRows)

        MaxAtrValues = 0
        'Find Att Fld Types and Att vals

        For I = 1 To NAtFlds
            ' Distinct values are counted by sorting the column and counting changes: B, A, B, C
            ' sorts to A, B, B, C and gives 3. Display-only attributes keep a count of 0, and the
            ' type is set only when rows exist.
            If mDspOnly(I) Then Continue For

            'If coming in here, then import data from Eletab dimension
            'Sort on that column and find new values

            DV.Sort = mAtFldTit(I)
            Tmp = 0
            If DV.Count > 0 Then
                mAtFldTyp(I) = ISetFldTyp(DT.Columns(mAtFldTit(I)).DataType.Name)
                Tmp = 1
                LastVal = StrV2(DV(0), mAtFldTit(I), mAtFldTyp(I))
                For J = 1 To DV.Count
                    If LastVal <> StrV2(DV(J - 1), mAtFldTit(I), mAtFldTyp(I)) Then
                        Tmp = Tmp + 1
                        LastVal = StrV2(DV(J - 1), mAtFldTit(I), mAtFldTyp(I))
                    End If
                Next
                mNAtVals(I) = Tmp 'Set number of values for selection menu
                If Tmp > MaxAtrValues Then MaxAtrValues = Tmp 'Set for all Attributes
            End If
        Next

        SetAtrValues(MaxAtrValues)

        'Setup Sort Arrays
        ReDim IAtrSrt(NAtFlds + 2)
        ' Room for every attribute, the title and one spare, since SetSort and AfterReadHier may
        ' append the title.
        ReDim IAtrDsp(NAtFlds + 2)

        strVal = ""
        For I = Len(strConstr) To 1 Step -1
            If Mid(strConstr, I, 1) = "\" Then
                strVal = Mid(strConstr, 1, I)
                Exit For
            End If
        Next

        ' Hierarchy settings must be read before AfterReadHier fills in defaults and sorts.
        If bSaveHierInfo Then
            ReadHierF()
        End If

        AfterReadHier()

        GetCalcs()
        NElmtNonCalc = GetNumNonCalc()
    End Sub

    ''' <summary>
    ''' Fills mAtVals(1..n, I) with the distinct values of each attribute in DataView sort order, as
    ''' the strings StrV2 produces, so nulls appear as the value "null". MaxAtrValues must be at
    ''' least the largest count, or the index goes out of range. DV is left sorted by the last
    ''' processed attribute.
    ''' </summary>
    Public Sub SetAtrValues(ByVal MaxAtrValues As Integer)

        Dim Tmp As Integer
        Dim I As Integer
        ReDim mAtVals(MaxAtrValues, NAtFlds)
        For I = 1 To NAtFlds
            If mDspOnly(I) Then Continue For
            DV.Sort = mAtFldTit(I)
            Tmp = 0
            If DV.Count > 0 Then
                Tmp = 1
                mAtVals(Tmp, I) = StrV2(DV(0), mAtFldTit(I), mAtFldTyp(I))
                For J = 2 To DV.Count
                    If mAtVals(Tmp, I) <> StrV2(DV(J - 1), mAtFldTit(I), mAtFldTyp(I)) Then
                        Tmp = Tmp + 1
                        mAtVals(Tmp, I) = StrV2(DV(J - 1), mAtFldTit(I), mAtFldTyp(I))
                    End If
                Next
                mNAtVals(I) = Tmp
            End If
        Next
    End Sub
    Public Sub AfterReadHier()
        Dim IBlkHier As Integer

        'This determines whether the title field has already been set as a Sort Field.
        ' It should have been set as the last sort field.  It is important that it be 
        ' the last sort field but it can be left out of the display fields.
        IBlkHier = 1
        ' Defaults: sort on attribute 1 then the title, and display the title.
        If NAtrSrt = 0 Then

            NAtrSrt = 1
            IAtrSrt(1) = 1
        End If
        For I = 1 To NAtrSrt
            If IAtrSrt(I) = NAtFlds + 1 Then IBlkHier = 0
        Next
        If IBlkHier = 1 Then
            NAtrSrt += 1
            IAtrSrt(NAtrSrt) = NAtFlds + 1
        End If
        If NAtrDsp = 0 Then
            NAtrDsp = 1
            IAtrDsp(1) = NAtFlds + 1
        End If
        ' SetSort runs before IdxFldIdx is found. This works from TabSetup because Nse is still 0,
        ' so ID() is not called.
        SetSort(NAtrSrt, IAtrSrt)
        SetDisplay(NAtrDsp, IAtrDsp)
        'Get ID Field ID
        For I = 0 To DT.Columns.Count - 1
            ' Case-insensitive match. With no match, IdxFldIdx keeps its previous value.
            If DT.Columns(I).ColumnName.ToLower = IdxFld.ToLower Then
                IdxFldIdx = I
                Exit For
            End If
        Next
        IdxFldTyp = ISetFldTyp(DT.Columns(IdxFldIdx).DataType.Name)
        SetZeroSel()

    End Sub

    ''' <summary>
    ''' An empty Source keeps the current DV. The available list is reset to every position in view
    ''' order, and objSrchVal is sized for MyFindFirst. Stored selection positions are not
    ''' translated here; SetSort does that.
    ''' </summary>
    Public Sub Sort()

        'Call this subroutine to sort the table as required by Source.
        'First sort function resets the available array (IAvl) to all available
        If Len(Source) > 0 Then
            DV = New DataView(DT, Nothing, Source, DataViewRowState.CurrentRows)
            ReDim objSrchVal(NAtrSrt - 1)
        End If
        NAvl = NElmt
        ReDim IAvlA(NElmt)
        For I = 1 To NAvl
            Me(I) = I
        Next
        IFullTable = 1
    End Sub

    Public Sub LoadlvAvlwTv(ByRef ParentNode As TreeNode)

        'First load available listview if on.

        Dim ITmpEnd As Integer
        Dim Similar As Integer, MatchNum As Integer, ITmpLevel As Integer
        Dim Nd As TreeNode, PNd As clsPNode, ReadOK As Boolean
        Dim IParents_Inx(NHicLev + 1) As Integer, IChld() As Integer, ReadJAtrSrt As Integer, JAt As Integer
        Dim JAtrSrt As Integer, I As Integer, J As Integer, refText As String

        ReDim IChld(0)

        Cursor.Current = Cursors.WaitCursor

        'Expand node so all descendant nodes existing with it expanded are shown in treeview(?)
        SelMenuF.NodeLast = ParentNode

        SelMenuF.Expand(ParentNode, 0)

        SelMenuF.lvAvlwTv.Items.Clear()
        SelMenuF.lvAvlwTv.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)

        'Remove all previous pointers to nodes in LVPNodes collection
        For I = SelMenuF.LVPnodes.Count To 1 Step -1
            ' Removes from the end so the remaining indexes stay valid in the 1-based collection.
            SelMenuF.LVPnodes.Remove(I)
        Next

        ' List node keys start above the largest record position.
        SelMenuF.LVwTVNode_Key = (NElmt + 1)

        'Load IParents_Inx with node above this one if exists

        SelMenuF.GetParents(ParentNode, IParents_Inx, ITmpLevel)

        ' Breadcrumb built from the parent values; parents West and North give \West\North\.
        refText = "\"
        For I = 1 To ITmpLevel
            refText &= (AtDesc(IParents_Inx(I), IAtrSrt(I), 0) & "\")
        Next
        SelMenuF.Label4.Text = refText


        ITmpLevel += 1
        Similar = 1

        If Not GetFirstParentalMatchRec(Similar, ITmpLevel, IParents_Inx) Then GoTo LeavesDone


        I = Similar
L15:
        ' MatchNum starts at 0, so the heading is always made on the first pass.
        If ITmpLevel <> MatchNum Then
            SelMenuF.MakeLVHeading(ITmpLevel, SelMenuF.lvAvlwTv)
        End If
        MatchNum = ITmpLevel


        If ITmpLevel = NHicLev + 1 Then

            JAtrSrt = IAtrSrtP(ITmpLevel - 1)
            ReadOK = False
            ReadJAtrSrt = IParents_Inx(NHicLev)

            'This is about as inefficient a method of reading as possible given we jsut read records sequentially until
            'the ancestors change.  (Efficiency not a problem since short lists with few attributes.)
L17:
            If GetAtVal(Me(I), JAtrSrt) = AtVal(ReadJAtrSrt, JAtrSrt) Then

                ReadOK = True
                SelMenuF.CreateLVwTVNode(ITmpLevel, 1, Me(I), CStr(ParentNode.Tag), ParentNode, True)

                I += 1
            Else
                I += 1
            End If

            If I > NAvl Then GoTo ExitPart
            'Compare parents to see if any have changed and if so, skip leaves'
            If ReadOK Then
                For J = 1 To ITmpLevel - 1
                    If GetAtVal(Me(I), IAtrSrtP(J)) <> AtVal(IParents_Inx(J), IAtrSrtP(J)) Then
                        GoTo ExitPart
                    End If
                Next J
            End If

            GoTo L17

ExitPart:

            SelMenuF.Label5.Text = Str(SelMenuF.lvAvlwTv.Items.Count) & " " & SingPlrl(SelMenuF.Selat.Desc, SelMenuF.lvAvlwTv.Items.Count) & " Available"

        ElseIf ITmpLevel <= NHicLev Then
            JAtrSrt = IAtrSrtP(ITmpLevel)
            ReDim IChld(NAtVal(JAtrSrt))


            SelMenuF.ProgressBarSetup(NAtVal(JAtrSrt))
            FlagChildren(I, ITmpLevel, JAtrSrt, IParents_Inx, IChld)

            For ReadJAtrSrt = 1 To NAtVal(JAtrSrt)
                If IChld(ReadJAtrSrt) > 0 Then
                    IParents_Inx(ITmpLevel) = ReadJAtrSrt
                    SelMenuF.CreateLVwTVNode(ITmpLevel, 0, ReadJAtrSrt, CStr(ParentNode.Tag), ParentNode, False)

                End If
                SelMenuF.ProgressBar1.Value = ReadJAtrSrt
            Next
            SelMenuF.ProgressBar1.Visible = False
            SelMenuF.Label5.Text = Str(SelMenuF.lvAvlwTv.Items.Count) & " " & SingPlrl(AtFldTit(IAtrSrt(ITmpLevel)), SelMenuF.lvAvlwTv.Items.Count) & " Available"

        End If

        SelMenuF.lvAvlwTv.SmallImageList = SelMenuF.ImageList1
        SelMenuF.lvAvlwTv.LargeImageList = New ImageList
        SelMenuF.lvAvlwTv.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)

LeavesDone:
        Cursor.Current = Cursors.Default

    End Sub

    Public Function StrV2c(ByRef rw As DataRowView, ByVal fld As String, ByVal IFldTyp As Integer) As String

        If IsDBNull(rw(fld)) Then
            StrV2c = "null"
        Else
            StrV2c = rw(fld).ToString
        End If
    End Function

    Public Function StrV2(ByRef rw As DataRowView, ByVal fld As String, ByVal IFldTyp As Integer) As String
        'Returns string of value if not null. Otherwise returns "null"
        'Dates in EleTabs are converted to integers and Excel will need to format them as
        'Datetime.  

        'With bDateTrunc set, dates are returned in yyyy/MM/dd format.

        If IsDBNull(rw(fld)) Then
            ' A null and the text "null" give the same string, so they compare equal wherever
            ' values are compared as strings.
            StrV2 = "null"
        Else
            Select Case IFldTyp
                Case 0, 1
                    StrV2 = rw(fld).ToString
                Case 2
                    ' yyyy/MM/dd sorts as text in date order and is the layout FixSQLConst2 parses
                    ' back.
                    If bDateTrunc Then
                        StrV2 = Format(rw(fld), "yyyy/MM/dd")
                    Else
                        StrV2 = rw(fld).ToString
                    End If
                Case 3
                    ' Rounds to a whole number and adds the culture's group separators, e.g.
                    ' 12,346 for 12345.6 under en-US.
                    StrV2 = FormatNumber(rw(fld), 0)
                Case Else
                    StrV2 = rw(fld).ToString
            End Select
        End If

    End Function

    Public Sub RaiseHelp(ByRef IHelp As Integer)
        RaiseEvent Help(IHelp)
    End Sub
    Public Sub Unload_Renamed(ByRef ICancelP As Integer)

        ICancel = ICancelP
        RaiseEvent Unload(ICancelP)

    End Sub

    Friend Sub SetMenu(ByRef S As frmSelMenuS)
        SelMenuF = S
    End Sub

    Private Function ObjVal(ByRef V As String, ByRef IFldTyp As Integer) As Object
        ' Turns a display string back into the column's type for DataView.Find: types 0 and 1 stay
        ' text, 2 becomes a date, 3 an Int32, and others a Double.
        Select Case IFldTyp
            Case 0, 1

                ObjVal = V
            Case 2
                ObjVal = Convert.ToDateTime(V)
            Case 3
                ObjVal = Integer.Parse(V, System.Globalization.NumberStyles.Number Or System.Globalization.NumberStyles.AllowParentheses)
            Case Else
                ObjVal = Convert.ToDouble(V)
        End Select
    End Function


    Private Function SQLSrchx(ByRef fld As String, ByRef V As String, ByRef IFldTyp As Integer) As String

        SQLSrchx = V.ToString

    End Function
    Public Sub ReSort()

        'If no sort specified, set to Name.
        'NOTE: When sort changes you need to do a resort also.
        SetSort(NAtrSrt, IAtrSrt)
    End Sub

    Public Sub GetAtSetup(ByRef strTabl As String, ByRef strTablDesc As String, ByRef strTabIdx As String, ByRef NTitFldsI As Integer, _
                          ByRef strTitFldsI() As String, ByRef NAt As Integer, ByRef NAtExt As Integer, ByRef strAtFldTit() As String, _
                          ByRef strAtFldTab() As String, ByRef strAtFldTabIdx() As String, ByRef strAtFldTabFld() As String)
        'This is used to pass what is need for an at setup from the base database from AtSetup

        strTabl = Name
        strTablDesc = Desc
        strTabIdx = IdxFld
        NTitFldsI = NTitFlds
        ReDim strTitFldsI(NTitFlds)
        For I = 1 To NTitFlds
            strTitFldsI(I) = TitFlds(I)
        Next

        NAt = NAtFldsO
        NAtExt = NAtFldsExt
        ReDim strAtFldTit(NAtFlds + 1)
        ReDim strAtFldTab(NAtFlds + 1)
        ReDim strAtFldTabIdx(NAtFlds + 1)
        ReDim strAtFldTabFld(NAtFlds + 1)

        For I = 1 To NAtFlds
            strAtFldTit(I) = mAtFldTit(I)
            strAtFldTab(I) = mAtFldTab(I)
            strAtFldTabIdx(I) = mAtFldTabIdx(I)
            strAtFldTabFld(I) = mAtFldTabFld(I)
        Next

    End Sub

    Public Sub GetTabSetup(ByRef Sql As String, ByRef strTablDesc As String, ByRef strTabIdx As String, ByRef NTitFldsI As Integer, _
                           ByRef strTitFldsI() As String, ByRef NAt As Integer, ByRef strAtFldTit() As String)

        Sql = RSSql
        strTablDesc = Desc
        strTabIdx = IdxFld
        NTitFldsI = NTitFlds
        ReDim strTitFldsI(NTitFlds)
        For I = 1 To NTitFlds
            strTitFldsI(I) = TitFlds(I)
        Next

        NAt = NAtFlds
        ReDim strAtFldTit(NAtFlds + 1)

        For I = 1 To NAtFlds
            strAtFldTit(I) = mAtFldTit(I)
        Next

    End Sub
    Public Function GetSelectedTable(ByVal bAllIfNone As Boolean) As DataTable
        'Returns a DataTable containing fields of start MDATable and records of only those 
        'currently selected.

        Dim I As Integer
        Dim CvB As New DataTable

        ' Clone copies the schema only. Selected rows are imported in selection order. With none
        ' selected and bAllIfNone set, the first NAvl rows in current view order are imported.
        CvB = DT.Clone

        If Nse > 0 Then
            For I = 1 To Nse
                CvB.ImportRow(DV(Ise(I) - 1).Row)
            Next
        ElseIf bAllIfNone Then
            For I = 1 To NAvl
                CvB.ImportRow(DV(I - 1).Row)
            Next
        End If
        Return CvB

    End Function


    ''' <summary>
    ''' IPos is a list position 1..Nse+1; later entries shift down. A record already selected, one
    ''' out of range, or a full list (Nse = NElmt) is ignored, which keeps Ise(Nse+1) inside the
    ''' array sized by SetZeroSel.
    ''' </summary>
    Public Sub AddSel(ByVal IRec As Integer, ByVal IPos As Integer)
        'Adds an item to the selection listview
        Dim I As Integer
        'Input IrecID row data base Position

        If Not (Nse < NElmt And IRec > 0 And IRec <= NElmt) Then Exit Sub
        If IseF(IRec) Then Exit Sub
        For I = Nse To IPos Step -1
            Ise(I + 1) = Ise(I)
        Next I
        Ise(IPos) = IRec
        IseF(IRec) = True
        Nse += 1

    End Sub
    Public Sub RemSel(ByVal I As Integer)
        'This removes an entry from the selected fields and makes the listview shorter by one.
        'Input Selection TreeView Position

        If Not (I > 0 And I <= NElmt) Then Exit Sub
        If Not (Ise(I) > 0 And Ise(I) <= NElmt) Then Exit Sub
        IseF(Ise(I)) = False
        If Nse > 0 Then
            Nse -= 1
            For J = I To Nse
                Ise(J) = Ise(J + 1)
            Next
        End If
    End Sub
   
    Public Sub SetZeroSel()
        'This initializes the arrays used to track selections.
        Nse = 0

        ' Index 0 is unused. ReDim without Preserve clears all flags.
        ReDim IseA(NElmt)
        ReDim IseFA(NElmt)

    End Sub

    ''' <summary>
    ''' Fill opens a closed connection and closes it again, but the OleDbCommand calls elsewhere in
    ''' this class need cnn already open. Sql must be at least six characters long for the select
    ''' check. On failure DataTbl is unchanged. Dset is replaced on each call, and callers dispose
    ''' it.
    ''' </summary>
    Public Function OpenTable(ByVal Sql As String, ByRef DataTbl As DataTable, ByVal bMessage As Boolean) As Boolean

        Dim adt As New OleDbDataAdapter(Sql, cnn)

        OpenTable = False
        If LCase(Sql.Substring(0, 6)) <> "select" Then
            MessageBox.Show("Sql statement must start with 'select'. ", "Only Select Statements", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Function
        End If

        Dset = New DataSet("LocDSet1")
        Try
            adt.Fill(Dset, "LocTabls")
            DataTbl = Dset.Tables("LocTabls")
            OpenTable = True
        Catch ex As Exception
            If bMessage Then
                MessageBox.Show(ex.Message)
            End If
        End Try
        adt.Dispose()
    End Function

    Public Function OpenTableforEdit(ByRef adt As OleDbDataAdapter, ByRef DSet As DataSet, ByVal Sql As String, ByRef DataTbl As DataTable) As Boolean

        OpenTableforEdit = False
        adt = New OleDbDataAdapter(Sql, cnn)
        DSet = New DataSet("LocDSet1")
        Try
            adt.Fill(DSet, "LocTabl")
            DataTbl = DSet.Tables("LocTabl")
            OpenTableforEdit = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Function

    Public Sub ExportExcel()
        'This makes the column selection menu followed by creating a data table of the results followed
        'by exporting the dt to Excel

        Dim NRows As Integer
        Dim SelTab As DataTable
        Dim SelTits(), CVals(,) As String
        Dim IAggPos() As Integer, IAggGrpPos() As Integer
        Dim ITotFlg() As Boolean
        Dim ExFull As Integer
        Dim I As Integer


        ' **** Create Selection Form
2:      ReDim IAggPos(0), IAggGrpPos(0), CVals(0, 0), SelTits(0), ITotFlg(0)

        SelTab = GetSelectedTable(True)
        NTabTits = SelTab.Columns.Count
        ' Preserve keeps the earlier column, total and group choices when the sizes allow.
        ReDim Preserve TabTits(NTabTits), IEESel(NTabTits), IAgg(NTabTits)
        ReDim Preserve IAggGrp(NAtrSrt)
        For I = 1 To NTabTits
            TabTits(I) = SelTab.Columns(I - 1).ColumnName.Replace(vbLf, "_")
        Next

        If Not SelectCols() Then
            Exit Sub
        End If

        GetData(SelTab, NRows, CVals, ITotFlg, IAggPos, IAggGrpPos)

        ReDim SelTits(NEESel - 1)
        For I = 1 To NEESel
            bOK = False
            For J = 1 To NAgg
                If I = IAggPos(J) Then bOK = True
            Next
            For J = 1 To NAggGrp
                If I = IAggGrpPos(J) Then bOK = True
            Next
            ' With bTotalsOnly, only the total and group label columns get a title; the rest stay
            ' Nothing and come out blank.
            If Not bTotalsOnly Or bOK Then
                'As modified, when Totalsonly On it also exports the hierarchy totals like when Totals Only is not
                'initially chosen.
                SelTits(I - 1) = TabTits(IEESel(I))
            End If
        Next

        LoadExcel(NRows, SelTits, CVals, ITotFlg, IAggPos)
    End Sub

    Private Function SelectCols() As Boolean
        'Puts up selction menu screen
        Dim ExFull As Integer

        Dim SelForm As New ExcelExport

1:      SelForm.Setup(Me)
        ExFull = SelForm.ShowDialog()
        If ExFull = System.Windows.Forms.DialogResult.Cancel Then
            Return False
        Else
            Return True
        End If

    End Function
    Private Sub GetData(ByVal SelTab As DataTable, ByRef NRows As Integer, ByRef CVals(,) As String, ByRef ITotFlg() As Boolean, ByRef IAggPos() As Integer, ByRef IAggGrpPos() As Integer)

        'If NAgg = 0 Then SelTab is created without any specified aggregation fields.  This is done here since the DT may have
        'variables in wrong order and I need to insert the sort fields in the correct order.  Then I need to put the
        'sum fields at the last column. and put Group TotalsTitle in the appropriate Column

        'Flow - Gets att values one by one and puts in Sel DT.
        'Goes through and creates columns of sort variables and also puts calculated fields in along with proper number of rows for totals levels.
        'If aggregating then needs to create enough extra space for the totals rows in the cvals array.

        Cursor.Current = Cursors.WaitCursor

        Dim STmp(), SPrv() As String, TmpD As Double
        Dim Tot(NAgg, NAggGrp) As Double
        ReDim SPrv(NAtrSrt), STmp(NAtrSrt)
        Dim SVal(NEESel) As String
        ReDim IAggPos(NAgg), IAggGrpPos(NAggGrp)
        Dim I As Integer, SaggGrp As Integer
        Dim ILoc(NAtrSrt) As Integer
        Dim ItotLvl As Integer, RwNum As Integer, J As Integer, K As Integer, X As Integer


        'Find Position of the total fields on the Output Export sheet
        'IAggPos determins the columns in the Exported Sheet where Total Fields Go
        'Example: These are the columns that the Total fields will go into when we are for instance adding up
        'two employment fields to give an employment Total.  IAggPos gives the columns that the total fits into.  
        'This will be columns 20, 40, 36 if NEESel = 40
        For J = 1 To NAgg
            ' IAggPos(J) is the export column that holds aggregate J. Example: IEESel 3, 5, 7 with
            ' IAgg(1) = 7 gives IAggPos(1) = 3.
            For I = 1 To NEESel
                If IEESel(I) = IAgg(J) Then
                    IAggPos(J) = I
                End If
            Next
        Next

        'Find Current Record number Positions of Agregation Attributes
        For J = 1 To NAtrSrt
            For I = 1 To NTabTits
                If SelTab.Columns(I - 1).ColumnName.ToLower = AtFldTit(IAtrSrt(J)).ToLower Then ILoc(J) = I
            Next
        Next

        'Find Position in Output Table of Aggregated Attributes
        'Output Table can have extra hierarchy levels which are inserted in the sheet but not aggregated and summed
        For J = 1 To NAggGrp
            ' IAggGrp values are a sort level plus one, so IAggGrp(J) = 3 groups on sort level 2.
            ' A value of 1 means level 0, the grand total, whose label is SPrv(0).
            For I = 1 To NEESel
                If IEESel(I) = ILoc(IAggGrp(J) - 1) Then IAggGrpPos(J) = I
            Next
        Next

        'See whether need to add Group fields to NEEsel.  So they appear in .xls sheet.
        'Also add the totals labels.
        NRows = SelTab.Rows.Count
        If bTotalsOnly Then NRows = 0
        ' Array estimate: all detail rows, plus a total line and a blank line for each value of
        ' each group attribute. IncrRow grows CVals if this runs short.
        If NAgg > 0 Then
            For I = 1 To NAggGrp
                NRows += 2 * NAtVal(IAtrSrt(IAggGrp(I) - 1))
            Next
        End If
        ReDim CVals(NRows, NEESel - 1), ITotFlg(NRows)

        ' Starts at -1 so the first IncrRow writes row 0.
        ItotLvl = -1 'Updated anytime People with higher if counts occur
        RwNum = 0
        For Each Row As DataRow In SelTab.Rows


            For I = 1 To NEESel
                SVal(I) = GetTabv(Row(IEESel(I) - 1))
            Next
            RwNum += 1

            If NAgg > 0 Then
                'Go through each Level
                For I = 1 To NAtrSrt - 1
                    ' A level whose column is not in SelTab keeps an empty value and never
                    ' triggers totals.
                    If ILoc(I) > 0 Then STmp(I) = GetTabv(Row(ILoc(I) - 1))
                Next

                'See what group we are writing at
                SaggGrp = 0
                ' The first row never closes a group. SaggGrp becomes the outermost grouped level
                ' whose value changed, so IAggGrp must list its levels outermost first.
                If RwNum > 1 Then
                    For I = 1 To NAtrSrt - 1
                        'If the current totals level is different from the level for the previous Srow then an aggragate total unit of value has to be created
                        If STmp(I) <> SPrv(I) Then
                            For J = 1 To NAggGrp
                                If I = IAggGrp(J) - 1 Then
                                    'SaggGrp holds the lowest level that has changed
                                    SaggGrp = J
                                    Exit For
                                End If

                            Next
                            If SaggGrp > 0 Then Exit For
                        End If
                    Next
                End If
                'Reset Aggregate at Smallest group changing
                If SaggGrp > 0 Then
                    'Add Aggregates at Lower Levels before Resetting
                    For I = NAggGrp - 1 To SaggGrp - 1 Step -1
                        ' Only the innermost level collects row values directly. Before any lines
                        ' are written, each changed level's total rolls into the level above, down
                        ' to level SaggGrp-1, which keeps accumulating. With Region and City
                        ' grouped, a City change writes only the city line. A Region change writes
                        ' the city line, then the region line, and rolls both into level 0.
                        For J = 1 To NAgg
                            Tot(J, I) += Tot(J, I + 1)
                        Next
                    Next

                    'Add total info for each changed level
                    For I = NAggGrp To SaggGrp Step -1
                        ' Total lines are written innermost first. Each is labeled with the
                        ' previous row's values for its own level and the levels above, in the
                        ' group's own column, or else in the first empty column of that line.
                        IncrRow(ItotLvl, NRows, NEESel, CVals, ITotFlg)
                        ITotFlg(ItotLvl) = True
                        For J = 1 To NAgg
                            CVals(ItotLvl, IAggPos(J) - 1) = FormatNumber(Tot(J, I), NEEDecPlc)
                            Tot(J, I) = 0
                        Next


                        'Put Labels for New Total Units
                        For K = 1 To I
                            If IAggGrpPos(K) > 0 Then
                                CVals(ItotLvl, IAggGrpPos(K) - 1) = SPrv(IAggGrp(K) - 1)
                            ElseIf IAggGrp(K) > 0 Then
                                'If here, then an other than one level (eg. SubGroups Total Line) this is last total line so fill first non-used column
                                For X = 1 To NEESel
                                    If Len(CVals(ItotLvl, X - 1)) = 0 Then
                                        CVals(ItotLvl, X - 1) = SPrv(IAggGrp(K) - 1)
                                        Exit For
                                    End If
                                Next
                            End If
                        Next


                    Next

                    If Not bTotalsOnly Then IncrRow(ItotLvl, NRows, NEESel, CVals, ITotFlg)

                End If  'Finished writing current totals


            End If

            ' Write Current Detail Line to Xls File
            If Not bTotalsOnly Then
                IncrRow(ItotLvl, NRows, NEESel, CVals, ITotFlg)
                For I = 1 To NEESel
                    CVals(ItotLvl, I - 1) = SVal(I)
                Next
            End If
            If NAgg > 0 Then
                'Accumulateing the Totals Lines
                For I = 1 To NAgg
                    Try
                        TmpD = Convert.ToDouble(SVal(IAggPos(I)))
                        Tot(I, NAggGrp) += TmpD
                        If Not bTotalsOnly Then CVals(ItotLvl, IAggPos(I) - 1) = FormatNumber(TmpD, NEEDecPlc)
                    Catch

                    End Try

                Next
                For I = 1 To NAtrSrt - 1
                    SPrv(I) = STmp(I)
                Next
            End If

        Next

        If NAgg > 0 Then
            'Now have fininshed the table.  Need to now add lowest level group totals line
            'If NAggGrp =1 , then that is the only grand total line that needs to be added
            'In have multiple levels then need to add not only the final group total line but group line all the tiers
            For I = NAggGrp - 1 To 1 Step -1
                ' After the last row, every level gets a total line, including the outermost.
                For J = 1 To NAgg
                    Tot(J, I) += Tot(J, I + 1)
                Next
            Next
            SPrv(0) = "Grand Total"
            For I = NAggGrp To 1 Step -1
                IncrRow(ItotLvl, NRows, NEESel, CVals, ITotFlg)
                ITotFlg(ItotLvl) = True
                For J = 1 To NAgg
                    CVals(ItotLvl, IAggPos(J) - 1) = FormatNumber(Tot(J, I), NEEDecPlc)
                    Tot(J, I) = 0
                Next
                For K = 1 To I
                    ' A level-0 label is written only on the last line (I = 1), so Grand Total is
                    ' not repeated on inner total lines.
                    If IAggGrp(K) > 1 Or (IAggGrp(K) = 1 And I = 1) Then
                        'Sometimes there is no grand total line at the first level as when NAggGrp has multiple levels.
                        'So this test prevents adding a grand total title on the Categories Line.
                        'Put Labels for LH column
                        If IAggGrpPos(K) > 0 Then
                            CVals(ItotLvl, IAggGrpPos(K) - 1) = SPrv(IAggGrp(K) - 1)
                        ElseIf IAggGrp(K) > 0 Then
                            For X = 1 To NEESel
                                If Len(CVals(ItotLvl, X - 1)) = 0 Then
                                    CVals(ItotLvl, X - 1) = SPrv(IAggGrp(K) - 1)
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                Next
            Next

            ' Adds an empty trailing row.
            IncrRow(ItotLvl, NRows, NEESel, CVals, ITotFlg)
        End If

        ' NRows becomes the last used row index, so CVals rows 0..NRows are the ones exported.
        NRows = ItotLvl

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub IncrRow(ByRef IORec As Integer, ByRef NRows As Integer, ByVal NEESel As Integer, ByRef CVals(,) As String, ByRef ITotFlg() As Boolean)
        Dim X As Integer
        IORec += 1
        If IORec > NRows Then
            ' Passes CInt(100 + 0.1 * NRows), e.g. 150 when NRows is 500. The new row is then
            ' blanked, so unused cells are empty strings.
            RedimPreserve(NRows, CInt(100 + 0.1 * NRows), NEESel - 1, CVals, ITotFlg)
        End If
        For X = 1 To NEESel
            CVals(IORec, X - 1) = ""
        Next

    End Sub

    Public Function GetTabv(ByRef v As Object) As String

        GetTabv = ""

        If IsDBNull(v) Then
            GetTabv = "null"
        Else
            GetTabv = v.ToString
        End If

    End Function

    ''' <summary>
    ''' Uses late-bound COM calls on Object variables. Titles go to sheet row 1, and CVals rows
    ''' 0..NRows go to rows 2..NRows+2 in one block write, so ITotFlg(I) formats row I+2.
    ''' </summary>
    Private Sub LoadExcel(ByRef NRows As Integer, ByRef SelTits() As String, ByRef CVals(,) As String, ByRef ITotFlg() As Boolean, ByRef IAggPos() As Integer)
        'Exports data to Excel and does formatting

        Dim Oexcel, Obook, OSheet, o As Object
        Dim I As Integer

        Oexcel = Nothing
        Obook = Nothing
        OSheet = Nothing

        If Not CreateExcelObjects(Oexcel, Obook, OSheet) Then Exit Sub
        Try
            'Format the Column Titles
            OSheet.Rows(1).RowHeight = OSheet.Rows(1).RowHeight * 2
            OSheet.rows(1).font.bold = True
            OSheet.rows(1).WrapText = True

            'Fill in Titles
            OSheet.Range("A1").Resize(1, NEESel).Value = SelTits

            'Fill in Table
            OSheet.Range("A2").Resize(NRows + 1, NEESel).Value = CVals

            'Bold Total Levels
            For I = 0 To NRows
                OSheet.Rows(I + 2).font.bold = ITotFlg(I)
            Next

            For Each o In OSheet.columns
                o.EntireColumn.AutoFit()
            Next

            'For all Totals Columns - put in right justifiy
            For I = 1 To NAgg
                ' -4152 is Excel's xlRight alignment constant.
                OSheet.columns(IAggPos(I)).HorizontalAlignment = -4152
            Next
            ' Excel rejects sheet names over 31 characters or containing characters such as / \ ?
            ' * [ ]. The error is caught after the data has been written.
            OSheet.name = Desc
            ' Excel is left running and visible for the user; Quit is never called here.
            Oexcel.Visible = True
            Cursor.Current = Cursors.Default
        Catch exc As Exception
            GSubs.QuitHiddenExcel(Oexcel)
            MsgBox("** An error occurred loading Excel **." & vbCrLf & _
                   "Error Description: " & exc.Message)
        End Try

        GC.Collect() 'Release all memory after working with Excel

    End Sub
    Private Function CreateExcelObjects(ByRef OExcel As Object, ByRef OBook As Object, ByRef OSheet As Object) As Boolean
        'Create Excel Spread Sheet
        Try
            ' Needs Excel registered for COM. A failure is reported and the export stops.
            OExcel = CreateObject("Excel.Application")
            OExcel.SheetsInNewWorkbook = 1
            OBook = OExcel.Workbooks.Add()
            OSheet = OBook.Worksheets(1)
            Return True
        Catch ex As Exception
            MessageBox.Show("Error starting Excel Application." & vbCrLf & ex.Message, "Excel Launch Error.", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Unlike TabSetup, TableName here has no owner prefix, and field types, values and the title
    ''' pseudo-attribute name are not set.
    ''' </summary>
    Public Sub AtSetup(ByRef strTabl As String, ByRef strTabIdx As String, ByRef NTitFldsI As Integer, _
                       ByRef strTitFldsI() As String, ByRef NAt As Integer, ByRef NAtExt As Integer, ByRef strAtFldTit() As String, _
                       ByRef strAtFldTab() As String, ByRef strAtFldTabIdx() As String, ByRef strAtFldTabFld() As String, ByRef IDspOnly() As Integer)

        Dim I As Integer

        IAtSetup = 2
        TableName = strTabl
        Name = strTabl
        IdxFld = strTabIdx
        NTitFlds = NTitFldsI
        ReDim TitFlds(NTitFlds)
        For I = 1 To NTitFlds
            TitFlds(I) = strTitFldsI(I)
        Next

        NAtFlds = NAt
        NAtFldsO = NAt
        NAtFldsExt = NAtExt
        ReDim mAtFldTit(NAtFlds + 1)

        ReDim mAtFldTyp(NAtFlds + 1)
        ReDim mAtFldTab(NAtFlds + 1)
        ReDim mAtFldTabIdx(NAtFlds + 1)
        ReDim mAtFldTabFld(NAtFlds + 1)

        For I = 1 To NAtFlds
            mAtFldTit(I) = strAtFldTit(I)
            mAtFldTab(I) = strAtFldTab(I)
            mAtFldTabIdx(I) = strAtFldTabIdx(I)
            mAtFldTabFld(I) = strAtFldTabFld(I)
        Next

    End Sub
    Public Sub ShowHelp()
        ' Expects ETRHelp.chm beside the executable.
        SelMenuF.HP.HelpNamespace = Application.StartupPath & "\ETRHelp.chm"
        System.Windows.Forms.Help.ShowHelp(SelMenuF, SelMenuF.HP.HelpNamespace)
    End Sub
    Public Function FindCalcIDPos(ByVal ID As Integer) As Integer
        'Gets the position in the VisView for the record with an ID value of ID
        Dim I As Integer

        ' Linear scan, returning 0 when absent, which AddSel ignores.
        For I = 1 To NElmt
            If Me.ID(I) = ID Then Return I
        Next
        Return 0
    End Function
End Class
