Public Class GSubs
#Region "File/String Subs"
    Private Const hBit As Int32 = &H80000000 'high bit of an Int32
    Public Enum GenVals
        MaxLng = 2147483647
        MaxInt = 32767
        MinDiv = 0
    End Enum

    Public Shared Sub FileParts(ByRef InputFile As String, ByRef InputDir As String, ByRef InputName As String)
        Dim Pos As Integer
        Pos = Len(InputFile)
        Do While Pos >= 1
            If Middl(InputFile, Pos, 1) = "\" Or Middl(InputFile, Pos, 1) = "/" Then   ' "/" separates the paths Mono's file dialogs give
                InputDir = Mid(InputFile, 1, Pos)
                InputName = Middl(InputFile, Pos + 1, Len(InputFile) - Pos)
                Exit Do
            End If
            Pos = Pos - 1
        Loop
        If Pos < 1 Then
            InputDir = ""
            InputName = InputFile
        End If
    End Sub

    Public Shared Function Sing(ByRef Text As String) As String
        ' if last character is a "s", make singular

        Dim Ln As Integer = Len(Text)
        If LCase(Right(Text, 1)) = "s" Then Ln = Ln - 1
        Return (Middl(Text, 1, Ln))

    End Function

    Public Shared Function Plrl(ByRef Text As String) As String
        ' make plurals by adding "s"
        ' Uses matching case;   myText(Text of a singular word) --> (Text of the plural)

        ' add S to end
        Dim plural_char As String = "S"

        Dim bb As Boolean = (LCase(Right(Text, 1)) = Right(Text, 1))
        If bb Then plural_char = "s"

        bb = Right(Text, 1) = plural_char
        If bb Then ' just in case it was already a plural
            plural_char = ""
        End If
        Return (Text & plural_char)

    End Function

    Public Shared Function SingPlrl(ByVal Strg As String, ByVal N As Integer) As String
        ' form singular or plural based on N conditional on N

        If N = 1 Then Return (Sing(Strg)) Else Return (Plrl(Strg))
    End Function

    Public Shared Sub AddExt(ByRef File As String, ByRef Ext As String, ByRef IReplace As Integer)
        ' Set up file name w/ extendion Ext (do not include separating point.)
        ' File: Imbedded field name.
        ' IReplace: 0=no; 1=yes: Replace Any extension found in file name.

        Dim CurExt As String = Ext
        Dim Pos As Integer
        If InStrRev(CurExt, ".") = 0 Then CurExt = "." & CurExt
        Pos = InStrRev(File, ".") ' find if any extension exists
        If Pos = 0 Then
            File = File & CurExt
        ElseIf IReplace = 1 Then
            File = Middl(File, 1, Pos - 1) & CurExt
        End If
    End Sub

    Public Shared Function Middl(ByRef Text As String, ByRef IPI As Integer, ByRef IL As Integer) As String
        ' gets a string with specified start and length, using a 1 based start value
        ' Returns "" if IL < 1 or IPI < 1
        ' Returns string trailing po_int IPI if po_int starts beyond end of string.
        ' Considers 1 char strings

        Dim Out As String = "", ipii As Integer = IPI, Nx
        If IL < 1 Or ipii < 1 Then
        Else
            Nx = Len(Text)
            If ipii + IL - 1 <= Nx Then
                Out = Mid(Text, ipii, IL)
            ElseIf ipii <= Nx Then ' fewer
                Out = Mid(Text, ipii)
            End If '
        End If '
        Return (Out)

    End Function
#End Region
#Region "Table Stuff"
    Public Shared Sub SortBW(ByRef ITAB() As Integer, ByRef ITTAB() As Integer, ByRef N As Integer, ByRef IArNum As Integer)
        ' sorts integer arrays Asc. Points the associated item # in ITTAB
        ' if IARNUM=2, Otherwise it MAY be 0

        Dim I1, I2, J, Num, AB, Nmn As Integer, L As Integer = N

        Do
750:        L = Int(L / 2)
            If L = 0 Then GoTo 999
            Nmn = N - L
            J = 1
755:        I1 = J
760:        I2 = I1 + L
            If ITAB(I1) > ITAB(I2) Then
                AB = ITAB(I1)
                ITAB(I1) = ITAB(I2)    'SWAP VALUES OF ARRAY
                ITAB(I2) = AB
                If IArNum = 2 Then
                    AB = ITTAB(I1)
                    ITTAB(I1) = ITTAB(I2)    'SWAP VALUES OF ARRAY
                    ITTAB(I2) = AB
                End If
                I1 = I1 - L
                If I1 >= 1 Then GoTo 760
            End If
            J = J + 1
            If J <= Nmn Then GoTo 755
        Loop
999:    Return
    End Sub
    Public Shared Sub SortDW(ByRef DTab() As Double, ByRef ITTAB() As Integer, ByRef N As Integer, ByRef IArNum As Integer, _
        ByRef IAscDes As Integer)
        ' sorts Double arrays asc. Points the associated item # in ITTAB
        ' if IARNUM=2, Otherwise it should be 0. If IARNUM=2:
        '  If IAscDes=2 sorts descending;
        '     otherwise, it sorts ascending.  

        Dim I1, I2, J, Num, AB, Nmn As Integer, L As Integer = N, AA As Double

        Do

350:        L = Int(L / 2)
            If L = 0 Then GoTo 999
            Nmn = N - L
            J = 1
355:        I1 = J
360:        I2 = I1 + L
            If IAscDes = 2 Then
                If DTab(I1) < DTab(I2) Then GoTo 370
            Else
                If DTab(I1) > DTab(I2) Then GoTo 370
            End If
365:        J = J + 1
            If J > Nmn Then GoTo 350

            GoTo 355

370:        AA = DTab(I1)
            DTab(I1) = DTab(I2)    'SWAP VALUES OF ARRAY
            DTab(I2) = AA
            If IArNum = 2 Then
                AB = ITTAB(I1)
                ITTAB(I1) = ITTAB(I2)    'SWAP VALUES OF ARRAY
                ITTAB(I2) = AB
            End If
            I1 = I1 - L
            If I1 >= 1 Then GoTo 360
            GoTo 365
        Loop
999:    Return
    End Sub
    Public Shared Sub SortCW(ByRef CTTab() As String, ByRef CTTab2() As String, ByRef N As Integer, ByRef IArNum As Integer)
        ' sorts char arrays asc., Uses UCase. Points associated item number in CTTAB(.,2)
        ' if IARNUM=2, Otherwise it MAY be 0

        Dim I1, I2, J, Num As Integer, L As Integer = N, AB As String

        Do

350:        L = Int(L / 2)
            If L = 0 Then GoTo 999
            Num = N - L
            J = 1
355:        I1 = J
360:        I2 = I1 + L
            If UCase(CTTab(I1)) > UCase(CTTab(I2)) Then
                AB = CTTab(I1)
                CTTab(I1) = CTTab(I2)    'SWAP VALUES OF ARRAY
                CTTab(I2) = AB
                If IArNum = 2 Then
                    AB = CTTab2(I1)
                    CTTab2(I1) = CTTab2(I2)
                    CTTab2(I2) = AB
                End If
                I1 = I1 - L
                If I1 >= 1 Then GoTo 360
            End If
            J = J + 1
            If J <= Num Then GoTo 355
            GoTo 350
        Loop
999:    Return
    End Sub

    Public Shared Sub SortCWB(ByRef CTTAB() As String, ByRef CTTAB2() As String, ByRef ITTAB() As Integer, ByRef N As Integer, ByRef IARNum As Integer)
        ' sorts char arrays asc., does NOT change case.
        ' Points associated item # in CTTAB(.,2) and ITTAB

        Dim I1, I2, J, Num As Integer, L As Integer = N, AB As String, A As Integer

        Do

350:        L = Int(L / 2)
370:        If L = 0 Then GoTo 999
            Num = N - L
            J = 1
355:        I1 = J
360:        I2 = I1 + L
            If CTTAB(I1) > CTTAB(I2) Then
                AB = CTTAB(I1)
                CTTAB(I1) = CTTAB(I2)    'SWAP VALUES OF ARRAY
                CTTAB(I2) = AB
                If IARNum = 2 Then
                    AB = CTTAB2(I1)
                    CTTAB2(I1) = CTTAB2(I2)
                    CTTAB2(I2) = AB
                End If
                A = ITTAB(I1)
                ITTAB(I1) = ITTAB(I2)    'SWAP VALUES OF ARRAY
                ITTAB(I2) = A
                I1 = I1 - L
                If I1 >= 1 Then GoTo 360
            End If
375:        J = J + 1
            If J > Num Then GoTo 350
            GoTo 355
        Loop
999:    Return
    End Sub
    Public Shared Sub InsertB(ByRef IElem As Integer, ByRef IRay() As Integer, ByRef N As Integer, ByRef IPos As Integer, ByRef MAXN As Integer)
        ' inserts element to positon and renumbers. N is current size of array. Inserts IELEM

        If N + 1 >= MAXN Then
            MsgBox("Table overflow.")
            Stop
        End If

        Dim Newp As Integer, NewP2 As Integer

        ' first shift up
        Newp = N
        Do While Newp >= IPos
            NewP2 = Newp + 1 ' new position
            IRay(NewP2) = IRay(Newp)
            Newp = Newp - 1
        Loop
        IRay(IPos) = IElem ' insert the thing here
        N = N + 1


    End Sub
    Public Shared Sub InsertC(ByRef CElem As String, ByRef CRay() As String, ByRef N As Integer, ByRef IPos As Integer, ByRef MAXN As Integer)
        ' inserts element to positon and renumbers. N is current size of array. Inserts CELEM

        If N + 1 >= MAXN Then
            MsgBox("Table overflow.")
            Stop
        End If

        Dim Newp As Integer, NewP2 As Integer

        ' first shift up
        Newp = N
        Do While Newp >= IPos
            NewP2 = Newp + 1 ' new position
            CRay(NewP2) = CRay(Newp)
            Newp = Newp - 1
        Loop
        CRay(IPos) = CElem ' insert the thing here
        N = N + 1

    End Sub
    Public Shared Sub SrchCL(ByRef CLook As String, ByRef CRay() As String, ByRef INum As Integer, ByRef IMode As Integer, ByRef IPos As Integer, ByRef LN As Integer)
        ' performs a simple binarry search for a character string on character array CRAY(). If IMODE=1,
        '  an equal element was found and IPOS is its position. If a matching element is not found, IPOS
        '  is the 1-based position in which to insert the element CLOOK. IMODE is then set to 0
        '  if LN > 0, returned IPOS locates first element located such that CRAY(Ipos) >= CLOOK
        '  and CRay(ipos - 1) < CLook but only for the first LN characters of the string.
        '  LN is forced to less that or equal to the minimum character length of the a
        '      element of CRAY() and the length of CLOOK.
        Dim LI, IL, I0, I2 As Integer

        I0 = 0
        I2 = INum + 1
        If INum = 0 Then GoTo 140 ' Empty array
50:     IPos = Int((I2 - I0) / 2) + I0

        If LN > 0 Then
            IL = LN
            LI = Len(CRay(IPos))
            If LI < IL Then IL = LI
            If Mid(CLook, 1, IL) > Mid(CRay(IPos), 1, IL) Then GoTo 100
            If Mid(CLook, 1, IL) < Mid(CRay(IPos), 1, IL) Then GoTo 62
        Else
            If CLook > CRay(IPos) Then GoTo 100
            If CLook < CRay(IPos) Then GoTo 62
        End If
        IMode = 1
        Return
62:     I2 = IPos
        If I2 - I0 > 1 Then GoTo 50
        GoTo 140
100:    I0 = IPos
        If I2 - I0 > 1 Then GoTo 50
140:    IMode = 0
        IPos = I2
        Return

    End Sub
    Public Shared Sub SrchCL2D(ByRef CLook As String, ByRef CRay(,) As String, ByRef IDim As Integer, ByRef INum As Integer, ByRef IMode As Integer, ByRef IPos As Integer, ByRef LN As Integer)
        ' performs a simple binarry search for a character string on dimension Idim of two-dim character array CRAY. If IMODE=1,
        '  an equal element was found and IPOS is its position. If a matching element is not found, IPOS
        '  is the 1-based position in which to insert the element CLOOK. IMODE is then set to 0
        '  if Ln > 0, returned IPOS locates first element of CRAY such that CRAY(Ipos)>=CLOOK
        '  and CRay(ipos-1)<CLook but only for the first LN characters of the string.
        '  LN is forced to <=minimum char length of the CRAY elem in IDim
        Dim LI, IL, I0, I2 As Integer

        I0 = 0
        I2 = INum + 1
        If INum = 0 Then GoTo 140 ' Empty array
50:     IPos = Int((I2 - I0) / 2) + I0

        If LN > 0 Then
            IL = LN
            LI = Len(CRay(IPos, IDim))
            If LI < IL Then IL = LI
            If Mid(CLook, 1, IL) > Mid(CRay(IPos, IDim), 1, IL) Then GoTo 100
            If Mid(CLook, 1, IL) < Mid(CRay(IPos, IDim), 1, IL) Then GoTo 62
        Else
            If CLook > CRay(IPos, IDim) Then GoTo 100
            If CLook < CRay(IPos, IDim) Then GoTo 62
        End If
        IMode = 1
        Return
62:     I2 = IPos
        If I2 - I0 > 1 Then GoTo 50
        GoTo 140
100:    I0 = IPos
        If I2 - I0 > 1 Then GoTo 50
140:    IMode = 0
        IPos = I2
        Return

    End Sub

#End Region
#Region "Number Manipulation Subs"

    Public Shared Function Trimn(ByRef i As Integer) As String
        ' turns an integer into A string w/o a leading blank
        Return (Trim(Str(i)))

    End Function

    Public Shared Function R82A(ByRef X As Double, ByRef NDP As Integer) As String
        ' converts real in xxx.ddd..ddd format Str(X) to a char exactly 123.45 format with NDP figures
        ' after decimal point
        ' X must be less than < 1.0E16

        Dim V1 As Long = CLng(X * 10 ^ NDP)
        If NDP = 0 Then Return (Trim(Str(V1)))

        Dim V As Double = V1 / 10 ^ NDP
        Dim out As String = Trim(Str(V))
        Dim I As Integer = InStr(out, "."), LX As Integer = Len(out)
        If I = 0 Then
            out = out & "." & New String("0", NDP)
        ElseIf LX - I < NDP Then
            out = out & New String("0", NDP - (LX - I))
        ElseIf LX - I > NDP Then
            out = Mid(out, 1, I + NDP) ' trunc - in case rounded up
        End If
        If I = 1 Then out = "0" & out

        Return (out)

    End Function
    Public Shared Function TrimV(ByRef V As Object) As String
        ' returns a value as a trimmed string
        Return (Trim(StrV(V)))
    End Function

    Public Shared Function StrV(ByRef V As Object) As String
        ' returns a value as a string ... no leading blank
        StrV = ""
        On Error Resume Next
        StrV = V.ToString
    End Function
#End Region
#Region "Filename Stuff"

    Public Shared Sub DecomposeX(ByRef INFILE As String, ByRef INDRIVE As String, ByRef INPATH As String, ByRef INNAME As String, ByRef INEXT As String)
        ' breaks down file spec into components. Drive includes the ':' delimiter, path includes the only
        ' backslash (root is "X:\", subdir is "\mydir\"). Both INDRIVE and INPATH may be blank.
        ' INNAME is blank iff Infile is. INEXT includes the separating "."

F0:     Dim J, LL As Integer
        INDRIVE = "" : INPATH = "" : INNAME = "" : INEXT = ""
        Dim SPEC As String = Trim(INFILE)
        LL = Len(SPEC)
        J = InStr(SPEC, ":") ' after the drive
        If J > 1 Then INDRIVE = Left(SPEC, J) : LL = LL - J : SPEC = Right(SPEC, LL)
        J = InStrRL(SPEC, "\") ' check rightmost
        If J Then INPATH = Left(SPEC, J) : LL = LL - J : SPEC = Right(SPEC, LL)
        J = InStrRev(SPEC, ".") ' rest is file and maybe extension
        If J > 0 Then
            INNAME = Left(SPEC, J - 1) : INEXT = Right(SPEC, 1 + LL - J) ' the LL is kept for clarirty
        Else
            INNAME = Left(SPEC, LL)
        End If
        Return ' F0B
    End Sub

    Public Shared Function LenA(ByRef Str1 As String, ByRef Plot_Obj As Object) As Integer
        ' returns width in pres (either MAG_W or Prnt_W) in appropriate units
        ' GETS FRM
        Dim Mode As Integer
        If Mode = 1 Then
            Return (Plot_Obj.TextWidth(Str1)) ' in twips
        Else
            Return (Plot_Obj.TextWidth(Str1))
        End If
    End Function

#End Region
#Region "Dos Stuff"

    Public Shared Sub RmvExt(ByRef File As String)
        ' removes extension from a file string. If no file, returns with no file
        ' Searche for "." in last portion.

1:      Dim Pos As Integer = InStrRev(File, "."), L As Integer
        If Pos = 1 Then
            File = ""
        ElseIf Pos > 1 Then
            File = Middl(File, 1, Pos - 1)
        End If
        Return
    End Sub

    Public Shared Sub Uniq(ByRef DDirI As String, ByRef Namee As String, ByRef Ext As String)
        ' makes up a unique file name in DDIR

F0:     Dim Dir As String = DDirI, I As Integer, Val As Double, IL As Integer, J As Integer = 1
        If Right(Dir, 1) <> "\" Then Dir = Dir & "\"
        Do
100:        Val = Microsoft.VisualBasic.Timer
            Val = Val * 100
            I = CInt(Val)
            Namee = Str(I)
            Namee = Trim(Namee)
            IL = Len(Namee)
            If IL > 7 Then Namee = Mid(Namee, IL - 6, 7)
            Namee = Dir & "F" & Namee & "." & Ext
710:        J = -FileExists(Namee) ' File exists
        Loop Until J = 0

    End Sub
    Public Shared Function DirExist(ByRef DirectoryI As String) As Integer
        ' returns 0 if directory does NOt exist, or 1 if it does

        Dim DirctyTemp, Dummy As String, Validate As Integer = 1

        DirctyTemp = DirectoryI

        'Trim trailing backslash (or "/") char, if it exists, EXCEPT if X: (root)

        If Len(DirctyTemp) > 1 Then
            If Right(DirctyTemp, 2) <> ":\" And (Right(DirctyTemp, 1) = "\" Or Right(DirctyTemp, 1) = "/") Then
                DirctyTemp = Mid(DirctyTemp, 1, Len(DirctyTemp) - 1)
            End If
        End If

        On Error GoTo DirNotThere
        Dummy = Dir(DirctyTemp, FileAttribute.Directory)
        If Dummy = "" Or Not System.IO.Directory.Exists(DirctyTemp) Then Validate = 0
        On Error GoTo 0
        Return (Validate)

DirNotThere:
        Validate = 0
        Resume Next

    End Function
    Public Shared Function FileExists(ByVal strPathName As String) As Boolean
        ' returns true if a file exist, else false

        Return System.IO.File.Exists(strPathName)

    End Function

    Public Shared Function InStrRL(ByRef Wrk1 As String, ByRef Ch As String) As Integer
        ' find last occurance of char or string (Ch)in Wrk1, searching from right to left. Wrk1 IS expected
        ' to be a single character string.
        ' Returns po_int in string (index) BUT 0 if not found.

        ' The non-optimized way is straightforward, but tends to
        '  search for Ch from Left Towards the right, then from the right towards the left until
        ' Ch is found. If it is not found, the search can complete from left to right. IF length of
        ' Wrk1 is > length of Ch, this can be a considerable inefficiency. The more efficient method
        ' is to simply make one pass from right to left.

        Dim IPos As Integer, Lr As Integer, I1 As Integer = Len(Ch)
        InStrRL = 0
        Lr = Len(Wrk1) - I1 + 1
        For IPos = Lr To 1 Step -1 ' last partial string first
            If Mid(Wrk1, IPos, I1) = Ch Then InStrRL = IPos : Exit For
        Next IPos
        Return InStrRL ' F0B
    End Function

#End Region
#Region "SQL/Constants Stuff"

    Public Shared Function FixSQLConst(ByRef strConst As String) As String
        ' transforms string constant to SQL-compliant constant

F0:     Dim out As String = "", J As Integer, Cc As String
        If InStr(strConst, "'") Then
700:        For J = 1 To Len(strConst)
                Cc = Mid(strConst, J, 1)
                If Cc = "'" Then out = out & "'"
                out = out & Cc
            Next J
F1:         Return (out)
        Else
F2:         Return (strConst)

        End If ' F0B

    End Function


    Public Shared Function FixSqlConstQ(ByVal strConst As String) As String
        ' transforms string constant to SQL-compliant constant
        ' include enclosing quotes all in one

Fsqc0:
1:      Dim OutX As String = "", J As Integer, Cc As String, Wrk1 As String
        Wrk1 = "'" & strConst & "'"
        If InStr(strConst, "'") Then
            For J = 1 To Len(strConst)
                Cc = Mid(strConst, J, 1)
                If Cc = "'" Then OutX = OutX & "'"
                OutX = OutX & Cc
            Next J
            Wrk1 = "'" & OutX & "'"
        End If ' F0B
        Return (Wrk1)
    End Function

    Public Shared Function Encrypt(ByRef strPass As String) As String
        ' assigns Chr(x+4) to each char in password
F0:     Dim strOutput As String = "", Pos As Integer, strTemp As String
        For Pos = Len(strPass) To 1 Step -1 ' reverse for extra security
            strTemp = Mid(strPass, Pos, 1)
            strOutput = strOutput & Chr(Asc(strTemp) + 4) ' increment character value by 4
        Next
        Return (strOutput)

    End Function

    Public Shared Function UnEncrypt(ByRef strEncrypt As String) As String
        ' Decrypts EncryptPassword()'s output
FD0:    Dim strOutput As String = "", strTemp As String, Pos As Integer
        For Pos = Len(strEncrypt) To 1 Step -1
            strTemp = Mid(strEncrypt, Pos, 1)
            strOutput = strOutput & Chr(Asc(strTemp) - 4)
        Next Pos
        Return (strOutput)

    End Function
#End Region
#Region "New Subs 2/2/10"

    Public Shared Function GenID() As String
        ' generates a unique random ID - HEX as 8C_8C

        Dim StartTime As Date = #1/1/1998#, ID As Integer
        ID = CInt(DateDiff(DateInterval.Second, StartTime, Now))
        Randomize() : Dim RndVal As Single = Rnd()
        Dim Rndn As Integer = CInt(Int(CDbl(RndVal) * GenVals.MaxLng))
        Return (Hex(ID Or hBit) & Hex(Rndn Or hBit))

    End Function

    Public Shared Sub QuitHiddenExcel(ByVal OExcel As Object)
        ' after a failed export: an Excel never made visible would stay running unseen, so it is quit
        Try
            If OExcel IsNot Nothing AndAlso Not OExcel.Visible Then
                OExcel.DisplayAlerts = False
                OExcel.Quit()
            End If
        Catch
        End Try
    End Sub

    Public Shared Sub PutFileName(ByRef Folder As String, ByRef File As String, Optional ByVal Ttl As String = "Select the File to Write.", _
                 Optional ByVal Fltr As String = "Save Files (*.svv)|*.svv|All Files (*.*)|*.*")

        ' get the file to write INTO. IF File <> "", it should be a FILENAME or full file path
        '   GetFolderName doesn't have this design ...
        ' If File blank, assume user abort.... Folder should be a full folder name

        Dim Dir As String = "", FilSdlg As SaveFileDialog, Namee As String = ""

F0:     FilSdlg = New SaveFileDialog()
        FilSdlg.CheckPathExists = True
        FilSdlg.CheckFileExists = False
        FilSdlg.Title = Ttl
        FilSdlg.Filter = Fltr
        If Len(File) > 0 And (File.Contains("\") Or File.Contains(":")) Then
            FileParts(File, Dir, Namee)
            FilSdlg.InitialDirectory = Dir
        ElseIf Folder.Length > 0 Then
            FilSdlg.InitialDirectory = Folder
        End If

        FilSdlg.FileName = File
        File = ""

F2:     If FilSdlg.ShowDialog() = DialogResult.OK Then
            File = FilSdlg.FileName
        End If
        Return
    End Sub
    Public Shared Sub GetFileName(ByRef Folder As String, ByRef File As String, Optional ByVal Ttl As String = "Select the File to Write.", _
                    Optional ByVal Fltr As String = "Save Files (*.svv)|*.svv|All Files (*.*)|*.*")

        ' get the file to READ from. IF File <> "", it should be a FILENAME or full file path
        '   GetFolderName doesn't have this design ...
        '   Folder is initial dir, File must be relative to Folder

        Dim Dir As String = "", FilSdlg As OpenFileDialog, Namee As String = ""

F0:     FilSdlg = New OpenFileDialog()
        FilSdlg.CheckPathExists = True
        FilSdlg.CheckFileExists = False
        FilSdlg.Title = Ttl
        FilSdlg.Filter = Fltr
        If Len(File) > 0 And (File.Contains("\") Or File.Contains(":")) Then
            FileParts(File, Dir, Namee)
            FilSdlg.InitialDirectory = Dir
        ElseIf Folder.Length > 0 Then
            FilSdlg.InitialDirectory = Folder
        End If

        File = ""

F2:     If FilSdlg.ShowDialog() = DialogResult.OK Then
            File = FilSdlg.FileName
        End If
        Return
    End Sub
    Public Shared Sub GetFolderName(ByRef Folder As String, ByVal bNewFolderBtn As Boolean, _
                    Optional ByVal Ttl As String = "Select the Folder to Write to.")


        ' get the folder name through dialog

F0:     Dim FilSdlg As New FolderBrowserDialog()
        FilSdlg.SelectedPath = Folder
        FilSdlg.ShowNewFolderButton = bNewFolderBtn
        FilSdlg.Description = Ttl
        Folder = ""

F2:     If FilSdlg.ShowDialog() = DialogResult.OK Then
            Folder = FilSdlg.SelectedPath
        End If
        Return

    End Sub

    Public Shared Function FCount(ByVal Spec As String) As Integer
        ' finds number of files MATCHING the spec (dos style)

        Dim Finn As String
        Dim Cnt As Integer

Find0:  Finn = Dir(Spec, FileAttribute.Normal)
        Do While Len(Finn) > 0
            Cnt = Cnt + 1
            Finn = Dir()
        Loop
        Return (Cnt) ' F0B
    End Function
    Public Shared Function Exist(ByVal Spec As String) As Boolean
        Dim Finn As String, Bb As Boolean

F0:     Finn = Dir(Spec, FileAttribute.Normal)
        Bb = False
        If Len(Finn) > 0 Then Bb = True
        Return (Bb)

    End Function

#End Region
#Region "Date/Time Stuff"
#End Region
#Region "Dialog Boxes"

#Region "Code to Get Multiple Selections From a Single Dim String Array"
    Public Shared Sub GetSelm(ByRef Ele() As String, ByRef ISef() As Integer, ByRef NEle As Integer, _
                            ByVal Titl As String, ByRef NSel As Integer, ByRef ISe() As Integer, ByRef IRtn As Integer)
        ' Copy this into SUB ListSel() eliminating the comments and the end "End Sub"
F0:
        Dim Sel As New GetSelM()

        ' takes a one dimensional array and does selection on it                       !Sf0Alt
        ' Returns a ptr to the selected strings in first NSEL elements of ISE()
        ' Returns IRTN=1 if escape requested or cancel (Ele arrayr returned unchanged)
        ' Not Parameters except Slect form (Fields_Assoc to select selecta to display)
        ' IN This Version, there may be no entries in EleSrc. Thus, NELE>=0

        IRtn = 0
        If NEle <= 0 Then MsgBox(Titl)
        Sel.Setup(Titl, NEle, Ele, NSel, ISef, ISe)
        Sel.ShowDialog()
        For J As Long = 1 To NEle ' set up disp ptr
            ISef(J) = 0
        Next J
        For J As Integer = 1 To Sel.NSel
            ISe(J) = Sel.ISe(J)
            ISef(ISe(J)) = 1 ' now has a ptr
        Next J
        NSel = Sel.NSel
        IRtn = Sel.ICancel
        Sel.Close()

    End Sub
#End Region
#End Region
#Region "Sql Stuff"
    Public Shared Function RQ(ByVal S As String) As String
        ' removes any quotes from string

        Dim out As String
        If S.Contains("'") Then
            out = S.Replace("'", "")
        Else
            out = S
        End If
        Return (out)

    End Function
    Public Shared Function RemoveBraket(ByVal S As String) As String
        ' removes [ at beg and ] at end
        Dim Out As String
        If S.StartsWith("[") Then
            Out = S.Substring(1, S.Length - 2)
        Else
            Out = S
        End If
        Return (Out)
    End Function

    Public Shared Function AddBraket(ByVal S As String) As String
        ' adds brakets if needed to make any string
        Dim Out As String = S
        If Not S.StartsWith("[") Then Out = "[" & S & "]"
        Return (Out)

    End Function

    Public Shared Function OpenTable(ByVal Sql As String, ByRef DataTbl As DataTable, ByVal cnn As OleDb.OleDbConnection) As Boolean
        ' given a datafile name and a connection established, executes the sql string (like "Select * from Sheet1")
        ' returns the table in datatbl and a boolean indicating if the open was successful

        Dim dad As New OleDb.OleDbDataAdapter(Sql, cnn)
        Dim dset As DataSet, Success As Boolean = False

        If LCase(Sql.Substring(0, 6)) <> "select" Then
            MessageBox.Show("Sql statement must start with 'select'. ", "Only Select Statements", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return (Success)
        End If
        dset = New DataSet("LocDSet1") ' dont know if I can use the same name over and over!
        Try
            dad.Fill(dset, "LocTabls")
            DataTbl = dset.Tables("LocTabls")
            Success = True
        Catch excp As Exception
            MessageBox.Show((excp.Message))
        End Try
        dad.Dispose()
        Return (Success)

    End Function

#End Region

    Public Shared Function ValDbl(ByVal s As String) As Double
        ' makes any string into a double
        Dim Val As Double
        Try
            Val = Convert.ToDouble(s)
        Catch
            Val = 0.0
        End Try
        Return (Val)
    End Function

    Public Shared Function ValInt(ByVal s As String) As Integer
        ' makes any numeric string into an integer without regard to decimal formatting. returns 0 if non-numeric
        Dim Val As Integer
        Try
            If IsNumeric(s) Then
                Return (CInt(CDbl(s)))
            Else
                Return (0)
            End If
        Catch
            Val = 0
        End Try
        Return (Val)
    End Function

    Public Shared Function ValBool(ByVal s As String) As Boolean
        ' converts any string to a valid boolean. Returns false if invalid string
        Try
            Return (Convert.ToBoolean(s))
        Catch
            Return (False)
        End Try
    End Function

    Public Shared Function ValIntRange(ByVal s As String, ByVal ILow As Integer, ByVal IHi As Integer) As Integer
        ' obtains and validates on a range return between ILow and Ihi
        Dim K1 As Integer
        K1 = ValInt(s)
        If K1 < ILow Or K1 > IHi Then K1 = ILow
        Return (K1)

    End Function
End Class
