Imports GenSubs

Public Class clsETEleTab

    'This class holds and handles a set of Elements. 


    Public NAtFlds, NAtFldsO, NAtFldsExt As Int32 'Number of attribute fields
    'NAtFldsO is Base Table attribute fields only, No external
    Public NElmt As Int32 'Number of Elements
    Public Nse As Int32 'Number of elements selected
    ''' <summary>
    ''' Entries 1..Nse; each value is a 1-based position in DV.
    ''' </summary>
    Private IseA() As Int32 'Vector of selected elements
    Private IseFA() As Boolean 'array corresponding to data element which if true records that the element has been selected.
    Public NAtrSrt As Int32 ' Holds the number of fields used to sort the table
    ''' <summary>
    ''' Entries 1..NAtrSrt; the value NAtFlds+1 stands for the element name built from TitFlds.
    ''' </summary>
    Public IAtrSrt() As Int32 'Holds a vector of numbers defining the attribute by which the 
    'table is sorted, in order of sorting.
    Public IAtrFldPosinTab() As Int32 'contains column field number from LookUp table for a field

    Public NAtrDsp As Int32 ' Holds the number of file fields to be displayed in the table, 
    'ie for each element
    Public IAtrDsp() As Int32 ' Holds the number of file fields to be displayed in the table



    Private IdxFldTyp As Int32 ' Holds the data type for the Index Field
    Public IdxFldIdx As Int32 'Holds the index number of the index field
    Public IdxFld As String '' Holds the index field
    Public Name As String 'Short name for table, eg "Frts" or "Waster"
    Public Desc As String ' Longer description of table, etc "Master File for Waste Shipments:"
    Public cnn As OleDb.OleDbConnection
    Public dsInfo As New clsDataSourceInfo 'holds data connection info.
    Public DBI As New MDA.clsDBAccessInfo 'holds DB access info.
    Public DT As DataTable
    Public DV As DataView
    Private Adt As OleDb.OleDbDataAdapter
    Private Dset As DataSet
    Dim Col As DataColumn
    Public Source As String 'the datasource name if sorted
    Public ICurRec As Int32 'holds current record
    ''' <summary>
    ''' Each attribute's column holds rows 1..mNAtVals in view sort order; row 0 is unused.
    ''' </summary>
    Public mAtVals(,) As String 'array dim'd (value,AtNo) containing set of 
    'distinct values for each attribute.
    Public mNAtVals() As Int32 ' holds for each attribute, the number of distinct values.

    Public mAtFldTit() As String 'Holds the short titles of each Attribute
    Private mAtFldTyp() As Int32 ' holds data types for each attribute
    'This is the table containing the attribute field
    'This is the index field for the table that contains the attribute field
    'This is the actual field in the lookup table containing the attribute values. 
    Private mAtFldTab(), mAtFldTabIdx(), mAtFldTabFld() As String
    Public NTitFlds As Int32 'Number of Title fields used to identify the element
    Public TitFlds() As String ' the fields used to identify a table
    Public mDspOnly() As Int32 'holds number of Att column flds that are display only
    Private mFstRec ' first record skipnext time

    Public ISorted As Int32 'set to 1 once Source string has been created on class initialisation
    Public IPeople As Int32
    Public IHelpOn As Int32

    Public ExcelOn As Boolean  'True when on the Excel Export form


    '****************TEMP
    Private NseCan As Integer 'Copies of Vsel() and Nse (Number of selected 
    'elements for cancel
    Dim IseCan() As Int32
    Private strSourceCan As String


    '**************
    '*********More Public variables that hold current state of class, ie current setup for sorting, selected, hierarchy etc,

    Public IHierOn As Int32 'set to zero for no hierarchy or one for hierarchy (Menu2)
    Public IncludeFldName As Int32 'When set add attribute names before attribute values
    Public ISepNodesLeaves As Int32 'Set to 1 when hierarchy levels are to be separated from leaf nodes
    Public NHicLev As Int32 'Holds number of leaves.
    Public NAvl As Int32
    Private IAvlA() As Int32 'Array of available elements after each level of hierarchy.
    Public IFullTable As Int32 'Holds 1 if all elements available, ie just sorted, 0 if some elements no longer available
    Public IAtSetup As Int32 'Holds 0 if not setup, 1 if setup for fields with fields names replaced with table 
    'names, 2 if setup for fields names as currently displayed.
    Public ILVAvail As Int32 'set to one when lvAvl contains available elements.
    Public IModalCancel As Int32  'Addition to ICanceL. Set to 1 once BOK has been pressed 
    Public ICancel As Int32 'Holds 1 if Cancel button was pressed off selection menu
    Public IChanged As Int32 'Set to one as soon as any change has been made, ie sort order changed, 
    'any item selected, hierarchy level selected.


    Private objSrchVal() As Object  'For use with sort order, etc, ie when more than one field is being used 
    'to define sort order
    '********************Some Class wide working variables used by many functions. These can be ignored when reading.
    Friend SelMenuF As SelMenuS 'the selection menu form
    ''' <summary>
    ''' Shared by FlagChildren, RemSel, Cancel, ExportExcel, TabSetup and others. None of these may
    ''' rely on them across a call to another.
    ''' </summary>
    Dim I, J As Int32 'generally used loop counters
    Dim tmp As String ' generally used temporary string variable
    Friend bNameAsked As Boolean = False

    Private UName As String ' contains reference to package these are applied in
    Public DefaultUName As String
    Private TableNameOnly As String 'no user name only bare table name.
    Private TableName As String 'contains user name and bare table name
    Public bDateTrunc As Boolean = False ' if set true, dates shown as just days in Excel export, etc
    Public RSSql As String 'when table or query is defined by an sql, holds it, otherwise empty

    Public NEEDecPlc As Int32 'number of decimal places for a table column with that option
    'set for decimal and currency data types
    Public NEESel As Int32 'number of fields currently selected for export to Excel
    Public IEESel() As Int32 'current selected fields for export to Excel (index number of field in 
    ' orig DT)

    Public TabTits() As String 'titles, or column names from the DT to be used as column headings
    'in the exported tabel
    Public NTabTits As Int32 'number of table columns
    Public NAgg As Int32 'number of fields for which aggregates prefared in Excel export
    Public IAgg() As Int32 'fields selected for aggregation 
    Public NAggGrp As Int32 'number of fields used to group for aggregation in Excel export
    Public IAggGrp() As Int32 'fields selected for grouping for aggregatio 
    Public IDBTyp As Int32 '0,1 Access, 2 Oracle, 3 SQL Server database type
    Public bTotalsOnly As Boolean = False 'True when export includes only totals, else full table 
    Public bEEJustNum As Boolean = True 'Include just number of items 
    Public bSaveHierInfo As Boolean = False
    Public Helpfile As String
    Public bMDAD As Boolean = False

    Public bLimitedVersion As Boolean
    Public MDABuilder As New MDA_Creator.clsMDABuilder


    Public Event Help(ByRef IHelp As Int32)
    Public Event Unload(ByRef ICancel As Int32)




    ''' <summary>
    ''' Index 1..NAvl; the value is a 1-based position in DV. Sort sets it to the identity.
    ''' </summary>
    Default Public Property IAvl(ByVal I As Int32) As Int32
        'holds the actual element number of a record, so that number of available records 
        'could be less than actual number.
        Get
            IAvl = IAvlA(I)
        End Get
        Set(ByVal Value As Int32)
            IAvlA(I) = Value
        End Set


    End Property
    Public Property ISel(ByVal I As Int32) As Int32 'the available list IAvl under the name SelMenuS uses
        Get
            Return IAvlA(I)
        End Get
        Set(ByVal Value As Int32)
            IAvlA(I) = Value
        End Set
    End Property
    Public Property Elecrd(ByVal I As Int32) As Int32 'the available list IAvl under the name TitSrch uses
        Get
            Return IAvlA(I)
        End Get
        Set(ByVal Value As Int32)
            IAvlA(I) = Value
        End Set
    End Property


    Public ReadOnly Property IAtrSrtP(ByVal I As Int32) As Int32
        'holds the actual atribute number for a given sort position
        Get
            IAtrSrtP = IAtrSrt(I)
        End Get

    End Property


    Public ReadOnly Property IAtrDspP(ByVal I As Int32) As Int32
        Get

            Return IAtrDsp(I)

        End Get
    End Property

    ''' <summary>
    ''' The index is the position in the selection list (1..Nse); the value is a 1-based view
    ''' position.
    ''' </summary>
    Public Property Ise(ByVal I As Int32) As Int32
        'Return selected element at position sent 

        Get
            Return IseA(I)

        End Get
        Set(ByVal Value As Int32)
            IseA(I) = Value
        End Set

    End Property

    ''' <summary>
    ''' Indexed by element number (1..NElmt), unlike Ise, which is indexed by list position. True
    ''' while the element is selected.
    ''' </summary>
    Public Property IseF(ByVal I As Int32) As Boolean

        'holds ID of the selected element
        Get

            Return IseFA(I)

        End Get
        Set(ByVal Value As Boolean)
            IseFA(I) = Value
        End Set
    End Property

    Public ReadOnly Property NAtVal(ByVal I As Int32) As Int32

        Get

            Return mNAtVals(I)

        End Get
    End Property

    Public ReadOnly Property AtFldTit(ByVal IFld As Int32) As String

        'return attribute field title given field number 


        Get

            Return mAtFldTit(IFld)

        End Get
    End Property

    Public ReadOnly Property AtFldTyp(ByVal IFld As Int32) As Int32

        'return attribute field datatype given field number 


        Get

            Return mAtFldTyp(IFld)

        End Get
    End Property

    ''' <summary>
    ''' A nonzero IncFldName prefixes the title, for example Scope: A.
    ''' </summary>
    Public ReadOnly Property AtDesc(ByVal I As Int32, ByVal IFld As Int32, ByVal IncFldName As Int32) As String
        'return  value 
        Get

            If IncFldName Then
                Return AtFldTit(IFld) & ": " & mAtVals(I, IFld)

            Else

                Return mAtVals(I, IFld)


            End If

        End Get
    End Property

    Public ReadOnly Property AtVal(ByVal I As Int32, ByVal IFld As Int32) As String
        'return  value given record string and Att Inx
        Get

            Return mAtVals(I, IFld)

        End Get
    End Property

    Public ReadOnly Property TitFld(ByVal I As Int32) As String
        'holds Names of fields used to create short name. These fields contribute parts to the short name, 
        'each part seperated by commas.
        Get

            Return TitFlds(I)

        End Get
    End Property

    Public ReadOnly Property DspOnly(ByVal I As Int32)
        ' True if att is display only

        Get

            Return mDspOnly(I)

        End Get
    End Property

    Public Sub SetDisplay(ByRef NAtrDspI As Int32, ByRef IAtrDspI() As Int32)
        'set display attributes, ie the set of attributes to be displayed when read from table
        'Dimension Array and set contents directly.

        Dim JJ As Int32
        NAtrDsp = NAtrDspI

        For JJ = 1 To NAtrDsp
            IAtrDsp(JJ) = IAtrDspI(JJ)
        Next JJ

    End Sub
    ''' <summary>
    ''' Copies the new order, makes sure it ends with the element name, re-sorts only when the
    ''' resulting sort string differs, and re-applies the previous selection.
    ''' </summary>
    Public Sub SetSort(ByRef NAtrSrtI As Int32, ByRef IAtrSrtI() As Int32)
        'set up the sort order, ie the order attributes to be sorted, when the table is read.
        'Save currently selected data so can be re-applied
        Dim ISaveSel(Nse) As DataRow
        Dim I, Nses As Int32
        Dim tmp, NW As Int32

        If Nse > 0 Then
            For I = 1 To Nse
                ISaveSel(I) = DV(Ise(I) - 1).Row
            Next I

        End If
        Nses = Nse

        NAtrSrt = NAtrSrtI
        For tmp = 1 To NAtrSrt
            IAtrSrt(tmp) = IAtrSrtI(tmp)

        Next tmp

        'Test to see if Element Name/Title is included and add if its not otherwise
        'the concatenated Element Names are not displayed.
        If NAtrSrt > 0 Then
            ' IAtrSrt is sized NAtFlds+2 in TabSetup, leaving room for this appended entry.
            If IAtrSrtP(NAtrSrt) <> NAtFlds + 1 Then
                NAtrSrt = NAtrSrt + 1
                IAtrSrt(NAtrSrt) = NAtFlds + 1
            End If

        End If

        ' The selection is left as it was.
        If NAtrSrt <= 0 Then

            MessageBox.Show("No Sort Order Specified.", "Unexpected Parameters.", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ISorted = 0
            Source = ""

        Else
            'Put string together and activate sort command to actually sort data
            Dim TempSource As String
            TempSource = ""
            ' Source becomes the DataView sort string, with the element name expanded to all title
            ' fields. For example, IAtrSrt = {2, NAtFlds+1}, where attribute 2 is titled Scope and
            ' TitFlds are Name and Code, gives "Scope, Name, Code".
            For tmp = 1 To NAtrSrt
                If IAtrSrt(tmp) = NAtFlds + 1 Then
                    For NW = 1 To NTitFlds

                        TempSource = TempSource & TitFlds(NW)
                        If NW <> NTitFlds Then
                            TempSource = TempSource + ", "
                        End If
                    Next
                Else
                    TempSource = TempSource & mAtFldTit(IAtrSrt(tmp))
                End If
                If tmp <> NAtrSrt Then
                    TempSource = TempSource & ", "
                End If
            Next tmp
            ' Sort rebuilds the view and resets the available list to the whole table.
            If ISorted = 0 Or TempSource <> Source Then
                Source = TempSource
                Sort()
                ISorted = 1
            End If

            ' Runs even when no re-sort happened. The selection is rebuilt from the saved rows in
            ' their former order, and rows no longer in the view are dropped.
            SetZeroSel()

            For tmp = 1 To Nses
                For I = 0 To Me.NElmt - 1
                    If ISaveSel(tmp) Is Me.DV(I).Row Then
                        AddSel(I + 1, Nse + 1)
                        Exit For

                    End If
                Next I

            Next tmp
        End If

    End Sub
    Public Sub GetSortOrd(ByRef NAtrSrtO As Int32, ByRef IAtrSrtO() As Int32)
        'return the sort order
        Dim tmp As Int32
        NAtrSrtO = NAtrSrt
        For tmp = 1 To NAtrSrt
            IAtrSrtO(tmp) = IAtrSrt(tmp)
        Next tmp
    End Sub
    ''' <summary>
    ''' Values are joined by single spaces; with nothing to display, the full name is returned.
    ''' </summary>
    Public Function Display(ByRef IRec As Int32) As String
        '********************************************original comments "This function returns a string defining what is to be written to
        'the listview. The string contains the source row * and the selected attribute
        'values as defined by RNModSect in Listview format (each value separated by ASCII 0 (unicode 0) )

        'this returns the current desc as per the selected attributes to be displayed (from the menu)
        'And is used to write to lvAvlwTv (to listview).

        Dim strDesc As String
        Dim J As Int32
        strDesc = ""

        For J = 1 To NAtrDsp

            If IAtrDsp(J) > NAtFlds Then 'This is the element name

                strDesc = strDesc & FullName(IRec)

            Else 'This is an attribute field
                strDesc = strDesc & GetAtDesc(IRec, IAtrDsp(J))
            End If
            If J < Me.NAtrDsp Then
                strDesc = strDesc & " "
            End If

        Next J
        If NAtrDsp = 0 Then
            strDesc = FullName(IRec)
        End If

        Return strDesc

    End Function
    ''' <summary>
    ''' IRec is a 1-based view position.
    ''' </summary>
    Public Function GetAtVal(ByRef IRec As Int32, ByRef IFld As Int32) As String
        'this function returns just the value of the attribute given an attribute number
        'IRec is the original record number in the datatable.
        'Returns the fully qualified element title if used for displaying a search criterion
        ' table for Hierarchy
        If IFld > NAtFlds Then
            Return FullName(IRec)
        Else
            Return StrV2(DV(IRec - 1), mAtFldTit(IFld), mAtFldTyp(IFld))
        End If

    End Function
    Public Function GetAtDesc(ByRef IRec As Int32, ByRef IFld As Int32) As String
        'this function returns the attribute desc for a given record and Atr number


        Dim strTemp As String
        strTemp = GetAtVal(IRec, IFld)
        Return strTemp

    End Function
    Public Function FullName(ByRef I As Int32) As String
        'function returns the full name (short name, full name plus title)

        'lvBuild creates the short Element name using the User selected "TitFlds" (as
        'entered in the setup file each fieldname broken by comma) and concatenates )
        ' these fields). These are concatenated, seperated by commas and is what is 
        'shown to the user.


        'Var declarations *********************
        'strDescT String containing title, eg "Monitoring Stations: "
        'strH String containing heading and value of one title field
        'strD String that contains concatenated values of title fields, seperated by commas

        Dim J As Int32
        Dim strH, strD, strDescT As String
        strH = ""
        strD = ""
        If I < 1 Or I > NElmt Then
            FullName = " "
        Else

            For J = 1 To NTitFlds

                strH = StrV2(DV(I - 1), TitFlds(J), 1)
                If Len(strH) > 0 Then
                    If Len(strD) > 0 Then
                        strD = strD & ", " & strH
                    Else
                        strD = strH
                    End If
                End If
            Next J
            FullName = Trim(strD)

        End If

    End Function
    ''' <summary>
    ''' Value of the index column (IdxFldIdx) for 1-based view position I, as text.
    ''' </summary>
    Public Function ID(ByRef I As Int32) As String
        ' of a table  if records selected by seraching (as selecting by criteria then the recs
        'may not be in the same order as the DT. I is the ordinal number 
        'of the element and it's related DT row number.
        'Also holds index "DefinitionID" of the element.

        '  This returns the element (TableID) Number based on a two way relationship
        'between the original database file, the sorted copy natural order (alphabetical),
        'and selected order from the total file. The I parameter is the element number 
        'ie it's position in the displayed list, it will usually differ from the 
        'IDefID value.
        'The function is usually used within search functions returning the search 
        'output back to the calling program
        Dim strDefID As String
        strDefID = DV((I - 1))(IdxFldIdx).ToString()
        Return strDefID


    End Function
    ''' <summary>
    ''' Binary search of CRay(1..INum, IFld), which must be in ascending string order; ISI and ISJ
    ''' are exclusive bounds. For example, with values a, c, e, g and CLook d, it probes c then e
    ''' and ends with IMode 0 and IPos 3. INum 0 gives IPos 1.
    ''' </summary>
    Private Sub SrchCL2(ByRef CLook As String, ByRef CRay(,) As String, ByRef IFld As Int32, ByRef INum As Int32, ByRef IMode As Int32, ByRef IPos As Int32)
        'this routine Searches CRay (defined to lvdbUNIQUE level) for the CLook string, Returns 
        'The mode and position of CLook in CRay. 
        'IMode returns 1 if found +0 if not found.
        'IPos returns index of first occurence of value or where value should be inserted
        Dim ISI, ISJ As Int32

        ISI = 0
        ISJ = INum + 1

        If INum <> 0 Then

            Do

                IPos = Int((ISJ - ISI) / 2) + ISI
                If CLook > CRay(IPos, IFld) Then
                    ISI = IPos
                    If ISJ - ISI <= 1 Then Exit Do
                ElseIf CLook < CRay(IPos, IFld) Then
                    ISJ = IPos
                    If ISJ - ISI <= 1 Then Exit Do
                Else
                    IMode = 1
                    Exit Sub
                End If
            Loop

        End If

        IMode = 0
        IPos = ISJ


    End Sub

    ''' <summary>
    ''' Rows, in Rec_Order, are: sort attribute numbers, a 9999 separator, displayed attribute
    ''' numbers, another 9999, then IHierOn, IncludeFldName, ISepNodesLeaves and ILVAvail. This
    ''' order must stay in step with WritHierF.
    ''' </summary>
    Public Sub ReadHierF()

        'reads the level of summary info saved in the hierarchy settings
        'Table.

        'New Format:
        ' rec 1 to N are attribute numbers in order listed sorted ascending
        ' N+1 to NAF+1 are the fields to be displayed, NAF+1 is EleName
        ' The next set of records are options, ie In Box, ie IHierOn,
        ' include field name, ie IncludeFldName,
        ' separate node names from leaf names
        ' Limit right most leaf node only, ie ILVAvail

        Dim ISF, INxt As Int32
        Dim dt As DataTable = Nothing
        NAtrSrt = 0
        NAtrDsp = 0
        ' Tries the user-qualified table name first, then the name under DefaultUName. If the
        ' first query fails, NAtrSrt and NAtrDsp stay 0 and AfterReadHier supplies defaults.
        If Not OpenTable("Select * From t_GARTEVO_EleTabsHierarchy2 Where Table_Rs=" & FixSqlConst(Me.TableName) & " Order by Rec_Order", dt) Then
            Exit Sub
        End If

        If dt.Rows.Count = 0 Then
            ' OpenTable keeps its DataSet in Dset, so that is disposed along with the table before
            ' the next query.
            dt.Dispose()
            Me.Dset.Dispose()

            OpenTable("Select * From t_GARTEVO_EleTabsHierarchy2 Where Table_Rs=" & FixSqlConst(Trim(Me.DefaultUName & " " & Me.TableNameOnly)) & " Order by Rec_Order", dt)
            If dt.Rows.Count = 0 Then
                Exit Sub
            End If


        End If

        ISF = 0
        For INxt = 0 To dt.Rows.Count - 1


            ' ISF holds the previous row's value, so after the separator INxt already points at
            ' the first row of the next section.
            If ISF = 9999 Then

                'at end of Order by fields

                Exit For
            End If
            ISF = Val(dt.Rows(INxt)("Valu").ToString)

            ' The element name (NAtFlds+1) is dropped here and re-appended by AfterReadHier.
            ' Numbers for fields the table no longer has are dropped too. The 9999 row fails this
            ' test while NAtFlds is below 9999.
            If ISF <= NAtFlds Then
                NAtrSrt = NAtrSrt + 1
                IAtrSrt(NAtrSrt) = ISF


            End If

        Next

        ' Reset so that the separator seen in the first section does not end this one at once.
        ISF = 0
        For INxt = INxt To dt.Rows.Count - 1

            If ISF = 9999 Then

                Exit For
            End If
            ISF = Val(dt.Rows(INxt)("Valu").ToString)

            ' NAtFlds+1, the element name, is a valid display entry.
            If ISF <= NAtFlds + 1 Then
                NAtrDsp = NAtrDsp + 1
                IAtrDsp(NAtrDsp) = ISF

            End If

        Next

        ' Option rows missing from a shorter record leave the current values unchanged.
        If INxt < dt.Rows.Count Then

            IHierOn = Val(dt.Rows(INxt)("Valu").ToString)

            INxt = INxt + 1
        End If
        If INxt < dt.Rows.Count Then

            IncludeFldName = Val(dt.Rows(INxt)("Valu").ToString)

            INxt = INxt + 1
        End If


        If INxt < dt.Rows.Count Then

            ISepNodesLeaves = Val(dt.Rows(INxt)("Valu").ToString)

            INxt = INxt + 1
        End If

        If INxt < dt.Rows.Count Then

            ILVAvail = Val(dt.Rows(INxt)("Valu").ToString)
        End If

        dt.Dispose()
        Me.Dset.Dispose()

    End Sub
    Public Sub WritHierF()
        'save the hierarchical field info to the hierarchy settings Table, 
        'either add rec or amend existing one.
        ' For each table, there is a set of recs which hold the list 
        'of attributes to be ordered by, and another which holds the sort items 
        ' users choose these for display in lvbox, to summarize the hierarchy in the 
        'menu, or to use a specific sort order.
        'New Format:
        ' rec 1 to N are attribute numbers in order listed sorted ascending
        ' N+1 to NAF+1 are the fields to be displayed, NAF+1 is EleName
        ' The next set of records are options, ie In Box, ie IHierOn,
        ' include field name, ie IncludeFldName,
        ' separate node names from leaf names
        ' Limit right most leaf node only, ie ILVAvail


        Dim dt As DataTable = New DataTable
        Dim bHier As Boolean
        Dim comm As OleDb.OleDbCommand
        Dim I, IRec As Int32

        ' Nothing is written unless bSaveHierInfo is set.
        If Not bSaveHierInfo Then Exit Sub

        ' This select only tests whether the settings table exists. OpenTable swallows the error
        ' and returns False, and the table is then created.
        bHier = OpenTable("Select * from t_GARTEVO_EleTabsHierarchy2", dt)

        If Not bHier Then

            bHier = CreateHierTable()
        End If
        If Not bHier Then
            Exit Sub
        End If

        dt.Dispose()
        Me.Dset.Dispose()
        Dim strSql As String
        ' All rows for this table are replaced: they are deleted first, then inserted afresh with
        ' Rec_Order counting from 1.
        strSql = "Delete from t_GARTEVO_EleTabsHierarchy2 where Table_Rs=" & FixSqlConst(TableName)

        comm = New OleDb.OleDbCommand(strSql, cnn)
        comm.CommandText = strSql
        Try
            comm.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error deleting t_GARTEVO_EleTabsHierarchy2 Recs.", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try


        ' Each insert is its own command. A failed row is reported and the remaining rows are
        ' still attempted.
        IRec = 0
        ' IAtrSrt still ends with the element name; ReadHierF skips it when reading back.
        For I = 1 To NAtrSrt
            bHier = AddHierTableRow(IRec, TableName, IAtrSrt(I).ToString)
        Next

        ' The 9999 separators and the option order must match what ReadHierF expects.
        bHier = AddHierTableRow(IRec, TableName, "9999")

        For I = 1 To NAtrDsp
            bHier = AddHierTableRow(IRec, TableName, IAtrDsp(I))
        Next

        bHier = AddHierTableRow(IRec, TableName, "9999")

        bHier = AddHierTableRow(IRec, TableName, IHierOn)

        bHier = AddHierTableRow(IRec, TableName, IncludeFldName)
        bHier = AddHierTableRow(IRec, TableName, ISepNodesLeaves)
        bHier = AddHierTableRow(IRec, TableName, ILVAvail)

    End Sub
    ''' <summary>
    ''' IRec is advanced by reference, so successive calls number rows 1, 2, 3. Values are quoted
    ''' because Valu is a text column, and ReadHierF converts them with Val. Returns the rows
    ''' affected, or 0 after showing an error.
    ''' </summary>
    Private Function AddHierTableRow(ByRef IRec As Int32, ByVal TblName As String, ByVal v As String) As Int32
        'creates and save or updates rec in Hierarchy table
        Dim L As Int32
        Dim comm As OleDb.OleDbCommand
        Dim strSql As String
        IRec = IRec + 1
        strSql = "Insert into t_GARTEVO_EleTabsHierarchy2 (Rec_Order,Table_Rs,Valu) values (" &
            IRec.ToString & "," & FixSqlConst(TableName) & "," & FixSqlConst(v) & ")"
        comm = New OleDb.OleDbCommand(strSql, cnn)
        comm.CommandText = strSql
        Try
            L = comm.ExecuteNonQuery()


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error adding t_GARTEVO_EleTabsHierarchy2 rec.", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0

        End Try


        Return L

    End Function
    ''' <summary>
    ''' Builds a key from the first NSrc parent values (the rest Nothing) and asks DV.Find for the
    ''' matching row, returning a 1-based view position. Find returns -1 when nothing matches, which
    ''' gives 0 here, and ICurRw+1 is then returned instead.
    ''' </summary>
    Public Function MyFindFirst(ByRef NSrc As Int32, ByVal IParents_Inx() As Int32, ByRef ICurRw As Int32) As Int32
        'Return the first matching record to those selected

        'This is used to update ICurRw on screen when an item is selected.

        'Similar to find last except it starts with current row in dView 
        'to speed process up.


        Dim L, I As Int32
        ' CurOrdOnly holds the current number of attributes in the order by.
        'this may be changed from the number when the menu originally started.


        For L = 1 To NAtrSrt

            If L <= NSrc Then

                ' ObjVal turns the stored string back into a typed value, because Find compares
                ' against the column's type.
                objSrchVal(L - 1) = ObjVal(AtVal(IParents_Inx(L), IAtrSrtP(L)), AtFldTyp(IAtrSrtP(L)))
            Else
                objSrchVal(L - 1) = Nothing
            End If

        Next
        MyFindFirst = DV.Find(objSrchVal) + 1
        If MyFindFirst = 0 Then
            MyFindFirst = ICurRw + 1
        End If


    End Function

    ''' <summary>
    ''' Mode 0 returns at once, while 1 blocks until the form closes. The form reaches this instance
    ''' through Selat.
    ''' </summary>
    Public Sub Present(ByRef Mode As Int32)
        'This function is called by any program wanting to select Elements of 
        'This class.
        'Mode = 0 for modeless, 1 for modal menu.
        ' Display the menu

        'Mode is sent to SelMenu by setting a public variable in SelMenu  
        '(clsSelElements.PresentMode) to 0 for not modal, and 1 for modal.


        SelMenuF = New SelMenuS
        SelMenuF.SelAts = Nothing 'Reset array of available lvwitems.
        ' Sorts only on first use.
        If Me.ISorted = 0 Then Me.ReSort()


        SelMenuF.Selat = Me

        If Mode = 0 Then
            SelMenuF.Show()
        Else
            SelMenuF.ShowDialog()

        End If

    End Sub


    Public Sub SetCancel()
        'Save information that is needed when the Cancel command
        'is executed. set Nse and IseA() back to original conditions.
        'Pressing Cancel on the legend initiates ICancel=19, which calls Pres
        'which exits sub. Back in clsSELElement, ICancel=19 then calls Cancel which
        'This sub, Cancel, copies back to original variables the original variables array
        'Works similar to BeginTrans CommitTrans and RollbackTrans.
        Dim I As Int32

        ' Snapshot taken when the menu opens; Cancel restores it.
        strSourceCan = Source

        NseCan = Nse

        ReDim IseCan(NseCan)
        For I = 1 To Nse
            IseCan(I) = Ise(I)
        Next

    End Sub


    ''' <summary>
    ''' The stored positions refer to the same rows only while the view uses the saved sort string,
    ''' which is why it is re-sorted here when the string changed. That Sort also makes the whole
    ''' table available again.
    ''' </summary>
    Public Sub Cancel()
        'Copy back values of variables saved for cancel operation
        If Source <> strSourceCan Then
            Source = strSourceCan
            ISorted = 0  'cause re-sort
            Sort()

        End If
        Nse = NseCan
        ReDim IseFA(NElmt) 'the selected flags follow the restored selection
        For I = 1 To NseCan
            Ise(I) = IseCan(I)
            IseF(Ise(I)) = True
        Next


    End Sub


    ''' <summary>
    ''' NHicLev is the number of sort levels that form tree levels, that is, all but a trailing
    ''' element name. For example, sort {2, 5, NAtFlds+1} gives NHicLev 2, while sorting only by the
    ''' name gives 0 and no hierarchy.
    ''' </summary>
    Public Sub CreatePartHier()
        'This is called by right hand menu (SelMenu) when user breaks data into hierarchies
        ' and presses OK.
        ' sets up which set of elements to display as leaves - just one is needed when 
        'hierarchy is used (hence the name part hierarchy, only some of the values are 
        'broken into hierarchy.
        ' If no hierarchy - Just set IHierOn to zero. If hierarchy is used, set to one and determine which leaves to display
        'based on the last sort attribute. If the last sort attribute is the name of 
        'the element, (which is always added in ReSort() routine) then leaves are chosen
        'for the 2nd last sort level. If the table is sorted by Scope then leaves are chosen
        'based on Scope.

        NHicLev = NAtrSrt
        If NHicLev >= 1 And IAtrSrtP(NHicLev) = NAtFlds + 1 Then

            NHicLev = NHicLev - 1
        End If
        If NHicLev <= 0 Then
            'then hierarchy is not used
            IHierOn = 0
        Else
            'then hierarchy is used
            IHierOn = 1
            If bSaveHierInfo Then WritHierF()

        End If

    End Sub
    ''' <summary>
    ''' Moves IFstRec (an IAvl position) forward to the first record whose values for sort levels 1
    ''' to ILevInx-1 equal those chosen in IParents_Inx. Level 1 has no parents, so IFstRec itself
    ''' matches. IFstRec must be within 1..NAvl on entry; when False is returned it ends at NAvl+1.
    ''' </summary>
    Public Function GetFirstParentalMatchRec(ByRef IFstRec As Int32, ByVal ILevInx As Int32, ByVal IParents_Inx() As Int32) As Boolean
        'IFstRec contains record number
        Dim bMatch As Boolean
        Dim I As Int32
        'This routine when passed a first record number IFstRec, searches the array to
        'find the first record with the first CurAtrSrt-1 attributes
        bMatch = True


        Do 'until end of file or both recs match

            'compare records
            For I = 1 To ILevInx - 1
                If GetAtVal(IAvl(IFstRec), IAtrSrtP(I)) <> AtVal(IParents_Inx(I), IAtrSrtP(I)) Then
                    bMatch = False
                    Exit For
                End If
            Next

            'if both match entire current level then we are done
            If bMatch Then
                GetFirstParentalMatchRec = True
                Exit Function

            End If

            ' so searching is correct and we haven't got to next level.. so try next
            IFstRec = IFstRec + 1

            If IFstRec > NAvl Then
                Exit Do 'then can't find a valid parental match
            End If
            bMatch = True
        Loop

        GetFirstParentalMatchRec = False


    End Function
    Private Sub FlagChildren(ByRef I As Int32, ByVal ILevInx As Int32, ByVal IAtrFld As Int32, ByVal IParents_Inx() As Int32, ByRef IChld() As Int32)
        '************ NEW Recursive Call
        'Loop Through each value of the field, and fill Array with all matching
        'records, looping through all items on each level above. 

        'This is used for each level from one level to Nhiclev. When level = NHicLev
        'then the array is called again for each value, with ITyp = 1, and all matching
        'records are counted. Then the top level call of PartHier writes to the menu,


        'The function determines which records match parentally (in the higher levels) 
        'and then flags Childal those that match childally (on the current level)

        'potential problem - in array handling - may need dim values to 99999 else
        'not enough room - ie size set by total number of elements rather 
        'than number of elements of that attribute.

        Dim K As Int32

        ' Reallocates the caller's array, all zeros; index 0 is unused.
        ReDim IChld(Me.NAtVal(IAtrFld))

        'IChld()=flags all items parentally matching for given value

        For J = 1 To NAtVal(IAtrFld)


            'check search set comp = misc if greater
            'if it equals search set - I is a matching record at the first level.
            'If I is less than search set, resort to start of loop at new greater value


            'set up numeric rec which holds value of attribute and level above equal
            'is bigger than comp above
            'move to next record - bigger than numeric rec then resort is necessary.
            'bigger than lower value again, so resort at top of loop. Keep 
            'going until both levels are equal.
            'when gt, lt or => with numeric, there is no need to redo loop. Just 
            'increment outer loop.


            'matches on save level, and
            'matches on parentel level

            'resort flags items below current item that match that level.
            GoTo Resort1
ReMatch:

            ' The current record holds value J, so it is flagged and the walk moves to the next
            ' record, which must still sit under the same parents.
            IChld(J) = 1 'flag the current record
            I = I + 1 'increment attribute record
            ' Running off the end leaves the remaining values unflagged.
            If I > NAvl Then Exit For

            'set up parent levels check
            For K = 1 To ILevInx - 1
                If GetAtVal(IAvl(I), IAtrSrtP(K)) <> AtVal(IParents_Inx(K), IAtrSrtP(K)) Then

                    ' A record under different parents ends the branch. Because of the sort order,
                    ' no later record can belong to it.
                    Exit Sub
                End If
            Next
Resort1:
            'set up current attribute level check
            '
            If GetAtVal(IAvl(I), IAtrFld) = AtVal(J, IAtrFld) Then GoTo ReMatch

        Next 'Next J


    End Sub


    ''' <summary>
    ''' Adds the child nodes of ParentNode at level ILevInx. IParents_Inx(k) holds the mAtVals index
    ''' chosen at each level k above this one. At a hierarchy level (ILevInx up to NHicLev) one node
    ''' is added per distinct value present. One level deeper, with ISepNodesLeaves 0, the records
    ''' themselves become nodes; any deeper level adds nothing. IFstRec is the IAvl position to
    ''' search forward from.
    ''' </summary>
    Public Sub PartHier(ByRef ParentNode As TreeNode, ByRef IParents_Inx() As Int32, ByRef ILevInx As Int32, ByRef IFullExpand As Int32, ByVal IFstRec As Int32)

        'Returns the set of parent elements in the IParents_Inx array, And Ilev which 

        'This function is activated when the user selects hierarchy and differs from
        'the fullhier routine (which adds the entire hierarchy at once to the treeview. 
        'It prepares the first record necessary, and then places each relevant
        'node on the tree, but on level is expanded at a time.

        Dim Nsr As Int32
        Dim NRws As Int32
        Dim I, J, K As Int32
        Dim L, II As Int32
        Dim ISrtAt As Int32
        Dim bFound As Boolean
        Dim IChld(0) As Int32
        Dim PNode As TreeNode
        Dim TVSrtI As Int32


        'call the function that identifies the first record that matches 
        ' the indicies of the higher level nodes without resorting to them.
        'we then sort within our internal table from this point

        If Not GetFirstParentalMatchRec(IFstRec, ILevInx, IParents_Inx) Then Exit Sub
        ' Nsr is the first available record under all parents. Records of one branch are
        ' contiguous because the view is sorted by the same attributes.
        Nsr = IFstRec

        'changes to Jun 7,2006 if have some element at a high level with sep nodes, then 
        'when on last non leaf item no separate node, greek letter was
        'put next to it, left in greek letter so that these can be identified
        'set greek letter variable here to a non greek letter for the case
        ''choose IFstRec which is the first record that matches for child leaves
        'by selecting it from partial sorted table
        'Handles case of last node being selected when elements are separated
        'Albeit at an unsual position
        If ILevInx = NHicLev + 1 And ISepNodesLeaves = 0 Then
            'this is being added so that the last non leaf item is chosen
            'example is when attributes selected as risk factors, top 3 
            'levels to be leaves, then on filter factors, when all have figured out to 
            'which leaf to add other risk factors
            'The last node is put in without image or node there when the answer to add a risk
            'factor will be 'no' as the answer is implied. In these cases IFstRec
            'does not have to equal current attribute.

            TVSrtI = IAtrSrtP(ILevInx - 1)
            bFound = False
            L = IParents_Inx(NHicLev)

            ' Leaf level: every record whose last hierarchy value equals the chosen one (L) is
            ' added. Mismatches before the first hit are skipped; after a hit, the first record
            ' that leaves the parent chain ends the loop.
            Do 'Do Until no more recs available
                'does current record have a spread of scopes matching the current figure out

                If GetAtVal(IAvl(Nsr), TVSrtI) = AtVal(L, TVSrtI) Then

                    bFound = True
                    SelMenuF.CreateTNode(ParentNode, ILevInx, 1, IAvl(Nsr), Me.Display(IAvl(Nsr)), L)
                    Nsr = Nsr + 1

                Else

                    Nsr = Nsr + 1
                End If


                If Nsr > NAvl Then

                    Exit Do
                End If

                'Must need another node on level ilevinx-1
                If bFound Then
                    For J = 1 To ILevInx - 1


                        If GetAtVal(IAvl(Nsr), IAtrSrtP(J)) <> AtVal(IParents_Inx(J), IAtrSrtP(J)) Then
                            Exit Do
                        End If

                    Next
                End If

            Loop

        ElseIf ILevInx <= NHicLev Then
            'then we are on hierarchical levels


            TVSrtI = IAtrSrtP(ILevInx)

            'TVSrtI sets the attribute to equal to be the next parent attribute


            If ILevInx = 1 Then
                ' Progress is shown only on the top level, one step per distinct value.
                Me.SelMenuF.ProgressBarSetup(Me.NAtVal(TVSrtI))
            End If

            'flagChildren gets extract of records that match for all levels below
            'ie is complete for parents and childe (current node)
            FlagChildren(Nsr, ILevInx, TVSrtI, IParents_Inx, IChld)


            'at level one and above we simply allocate the first node attribute.

            For K = 1 To Me.NAtVal(TVSrtI)

                If IChld(K) > 0 Then 'then sub-nodes exist for this item


                    ' IParents_Inx is shared down the recursion. Each level writes only its own
                    ' slot and reads only the slots above it, so siblings can reuse it.
                    IParents_Inx(ILevInx) = K
                    PNode = SelMenuF.CreateTNode(ParentNode, ILevInx, 0, K, Me.AtDesc(K, TVSrtI, IncludeFldName), K)

                    ' Full expansion recurses for each child, and every child call searches
                    ' forward again from this level's IFstRec.
                    If IFullExpand Then
                        'here we add the attributes to every node, except the last level
                        '
                        'This code is the equivilent of the sub FullHier

                        Me.PartHier(PNode, IParents_Inx, ILevInx + 1, IFullExpand, IFstRec)
                    Else
                        'this code identifies the attribute as having child attributes
                        'ready to be added when the box is expanded.

                        If ILevInx < NHicLev Or ISepNodesLeaves = 0 Then
                            'if node is below last hierarchical level, or elements are to be shown on the
                            'last hierarchical level, then add a falsenode to show that it has a plus sign to expand.
                            SelMenuF.CreateTNode(PNode, ILevInx + 1, 1, 0, "FalseChild 1", K)
                        End If
                    End If
                End If

                If ILevInx = 1 Then
                    Me.SelMenuF.ProgressBar1.Value = K

                End If
            Next K
            If ILevInx = 1 Then
                Me.SelMenuF.ProgressBar1.Visible = False
            End If

        End If

        ' Not reached when no record matches the parent chain, because of the early exit near the
        ' top. The clsPNode for ParentNode.Tag must already exist in SelMenuF.PNodes.
        CType(SelMenuF.PNodes(ParentNode.Tag), clsPNode).IExpanded = True

    End Sub

    ''' <summary>
    ''' For example, it's becomes 'it''s', and an empty string becomes ''.
    ''' </summary>
    Public Function FixSqlConst(ByVal strConst As String) As String
        'This function returns a String identical to strConst except having the quotes
        'doubled and put in quotes

        Dim tmp As String
        Dim I As Int32
        Dim strChr As String
        tmp = ""

        FixSqlConst = "'" & strConst & "'"

        If InStr(strConst, "'") = 0 Then
            'The sqlstring does not contain a quote so that it can just be concatenated into a string
            '

        Else 'string contains a quote, so quotes must be doubled before put in sql string
            For I = 1 To Len(strConst)
                strChr = Mid(strConst, I, 1)
                If strChr = "'" Then
                    'put two quotes into sql string so that single quote is picked up
                    tmp = tmp & "'"

                End If
                tmp = tmp & strChr
            Next
            FixSqlConst = "'" & tmp & "'"

        End If

    End Function

    ''' <summary>
    ''' Returns "Null" unquoted, type 0 quoted with doubled quotes, and types other than 0 and 2
    ''' unchanged. Dates are quoted as given. With bDateTrunc they are instead rebuilt from the
    ''' year, month and day characters at positions 0, 5 and 8 and written with DateTime.ToString in
    ''' the current culture. Any parse failure, including input shorter than 10 characters, gives
    ''' the current date and time instead.
    ''' </summary>
    Public Function FixSQLConst2(ByRef strConst As String, ByRef IDatatyp As Int32) As String
        'if IDataTyp=2, ie Date type, then truncate:
        'parse strconst portion sent currently in format 'YYYY/MM/DD HH:MM:SS' 
        Dim dt As DateTime
        FixSQLConst2 = strConst

        If strConst = "Null" Then

            Return FixSQLConst2
        End If
        If IDatatyp = 0 Then

            'cString
            Return Me.FixSqlConst(strConst)
        End If

        If IDatatyp <> 2 Then Exit Function

        If bDateTrunc Then
            Try
                dt = New DateTime(Convert.ToInt32(strConst.Substring(0, 4)), Convert.ToInt32(strConst.Substring(5, 2)), Convert.ToInt32(strConst.Substring(8, 2)))
                Return Me.FixSqlConst(dt.ToString)
            Catch
                Return Me.FixSqlConst(Now.ToString)


            End Try


        Else
            Return "'" & strConst & "'"
        End If

    End Function

    ''' <summary>
    ''' Only checks for ascending order. The first descent found shows one message, sorts IAvlA
    ''' through GSubs.SortBW and stops.
    ''' </summary>
    Public Sub SortIAvl()
        'Sort the Available Items List
        Dim I As Int32
        For I = 1 To NAvl - 1

            If IAvl(I) > IAvl(I + 1) Then



                'First display Warning.

                MsgBox("Current Available Selection List will be put is Sort Order.", MsgBoxStyle.Information, "ReOrdering Available List")

                'Sort the IAVL Array.
                GenSubs.GSubs.SortBW(Me.IAvlA, Me.IAvlA, Me.NAvl, 1)

                'Then build the node list from start the change was detected.
                Exit Sub
            End If
        Next I

    End Sub

    ''' <summary>
    ''' IDBTyp 2 uses Oracle column types and 0 or 1 use Access types; 3 returns False, so no
    ''' settings are saved. Any other value leaves the statement empty, its execution fails and the
    ''' error is shown. Table_Rs holds at most 50 characters of user and table name, Valu at most
    ''' 25.
    ''' </summary>
    Public Function CreateHierTable() As Boolean
        Dim strCreateHierTable As String
        Dim dt As DataTable = New DataTable
        Dim bok As Boolean = False
        Dim comm As OleDb.OleDbCommand


        strCreateHierTable = ""
        Select Case IDBTyp
            Case 2

                strCreateHierTable = "Create Table t_GARTEVO_EleTabsHierarchy2 (Rec_Order Numeric,Table_Rs Varchar2(50),Valu Varchar2(25))"

            Case 0, 1

                strCreateHierTable = "Create Table t_GARTEVO_EleTabsHierarchy2 (Rec_Order integer,Table_Rs Text(50),Valu Text(25))"

            Case 3
                Return False

        End Select

        Try
            comm = New OleDb.OleDbCommand(strCreateHierTable, cnn)
            comm.CommandText = strCreateHierTable
            comm.ExecuteNonQuery()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error creating table t_GARTEVO_EleTabsHierarchy2.", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Binds the class to DTI. It copies titles and options, builds the view, and collects the
    ''' sorted distinct values of every attribute that is not display only. It then reads the saved
    ''' layout (if bSaveHierInfo) and applies it through AfterReadHier. Any exception shows one
    ''' generic message and leaves setup partly done.
    ''' </summary>
    Public Sub TabSetup(ByRef cnnI As OleDb.OleDbConnection, ByRef DTI As DataTable, ByVal UNamei As String, ByRef RSDesc As String, ByRef strTabIdx As String,
                        ByRef NTitFldsI As Int32, ByRef strTitFldsI() As String, ByRef NAt As Int32, ByRef strAtFldTit() As String,
                        ByRef IDspOnly() As Int32, ByRef IAtrFldPosinTabI() As Int32)

        'set up for new database table
        '
        'Reads info from Setup Table for setting up the menu and reads in the record information.


        Dim ISF, ICols(), NCols, ISelTabCols, ITitCol, ILoc As Int32
        Dim IAttOrd, cnt, JJ As Int32
        Dim strTitl, strSet As String
        Dim strTabl As String 'holds table title which intially holds just table name followed by table extention as s for access tabl
        'that is added, E for enum, L for lookup if field renamed and accessed from the generic table.
        Dim ISc As Int32
        Dim Vi As Object ' set up an attribute to an object that can handle any data type 
        Dim INat As Boolean 'to test if field is an attribute or not.
        Dim INameSet, ITitSet, IIDSet As Int32 'set to 1 when Name, Title or IDentifier is among the attribute titles
        Dim tmp As String


        Try


            'THis is currently AtFlds Variable but need to hold numeric code for
            'group when set to read more than one table

            Dim a As String = ""
            Me.cnn = cnnI
            Me.DT = DTI
            ' Case-sensitive sorting keeps values that differ only in case apart, so each forms
            ' its own distinct value.
            Me.DT.CaseSensitive = True
            UName = UNamei

            TableNameOnly = RSDesc

            ' This is the key used in the settings table; Trim drops the space when UName is
            ' empty.
            TableName = Trim(UName & " " & RSDesc)


            Desc = RSDesc


            IdxFld = strTabIdx



            NTitFlds = NTitFldsI

            ReDim TitFlds(NTitFlds)

            For I = 1 To NTitFlds
                TitFlds(I) = strTitFldsI(I)

            Next
            NAtFlds = NAt


            ' Index NAtFlds+1 holds the title of the element name pseudo-field. Preserve keeps the
            ' lookup table names that AtSetup stored.
            ReDim mAtFldTit(NAtFlds + 1)
            ReDim mAtFldTyp(NAtFlds + 1)
            ReDim Preserve mAtFldTab(NAtFlds + 1)
            ReDim Preserve mAtFldTabIdx(NAtFlds + 1)
            ReDim Preserve mAtFldTabFld(NAtFlds + 1)
            ReDim mNAtVals(NAtFlds)
            ReDim objSrchVal(NAtFlds - 1)
            ReDim mDspOnly(NAtFlds)
            ReDim IAtrFldPosinTab(NAtFlds)


            For I = 1 To Me.NAtFlds


                mAtFldTit(I) = strAtFldTit(I)
                mDspOnly(I) = IDspOnly(I)
                IAtrFldPosinTab(I) = IAtrFldPosinTabI(I)
                'test to see if Name or Title or ID is in attribute titles

                If GSubs.RemoveBraket(mAtFldTit(I)) = "Name" Then INameSet = 1
                If GSubs.RemoveBraket(mAtFldTit(I)) = "Title" Then ITitSet = 1
                If GSubs.RemoveBraket(mAtFldTit(I)) = "IDentifier" Then IIDSet = 1

            Next
            'add extra attribute name if of type name or title if not already
            'present in attribute titles. Put name before attributes. Used 
            'as first level heirarchy
            If INameSet = 0 Then
                ' The pseudo-field takes the first of Name, Title and IDentifier not already used
                ' by a real attribute, else "ID Name", so it does not repeat those titles.
                mAtFldTit(NAtFlds + 1) = "Name"
            ElseIf ITitSet = 0 Then
                mAtFldTit(NAtFlds + 1) = "Title"
            ElseIf IIDSet = 0 Then
                mAtFldTit(NAtFlds + 1) = "IDentifier"
            Else
                mAtFldTit(NAtFlds + 1) = "ID Name"
            End If

            'end set up attribute titles... Now set up
            'main tables concretely.


            'Next need to create and sort myView on the name
            'The namev view is set up as a duplicate of the Main elementtype view, sorted by names
            'Calling elementTypeView (the primary view) with a sort order = 0, just sorts the data 
            'In this sort all data is removed from memory and completely re-loaded. With large datasets
            'this may take time and so Me.FullTable = 0 to inform Elementview not to dispose of data 
            'immediately. 


            Try
                ' Needs NAtFlds >= 1. If the titles are not usable as column names as given, any
                ' prefix up to the last dot is removed and the view is built again; for example,
                ' Sites.Scope becomes Scope. A second failure goes to the outer Catch.
                Me.DV = New DataView(Me.DT, Nothing, GSubs.AddBraket(mAtFldTit(1)), DataViewRowState.CurrentRows)
            Catch ex As Exception
                For I = 1 To Me.NAtFlds
                    J = Me.mAtFldTit(I).LastIndexOf(".")
                    If J > 0 Then
                        Me.mAtFldTit(I) = Me.mAtFldTit(I).Remove(0, J + 1)
                    End If
                Next
                For I = 1 To Me.NTitFlds
                    J = Me.TitFlds(I).LastIndexOf(".")
                    If J > 0 Then
                        Me.TitFlds(I) = Me.TitFlds(I).Remove(0, J + 1)
                    End If
                Next
                Me.DV = New DataView(Me.DT, Nothing, GSubs.AddBraket(mAtFldTit(1)), DataViewRowState.CurrentRows)

            End Try
            Dim IMaxKeyLen, IKeyLen, NVals As Int32


            IMaxKeyLen = 0
            ' The first pass only counts distinct values, to find the largest count, which sizes
            ' mAtVals. Counting relies on the view being sorted by that field so that equal values
            ' are adjacent. StrV2 strings are compared, so with bDateTrunc all times on one day
            ' count as one value, and all nulls count as one value "null".
            For I = 1 To Me.NAtFlds

                If mDspOnly(I) = 0 Then

                    'for attributes being dispayed only use
                    Me.DV.Sort = GSubs.AddBraket(AtFldTit(I))

                    NVals = 0

                    If Me.DV.Count > 0 Then
                        ' Types are only set when the table has rows. Display-only attributes keep
                        ' type 0 and have no distinct values.
                        mAtFldTyp(I) = SelMenuSubs.ISetFldTyp(DT.Columns(GSubs.RemoveBraket(mAtFldTit(I))).DataType.Name)

                        NVals = 1

                        tmp = Me.StrV2(Me.DV(0), mAtFldTit(I), mAtFldTyp(I))

                        For J = 1 To Me.DV.Count

                            If tmp <> Me.StrV2(Me.DV(J - 1), mAtFldTit(I), mAtFldTyp(I)) Then
                                NVals = NVals + 1
                                tmp = Me.StrV2(Me.DV(J - 1), mAtFldTit(I), mAtFldTyp(I))

                            End If


                        Next
                        mNAtVals(I) = NVals 'assign actual number of distinct values to array containing number of values for each attribute.
                        If NVals > IMaxKeyLen Then

                            'Here is where we attempt to find the length of the longest key and include all attributes in the array ready to take
                            'this many values
                            IMaxKeyLen = NVals

                        End If
                    End If
                End If
            Next I

            ' Each attribute's column holds rows 1..mNAtVals of values; row 0 and column 0 are
            ' unused. An empty table gives IMaxKeyLen 0.
            ReDim mAtVals(IMaxKeyLen, NAtFlds)

            ' The second pass stores the values in view sort order, which FlagChildren and the
            ' tree rely on.
            For I = 1 To Me.NAtFlds

                If mDspOnly(I) = 0 Then

                    'for attributes being dispayed only use
                    Me.DV.Sort = GSubs.AddBraket(mAtFldTit(I))

                    NVals = 0

                    If Me.DV.Count > 0 Then

                        NVals = 1

                        mAtVals(NVals, I) = Me.StrV2(Me.DV(0), mAtFldTit(I), mAtFldTyp(I))

                        For J = 2 To Me.DV.Count

                            If mAtVals(NVals, I) <> Me.StrV2(Me.DV(J - 1), mAtFldTit(I), mAtFldTyp(I)) Then
                                NVals = NVals + 1
                                mAtVals(NVals, I) = Me.StrV2(Me.DV(J - 1), mAtFldTit(I), mAtFldTyp(I))

                            End If


                        Next
                        mNAtVals(I) = NVals 'assign actual number of distinct values to array containing number of values for each attribute.

                    End If
                End If
            Next I

            ' Two spare slots, for the element name and for the entry SetSort may append.
            ReDim IAtrSrt(NAtFlds + 2)

            ReDim Me.IAtrDsp(NAtFlds + 2)

            'IAtrDsp() = Holds a vector of numbers defining the attribute fields to be displayed
            'aside from the titles.


            'Temp code to set blank filespec to programs default Files location so that 
            'The file will be in the correct place
            tmp = "" 'FilePath with backslash at end.
            I = Len(a)
            Do While I >= 1
                If Mid(a, I, 1) = "\" Then
                    tmp = Mid(a, 1, I)
                    Exit Do

                End If
                I = I - 1
            Loop

            If bSaveHierInfo Then
                ReadHierF()
            End If


            ' Always runs, so defaults apply when no layout was read. On first setup ISorted is 0,
            ' so SetSort rebuilds the view in the chosen order, replacing the per-attribute sorts
            ' above.
            AfterReadHier()

            Exit Sub
        Catch ex As Exception
            MessageBox.Show("Problem in Element Table Setup (TabSetup).", "Table Setup problem", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Ensures the element name is in the sort order (appended only if absent everywhere) and
    ''' displays the element name when nothing else is displayed. It then applies both, locates the
    ''' index column and clears the selection.
    ''' </summary>
    Public Sub AfterReadHier()
        'call after HierFile is read, displayed the correct attributes and sort order
        Dim bset As Boolean = True
        For I = 1 To Me.NAtrSrt
            If IAtrSrt(I) = NAtFlds + 1 Then
                bset = False

            End If
        Next
        If bset Then
            NAtrSrt = NAtrSrt + 1
            IAtrSrt(NAtrSrt) = NAtFlds + 1


        End If

        If NAtrDsp = 0 Then
            NAtrDsp = 1
            IAtrDsp(1) = NAtFlds + 1


        End If
        SetSort(NAtrSrt, IAtrSrt)
        SetDisplay(NAtrDsp, IAtrDsp)


        'set id key fldh
        'just sets up number of titov lookups for faster access
        For I = 0 To DT.Columns.Count - 1

            ' Case-insensitive column match. With no match, IdxFldIdx keeps its previous value,
            ' which is 0 on first setup.
            If DT.Columns(I).ColumnName.ToLower = IdxFld.ToLower Then

                Me.IdxFldIdx = I

                Exit For
            End If

        Next

        Me.IdxFldTyp = SelMenuSubs.ISetFldTyp(DT.Columns(IdxFldIdx).DataType.Name)

        ' Clears whatever SetSort restored, so after setup nothing is selected.
        SetZeroSel()

    End Sub
    Public Sub Sort()
        ' From original program-see comment below


        'This subroutine resorts the data in order specified by the
        'sort source, ie string Source which specified the attributes to use for the sort 
        'order.

        Dim ISave As Int32


        ' With an empty Source the current view is kept, but the counts and the available list are
        ' still reset.
        If Len(Me.Source) > 0 Then
            Me.DV = New DataView(Me.DT, Nothing, Source, DataViewRowState.CurrentRows)
            ' Search key array for MyFindFirst, one slot per sort entry.
            ReDim objSrchVal(NAtrSrt - 1)
        End If


        ' I assume we now only have the first record (or another odd). I set Selected and
        ' Available Lists

        Me.NElmt = Me.DV.Count
        Me.NAvl = Me.NElmt

        ReDim Me.IAvlA(Me.NElmt)

        For I = 1 To NAvl
            Me.IAvl(I) = I
        Next

        Me.IFullTable = 1

    End Sub
    'have this fn call loadlv_avl_wTV if IFAvlwTv =1 else load lvav
    'have a call the Selmenusubs function listview build 
    'for other call DV()=record number and %1 line, etc

    Public Sub LoadlvAvlwTv(ByRef ParentNode As TreeNode)
        'this menu loads those items that are available under a given selected
        'parentnode. It assumes that PartialHier or FullHier has been called on at least the top
        ' level so that the treeview nodes are available for sorting
        'Note that the DV() item count for the record is the total number of records available,
        'therefore is not necessarily the same as the Attribue Value.


        Dim IFstRec As Int32
        Dim IParents_Inx(NHicLev + 1) As Int32 ' initial array size +1, not 0 to max for Parents Vector
        Dim IChld(0) As Int32
        Dim ISrtAt, ISet, ILevInx, L As Int32
        Dim bFound As Boolean
        Dim I, J, K As Int32
        Dim IFld As Int32
        Dim strFltr As String

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor


        'first get parents of current point

        'then for the current attribute (first, next, last etc), add all of the 
        'available relevant nodes

        'find first point, and all children, recall for all parents 
        ' first solve for first parent (objects = parent values objects)


        ' Collapse the tree nodes before we start loading them. Otherwise we get an
        'System OUt of Memory error if there are many loaded and expanded tree nodes.
        SelMenuF.Expand(ParentNode, 0)

        SelMenuF.lvAvlwTv.Items.Clear()
        SelMenuF.lvAvlwTv.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)

        ' Removed from the end because Collection indices are 1-based and shift down after each
        ' removal.
        For I = SelMenuF.LVPnodes.Count To 1 Step -1 'first clear out last nodes (as lvAvl might be cleared).
            SelMenuF.LVPnodes.Remove(I)
        Next

        'Reset LvwTVNode count which gives a unique key for all listview items
        'when placed into the treeview.
        SelMenuF.LVwTVNode_Key = NElmt + 1

        Me.SelMenuF.GetParents(ParentNode, IParents_Inx, ILevInx)

        'create the filter string to display available items for.
        strFltr = "\"
        ' Path of chosen values shown to the user; for example, values North and B give \North\B\.
        For I = 1 To ILevInx
            strFltr = strFltr & Me.AtDesc(IParents_Inx(I), IAtrSrt(I), 0) & "\"
        Next
        SelMenuF.Label4.Text = strFltr

        ILevInx = ILevInx + 1 'This is the level we are on.

        IFstRec = 1 'as this is popping the node for the first time


        ' Nothing is listed when no available record lies under the parents. Levels deeper than
        ' NHicLev+1 also add nothing.
        If GetFirstParentalMatchRec(IFstRec, ILevInx, IParents_Inx) Then

            I = IFstRec

            'compare ILevInx with current Headings on LvwTv
            'if different, put new headings for the attribute there.
            'Make Lvheading puts column headings for a given AtrSrt attribute on lvAvlwTv

            If IFld <> ILevInx Then SelMenuF.MakeLVHeading(ILevInx, SelMenuF.lvAvlwTv)

            IFld = ILevInx

            'We have now created the first record(s) expected. 
            'For the current attribute (first, next, last etc), add all of the 
            'available relevant nodes
            '** Comment*******
            'This checks to see if each record is on the correct parental branch
            'if not, then it searches to the next record until one is found or 
            ' until limit is reached

            If ILevInx = NHicLev + 1 Then

                ' Leaf level: the same walk as in PartHier, but the items go to the list view.
                ISrtAt = IAtrSrtP(ILevInx - 1)

                bFound = False
                L = IParents_Inx(NHicLev)

                Do 'Do Until no more recs available
                    'does current record have a spread of scopes matching the current figure out


                    If GetAtVal(IAvl(I), ISrtAt) = AtVal(L, ISrtAt) Then

                        'correct record found.
                        bFound = True
                        SelMenuF.CreateLVwTVNode(ILevInx, 1, IAvl(I), ParentNode.Tag, ParentNode, True)
                        I = I + 1

                    Else
                        I = I + 1
                    End If
                    If I > NAvl Then
                        Exit Do
                    End If
                    'Must need another node on level ilevinx-1
                    If bFound Then
                        For J = 1 To ILevInx - 1


                            If GetAtVal(IAvl(I), IAtrSrtP(J)) <> AtVal(IParents_Inx(J), IAtrSrtP(J)) Then
                                Exit Do
                            End If

                        Next J
                    End If
                Loop

                SelMenuF.Label5.Text = Str(SelMenuF.lvAvlwTv.Items.Count) & " " & _
                                 GSubs.SingPlrl(SelMenuF.Selat.Desc, SelMenuF.lvAvlwTv.Items.Count) & " Available"

            ElseIf ILevInx <= NHicLev Then

                ISrtAt = IAtrSrtP(ILevInx)
                ReDim IChld(Me.NAtVal(ISrtAt))
                SelMenuF.ProgressBarSetup(Me.NAtVal(ISrtAt))

                FlagChildren(I, ILevInx, ISrtAt, IParents_Inx, IChld)


                'at level one and above we simply allocate the first node attribute.

                For K = 1 To Me.NAtVal(ISrtAt)

                    If IChld(K) > 0 Then 'then sub-nodes exist for this item

                        IParents_Inx(ILevInx) = K
                        SelMenuF.CreateLVwTVNode(ILevInx, 0, K, ParentNode.Tag, ParentNode, False)
                    End If
                    Me.SelMenuF.ProgressBar1.Value = K
                Next K

                SelMenuF.ProgressBar1.Visible = False
                SelMenuF.Label5.Text = Str(SelMenuF.lvAvlwTv.Items.Count) & " " & _
                                   GSubs.SingPlrl(AtFldTit(IAtrSrt(ILevInx)), SelMenuF.lvAvlwTv.Items.Count) & " Available"

            End If

            SelMenuF.lvAvlwTv.SmallImageList = SelMenuF.ImageList1
            SelMenuF.lvAvlwTv.LargeImageList = New System.Windows.Forms.ImageList

            SelMenuF.lvAvlwTv.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)

        End If

        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub
    ''' <summary>
    ''' Ignores IFldTyp; nulls read as "null", as in StrV2.
    ''' </summary>
    Public Function StrV2c(ByRef rw As DataRowView, ByVal fld As String, ByVal IFldTyp As Int32) As String
        If IsDBNull(rw(fld)) Then
            Return "null"
        Else
            Return rw(fld).ToString

        End If
    End Function
    ''' <summary>
    ''' Canonical string used for every value comparison in this class (distinct values, tree
    ''' matching, full names). Both sides of a comparison must be built with the same type and the
    ''' same bDateTrunc. DBNull becomes "null", so a stored text "null" compares equal to a null.
    ''' Type 3 is rounded to a whole number with regional grouping, for example 1234.6 gives 1,235,
    ''' so values that round alike count as one.
    ''' </summary>
    Public Function StrV2(ByRef rw As DataRowView, ByVal fld As String, ByVal IFldTyp As Int32) As String

        'Read database values from a DataRowView field and return a string representing the Value
        'entry.

        'This function takes a value from a database and turns it into a string 
        'to be used for searching and equality tests.

        'Var Declaractions
        'F String, Field value for the given field
        'IFldTyp integer, Value of datacentre type, 0=cString,1=CConst (constant), 2=Date, 3=CNumb 


        '**************


        'if FullDate then return internet format (is for menuHierarchy Dates)
        If IsDBNull(rw(fld)) Then
            Return "null"

        Else
            Select Case IFldTyp

                Case 0, 1

                    Return rw(fld).ToString
                Case 2
                    If bDateTrunc Then

                        Return Format(rw(fld), "yyyy/MM/dd")
                    Else
                        Return rw(fld).ToString

                    End If

                Case 3
                    Return FormatNumber(rw(fld), 0)


            End Select
            Return rw(fld).ToString

        End If

        '*******************

    End Function
    Public Sub RaiseHelp(ByRef IHelp As Int32)

        RaiseEvent Help(IHelp)
    End Sub
    Public Sub Unload_Renamed(ByRef ICancelP As Int32)


        'This is called when OK or Cancel commands processed.
        ICancel = ICancelP
        RaiseEvent Unload(ICancelP)
    End Sub
    Friend Sub SetMenu(ByRef S As SelMenuS)

        'V7-Keep
        'When program is being loaded, then the SelMenuF variable does not automatically
        'get set,
        'this sub is called and primes the variable which  allows instant access
        'for all the class modules to the menu.
        'Used for building and displaying lvavlWTv afetr load.

        SelMenuF = S

    End Sub
    Private Function ObjVal(ByRef V As String, ByRef IFldTyp As Int32) As Object
        'This function returns an object of the correct type, given a string that
        'qualifies the data type.

        'Var declarations *****************
        'Vi - Varian of appropriate type returned. Used in Dynamic Array Comparision to determine 
        'whether or not record is selected
        '
        '***********
        Select Case IFldTyp
            Case 0 'cString
                Return V
            Case 2 'Date

                Return Convert.ToDateTime(V)

            Case 3 'Integer, as StrV2 shows it: with digit grouping, e.g. 1,000
                Return Integer.Parse(V, Globalization.NumberStyles.Number)
            Case Else 'Single 
                Return Convert.ToDouble(V)

        End Select

    End Function

    Private Function SQLSrchx(ByRef fld As String, ByRef V As String, ByRef IFldTyp As Int32) As String

        'Return the Sql Search String
        'given the datatype and data value.
        'Var Declaractions
        '
        'V String, String value of variable to be converted.  
        'SQLSrchx String, Variable returned for SQL string.
        'IFldTyp Integer, Value of datacentre type, 0=cString,1=cConst,2=cNumb, 3=cChk 

        Dim S As String
        S = V.ToString
        Return S

    End Function
    ''' <summary>
    ''' The sort order is unchanged, so the view is only rebuilt when ISorted is 0. The selection is
    ''' cleared and restored either way.
    ''' </summary>
    Public Sub ReSort()
        'This method should be called from Selmenu when the sort button is pressed.
        'It will re-sort the order of the Element view and rebuild the lvAvl() and lvSel() array
        SetSort(NAtrSrt, IAtrSrt)

    End Sub
    ''' <summary>
    ''' The output arrays are reallocated to NAtFlds+1. NAt returns NAtFldsO, the base table count.
    ''' </summary>
    Public Sub GetAtSetup(ByRef strTabl As String, ByRef strTablDesc As String, ByRef strTabIdx As String, ByRef NTitFldsI As Int32, ByRef strTitFldsI() As String, ByRef NAt As Int32, ByRef NAtExt As Int32, ByRef strAtFldTit() As String, ByRef strAtFldTab() As String, ByRef strAtFldTabIdx() As String, ByRef strAtFldTabFld() As String)
        'Used in part of the SetSetup menu to override public properties values with new ones to be updated.
        'When copy returns NAtFlds is updated so that program can update file.

        strTabl = Me.Name
        strTablDesc = Me.Desc
        strTabIdx = Me.IdxFld
        NTitFldsI = Me.NTitFlds
        ReDim strTitFldsI(Me.NTitFlds)

        For I = 1 To NTitFlds
            strTitFldsI(I) = TitFlds(I)
        Next

        NAt = Me.NAtFldsO
        NAtExt = Me.NAtFldsExt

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
    Public Sub GetTabSetup(ByRef Sql As String, ByRef strTablDesc As String, ByRef strTabIdx As String, ByRef NTitFldsI As Int32, ByRef strTitFldsI() As String, ByRef NAt As Int32, ByRef strAtFldTit() As String)
        'Used in part of the SetSetup menu to override public properties values with new ones to be updated.
        'When copy returns NAtFlds is updated so that program can update file.

        Sql = Me.RSSql
        strTablDesc = Me.Desc
        strTabIdx = Me.IdxFld
        NTitFldsI = Me.NTitFlds
        ReDim strTitFldsI(Me.NTitFlds)

        For I = 1 To NTitFlds
            strTitFldsI(I) = TitFlds(I)
        Next

        NAt = Me.NAtFlds

        ReDim strAtFldTit(NAtFlds + 1)

        For I = 1 To NAtFlds

            strAtFldTit(I) = mAtFldTit(I)

        Next


    End Sub

    ''' <summary>
    ''' Returns a new table with DT's columns. It holds the selected rows in selection order, or,
    ''' with none selected and bAllIfNone set, the available rows; otherwise no rows. ImportRow
    ''' copies each row, so edits to the result do not reach DT.
    ''' </summary>
    Public Function GetSelectedTable(ByVal bAllIfNone As Boolean) As DataTable
        ' returns the actual selected view and
        Dim werk As DataTable = New DataTable
        Dim I As Int32

        'get columns from original datatable and add
        ' current selected items
        werk = DT.Clone


        If Me.Nse > 0 Then

            For I = 1 To Me.Nse
                werk.ImportRow(DV(Me.Ise(I) - 1).Row)
            Next I

        ElseIf bAllIfNone Then
            For I = 1 To Me.NAvl
                werk.ImportRow(DV(Me.IAvl(I) - 1).Row)
            Next I
        End If
        Return werk
    End Function

    ''' <summary>
    ''' The selection takes precedence: while anything is selected, only those rows count.
    ''' </summary>
    Public ReadOnly Property NSrc() As Int32


        Get
            'Return row count based on selected row
            If Nse > 0 Then
                Return Nse

            Else
                Return NAvl
            End If

        End Get

    End Property

    ''' <summary>
    ''' Returns a 1-based view position, paired with NSrc.
    ''' </summary>
    Public ReadOnly Property ISrcRow(ByVal IRow As Int32) As Int32
        'return the dataview row number given that selected row count
        Get

            If Nse > 0 Then

                Return Ise(IRow)

            Else
                Return IAvl(IRow)
            End If

        End Get


    End Property
    ''' <summary>
    ''' Inserts IRec (a 1-based view position) at list position IPos, 1..Nse+1, shifting later
    ''' entries down. For example, Ise {7, 3, 9} with AddSel(5, 2) gives {7, 5, 3, 9}. It is ignored
    ''' when the list is full or IRec is out of range. An element already selected is not checked
    ''' for and would be listed twice.
    ''' </summary>
    Public Sub AddSel(ByVal IRec As Int32, ByVal IPos As Int32)
        'Make space for the record and add it to Vsel
        Dim L As Int32
        'Add item to selected list at position IPos
        'Shuffle of previous entries takes place
        If Nse >= NElmt Then Exit Sub 'list already full
        If IRec <= 0 Then Exit Sub
        If IRec > NElmt Then Exit Sub

        'Make space in selected item list for new selected integer at end of 
        'shuffle items back
        For L = Nse To IPos Step -1  'shuffle earlier items down from bottom up to make room at position
            Ise(L + 1) = Ise(L)
        Next L

        Ise(IPos) = IRec 'assign record id to position
        IseF(IRec) = True
        Nse = Nse + 1

    End Sub
    Public Sub RemSel(ByVal I As Int32)
        'remove a selected item from the Vel() list and copy all values
        'up before it one place
        If I <= 0 Then Exit Sub
        If I > NElmt Then Exit Sub

        If Ise(I) <= 0 Then Exit Sub
        If Ise(I) > NElmt Then Exit Sub
        'Make the element available before actually removing it.
        IseF(Ise(I)) = False

        'remove an item from a list which is a whole value in range and shuffle up the 
        'elements after it.

        If Nse > 0 Then

            Nse = Nse - 1

            For J = I To Nse
                Ise(J) = Ise(J + 1)
            Next J
        End If

    End Sub
    ''' <summary>
    ''' Both arrays are sized from NElmt, so call this after Sort changes the element count.
    ''' </summary>
    Public Sub SetZeroSel()
        'Sets to zero selected
        'a separate subroutine which makes other code clearer to read.
        Nse = 0
        ReDim IseA(0 To NElmt)
        ReDim IseFA(0 To NElmt)

    End Sub


    ''' <summary>
    ''' Only select statements are run. The result table belongs to the DataSet stored in Dset,
    ''' which replaces any earlier one, and callers dispose Me.Dset when done. Errors are swallowed
    ''' and return False with DataTbl unchanged. Fill opens and closes the connection itself when it
    ''' is closed.
    ''' </summary>
    Public Function OpenTable(ByVal Sql As String, ByRef DataTbl As DataTable) As Boolean

        Dim OpenAdt As New OleDb.OleDbDataAdapter(Sql, Me.cnn)
        OpenTable = False

        If LCase(Sql.Substring(0, 6)) <> "select" Then
            MessageBox.Show("Sql statement must start with 'select'. ", "Only Select Statements", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Function
        End If
        Dset = New DataSet("LocDSet1")
        Try
            OpenAdt.Fill(Dset, "LocTabls")
            DataTbl = Dset.Tables("LocTabls")
            OpenTable = True
        Catch ex As Exception
        End Try
        OpenAdt.Dispose()

    End Function
    ''' <summary>
    ''' The adapter and DataSet are handed back for a later Update. Errors are shown and return
    ''' False.
    ''' </summary>
    Public Function OpenTableforEdit(ByRef adt As OleDb.OleDbDataAdapter, ByRef DSet As DataSet, ByVal Sql As String, ByRef DataTbl As DataTable) As Boolean

        'this sub opens a db table with adt and DSet variables both exposed.
        'Used when adt and dset are to be used for updates

        OpenTableforEdit = False
        adt = New OleDb.OleDbDataAdapter(Sql, Me.cnn)
        DSet = New DataSet("LocDSet1")
        Try
            adt.Fill(DSet, "LocTabl")
            DataTbl = DSet.Tables("LocTabl")
            OpenTableforEdit = True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' Order of steps: the rows (selected, or all available), default titles, the column dialog,
    ''' the grid, then Excel. Cancel in the dialog exports nothing.
    ''' </summary>
    Public Sub ExportExcel()
        ' This routine sets up the default headers and subroutine
        ' GetData loads the empty spreadsheet up with data.
        'Pass next Agg int and get total, enumber of groups and 
        'save routine handles breaks depending on the lowest group 
        'code.

        Dim IAggPos() As Int32 = {0}
        Dim IAggGrpPos() As Int32 = {0}
        Dim CVals(,) As String = {{""}}
        Dim ITotFlg() As Boolean = {False}
        Dim NRows As Int32
        Dim DT As DataTable
        Dim I As Int32

        DT = Me.GetSelectedTable(True)

        Me.NTabTits = DT.Columns.Count
        ' Preserve keeps earlier choices across exports while resizing to the current columns.
        ReDim Preserve TabTits(Me.NTabTits)
        ReDim Preserve IEESel(Me.NTabTits)
        ReDim Preserve IAgg(Me.NTabTits)
        ReDim Preserve IAggGrp(Me.NAtrSrt)


        'Here we set up the default titles and selected fields.
        For I = 1 To Me.NTabTits
            ' Line feeds in column names become _ in the header.
            TabTits(I) = DT.Columns(I - 1).ColumnName.Replace(vbLf, "_")
        Next


        If Not SelectCols() Then
            Exit Sub

        End If

        'load data up row by row.
        'set up structure containing column header for each colunmn and the table 
        ' fields that make up each column. 

        GetData(DT, NRows, CVals, ITotFlg, IAggPos, IAggGrpPos)
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor


        Dim EETDTCols(Me.NEESel - 1) As String
        'Create an array containing the titles of the displayed columns,
        'ie the titles that become columns.
        '
        Dim blAgg As Boolean

        For I = 1 To Me.NEESel

            blAgg = False

            For J = 1 To Me.NAgg ' I is the column number.

                If I = IAggPos(J) Then
                    blAgg = True
                End If

            Next

            For J = 1 To Me.NAggGrp

                If I = IAggGrpPos(J) Then
                    blAgg = True
                End If

            Next
            ' With bTotalsOnly, only aggregate and group columns get titles. The others stay blank
            ' but keep their place, so the CVals columns still line up.
            If Not Me.bTotalsOnly Or blAgg Then
                EETDTCols(I - 1) = Me.TabTits(IEESel(I))
            End If

        Next


        LoadExcel(NRows, EETDTCols, CVals, ITotFlg, IAggPos)

        System.Windows.Forms.Cursor.Current = Cursors.Default


    End Sub

    Private Function SelectCols() As Boolean

        Dim IBoxRes As Int32
        Dim Ot As frmExcelExport = New frmExcelExport
        Ot.Setup(Me)
        IBoxRes = Ot.ShowDialog()

        If IBoxRes = DialogResult.Cancel Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Fills CVals with the export grid: one row per record (unless bTotalsOnly), plus a bold total
    ''' row for each closed group and a blank spacer after each block of totals. Rows are 0-based
    ''' and columns 0 to NEESel-1 follow IEESel order. On return NRows is the last used row index,
    ''' not a count.
    ''' </summary>
    Private Sub GetData(ByVal SelTab As System.Data.DataTable, ByRef NRows As Int32, ByRef CVals(,) As String, ByRef ITotFlg() As Boolean, ByRef IAggPos() As Int32, ByRef IAggGrpPos() As Int32)

        'Create an array Hold all of the aggregate values 
        'the position for which it can derive by the count (step=NAgg for which ever
        'aggregate column it is currently)

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim SelCnt As Int32 'counter holding the current output row

        ' AggTot(agg, level) keeps running totals. Level NAggGrp is the finest grouping and
        ' receives every value. At a break the finer totals are added into the next coarser level
        ' before they are written and zeroed, so each level ends up holding its whole group. Level
        ' 0 only receives a roll-up when the first grouping entry is a real sort level.
        Dim AggTot(Me.NAgg, Me.NAggGrp) As Double 'stores totals for each aggregate column and group level

        Dim sa() As String 'group values of the previous record
        Dim sb() As String 'group values of the current record
        Dim SA2() As String 'values of the selected columns of the current record

        Dim I, J, K, L, JJ As Int32


        Dim CurVal As Double 'hold value of a nueric value for insertion in totals table
        Dim ATabRecs As Int32 '  total number of records read from the table
        Dim FndGrp As Int32

        ReDim sb(Me.NAtrSrt)

        ReDim sa(Me.NAtrSrt)
        ReDim SA2(Me.NEESel)
        ReDim IAggPos(Me.NAgg)
        ReDim IAggGrpPos(Me.NAggGrp)

        'Find out if The file is sorted by any of the break fields at any level - these are the group fields.
        'position = where consequtive groupbrk x appears in title order


        Dim IAttrToBrkLev(NAtrSrt) As Int32

        'go through selected table and setup the Aggregate and 
        'aggregate group position variables. 


        For K = 1 To Me.NAgg

            ' IAggPos(K) becomes the 1-based export column of aggregate field K. It stays 0 when
            ' that field is not among the exported columns.
            For J = 1 To Me.NEESel

                If IEESel(J) = Me.IAgg(K) Then
                    IAggPos(K) = J
                End If

            Next J

        Next K


        For K = 1 To Me.NAtrSrt

            For J = 1 To NTabTits

                ' IAttrToBrkLev(K) is the 1-based SelTab column holding the K-th sort attribute,
                ' matched by name ignoring case. A sort attribute with no same-named column stays
                ' 0 and never causes a break.
                If SelTab.Columns(J - 1).ColumnName.ToLower = Me.AtFldTit(IAtrSrt(K)).ToLower Then
                    'IAttrToBrkLev(K)= the column number that this field is assigned to.
                    IAttrToBrkLev(K) = J
                End If

            Next J

        Next K

        For K = 1 To Me.NAggGrp

            For J = 1 To Me.NEESel

                ' IAggGrp values are one above sort levels: value g groups on sort level g-1. So
                ' value 1 points at level 0, the Grand Total label placed in sa(0) further down.
                ' For example, IAggGrp = {1, 2, 3} gives a grand total, then subtotals on sort
                ' levels 1 and 2. IAggGrpPos(K) is the export column of that group field, or 0.
                If IEESel(J) = IAttrToBrkLev(Me.IAggGrp(K) - 1) Then
                    IAggGrpPos(K) = J


                End If

            Next J
        Next K


        NRows = SelTab.Rows.Count

        If bTotalsOnly Then

            NRows = 0

        End If

        If Me.NAgg > 0 Then ' There will be zero aggregates to be output if no aggrate columns at all exist


            For J = 1 To Me.NAggGrp

                'increase the number of recs to be displayed by the number of grps to be displayed 
                'for each aggregate.
                NRows = NRows + 2 * Me.NAtVal(IAtrSrt(Me.IAggGrp(J) - 1))

                ' add two rows per value of attribute to be totalled 

            Next J

        End If


        'Dimension the array to NRows blank rows by number of columns based on our maximum
        ReDim CVals(NRows, Me.NEESel - 1)
        ReDim ITotFlg(NRows)


        SelCnt = -1  ' for starting decriment.


        ATabRecs = 0

        FndGrp = 0 'indicates set when change of group fields has occured
        Dim DRW As DataRow
        'just loop through the table one record at a time
        'into the cVals array


        For Each DRW In SelTab.Rows

            For J = 1 To Me.NEESel
                SA2(J) = Me.GetTabv(DRW(IEESel(J) - 1))



            Next
            ATabRecs = ATabRecs + 1

            If Me.NAgg > 0 Then
                ' Group values are taken for sort levels 1 to NAtrSrt-1. The last level, the
                ' element name that SetSort appends, never forms a group.
                For J = 1 To Me.NAtrSrt - 1

                    If IAttrToBrkLev(J) > 0 Then

                        sb(J) = Me.GetTabv(DRW(IAttrToBrkLev(J) - 1)) '1th field in selected table

                    End If


                Next

                'Below we are scanning through all of the fields to see which is the first
                'different group field between the last record and our current record
                FndGrp = 0

                ' The first record has nothing to compare with. A break is the coarsest changed
                ' sort level that is also a grouping entry, and FndGrp is that entry's index in
                ' IAggGrp.
                If ATabRecs > 1 Then
                    For J = 1 To Me.NAtrSrt - 1

                        'test to see what the last record is aggregations
                        If sb(J) <> sa(J) Then

                            For K = 1 To Me.NAggGrp

                                If J = Me.IAggGrp(K) - 1 Then
                                    FndGrp = K
                                    Exit For
                                End If
                            Next
                            If FndGrp > 0 Then
                                Exit For
                            End If

                        End If


                    Next J
                End If


                'FndGrp = group number of first change in group (within selected
                'field set) or zero.
                If FndGrp > 0 Then


                    'If we have got here then there has been a change in group value.
                    'This code rolls up the Aggs to the higher group levels.


                    For JJ = Me.NAggGrp - 1 To FndGrp - 1 Step -1

                        ' Rolls finer totals upward, from the finest level down to one below
                        ' FndGrp. Every level being closed, and the level that stays open above
                        ' them, then include the finished group. Higher entries in IAggGrp are
                        ' treated as finer levels.
                        For I = 1 To Me.NAgg
                            AggTot(I, JJ) = AggTot(I, JJ) + AggTot(I, JJ + 1)
                        Next

                    Next JJ
                    'write aggregate rows

                    For JJ = Me.NAggGrp To FndGrp Step -1
                        ' One bold total row per closed level, finest first. Group labels come
                        ' from sa, the previous record's values, because the current record
                        ' already belongs to the next group.
                        IncrRow(SelCnt, NRows, NEESel, CVals, ITotFlg)
                        ITotFlg(SelCnt) = True
                        'Now write values for current breakpoint to the array

                        For I = 1 To Me.NAgg

                            CVals(SelCnt, IAggPos(I) - 1) = FormatNumber(AggTot(I, JJ), Me.NEEDecPlc)
                            AggTot(I, JJ) = 0
                        Next


                        For L = 1 To JJ

                            'if group column is selected then add group
                            'value.

                            If IAggGrpPos(L) > 0 Then ' if its zero when put in loop

                                CVals(SelCnt, IAggGrpPos(L) - 1) = sa(IAggGrp(L) - 1)

                            ElseIf IAggGrp(L) > 0 Then

                                For I = 1 To Me.NEESel
                                    ' The group field is not exported, so its value goes into the
                                    ' first blank cell of the total row.
                                    If Len(CVals(SelCnt, I - 1)) = 0 Then
                                        CVals(SelCnt, I - 1) = sa(Me.IAggGrp(L) - 1)
                                        'The group value goes into the first empty column of the row.
                                        Exit For
                                    End If
                                Next I
                            End If
                        Next L
                    Next JJ
                    If Not bTotalsOnly Then
                        ' Blank spacer row after the block of totals.
                        IncrRow(SelCnt, NRows, NEESel, CVals, ITotFlg)
                    End If
                End If

            End If


            If Not bTotalsOnly Then
                IncrRow(SelCnt, NRows, NEESel, CVals, ITotFlg)

                For J = 1 To Me.NEESel
                    CVals(SelCnt, J - 1) = SA2(J)

                Next
            End If

            'code for the currently Aggregated values


            If Me.NAgg > 0 Then

                For J = 1 To Me.NAgg

                    Try
                        ' Values that do not convert (text, or the "null" from GetTabv) are
                        ' skipped by the empty Catch. They are not added to the totals and stay
                        ' unformatted in the row.
                        CurVal = Convert.ToDouble(SA2(IAggPos(J)))
                        AggTot(J, Me.NAggGrp) = AggTot(J, Me.NAggGrp) + CurVal

                        ' With NEEDecPlc = 2, 1234.5 is written as 1,234.50; the digit grouping
                        ' follows the regional settings.
                        If Not Me.bTotalsOnly Then CVals(SelCnt, IAggPos(J) - 1) = FormatNumber(CurVal, Me.NEEDecPlc)
                    Catch
                    End Try
                Next
                For J = 1 To Me.NAtrSrt - 1

                    ' sa only updates while aggregates exist, which is the only case in which
                    ' breaks are tested.
                    sa(J) = sb(J)

                Next

            End If
        Next

        If Me.NAgg > 0 Then
            ' The final roll-up runs down to level 1 only. Every level is then written, finest
            ' first, including entry 1 when it is the grand total.
            For J = Me.NAggGrp - 1 To 1 Step -1
                For I = 1 To Me.NAgg

                    AggTot(I, J) = AggTot(I, J) + AggTot(I, J + 1)

                Next
            Next

            ' This label is used when IAggGrp(1) is 1, since sa(IAggGrp(L)-1) then reads index 0.
            sa(0) = "Grand Total"
            For J = Me.NAggGrp To 1 Step -1

                IncrRow(SelCnt, NRows, NEESel, CVals, ITotFlg)

                ITotFlg(SelCnt) = True

                'Now write values for current breakpoint to the array

                For I = 1 To Me.NAgg

                    CVals(SelCnt, IAggPos(I) - 1) = FormatNumber(AggTot(I, J), Me.NEEDecPlc)
                    AggTot(I, J) = 0
                Next

                For L = 1 To J

                    ' Labels for a level appear on its own total row and on finer ones. The grand
                    ' total label (value 1) only appears on the last row, where J = 1.
                    If IAggGrp(L) > 1 Or IAggGrp(L) = 1 And J = 1 Then

                        If IAggGrpPos(L) > 0 Then ' if its zero when put in loop

                            CVals(SelCnt, IAggGrpPos(L) - 1) = sa(IAggGrp(L) - 1)

                        ElseIf IAggGrp(L) > 0 Then

                            For I = 1 To Me.NEESel
                                If Len(CVals(SelCnt, I - 1)) = 0 Then
                                    CVals(SelCnt, I - 1) = sa(Me.IAggGrp(L) - 1)
                                    'The group value goes into the first empty column of the row.
                                    Exit For
                                End If
                            Next I
                        End If
                    End If

                Next L

            Next J
            ' Adds a trailing blank row, which NRows then includes.
            IncrRow(SelCnt, NRows, NEESel, CVals, ITotFlg)


        End If


        ' NRows becomes the last used index, so LoadExcel writes NRows+1 rows.
        NRows = SelCnt

        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Advances IORec. When it passes NRows, RedimPreserve is asked to enlarge CVals and ITotFlg,
    ''' with NRows passed by reference. The new row is blanked.
    ''' </summary>
    Private Sub IncrRow(ByRef IORec As Int32, ByRef NRows As Int32, ByVal NEESel As Int32, ByRef CVals(,) As String, ByRef ITotFlg() As Boolean)
        'Increment the counter, redim to add more space, and clear the rows for values.
        Dim K2 As Int32
        IORec = IORec + 1
        If IORec > NRows Then
            SelMenuSubs.RedimPreserve(NRows, 100 + 0.1 * NRows, NEESel - 1, CVals, ITotFlg)


        End If
        For K2 = 1 To NEESel

            CVals(IORec, K2 - 1) = ""

        Next K2

    End Sub

    ''' <summary>
    ''' Uses the same "null" text as StrV2, so exported nulls match the values shown in the menu.
    ''' </summary>
    Public Function GetTabv(ByRef v As Object) As String


        Dim v2 As String = ""

        If IsDBNull(v) Then

            Return "null"

        End If

        GetTabv = v.ToString

    End Function


    ''' <summary>
    ''' Drives Excel through late-bound COM objects.
    ''' </summary>
    Private Sub LoadExcel(ByRef NRows As Int32, ByRef SelTits() As String, ByRef CVals(,) As String, ByRef ITotFlg() As Boolean, ByRef IAggPos() As Int32)

        'Setup and Loads the spreadsheet with the data in CVals. Note 
        'that CVals is different from the original data table.


        Dim ExcelApp, Book, Sheet As Object
        Dim ColI As Object
        Dim I, J As Int32
        ExcelApp = Nothing
        Book = Nothing
        Sheet = Nothing

        If Not CreateExcelObjects(ExcelApp, Book, Sheet) Then
            Exit Sub
        End If


        'Structure Creation *************************************


        Try

            Windows.Forms.Cursor.Current = Cursors.WaitCursor

            Sheet.Rows(1).RowHeight = Sheet.Rows(1).RowHeight * 2

            Sheet.rows(1).font.bold = True
            Sheet.rows(1).WrapText = True

            ' Each block is assigned in one call rather than cell by cell. CVals is 0-based, and
            ' the range takes its first NRows+1 rows.
            Sheet.Range("A1").Resize(1, Me.NEESel).Value = SelTits
            Sheet.Range("A2").Resize(NRows + 1, Me.NEESel).Value = CVals


            For I = 0 To NRows

                'setup bold fields for total fields
                Sheet.Rows(I + 2).font.bold = ITotFlg(I)

            Next I

            'Format columns to propr length
            '

            For Each ColI In Sheet.columns
                ' J starts at 0, so exactly NEESel columns are fitted.
                ColI.EntireColumn.AutoFit()

                J = J + 1
                If J >= NEESel Then
                    Exit For
                End If

            Next


            For J = 1 To Me.NAgg
                Sheet.columns(IAggPos(J)).HorizontalAlignment = -4152 'right align columns
            Next


            ' Excel rejects sheet names over 31 characters or containing : \ / ? * [ ]. That error
            ' goes to the Catch, and the remaining lines, including making Excel visible, are
            ' skipped.
            Sheet.name = Desc


            ' Excel is left open and visible for the user; nothing is saved here.
            ExcelApp.Visible = True

            Windows.Forms.Cursor.Current = Cursors.Default
        Catch ex As System.Exception
            GSubs.QuitHiddenExcel(ExcelApp)
            MsgBox("** An error occurred loading Excel **." & vbCrLf & "Error Description: " & ex.Message)
        Finally

            Try
                ExcelApp.Dispose()
            Catch
            End Try
        End Try

        GC.Collect()

    End Sub

    ''' <summary>
    ''' Starts a new Excel instance through COM. Where Excel is not installed this shows a message
    ''' and returns False. The new workbook gets a single sheet.
    ''' </summary>
    Private Function CreateExcelObjects(ByRef OExcel As Object, ByRef OBook As Object, ByRef OSheet As Object) As Boolean

        Dim ex As Exception

        Try
            OExcel = CreateObject("Excel.Application")
            OExcel.SheetsInNewWorkbook = 1
            OBook = OExcel.Workbooks.Add
            OSheet = OBook.Worksheets(1)

            Return True
        Catch ex

            MessageBox.Show("Error starting Excel Application." & vbCrLf & ex.Message, "Excel Launch Error.", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Stores the attribute layout, including the lookup table names. TabSetup afterwards keeps
    ''' only mAtFldTab, mAtFldTabIdx and mAtFldTabFld (ReDim Preserve). Titles and types are rebuilt
    ''' there, and TableName is reset to the user-qualified name.
    ''' </summary>
    Public Sub AtSetup(ByRef strTabl As String, ByRef strTabIdx As String, ByRef NTitFldsI As Int32, ByRef strTitFldsI() As String, ByRef NAt As Int32, ByRef NAtExt As Int32, ByRef strAtFldTit() As String, ByRef strAtFldTab() As String,
                       ByRef strAtFldTabIdx() As String, ByRef strAtFldTabFld() As String, ByRef IDspOnly() As Int32)

        'set up for attributes (external) not necessarily tied to database columns
        'New Code Oct 26,2007


        Dim vi As Object ' set up an attribute to an object that can handle any data type 
        Dim ISc As Int32
        Dim I As Int32

        'THis is currently AtFlds Variable but need to hold numeric code for
        'group when set to read more than one table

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


        For I = 1 To Me.NAtFlds

            mAtFldTit(I) = strAtFldTit(I)
            mAtFldTab(I) = strAtFldTab(I)
            mAtFldTabIdx(I) = strAtFldTabIdx(I)
            mAtFldTabFld(I) = strAtFldTabFld(I)


        Next

    End Sub


    ''' <summary>
    ''' SelMenuF must be set, by Present or SetMenu, before this is called. The help file is looked
    ''' for in the program's startup folder.
    ''' </summary>
    Public Sub ShowHelp()


        Me.SelMenuF.HP.HelpNamespace = Application.StartupPath & "\ETRHelp.chm"

        Windows.Forms.Help.ShowHelp(Me.SelMenuF, Me.SelMenuF.HP.HelpNamespace)

    End Sub

End Class
