Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports MDGenSubs
Imports MDGenSubs.GSubs
Imports ET.clsETEleTab
Imports ET.clsETEleTabs
Imports System.IO

''' <summary>
''' Builds element tables from a database query or from a table-and-lookup setup, and saves or
''' reloads their definitions as a keyword-based text savefile (.etd). Interactive creation starts
''' in ShowCreateEletabForms. That path either hands the chosen file to ReadEtdSavefile or lets the
''' SQL form build et. Reading replays each saved table: it loads DataTbl, calls CreateEletab, then
''' applies the stored hierarchy, EE and MDA settings to that table. The title, attribute and SQL
''' fields are shared working buffers that the reader, SetupTableFormAtrSql, CreateEletab and
''' WriteEtdSavefile read and rewrite in turn. The constructor's InitKeyWords must have run before
''' any read or write, since both address records through KeyWordsI and the reader looks lines up in
''' the sorted KeyWords.
''' </summary>
Public Class clsEletabCreator

    ''' <summary>
    ''' Zero converts to False. When set, CreateEletab refuses any DataTbl with more than
    ''' NLimitedVersionRecs rows, and the flag is copied into each new table.
    ''' </summary>
    Public bLimitedVersion As Boolean = 0 'False
    ''' <summary>
    ''' Row limit checked by CreateEletab only while bLimitedVersion is set; a table of exactly 3000
    ''' rows still passes because the test is strictly greater than.
    ''' </summary>
    Public NLimitedVersionRecs As Integer = 3000

    ''' <summary>
    ''' Data source shared with the selector form, with the reader (which fills its dsInfo from each
    ''' /DBSource= block and opens it) and with CreateEletab (which copies dsInfo into each new
    ''' table).
    ''' </summary>
    Public ds As MDGenSubs.clsDataSource = New MDGenSubs.clsDataSource
    ''' <summary>
    ''' Collection that receives tables read from a savefile and that WriteEtdSavefile writes out;
    ''' it is either the caller's collection or a new one, depending on which ShowCreateEletabForms
    ''' overload ran.
    ''' </summary>
    Public ETabs As ET.clsETEleTabs
    ''' <summary>
    ''' Current table: set by the SQL form, by each /Create= record while reading, and to the last
    ''' table in ETabs after a read; the hierarchy, EE and MDA records that follow /Create= are
    ''' applied to it.
    ''' </summary>
    Public et As ET.clsETEleTab = Nothing
    ''' <summary>
    ''' Rows returned by RSSql; it must be loaded before CreateEletab, which checks column names and
    ''' positions against it.
    ''' </summary>
    Public DataTbl As DataTable
    ''' <summary>
    ''' Written as the first savefile line; ReadEtdSavefile accepts files whose version lies from 4
    ''' up to this value.
    ''' </summary>
    Public ISaveFileVersion As Integer = 4

    'Keywords for savefile read/write
    Public EtDeffile As String = "" 'Input/Output definition flat file name (full path)
    ''' <summary>
    ''' Highest keyword index; the keyword arrays run from 0 to this value, and index 0 is left out
    ''' of the sorted lookup.
    ''' </summary>
    Public NKeyWords As Integer = 36
    ''' <summary>
    ''' Indexed by keyword code: the writer and the reader both refer to records as KeyWordsI(code),
    ''' so existing codes must keep their positions for files already written to read back the same
    ''' way.
    ''' </summary>
    Public KeyWordsI() As String 'unsorted keywords
    ''' <summary>
    ''' Sorted copy of entries 1 to NKeyWords, searched by ReadRec; IKeyWordCode maps each sorted
    ''' position back to its code.
    ''' </summary>
    Public KeyWords() As String 'sorted keywords
    Public IKeyWordCode() As Integer 'unsorted keyword codes
    ''' <summary>
    ''' Scratch value shared by the reader's cases; for /TabAtr= it holds the attribute index that
    ''' the four following lines fill.
    ''' </summary>
    Public ITmp As Integer
    ''' <summary>
    ''' Query used to load DataTbl; the reader either rebuilds it from a /Sql= block or has
    ''' SetupTableFormAtrSql form it, and CreateEletab stores it in the new table.
    ''' </summary>
    Public RSSql As String = ""

    ''' <summary>
    ''' Open only during ReadEtdSavefile; ReadRec reads from it, so ReadRec is only usable inside
    ''' that method.
    ''' </summary>
    Private SR As System.IO.StreamReader
    ''' <summary>
    ''' Last raw line read; multi-line records take their values from it rather than from the split
    ''' value.
    ''' </summary>
    Private SRLine As String
    ''' <summary>
    ''' Copied into each table CreateEletab makes; the reader sets it from /DateTrunc= before
    ''' /Create=.
    ''' </summary>
    Public bDateTrunc As Boolean = True
    ''' <summary>
    ''' Count of attribute fields given directly; they occupy AtFldTit(1) to AtFldTit(NAtFlds).
    ''' </summary>
    Public NAtFlds As Integer
    ''' <summary>
    ''' Count of extra attribute titles formed from lookup-table fields, stored after the first
    ''' NAtFlds entries of AtFldTit; the reader resets it to 0 for /SqlNAtr= setups.
    ''' </summary>
    Public NAtFldsExt As Integer

    ''' <summary>
    ''' Parallel 1-based arrays, one slot per attribute: its title column, its lookup table, the
    ''' column of that table that the title is joined to, and the field fetched from it. Element 0
    ''' is unused, and the reader sizes them to NAtFlds + 1.
    ''' </summary>
    Public AtFldTit() As String = {""}
    Public AtFldTab() As String = {""}
    Public AtFldTabIdx() As String = {""}
    Public AtFldTabFld() As String = {""}

    ''' <summary>
    ''' Kept the same length as AtFldTit and passed to the table setup calls with it.
    ''' </summary>
    Public IDspOnly() As Integer = New Integer() {0}
    Public IAtrFldPosinTab() As Integer 'position number of attribute field in current data table starting with first Title field

    ''' <summary>
    ''' 1-based title column names; element 0 is unused, and the reader sizes the array to NTitFlds.
    ''' </summary>
    Public TitFlds() As String = {""}
    Public TblName As String = "" 'SQL table to use
    Public ETName As String = "" 'name of resultant element table
    ''' <summary>
    ''' CreateEletab may strip or add the TblName prefix on this name to match DataTbl's columns.
    ''' </summary>
    Public IDfld As String = "" 'elmt id fld name from table
    Public NTitFlds As Integer

    ''' <summary>
    ''' Passed to each new table and used by ShowHelp.
    ''' </summary>
    Public Helpfile As String
    Public HP As HelpProvider = New HelpProvider
    Public DBI As New ET.clsDataSourceInfo 'MDA database info handed in by the caller; becomes Pref.DefMDADBI
    Public bMDAccess As Boolean = False
    ''' <summary>
    ''' Builds the keyword tables at construction, so reading and writing savefiles can rely on
    ''' them.
    ''' </summary>
    Public Sub New()
    
        Call InitKeyWords()

    End Sub

    ''' <summary>
    ''' Stores the preferences in the shared Pref, points its default data source at the configured
    ''' server and database with type 2, and makes DBI the default MDA database info, which
    ''' CreateEletab later copies into each table.
    ''' </summary>
    Public Sub Init(ByVal Pref2 As PrefClass)
        'Initialization

        Pref = Pref2
        Pref.DefSDSDBI.IDatabaseType = 2
        Pref.DefSDSDBI.strServer = Pref.DefSqlServerServer
        Pref.DefSDSDBI.strDatabase = Pref.DefSqlServerDatabase
        Pref.DefMDADBI = DBI

    End Sub
    ''' <summary>
    ''' Works on the caller's collection, so tables read from a savefile are added to it.
    ''' </summary>
    Public Function ShowCreateEletabForms(ByRef EtabsI As ET.clsETEleTabs) As Boolean

        ETabs = EtabsI

        ShowCreateEletabForms = ShowCreateEletabFormsA()
    End Function
    ''' <summary>
    ''' Starts from an empty collection, so tables read from a savefile are kept only in ETabs.
    ''' </summary>
    Public Function ShowCreateEletabForms() As Boolean

        ETabs = New ET.clsETEleTabs

        ShowCreateEletabForms = ShowCreateEletabFormsA()

    End Function

    ''' <summary>
    ''' Returns True only when a savefile read succeeds or the SQL form closes with OK; cancelling
    ''' the selector returns False and leaves et untouched.
    ''' </summary>
    Public Function ShowCreateEletabFormsA() As Boolean
        'Purpose: Shows the forms used to create a new element table.

        Dim Fdbsel As frmDBSelector
        Dim frmet As frmCreateEletabFromSql
        ShowCreateEletabFormsA = False

        Fdbsel = New frmDBSelector

        Fdbsel.ds = ds
        Fdbsel.etCreater = Me
        ' The selector shares ds, so the connection the user picks there is the one used below.
        If Fdbsel.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' Reading a definition file replaces the form path entirely; afterwards et holds the
            ' last table in ETabs.
            If Fdbsel.bReadEtDef Then
                EtDeffile = Fdbsel.EtDeffile
                ShowCreateEletabFormsA = ReadEtdSavefile(ETabs)
            Else
                frmet = New frmCreateEletabFromSql
                frmet.etCreater = Me

                ' For an Excel workbook the query is filled from the chosen sheet and tested at
                ' once, so the form opens with a result; sheet 'Sales' gives 'Select * From
                ' [Sales$]'.
                If (ds.dsInfo.IDatabaseType = MDGenSubs.enumDatabaseType.edtExcel2007OrNewerworkbook) Then
                    frmet.txtSql.Text = "Select * From [" + ds.WorkSheetName + "$]"
                    Call frmet.btnTestSql.PerformClick()
                End If


                ShowCreateEletabFormsA = (frmet.ShowDialog() = Windows.Forms.DialogResult.OK)
                ' The created table is taken only on OK; a cancelled form leaves et as it was.
                If ShowCreateEletabFormsA Then et = frmet.et
            End If
        End If

    End Function

    ''' <summary>
    ''' Presents et and offers to save it on its own; without a table it only reports that none was
    ''' made.
    ''' </summary>
    Public Sub DisplayEt()

        If Not et Is Nothing Then
      
            et.Present(1)
            If MessageBox.Show("Write the Element Table Definition " & vbCrLf & _
                               "to an Element Table Definition Savefile (.etd)?", _
                               "Save the Element Table Definition?", _
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                ' Clearing the name makes the writer ask for a file, so the file of an earlier
                ' save is not overwritten silently.
                EtDeffile = ""
                Dim ETabsAll As ET.clsETEleTabs = ETabs 'the caller's tables stay as they are
                ' WriteEtdSavefile writes every table in ETabs, so ETabs is swapped for a
                ' collection holding only et while it runs.
                ETabs = New ET.clsETEleTabs
                ETabs.Add(et, et.Desc)
                WriteEtdSavefile(True)
                ETabs = ETabsAll
            End If
        Else
            MessageBox.Show("An Element Table was not created.", "No Element Table Created.", _
                              MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If
    End Sub

    ''' <summary>
    ''' Every keyword ends in '=' because ReadRec cuts lines after the last '=', so the text it
    ''' looks up includes that sign.
    ''' </summary>
    Public Sub InitKeyWords()
        'Purpose: Setup the keywords used in the savefile

        ReDim KeyWordsI(NKeyWords), KeyWords(NKeyWords), IKeyWordCode(NKeyWords)

        KeyWordsI(0) = "/Unused="
        KeyWordsI(1) = "/Version="
        KeyWordsI(2) = "/End="

        KeyWordsI(3) = "/DBSource="
        KeyWordsI(4) = "/Table="
        KeyWordsI(5) = "/TitFlds="
        KeyWordsI(6) = "/TabAtr="
        KeyWordsI(7) = "/TabNAtr="
        KeyWordsI(8) = "/Sql="
        KeyWordsI(9) = "/Name="
        KeyWordsI(10) = "/Index="
        KeyWordsI(11) = "/DateTrunc="
        KeyWordsI(12) = "/SqlNAtr="
        KeyWordsI(13) = "/Create="

        KeyWordsI(14) = "/HierOn="
        KeyWordsI(15) = "/SrtAtr="
        KeyWordsI(16) = "/DspAtr="

        KeyWordsI(17) = "/IncludeFldName="
        KeyWordsI(18) = "/ISepNodesLeaves="
        KeyWordsI(19) = "/ILVAvail="
        KeyWordsI(20) = "/AfterReadHier="


        KeyWordsI(21) = "/EEFields="
        KeyWordsI(22) = "/EEAggGrp="
        KeyWordsI(23) = "/EEAgg="
        KeyWordsI(24) = "/EEbTotalsOnly="
        KeyWordsI(25) = "/EEbEEJustNum="
        KeyWordsI(26) = "/EENEEDecPlc="

        KeyWordsI(27) = "/Authentication="
        KeyWordsI(28) = "/MDADatabase="
        KeyWordsI(29) = "/MDADims="
        KeyWordsI(30) = "/MDAMeasures="
        KeyWordsI(31) = "/MDADimAttributeOption="
        KeyWordsI(32) = "/MDAUseETSort="
        KeyWordsI(33) = "/MDAAddMeasureDim="
        KeyWordsI(34) = "/MDAOutputDatabaseType="
        KeyWordsI(35) = "/MDAOutputSSServer="
        KeyWordsI(36) = "/MDASSAuthType="

        Dim I As Integer


        ' Index 0 is not copied, so '/Unused=' can never be matched, and the sort covers entries 1
        ' to NKeyWords.
        For I = 1 To NKeyWords
            KeyWords(I) = KeyWordsI(I)
            ' Codes start equal to their index and move with their keywords in the sort, so a
            ' sorted position can be mapped back to its KeyWordsI index.
            IKeyWordCode(I) = I
        Next I

        ' ReadRec searches this sorted list and translates each hit through IKeyWordCode.
        Call SortCWB(KeyWords, KeyWords, IKeyWordCode, NKeyWords, 1)

    End Sub
    ''' <summary>
    ''' Returns False only when the stream has no more lines; any other line returns True. A line
    ''' that starts with '/' and has an '=' after position 0 sets Keyword, Valu and ICurKeyWord.
    ''' Every other line leaves all three as they were, which is how the value lines after a block
    ''' keyword come back under that keyword.
    ''' </summary>
    Private Function ReadRec(ByRef SRLine As String, ByRef Keyword As String, _
                ByRef Valu As String, ByRef ICurKeyWord As Integer) As Boolean
        'Purpose: Read a record from the Savefile

        Dim ISpot As Integer
        Dim Icode As Integer = 0
        Dim I As Integer = 0

        SRLine = SR.ReadLine()
        If SRLine Is Nothing Then
            Return False
        End If

        ' The split is at the last '=', e.g. '/Name=Sales' gives keyword '/Name=' and value
        ' 'Sales'.
        ISpot = SRLine.LastIndexOf("=")


        If (SRLine.StartsWith("/") And ISpot > 0) Then

            Keyword = SRLine.Substring(0, ISpot + 1)
            Valu = ""
            ' A keyword line with nothing after '=' leaves Valu empty.
            If SRLine.Length > ISpot + 1 Then
                Valu = SRLine.Substring(ISpot + 1)
            End If

            Call SrchCL(Keyword, KeyWords, NKeyWords, Icode, ICurKeyWord, -1)
            ' An unknown keyword gets code 0 and matches no case in the reader; a known one is
            ' mapped from its sorted position to its KeyWordsI index.
            If Icode = 0 Then
                ICurKeyWord = 0
            Else
                ICurKeyWord = IKeyWordCode(ICurKeyWord)
            End If
        End If

        Return True


    End Function

    ''' <summary>
    ''' Replays a savefile into EtabsI: each table's records fill the shared setup fields, /Create=
    ''' builds the table from them, and later records adjust that table. Returns True once the
    ''' report is shown, even when reading stopped at a table that could not be opened or created.
    ''' Returns False for a missing, outdated or unreadable file, a cancelled login, a failed
    ''' connection or an exception.
    ''' </summary>
    Public Function ReadEtdSavefile(ByRef EtabsI As ET.clsETEleTabs) As Boolean
        'Purpose: Read element table creator specifications from the savefile

        Dim Keyword As String = ""
        Dim Valu As String = ""
        Dim EtIncrement As Integer = 0
        Dim IFileVersion As Integer
        Dim IAtSetup As Integer
        Dim JRet As Integer
        Dim ET2 As ET.clsETEleTab
        Dim LineCntr As Integer
        Dim ILoopCntr As Integer
        Dim ICurKeyWord As Integer
        Dim bEndOfFile As Boolean
        Dim LText As String
        Dim Path As String = ""
        Dim fileIn As String = ""
        Dim i, ncolumns As Integer
        Dim bClearEt As Boolean = False
        Dim ISzn As Integer
        Dim bOK As Boolean = True
        Dim bDupEt As Boolean = False   ' the table being read was skipped as a duplicate name

        ReadEtdSavefile = False
        Try
            ETabs = EtabsI

            If Not FileExists(EtDeffile) Then
                MsgBox(EtDeffile & " does not exist.")
                Exit Function
            End If

            ' Closed so that the /DBSource= block can reopen ds with the file's settings.
            If ds.Dbo.bDBOpen Then ds.Dbo.CloseDB()

            SR = New System.IO.StreamReader(EtDeffile)

            '// Check for version number

            LText = SR.ReadLine

            ' The first line must be '/Version=' (9 characters) followed by a number, e.g.
            ' '/Version=4' gives 4; with ISaveFileVersion 4 only version 4 passes. An empty file
            ' leaves LText as Nothing and throws, which the outer handler reports.
            If LText.Length > 9 Then
                If LText.Substring(0, 9) = KeyWordsI(1) Then
                    Try
                        IFileVersion = ValInt(LText.Substring(9))
                        If IFileVersion < 4 Or IFileVersion > Me.ISaveFileVersion Then bOK = False 'only version 4 or higher of the savefile can be read
                    Catch EXCEP As Exception
                        bOK = False
                    End Try

                End If
            Else
                bOK = False
            End If
            ' IFileVersion is still 0 in the message when the first line was not a version line.
            If Not bOK Then
                MessageBox.Show(EtDeffile & vbCrLf & vbCrLf & "is a Version " & IFileVersion.ToString() & " savefile or invalid savefile, and is currently unreadable by this version of MDAccess.", "Savefile is Outdated or unreadable.", MessageBoxButtons.OK)
                SR.Close()
                Exit Function
            End If

            If ETabs.Count <> 0 Then
                JRet = MsgBox("Clear out current Element Tables?", MsgBoxStyle.YesNo, "Clear current Element Tables")
                If JRet = MsgBoxResult.Yes Then
                    bClearEt = True
                End If
            End If
            ' Count is read once at the start of the loop, and the first item is removed on every
            ' pass, so all tables go.
            If bClearEt Then
                For i = 1 To ETabs.Count
                    et = ETabs.Item(1)
                    ETabs.Remove(et.Desc)
                Next
            End If
            Cursor.Current = Cursors.WaitCursor

            Msg = "" 'only Messages about attribute fields not found, allowing table to be created anyway
            ET2 = Nothing
            bEndOfFile = False

            ' Each pass handles one line; the loop ends on /End=, at end of stream, or when a
            ' table cannot be opened or created.
            Do
                ILoopCntr = 0
                ' ReadRec returns True for any line, so this inner loop only repeats at end of
                ' stream; after 100 False results the file is treated as finished.
                Do Until ReadRec(SRLine, Keyword, Valu, ICurKeyWord) Or bEndOfFile
                    ILoopCntr += 1
                    If ILoopCntr = 100 Then
                        bEndOfFile = True ' rec not found in 100 recs, assume end-of-file
                    End If
                Loop
                If bEndOfFile Then Exit Do

                ' A positive code marks a new keyword line and restarts the line count; each
                ' multi-line case negates the code on its first line, so the following value lines
                ' keep counting instead of restarting.
                If ICurKeyWord > 0 Then
                    LineCntr = 0
                End If
                ' et still holds another table after a duplicate, so the duplicate's own records are
                ' passed over until the next table's data source.
                If Keyword = KeyWordsI(3) Then bDupEt = False
                If bDupEt And Keyword <> KeyWordsI(2) And Keyword <> KeyWordsI(27) Then Continue Do

                Select Case Keyword
                    Case KeyWordsI(2)
                        ' The end marker stops reading at once, whatever follows it.
                        bEndOfFile = True
                        Exit Do
                    ' Seven lines in writer order: the keyword, database type, DSN, database, user
                    ' name, empty password, then the setup kind kept in IAtSetup, where 2 selects
                    ' the table-and-lookup setup.
                    Case KeyWordsI(3)
                        LineCntr = LineCntr + 1
                        Select Case LineCntr
                            Case 1
                                ICurKeyWord = ICurKeyWord * (-1)
                            Case 2
                                ds.dsInfo.IDatabaseType = ValInt(SRLine)
                            Case 3
                                ds.dsInfo.gDSN = SRLine
                                ' Turns a Nothing server into an empty string, since Len of
                                ' Nothing is 0.
                                If Len(ds.dsInfo.strServer) = 0 Then
                                    ds.dsInfo.strServer = ""
                                End If
                            Case 4
                                ds.dsInfo.strDatabase = SRLine
                            Case 5
                                ds.dsInfo.strUsername = SRLine
                            Case 6
                                ds.dsInfo.strPassword = SRLine
                                ' A savefile keeps no password, so a login that needs one is asked
                                ' for it in the form that took it first.
                                If SRLine.Length = 0 And ds.dsInfo.IDatabaseType = 2 And ds.dsInfo.IAuthType = enumAuthenticationType.eatSqlServer Then
                                    Dim Sql As New frmSqlConnection
                                    Sql.dsInfo = ds.dsInfo
                                    ' Cancelling the login ends the read with False.
                                    If Sql.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Function
                                ElseIf SRLine.Length = 0 And ds.dsInfo.IDatabaseType = 4 And ds.dsInfo.strUsername.Length > 0 Then
                                    Dim ora As New frmOracleConnection
                                    ora.dsInfo = ds.dsInfo
                                    If ora.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Function
                                End If
                                ' A failed open ends the read with False; tables already added
                                ' stay in ETabs.
                                If Not ds.OpenDataSource Then Exit Function
                                Cursor.Current = Cursors.WaitCursor
                            Case 7
                                IAtSetup = ValInt(SRLine)
                        End Select
                    Case KeyWordsI(4)
                        TblName = Valu
                    ' Header gives the count, e.g. '/TitFlds=2' followed by two lines that fill
                    ' TitFlds(1) and TitFlds(2).
                    Case KeyWordsI(5)
                        LineCntr = LineCntr + 1
                        If LineCntr = 1 Then
                            ICurKeyWord = ICurKeyWord * (-1)
                            NTitFlds = ValInt(Valu)
                            ReDim TitFlds(NTitFlds)
                        Else
                            TitFlds(LineCntr - 1) = SRLine
                        End If
                    ' Sizes the attribute arrays for the /TabAtr= blocks that fill them, so it
                    ' must come before them in the file.
                    Case KeyWordsI(7)
                        NAtFlds = ValInt(Valu)
                        ReDim AtFldTit(NAtFlds + 1), AtFldTab(NAtFlds + 1), _
                               AtFldTabIdx(NAtFlds + 1), AtFldTabFld(NAtFlds + 1), IDspOnly(NAtFlds + 1)
                    ' Each attribute has its own '/TabAtr=n' line, which restarts the count; the
                    ' next four lines fill slot n.
                    Case KeyWordsI(6)
                        LineCntr += 1
                        Select Case LineCntr
                            Case 1
                                ICurKeyWord = ICurKeyWord * (-1)
                                ITmp = ValInt(Valu)
                            Case 2
                                AtFldTit(ITmp) = SRLine
                            Case 3
                                AtFldTab(ITmp) = SRLine
                            Case 4
                                AtFldTabIdx(ITmp) = SRLine
                            Case 5
                                AtFldTabFld(ITmp) = SRLine
                        End Select
                    ' The query may span several lines, which are rejoined with line breaks, so a
                    ' two-line query written by one WriteLine reads back as the same text. The
                    ' block ends at the next keyword line.
                    Case KeyWordsI(8)
                        LineCntr = LineCntr + 1
                        If LineCntr = 1 Then
                            ICurKeyWord = ICurKeyWord * (-1)
                            RSSql = ""
                        Else
                            RSSql &= IIf(LineCntr > 2, vbCrLf, "") & SRLine
                        End If
                    Case KeyWordsI(9)
                        ETName = Valu
                    Case KeyWordsI(10)
                        IDfld = Valu
                    ' Query-based setup: only titles are kept, the lookup arrays keep their
                    ' current size, and there are no extra attributes.
                    Case KeyWordsI(12)
                        LineCntr = LineCntr + 1
                        If LineCntr = 1 Then
                            ICurKeyWord = ICurKeyWord * (-1)
                            NAtFldsExt = 0
                            NAtFlds = ValInt(Valu)
                            ReDim AtFldTit(NAtFlds + 1), IDspOnly(NAtFlds + 1)
                        Else
                            AtFldTit(LineCntr - 1) = SRLine
                        End If

                    Case KeyWordsI(11)
                        bDateTrunc = ValBool(Valu)

                    ' Builds the table from everything read since its /DBSource= block; failing to
                    ' load the query or to create the table stops the read.
                    Case KeyWordsI(13)

                        ' For the lookup setup the query is not stored in the file and is formed
                        ' from the table, title and attribute fields instead.
                        If IAtSetup = 2 Then
                            Call SetupTableFormAtrSql()
                        End If


                        If OpenTable(RSSql, DataTbl, ds.Dbo.cnn) Then

                            '//Check for duplicate et name
                            JRet = 1
                            ' The name check ignores case, so 'Sales' and 'SALES' collide; a clash
                            ' skips this table and sets bDupEt so that its remaining records are
                            ' ignored.
                            For Each ET2 In ETabs
                                If LCase(ETName) = LCase(ET2.Desc) Then
                                    MsgBox(ET2.Desc & " is an Element Table name already in use.", MsgBoxStyle.OkOnly, "Element Table Name already defined.")
                                    JRet = 0
                                    bDupEt = True
                                End If
                            Next ET2
                            If JRet > 0 Then
                                ' With bInform False there is no message per table; the final
                                ' report lists the names gathered in Msg.
                                If CreateEletab(IAtSetup, False, et) Then
                                    ETabs.Add(et, et.Desc)
                                    Call FileParts(et.dsInfo.gDSN, fileIn, Path)
                                    EtIncrement = EtIncrement + 1
                                    Msg = Msg & et.Desc & vbCrLf

                                Else
                                    Exit Do
                                End If
                            End If

                        Else
                            Exit Do
                        End If

                    Case KeyWordsI(14)
                        et.IHierOn = ValInt(Valu)

                    ' Indices follow one per line until a '9999' line; the keyword line itself is
                    ' the block's first line and lands on case 1. Only indices up to NAtFlds +
                    ' NAtFldsExt are kept, e.g. with 3 attributes and 1 extra, 5 is dropped.
                    Case KeyWordsI(15)
                        LineCntr = LineCntr + 1
                        Select Case IIf(SRLine = "9999", 9999, LineCntr)
                            Case 1
                                ICurKeyWord = ICurKeyWord * (-1)
                                et.NAtrSrt = 0
                            Case 9999
                                ' Clearing Keyword makes any further value lines match no case
                                ' until the next keyword.
                                Keyword = ""
                            Case Else
                                ITmp = ValInt(SRLine)
                                If ITmp <= NAtFlds + NAtFldsExt Then
                                    et.NAtrSrt += 1
                                    et.IAtrSrt(et.NAtrSrt) = ITmp
                                End If
                        End Select

                    ' Same layout as the sort list, but one more index is allowed, e.g. up to 5
                    ' with 3 attributes and 1 extra.
                    Case KeyWordsI(16)
                        LineCntr = LineCntr + 1
                        Select Case IIf(SRLine = "9999", 9999, LineCntr)
                            Case 1
                                ICurKeyWord = ICurKeyWord * (-1)
                                et.NAtrDsp = 0
                            Case 9999
                                Keyword = ""
                            Case Else
                                ITmp = ValInt(SRLine)
                                If ITmp <= NAtFlds + NAtFldsExt + 1 Then
                                    et.NAtrDsp = et.NAtrDsp + 1
                                    et.IAtrDsp(et.NAtrDsp) = ITmp
                                End If
                        End Select

                    Case KeyWordsI(17)
                        et.IncludeFldName = ValInt(Valu)
                    Case KeyWordsI(18)
                        et.ISepNodesLeaves = ValInt(Valu)
                    Case KeyWordsI(19)
                        et.ILVAvail = ValInt(Valu)
                    ' Must come after the hierarchy records and before the EE blocks. It sizes
                    ' IAggGrp, IAgg and IEESel to the column count plus one, e.g. 5 columns give
                    ' ISzn 6 and slots 0 to 6.
                    Case KeyWordsI(20)
                        et.AfterReadHier()
                        ISzn = et.DT.Columns.Count + 1
                        ReDim et.IAggGrp(ISzn), et.IAgg(ISzn), et.IEESel(ISzn)

                    ' Line n of the block fills slot n - 1. An entry is kept only if the line
                    ' count is within ISzn and the value is below it, e.g. ISzn 6 keeps values 0
                    ' to 5 in slots 1 to 5. The header count is stored even when entries are
                    ' dropped.
                    Case KeyWordsI(21)
                        LineCntr = LineCntr + 1
                        If LineCntr = 1 Then
                            ICurKeyWord = ICurKeyWord * (-1)
                            et.NEESel = ValInt(Valu)
                        Else
                            ITmp = ValInt(SRLine)
                            If LineCntr <= ISzn And ITmp < ISzn Then et.IEESel(LineCntr - 1) = ITmp
                        End If
                    ' Same rules as /EEFields=, applied to the aggregation groups.
                    Case KeyWordsI(22)
                        LineCntr = LineCntr + 1
                        If LineCntr = 1 Then
                            ICurKeyWord = ICurKeyWord * (-1)
                            et.NAggGrp = ValInt(Valu)
                        Else
                            ITmp = ValInt(SRLine)
                            If LineCntr <= ISzn And ITmp < ISzn Then et.IAggGrp(LineCntr - 1) = ITmp
                        End If
                    ' Same rules as /EEFields=, applied to the aggregations.
                    Case KeyWordsI(23)
                        LineCntr = LineCntr + 1
                        If LineCntr = 1 Then
                            ICurKeyWord = ICurKeyWord * (-1)
                            et.NAgg = ValInt(Valu)
                        Else
                            ITmp = ValInt(SRLine)
                            If LineCntr <= ISzn And ITmp < ISzn Then et.IAgg(LineCntr - 1) = ITmp
                        End If
                    Case KeyWordsI(24)
                        et.bTotalsOnly = ValBool(Valu)
                    Case KeyWordsI(25)
                        et.bEEJustNum = ValBool(Valu)
                    Case KeyWordsI(26)
                        et.NEEDecPlc = ValInt(Valu)


                    ' Any value other than 'sql server', in any case, means Windows
                    ' authentication. This record is handled even while a duplicate is skipped,
                    ' because the writer puts it before the next table's /DBSource= line.
                    Case KeyWordsI(27) 'authentication
                        If Valu.ToLower() = "sql server" Then
                            ds.dsInfo.IAuthType = enumAuthenticationType.eatSqlServer
                        Else
                            ds.dsInfo.IAuthType = enumAuthenticationType.eatWindows
                        End If
                   
                    ' One value fills both the file name and the database name, since the writer
                    ' saves whichever of the two its output type uses.
                    Case KeyWordsI(28) 'MDADatabase
                        et.MDABuilder.MDAOutDBI.strDbFile = Valu
                        et.MDABuilder.MDAOutDBI.strDatabase = Valu
                    ' IDimFld is filled as it is, without resizing; lines beyond the header count
                    ' are ignored.
                    Case KeyWordsI(29) 'MDADims
                        LineCntr = LineCntr + 1
                        If LineCntr = 1 Then
                            ICurKeyWord = ICurKeyWord * (-1)
                            et.MDABuilder.NDimFld = ValInt(Valu)
                        Else
                            ITmp = ValInt(SRLine)
                            If LineCntr - 1 <= et.MDABuilder.NDimFld Then et.MDABuilder.IDimFld(LineCntr - 1) = ITmp
                        End If
                    ' MeasSel is resized to the header count first, so slots 1 up to the count
                    ' hold the measures.
                    Case KeyWordsI(30) 'MDAMeasures
                        LineCntr = LineCntr + 1
                        If LineCntr = 1 Then
                            ICurKeyWord = ICurKeyWord * (-1)
                            et.MDABuilder.NMeasSel = ValInt(Valu)
                            ReDim et.MDABuilder.MeasSel(et.MDABuilder.NMeasSel)
                        Else
                            ITmp = ValInt(SRLine)
                            If LineCntr - 1 <= et.MDABuilder.NMeasSel Then et.MDABuilder.MeasSel(LineCntr - 1) = ITmp
                        End If

                    Case KeyWordsI(31) 'MDADimAttributeOption
                        et.MDABuilder.IDimensionalAttributesOption = ValInt(Valu)
                    Case KeyWordsI(32) 'MDAUseETSort
                        et.MDABuilder.bUseETSortAtrs = ValBool(Valu)
                    Case KeyWordsI(33) 'MDAAddMeasureDim
                        et.MDABuilder.bAddMeasureDim = ValBool(Valu)
                    ' The writer saves this one lower, so adding 1 restores it, e.g. a saved 2
                    ' reads back as 3.
                    Case KeyWordsI(34) 'MDAOutputDatabaseType
                        et.MDABuilder.MDAOutDBI.IDatabaseType = ValInt(Valu) + 1 
                    Case KeyWordsI(35) 'MDAOutputSSServer
                        et.MDABuilder.MDAOutDBI.strServer = Valu
                    Case KeyWordsI(36) 'MDASSAuthType
                        et.MDABuilder.MDAOutDBI.IAuthType = ValInt(Valu)
                End Select


            Loop
            SR.Close()
            Call FileParts(EtDeffile, fileIn, Path)
            Cursor.Current = Cursors.Default

            LText = "Savefile Read: " & EtDeffile & vbCrLf & vbCrLf & _
                "Element Tables Added: " & EtIncrement & vbCrLf & _
                vbCrLf & _
                Msg & vbCrLf

            ' The total is shown only when it differs from the number added, that is, when tables
            ' were already present before the read.
            If ETabs.Count <> EtIncrement Then
                LText += "Element Tables Available: " & ETabs.Count
            End If


            ' Leaves the newest table in et for the caller.
            If ETabs.Count > 0 Then
                et = ETabs.Item(ETabs.Count)
            End If


            MessageBox.Show(LText, "Savefile Input Report:", MessageBoxButtons.OK)

            ReadEtdSavefile = True

        Catch EXCEP As Exception
            MessageBox.Show("An error occurred while reading the Savefile: " & EtDeffile & vbCrLf & vbCrLf & "No Element Table was Created." & vbCrLf & vbCrLf & "Element Table Definition Savefile read exception: " & EXCEP.Message)
            ReadEtdSavefile = False
        End Try

    End Function

    ''' <summary>
    ''' Writes every table in ETabs to EtDeffile, asking for a file name when none is set or bSaveas
    ''' is True. The layout must match ReadEtdSavefile: the version line, then for each table the
    ''' authentication line, the /DBSource= block, the setup records, /Create=, the hierarchy, EE
    ''' and MDA records, and finally /End=.
    ''' </summary>
    Public Sub WriteEtdSavefile(ByVal bSaveas As Boolean)
        'Purpose: Save element table creator specifications in a savefile
        Dim I As Integer

        Dim TabSql As String = ""
        Dim Path As String = ""
        Dim fileIn As String = ""
        Dim SW As StreamWriter

        Try

            ' An empty collection writes nothing and keeps EtDeffile unchanged.
            If ETabs.Count <= 0 Then
                MessageBox.Show("No Element Tables are currently defined.", "No Element Tables Defined.", _
                       MessageBoxButtons.OK)


                Exit Sub
            End If
            If EtDeffile.Length = 0 Or bSaveas Then
                PutFileName(Pref.DefEtdDir, EtDeffile, "Select Element Table Definition File to Write", _
                            "Element Table Defs (*.etd)|*.etd|All Files (*.*)|*.*")
            End If
            ' An empty name, such as one from a cancelled dialog, writes nothing.
            If Len(EtDeffile) = 0 Then
                Exit Sub
            End If
            Call FileParts(EtDeffile, Path, fileIn)

            ' Path is checked as the folder and fileIn is used as the file name. If the folder is
            ' missing, the default folder becomes the startup folder and EtDeffile is pointed
            ' there, but nothing is written this time.
            If DirExist(Path) = 0 Then
                MessageBox.Show("Default Savefile Directory:" & vbCrLf & vbCrLf & _
                                Pref.DefEtdDir & vbCrLf & vbCrLf & "Does not exist." & _
                                vbCrLf & vbCrLf & "Default Savefile Directory will be changed to the Application Startup Directory:" _
                                & vbCrLf & vbCrLf & Application.StartupPath, "Default Savefile Folder Does not Exist.", MessageBoxButtons.OK)
                Pref.DefEtdDir = Application.StartupPath
                EtDeffile = Pref.DefEtdDir & "\" & fileIn
                Exit Sub
            End If
            '//Delete EtDeffile if it already exists
            If IO.File.Exists(EtDeffile) Then IO.File.Delete(EtDeffile)
            ' Any file of that name was deleted just before, so the new content replaces it
            ' entirely.
            SW = New StreamWriter(EtDeffile) 'output definitions file
            SW.WriteLine(KeyWordsI(1) & ISaveFileVersion.ToString())

            Cursor.Current = Cursors.WaitCursor

            For Each EtItem As ET.clsETEleTab In ETabs
                'Databases - ET.clsDataSource, i.e., dsInfo
                SW.WriteLine(KeyWordsI(27) & IIf(EtItem.dsInfo.IAuthType = enumAuthenticationType.eatSqlServer, "Sql Server", "Windows"))
                SW.WriteLine(KeyWordsI(3))
                SW.WriteLine(Convert.ToInt16(EtItem.dsInfo.IDatabaseType).ToString)
                SW.WriteLine(EtItem.dsInfo.gDSN)
                SW.WriteLine(EtItem.dsInfo.strDatabase)
                SW.WriteLine(EtItem.dsInfo.strUsername)
                SW.WriteLine("")    ' the password is not kept; reading the file asks for it

                ' Read back into IAtSetup as the seventh line of the /DBSource= block.
                SW.WriteLine(EtItem.IAtSetup)
                ' Lookup setups save their tables and fields, and the reader rebuilds the query
                ' from them; other setups save the query text itself.
                If EtItem.IAtSetup = 2 Then

                    ' The class's own setup fields are handed over and written from, so after this
                    ' call they hold this table's setup.
                    Call EtItem.GetAtSetup(TblName, ETName, IDfld, NTitFlds, TitFlds, NAtFlds, NAtFldsExt, _
                                        AtFldTit, AtFldTab, AtFldTabIdx, AtFldTabFld)
                    SW.WriteLine(KeyWordsI(4) & TblName)
                    SW.WriteLine(KeyWordsI(9) & ETName)
                    SW.WriteLine(KeyWordsI(10) & IDfld)
                    SW.WriteLine(KeyWordsI(5) & NTitFlds.ToString)
                    For I = 1 To NTitFlds
                        SW.WriteLine(Trim(TitFlds(I)))
                    Next I
                    SW.WriteLine(KeyWordsI(7) & NAtFlds.ToString)
                    For I = 1 To NAtFlds
                        ' Each attribute gets its own numbered header followed by title, lookup
                        ' table, joined column and lookup field, the order in which /TabAtr= reads
                        ' them.
                        SW.WriteLine(KeyWordsI(6) & I.ToString)
                        SW.WriteLine(Trim(AtFldTit(I)))
                        SW.WriteLine(Trim(AtFldTab(I)))
                        SW.WriteLine(Trim(AtFldTabIdx(I)))
                        SW.WriteLine(Trim(AtFldTabFld(I)))
                    Next I
                Else
                    ' The class fields serve as buffers here too, receiving the query, name, ID,
                    ' titles and attribute titles.
                    Call EtItem.GetTabSetup(TabSql, ETName, IDfld, NTitFlds, TitFlds, NAtFlds, AtFldTit)
                    Cursor.Current = Cursors.WaitCursor

                    SW.WriteLine(KeyWordsI(8))
                    SW.WriteLine(TabSql)
                    SW.WriteLine(KeyWordsI(9) & ETName)
                    SW.WriteLine(KeyWordsI(10) & IDfld)
                    SW.WriteLine(KeyWordsI(5) & NTitFlds.ToString)
                    For I = 1 To NTitFlds
                        SW.WriteLine(Trim(TitFlds(I)))
                    Next I
                    SW.WriteLine(KeyWordsI(12) & NAtFlds.ToString)
                    For I = 1 To NAtFlds
                        SW.WriteLine(Trim(AtFldTit(I)))
                    Next I
                End If
                SW.WriteLine(KeyWordsI(11) & EtItem.bDateTrunc.ToString)

                ' Placed after the setup records and before the hierarchy records, because reading
                ' /Create= builds the table that those later records change.
                SW.WriteLine(KeyWordsI(13))

                Call WritHierInfo(EtItem, SW)

                SW.WriteLine(KeyWordsI(21) & EtItem.NEESel.ToString)
                For I = 1 To EtItem.NEESel
                    SW.WriteLine(EtItem.IEESel(I))
                Next I

                SW.WriteLine(KeyWordsI(22) & EtItem.NAggGrp.ToString)
                For I = 1 To EtItem.NAggGrp
                    SW.WriteLine(EtItem.IAggGrp(I))
                Next I

                SW.WriteLine(KeyWordsI(23) & EtItem.NAgg.ToString)
                For I = 1 To EtItem.NAgg
                    SW.WriteLine(EtItem.IAgg(I))
                Next I

                SW.WriteLine(KeyWordsI(24) & EtItem.bTotalsOnly.ToString)
                SW.WriteLine(KeyWordsI(25) & EtItem.bEEJustNum.ToString)

                SW.WriteLine(KeyWordsI(26) & EtItem.NEEDecPlc.ToString)
                ' Older Access and Excel outputs keep a file name and other outputs keep a
                ' database name; both go out under the same keyword.
                If EtItem.MDABuilder.MDAOutDBI.IDatabaseType = enumDatabaseType.edtAccessOlderDatabase Then
                    SW.WriteLine(KeyWordsI(28) & EtItem.MDABuilder.MDAOutDBI.strDbFile) 'MDADatabase
                ElseIf EtItem.MDABuilder.MDAOutDBI.IDatabaseType = enumDatabaseType.edtExcel2007OrNewerworkbook Then
                    SW.WriteLine(KeyWordsI(28) & EtItem.MDABuilder.MDAOutDBI.strDbFile) 'MDADatabase
                Else
                    SW.WriteLine(KeyWordsI(28) & EtItem.MDABuilder.MDAOutDBI.strDatabase) 'MDADatabase
                End If

                SW.WriteLine(KeyWordsI(29) & EtItem.MDABuilder.NDimFld.ToString) 'MDADims
                For I = 1 To EtItem.MDABuilder.NDimFld
                    SW.WriteLine(EtItem.MDABuilder.IDimFld(I).ToString)
                Next I
                SW.WriteLine(KeyWordsI(30) & EtItem.MDABuilder.NMeasSel.ToString) 'MDAMeasures
                For I = 1 To EtItem.MDABuilder.NMeasSel
                    SW.WriteLine(EtItem.MDABuilder.MeasSel(I).ToString)
                Next I
                SW.WriteLine(KeyWordsI(31) & EtItem.MDABuilder.IDimensionalAttributesOption.ToString) 'MDADimAttributeOption
                SW.WriteLine(KeyWordsI(32) & EtItem.MDABuilder.bUseETSortAtrs.ToString) 'MDAUseETSort
                SW.WriteLine(KeyWordsI(33) & EtItem.MDABuilder.bAddMeasureDim.ToString) 'MDAAddMeasureDim
                ' Stored one lower than the type; the reader adds 1 back.
                SW.WriteLine(KeyWordsI(34) & CInt(EtItem.MDABuilder.MDAOutDBI.IDatabaseType - 1).ToString) 'MDAOutputDatabaseType
                SW.WriteLine(KeyWordsI(35) & EtItem.MDABuilder.MDAOutDBI.strServer) 'MDAOutputSSServer
                SW.WriteLine(KeyWordsI(36) & EtItem.MDABuilder.MDAOutDBI.IAuthType.ToString) 'MDASSAuthType
            Next
            ' End marker; the reader stops here without waiting for the end of the stream.
            SW.WriteLine(KeyWordsI(2))
            SW.Close()

            MsgBox(" Element " & SingPlrl("Table", ETabs.Count) & " written to Savefile: " & vbCrLf & vbCrLf & _
                      EtDeffile, MsgBoxStyle.OkOnly, "Element Tables Written:" & ETabs.Count.ToString)
        Catch Exception As Exception
            MessageBox.Show("Savefile Write Exception: " & Exception.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Writes the sort and display index lists, each closed by a '9999' line, then the single-value
    ''' hierarchy settings and /AfterReadHier=, which tells the reader to finish the hierarchy and
    ''' size the EE arrays.
    ''' </summary>
    Public Sub WritHierInfo(ByRef et As ET.clsETEleTab, ByRef Sw As System.IO.StreamWriter)
        'Purpose: Write the hierarchy stuff for an et to an open savefile

        Dim I As Integer
        Sw.WriteLine(KeyWordsI(15))
        For I = 1 To et.NAtrSrt
            ' Written from IAtrSrtP, while the reader fills IAtrSrt.
            Sw.WriteLine(et.IAtrSrtP(I).ToString)
        Next I
        Sw.WriteLine("9999")

        Sw.WriteLine(KeyWordsI(16))
        For I = 1 To et.NAtrDsp
            Sw.WriteLine(et.IAtrDspP(I))
        Next I
        Sw.WriteLine("9999")


        Sw.WriteLine(KeyWordsI(14) & et.IHierOn)

        Sw.WriteLine(KeyWordsI(17) & et.IncludeFldName)
        Sw.WriteLine(KeyWordsI(18) & et.ISepNodesLeaves)
        Sw.WriteLine(KeyWordsI(19) & et.ILVAvail)
        Sw.WriteLine(KeyWordsI(20))
    End Sub

    ''' <summary>
    ''' Makes a new table from DataTbl and the shared setup fields and returns it through et. It
    ''' returns False, with a message, when the row limit is exceeded or the ID, a title or a direct
    ''' attribute cannot be matched to a DataTbl column. Along the way it may strip or add the
    ''' TblName prefix on the shared names so that they agree with the column names.
    ''' </summary>
    Public Function CreateEletab(ByVal IAtSetup As Integer, ByVal bInform As Boolean, ByRef et As ET.clsETEleTab) As Boolean
        'Purpose: Create an element table and set up the hierarchies if specified.

        Dim I, J2, ITxFld As Integer
        Dim bFound As Boolean

        Dim Prf As PrefClass
        Dim AppNam As String = "MDAccess"
 
        ' DataTbl must already be loaded, since its row count is read here.
        If bLimitedVersion And DataTbl.Rows.Count > NLimitedVersionRecs Then
            MessageBox.Show("The Table Sizes processed by the Limited Version of " & AppNam & vbCrLf & _
                    "are restricted to " & NLimitedVersionRecs.ToString & " records." & vbCrLf & vbCrLf & _
                    "The table sizes processed by the Release Version of " & AppNam & vbCrLf & _
                    "will depend upon the resources available on the computer." & vbCrLf & vbCrLf & _
                    "To obtain a copy of the Release Version, " & vbCrLf & _
                    "please see the information on the Contoso Analytics web site. " & vbCrLf & vbCrLf & _
                    "www.contoso-analytics.example" & vbCrLf & vbCrLf & _
                    "Thank you for using, and your interest in " & AppNam & "." & vbCrLf & vbCrLf, _
                    "Limited Version Table Size Exceeded", MessageBoxButtons.OK)


            Return (False)
        End If
        Cursor.Current = Cursors.WaitCursor

        ' The table is made before the column checks, so et is replaced even when the call later
        ' returns False.
        et = New ET.clsETEleTab

        ' Each table keeps its own copy of the connection settings, which the writer later saves
        ' per table.
        ds.dsInfo.CopyTo(et.dsInfo)

        et.bDateTrunc = bDateTrunc
        et.ExcelOn = True
        et.IHelpOn = 1
        et.Helpfile = Helpfile

        et.bMDAD = True
        et.MDABuilder.bMDAccess = bMDAccess
        et.bLimitedVersion = bLimitedVersion


        ' Prf carries a subset of the shared preferences into the table's MDA builder.
        Prf = New PrefClass

        Prf.DefMDA_DB_Dir = Pref.DefMDA_DB_Dir
        Prf.MDAccessDir = Pref.MDAccessDir
        Prf.DefSqlServerServer = Pref.DefSqlServerServer
        Prf.DefMDADB = Pref.DefMDADB
        Prf.DefMDADBI = Pref.DefMDADBI

        Pref.DefSDSDBI.CopyTo(Prf.DefSDSDBI)
        Pref.DefMDADBI.CopyTo(Prf.DefMDADBI)
        Pref.DefMDADBI.CopyTo(et.DBI)

        et.MDABuilder.Init(Prf)

    
        For I = 1 To NTitFlds
            TitFlds(I) = RB(TitFlds(I))
        Next I
        For I = 1 To NAtFlds + NAtFldsExt
            AtFldTit(I) = RB(AtFldTit(I))
        Next I

        ' If no column carries the 'TblName.' prefix, the prefix is dropped from the ID, titles
        ' and attributes, e.g. with TblName 'Orders' and columns 'ID' and 'Region',
        ' 'Orders.Region' becomes 'Region'.
        bFound = True
        For Each Col As DataColumn In DataTbl.Columns
            If Col.ColumnName.StartsWith(TblName & ".") Then
                bFound = False
            End If
        Next
        If bFound Then
            If IDfld.StartsWith(TblName & ".") Then IDfld = IDfld.Remove(0, TblName.Length + 1)
            For I = 1 To NTitFlds
                If TitFlds(I).StartsWith(TblName & ".") Then TitFlds(I) = TitFlds(I).Remove(0, TblName.Length + 1)
            Next
            For I = 1 To NAtFlds + NAtFldsExt
                If AtFldTit(I).StartsWith(TblName & ".") Then AtFldTit(I) = AtFldTit(I).Remove(0, TblName.Length + 1)
            Next
        End If

        'Confirm Id fields exist in table

        bFound = False
        ' The ID is matched first by name as given; failing that, both sides get the table prefix,
        ' and the prefixed form is kept when it matches.
        For Each Col As DataColumn In DataTbl.Columns
            If AB(Col.ColumnName) = AB(IDfld) Then bFound = True
        Next
        If Not bFound Then 'the column might have the table name in it, but the sqlquery does not have any 'as' phrases in it'
            For Each col As DataColumn In DataTbl.Columns
                If AB(AddTableName(TblName, col.ColumnName)) = AB(AddTableName(TblName, IDfld)) Then
                    IDfld = AddTableName(TblName, IDfld) ' add in the tables name as a prefix
                    bFound = True
                End If
            Next

        End If
        If Not bFound Then
            MessageBox.Show("'" & IDfld & "' is not an existing Column in " & ETName & ".", _
                            "Column not found.", MessageBoxButtons.OK)
            Return (False)
        End If

        ' At least one title is required even when the ID was found.
        If NTitFlds <= 0 Then
            MessageBox.Show("No Title Columns have been selected.", "No Title Columns", _
               MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Return (False)
        End If


        ' Each title is matched as given or against a prefixed column name; failing that, the
        ' title itself is prefixed and matched, e.g. 'Region' becomes 'Orders.Region' when that is
        ' a column.
        For I = 1 To NTitFlds
            bFound = False
            For Each Col As DataColumn In DataTbl.Columns
                If AB(Col.ColumnName) = AB(TitFlds(I)) Or _
                    AB(AddTableName(TblName, Col.ColumnName)) = AB(TitFlds(I)) Then bFound = True
            Next Col
            If Not bFound Then
                For Each Col As DataColumn In DataTbl.Columns
                    If AB(Col.ColumnName) = AB(AddTableName(TblName, TitFlds(I))) Then
                        TitFlds(I) = AddTableName(TblName, TitFlds(I))
                        bFound = True
                    End If
                Next
            End If
            If Not bFound Then
                MessageBox.Show("'" & TitFlds(I) & "' is not an existing Column in " & ETName & ".", _
                                "Column not found.", MessageBoxButtons.OK)
                Return (False)
            End If
        Next I

        ReDim IAtrFldPosinTab(NAtFlds + 1)

        ' Only the first NAtFlds attributes are checked; the extra lookup titles reach the table
        ' unchecked.
        For I = 1 To NAtFlds

            bFound = False
            J2 = 0
            '// See if att fld in table
            For Each Col As DataColumn In DataTbl.Columns
                ' J2 is the 1-based column position, and when several columns match the last one
                ' wins, e.g. columns ID, Name, Region give position 3 for Region.
                J2 += 1
                If AB(Col.ColumnName) = AB(AtFldTit(I)) Or _
                    AB(AddTableName(TblName, Col.ColumnName)) = AB(AtFldTit(I)) Then
                    bFound = True
                    ITxFld = J2
                End If
            Next Col
            If Not bFound Then 'the column might have the table name in it, but the sqlquery does not have any 'as' phrases in it'
                J2 = 0
                For Each col As DataColumn In DataTbl.Columns
                    J2 += 1
                    If AB(col.ColumnName) = AB(AddTableName(TblName, AtFldTit(I))) Then
                        AtFldTit(I) = AddTableName(TblName, AtFldTit(I)) ' add in the tables name as a prefix
                        bFound = True
                        ITxFld = J2
                    End If
                Next

            End If

            If Not bFound Then
                MessageBox.Show("'" & AtFldTit(I) & "' is not an existing Column in " & ETName & ".", _
                                "Column not found.", MessageBoxButtons.OK)
                Return (False)
            End If
            ' Position of the attribute's column in DataTbl, passed to TabSetup.
            IAtrFldPosinTab(I) = ITxFld
        Next I

        ' The lookup setup stores its tables and lookup fields in the table and passes the extra
        ' attributes as well; other setups pass only the direct ones.
        If IAtSetup = 2 Then
            Call et.AtSetup(TblName, IDfld, NTitFlds, TitFlds, NAtFlds, NAtFldsExt, AtFldTit, _
                            AtFldTab, AtFldTabIdx, AtFldTabFld, IDspOnly)
            Call et.TabSetup(ds.Dbo.cnn, DataTbl, "", ETName, IDfld, NTitFlds, _
                             TitFlds, NAtFlds + NAtFldsExt, AtFldTit, IDspOnly, IAtrFldPosinTab)
        Else
            Call et.TabSetup(ds.Dbo.cnn, DataTbl, "", ETName, IDfld, NTitFlds, _
                             TitFlds, NAtFlds, AtFldTit, IDspOnly, IAtrFldPosinTab)
        End If

        ' Kept in the table so that the writer can save the query for query-based setups.
        et.RSSql = RSSql

        If et.NElmt = 0 Then  'NELmt is poorly named, but it means atleast one result from the sql
            I = MsgBox("No elements exist in the table.", MsgBoxStyle.Information, "No elements found.")
        End If

        If bInform Then
            MessageBox.Show("Element Table Created: " & ETName, "Element Table Created.")
        End If
        Cursor.Current = Cursors.Default

        CreateEletab = True

    End Function
    ''' <summary>
    ''' Prefixes a field with 'TblName.' unless it already starts with that, e.g. ('Orders', 'ID')
    ''' gives 'Orders.ID' and ('Orders', 'Orders.ID') stays. The test is case-sensitive.
    ''' </summary>
    Public Function AddTableName(ByVal TblName As String, ByVal FldName As String) As String

        If Not FldName.StartsWith(TblName & ".") Then
            AddTableName = TblName & "." & FldName
        Else
            AddTableName = FldName
        End If
    End Function


    ''' <summary>
    ''' Builds a select of the ID, the titles and the attributes from the main table and every
    ''' lookup table, joined where each attribute equals its lookup table's column. The reader calls
    ''' it before /Create= for lookup setups. It also sets NAtFldsExt and rewrites TitFlds and
    ''' AtFldTit into table-qualified form.
    ''' </summary>
    Public Sub SetupTableFormAtrSql()
        'Purpose: Form the RSSql string based on the data entered in the form
        Dim J As Integer
        Dim I As Integer
        Dim TBSql As String
        Dim FromSql As String
        Dim WhereSql As String

        Dim SJoinSql As String
        Dim bAddFld As Boolean
        Dim IDfld2 As String

        ' Counted first so that the arrays can be grown with Preserve, keeping the first NAtFlds
        ' entries, before the extra titles are stored after them.
        NAtFldsExt = 0
        For I = 1 To NAtFlds
            If Len(Trim(AtFldTabFld(I))) > 0 Then
                NAtFldsExt += 1
            End If
        Next I

        ReDim Preserve AtFldTit(NAtFlds + NAtFldsExt + 1), IDspOnly(NAtFlds + NAtFldsExt + 1)

        NAtFldsExt = 0
        For I = 1 To NAtFlds
            If Len(Trim(AtFldTabFld(I))) > 0 Then
                NAtFldsExt += 1
                ' Extra title n goes into slot NAtFlds + n, e.g. with 2 attributes and one lookup
                ' field on table 'Cust', slot 3 holds the AB form of 'Cust.Field'.
                AtFldTit(NAtFlds + NAtFldsExt) = AB(AddTableName(AtFldTab(I), AtFldTabFld(I)))
            End If
        Next I

        IDfld2 = AB(AddTableName(TblName, IDfld))

        ' The ID comes first, and a title equal to it is not repeated.
        TBSql = "select " & IDfld2 & ", "
        For I = 1 To NTitFlds
            If Not TitFlds(I).Contains(".") Then
                TitFlds(I) = AB(TblName & "." & TitFlds(I))
            End If
            If TitFlds(I) <> IDfld2 Then
                TBSql = TBSql & TitFlds(I) & ", "
            End If
        Next I

        ' Attributes already selected as titles, blank ones and the ID are left out of the select
        ' list.
        For I = 1 To NAtFlds + NAtFldsExt
            If Not AtFldTit(I).Contains(".") Then
                AtFldTit(I) = AB(TblName & "." & AtFldTit(I))
            End If
            bAddFld = True
            For J = 1 To NTitFlds
                If AtFldTit(I) = TitFlds(J) Then bAddFld = False
            Next J
            If Len(Trim(AtFldTit(I))) = 0 Or AtFldTit(I) = IDfld Then
                bAddFld = False
            End If
            If bAddFld Then TBSql = TBSql & AtFldTit(I) & ", "
        Next I

        ' Drops the trailing ', '; when no title or attribute was added, only the ID remains.
        TBSql = TBSql.Substring(0, TBSql.Length - 2) & " " 'remove extra ", "
        FromSql = "From " & AB(TblName) & ", "
        WhereSql = "Where "
        SJoinSql = ""

        ' Each attribute with a lookup table adds that table to From and one join term matching
        ' the attribute to that table's joined column.
        For I = 1 To NAtFlds
            If Len(Trim(AtFldTab(I))) > 0 Then
                FromSql = FromSql & AB(AtFldTab(I)) & ", "
                SJoinSql = SJoinSql & AB(AtFldTit(I)) & _
                         "=" & AB(AtFldTab(I) & "." & AtFldTabIdx(I)) & " and "
            End If
        Next I
        FromSql = FromSql.Substring(0, FromSql.Length - 2) & " " 'remove extra ", "

        RSSql = TBSql & FromSql
        ' Cutting 4 characters from a trailing ' and ' leaves the last term and one space, e.g.
        ' 'a=b and ' becomes 'a=b '; Where is added only when at least one join exists.
        If SJoinSql.Length >= 4 Then
            SJoinSql = SJoinSql.Substring(0, SJoinSql.Length - 4) 'remove extra " and ", it is placed at the end of sjoinsql, after " ="
            RSSql &= WhereSql & SJoinSql
        End If


    End Sub

    ''' <summary>
    ''' Forms RSSql the same way as SetupTableFormAtrSql, but the select list holds only the
    ''' attributes, including the extra lookup titles, and field names are qualified without AB.
    ''' </summary>
    Public Sub SetupNewTableFormSql()

        Dim I As Integer
        Dim TBSql As String
        Dim FromSql As String
        Dim WhereSql As String

        Dim SJoinSql As String
        Dim IDfld2 As String

        NAtFldsExt = 0
        For I = 1 To NAtFlds
            If Len(Trim(AtFldTabFld(I))) > 0 Then
                NAtFldsExt += 1

            End If
        Next I

        ReDim Preserve AtFldTit(NAtFlds + NAtFldsExt + 1), IDspOnly(NAtFlds + NAtFldsExt + 1)
        NAtFldsExt = 0
        For I = 1 To NAtFlds
            If Len(Trim(AtFldTabFld(I))) > 0 Then
                NAtFldsExt += 1
                AtFldTit(NAtFlds + NAtFldsExt) = AddTableName(AtFldTab(I), AtFldTabFld(I))
            End If
        Next I

        IDfld2 = AddTableName(TblName, IDfld)

        ' Every attribute name without a dot gets the TblName prefix before it is added, e.g.
        ' 'Region' with table 'Orders' becomes 'Orders.Region'.
        TBSql = "Select "
        For I = 1 To NAtFlds + NAtFldsExt
            If Not AtFldTit(I).Contains(".") Then
                AtFldTit(I) = TblName & "." & AtFldTit(I)
            End If
            TBSql = TBSql & AtFldTit(I) & ", "
        Next I
        TBSql = TBSql.Substring(0, TBSql.Length - 2) & " " 'remove extra ", "

        FromSql = "From " & AB(TblName) & ", "
        WhereSql = "Where "
        SJoinSql = ""

        For I = 1 To NAtFlds
            If Len(Trim(AtFldTab(I))) > 0 Then
                FromSql = FromSql & AB(AtFldTab(I)) & ", "
                ' Join terms use the plain qualified names, e.g. 'Orders.CustID=Cust.CID and '.
                SJoinSql = SJoinSql & AtFldTit(I) & "=" & AtFldTab(I) & "." & AtFldTabIdx(I) & " and "
            End If
        Next I
        FromSql = FromSql.Substring(0, FromSql.Length - 2) & " " 'remove extra ", "

        RSSql = TBSql & FromSql
        If SJoinSql.Length >= 4 Then
            SJoinSql = SJoinSql.Substring(0, SJoinSql.Length - 4) 'remove extra " and ", it is placed at the end of sjoinsql, after " ="
            RSSql &= WhereSql & SJoinSql
        End If


    End Sub
    ''' <summary>
    ''' Opens Helpfile at the keyword index entry for strIndexSubject, with frm as owner; Helpfile
    ''' must be set first.
    ''' </summary>
    Public Sub ShowHelp(ByVal frm As System.Windows.Forms.Form, ByVal strIndexSubject As String)
        'Purpose: Shows the help file and a pre-selected index subject
        HP.HelpNamespace = Helpfile

        System.Windows.Forms.Help.ShowHelp(frm, HP.HelpNamespace, HelpNavigator.KeywordIndex, strIndexSubject)

    End Sub


End Class
