' Startup runs from Main: it sets the help file path, builds the keyword tables of the creator and
' of the preferences, records a run count and start date under the current user's registry key,
' then runs the main form. The module holds shared state that forms use across the program, such
' as the element tables, preferences, database access info and Excel objects. clsPref keeps
' default folders and SQL Server names in a text file of "/Keyword=value" lines. InitKeyWords must
' run before Read or Write, since both index KeyWordsI and ReadRec searches the sorted KeyWords.
Imports System.IO
Imports System.Data
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports ET
Imports GenSubs.GSubs
Imports Microsoft.Win32
Imports ET_Creator
Imports System.Data.SqlClient
Imports MDA
Module Module1

    Public frmMain As Mainfrm
    Public ETabs As New clsETEleTabs
    Public et As clsETEleTab, eti As clsETEleTab
    Public bs As New BindingSource
    Public EtDeffile As String = ""
    ''' <summary>
    ''' The four names follow the first four eDBType members in order; MySql has no name here.
    ''' </summary>
    Public DataSourceTyp() As String = {"Access", "Sql Server", "Oracle", "Excel"}
    Public tmp, Msg As String
    Public DBI As New clsDBAccessInfo
    Public Row As DataRow
    Public Pref As New clsPref
    Public tabET As New DataTable
    Public EtCreator As New clsEletabCreator
    Public OExcel, OBook, OSheet As Object    'Excel objects
    Public WorkSheetName As String
    Public bOK As Boolean
    Public bLimitedVersion As Boolean = True
    Public bShowWelcome As Boolean = True
    Public Helpfile As String

    ''' <summary>
    ''' Starts a separate Excel instance, opens the file and stores the name of its first worksheet
    ''' in WorkSheetName; the local OExcel hides the module-level one. On failure WorkSheetName
    ''' keeps its old value and a message is shown.
    ''' </summary>
    Sub GetWorkBookName(ByRef ExcelFile As String)
        Dim OExcel As Excel.Application = Nothing
        Try

            OExcel = New Excel.ApplicationClass
            OExcel.Workbooks.Open(ExcelFile)
            Dim OBook As Excel.Workbook = OExcel.Workbooks(1)
            Dim OSheet As Excel.Worksheet = OBook.Worksheets(1)
            WorkSheetName = OSheet.Name
            OSheet = Nothing : OBook = Nothing
            OExcel.Quit()
            OExcel = Nothing
            GC.Collect()
        Catch ex As Exception
            QuitHiddenExcel(OExcel)
            OExcel = Nothing
            GC.Collect()
            MessageBox.Show("Unable to find Excel WorkSheet Name." & vbCrLf & ex.Message, "WorkSheet Name.", MessageBoxButtons.OK)
        End Try

    End Sub

    Sub Form_Center(ByRef F As Form)
        ' The division yields a Double that is rounded when stored; a 1920-pixel screen and an
        ' 801-pixel form give 559.5, which rounds to the even 560.
        F.Left = (Screen.PrimaryScreen.Bounds.Width - F.Width) / 2
        F.Top = (Screen.PrimaryScreen.Bounds.Height - F.Height) / 2
    End Sub

    <STAThread()> Sub Main()
        Helpfile = Application.StartupPath & "\ETRHelp.chm"
        ' Both keyword tables must exist before any preferences file is read or written.
        EtCreator.InitKeyWords()
        Pref.InitKeyWords()
        CheckTrialVersion()

        frmMain = New Mainfrm
        frmMain.Visible = True

        Application.Run(frmMain)

    End Sub

    Sub CheckTrialVersion()
        Dim Runs As Integer = 1
        Dim Init As Date = Now
        Dim IDays As Integer = 0
        Dim regKey As Microsoft.Win32.RegistryKey
        Dim Initstr As String

        ' The key is opened writable so Runs and Init can be updated below.
        regKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\\Fabrikam Software\\ETR", True)
        If regKey Is Nothing Then
            ' A first run stores today's date and Runs 1, which the read below then raises to 2.
            regKey = Registry.CurrentUser.CreateSubKey("SOFTWARE\\" + "Fabrikam Software\\ETR")
            regKey.SetValue("Init", Now.ToShortDateString)
            regKey.SetValue("Runs", 1)
        End If

        If Not regKey Is Nothing Then
            Try
                ' A missing Runs value counts as 0; a stored date that cannot be converted falls
                ' to the Catch, which restarts at 1 and today.
                Runs = CInt(regKey.GetValue("Runs", 0)) + 1
                Initstr = regKey.GetValue("Init", Now.ToShortDateString)
                If Len(Trim(Initstr)) > 0 Then
                    Init = Initstr
                End If
            Catch
                Runs = 1
                Init = Now
            End Try

            IDays = DateDiff(DateInterval.Day, Init, Now)

            regKey.SetValue("Runs", Runs)

            ' Init is rewritten only on the day it was first set, so the stored start date
            ' otherwise stays fixed.
            If IDays = 0 Then regKey.SetValue("Init", Now.ToShortDateString)

        End If

        regKey.Close()
    End Sub

    Sub ShowHelp()
        frmMain.HP.HelpNamespace = Helpfile
        Help.ShowHelp(frmMain, frmMain.HP.HelpNamespace)
    End Sub

    ''' <summary>
    ''' Selects which kind of data source is in use.
    ''' </summary>
    Public Enum eDBType
        Access
        SqlServer
        Oracle
        Excel
        MySql
    End Enum

End Module

Public Class clsPref
    Public PreferencesFile As String
    ''' <summary>
    ''' Index 0 of each array is unused; entries run from 1 to NKeyWords. KeyWordsI keeps the file
    ''' order, and KeyWords is the copy handed to SortCWB with IKeyWordCode, which starts as 1 to
    ''' NKeyWords.
    ''' </summary>
    Public NKeyWords As Integer = 10, KeyWordsI() As String, KeyWords() As String, IKeyWordCode() As Integer
    Private SRLine As String
    Public DefSFDir As String = ""
    Public DefDBDir As String = ""
    Public DefExDir As String = ""
    Public DefMDADir As String = ""
    ''' <summary>
    ''' Read replaces this default when the file has a /MDAccess_Directory= line.
    ''' </summary>
    Public MDAccessDir As String = "C:\Program Files\Fabrikam Software\MDAccess 2.6.7"
    Public DefSqlServerServer As String = ""
    Public DefSqlServerDatabase As String = ""
    Public DefSqlServerMDADatabase As String = ""

    Public bPOD As Boolean = False
    Private SR As StreamReader
    Public bPreferencesFileExists As Boolean

    ''' <summary>
    ''' Returns False for a blank setting or a folder that cannot be created, after showing why, and
    ''' True if the folder already exists or was made.
    ''' </summary>
    Function CreateFolder(ByVal strPrefDir As String, ByVal strSetting As String) As Boolean
        If strSetting.Trim.Length = 0 Then
            Return False
        ElseIf Directory.Exists(strSetting) Then
            strPrefDir = strSetting
            Return True
        Else
            Try
                Dim sr As System.IO.DirectoryInfo
                sr = System.IO.Directory.CreateDirectory(strSetting)
                strPrefDir = sr.FullName
                Return True
            Catch ex As Exception
                MessageBox.Show("Folder: " & strSetting & " could not be created." & vbCrLf & vbCrLf & ex.Message)
                Return False
            End Try
        End If
    End Function

    Sub InitKeyWords()
        Dim i As Integer

        ReDim KeyWordsI(NKeyWords)
        ReDim KeyWords(NKeyWords)
        ReDim IKeyWordCode(NKeyWords)

        KeyWordsI(1) = "/SaveFile_Directory="
        KeyWordsI(2) = "/End="
        KeyWordsI(3) = "/DB_Directory="
        KeyWordsI(4) = "/Excel_Directory="
        KeyWordsI(5) = "/MDA_Directory="
        KeyWordsI(6) = "/POD="
        KeyWordsI(7) = "/MDAccess_Directory="
        KeyWordsI(8) = "/DefSqlServerServer="
        KeyWordsI(9) = "/DefSqlServerDatabase="
        KeyWordsI(10) = "/DefSqlServerMDADatabase="

        For i = 1 To NKeyWords
            KeyWords(i) = KeyWordsI(i)
            IKeyWordCode(i) = i
        Next i

        Call GenSubs.GSubs.SortCWB(KeyWords, KeyWords, IKeyWordCode, NKeyWords, 1)

    End Sub
    ''' <summary>
    ''' Returns False only at the end of the stream. Blank lines, lines not starting with "/" and
    ''' lines without "=" return True with an empty Keyword, which matches no Case in Read and is
    ''' skipped.
    ''' </summary>
    Private Function ReadRec(ByRef SRLine As String, ByRef Keyword As String, ByRef Valu As String, ByRef ICurKeyWord As Integer) As Boolean
        Dim i As Integer
        SRLine = SR.ReadLine
        If SRLine Is Nothing Then
            Return False
        End If
        Valu = ""
        Keyword = ""

        If ICurKeyWord > 0 Then
            ICurKeyWord = 0
        End If

        If Len(SRLine) = 0 Then Return True

        ' The keyword runs up to and including the first "=", and the value is the rest. For
        ' example, "/DB_Directory=C:\Data" gives Keyword "/DB_Directory=" and Valu "C:\Data".
        Dim position As Integer = SRLine.IndexOf("=")

        If SRLine.StartsWith("/") And position > 0 Then
            Keyword = SRLine.Substring(0, position + 1)
            ' A line ending in "=" leaves Valu empty.
            If SRLine.Length > position + 1 Then
                Valu = SRLine.Substring(position + 1)
            End If

            ' An i of 0 means no match; otherwise the found position is mapped through
            ' IKeyWordCode.
            Call SrchCL(Keyword, KeyWords, NKeyWords, i, ICurKeyWord, -1)
            If i = 0 Then
                ICurKeyWord = 0
            Else
                ICurKeyWord = IKeyWordCode(ICurKeyWord)
            End If

        End If
        Return True
    End Function
    Sub Edit()
        Dim Pref As New frmPreferences()
        If bPreferencesFileExists = False Then
            ' Without a saved file the dialog starts from default folder names.
            Pref.SetDefaultFolderNames()
        End If
        Pref.ShowDialog()
        Pref.Dispose()      ' as the welcome form is: Mono's finalizer of an undisposed dialog can end the program
    End Sub
    Sub Write()

        Dim Fil As StreamWriter

        If Len(PreferencesFile) = 0 Then Return

        If FileExists(PreferencesFile) = True Then
            ' The old file is removed so the new contents fully replace it.
            Kill(PreferencesFile)
        End If

        Fil = New StreamWriter(PreferencesFile)

        ' Every keyword except /POD= is written, and /End= comes last so Read stops there.
        Fil.WriteLine(KeyWordsI(1) & DefSFDir)
        Fil.WriteLine(KeyWordsI(3) & DefDBDir)
        Fil.WriteLine(KeyWordsI(4) & DefExDir)
        Fil.WriteLine(KeyWordsI(5) & DefMDADir)
        Fil.WriteLine(KeyWordsI(7) & MDAccessDir)
        Fil.WriteLine(KeyWordsI(8) & DefSqlServerServer)
        Fil.WriteLine(KeyWordsI(9) & DefSqlServerDatabase)
        Fil.WriteLine(KeyWordsI(10) & DefSqlServerMDADatabase)
        Fil.WriteLine(KeyWordsI(2)) 'End
        Fil.Close()
    End Sub
    Sub Read()
        Dim End_Read As Boolean, ICurKeyWord As Integer
        Dim KeyWord, Valu As String
        KeyWord = ""
        Valu = ""

        If FileExists(PreferencesFile) = False Then Return

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        SR = New StreamReader(PreferencesFile)
        End_Read = False

        ' Keywords are matched by their full text, "=" included; unknown ones are ignored and a
        ' repeated keyword keeps its last value. A file without /End= is read to its end.
        Do While ReadRec(SRLine, KeyWord, Valu, ICurKeyWord)
            Select Case KeyWord
                Case KeyWordsI(2)  'End
                    End_Read = True
                    Exit Do

                Case KeyWordsI(1)  'SaveFile_Directory=
                    DefSFDir = Valu

                Case KeyWordsI(3)  'DB_Directory
                    DefDBDir = Valu

                Case KeyWordsI(4)  'Excel_Directory
                    DefExDir = Valu

                Case KeyWordsI(5)  'MDA_Directory
                    DefMDADir = Valu

                Case KeyWordsI(6) 'POD
                    ' Any /POD= line sets the flag, whatever its value.
                    bPOD = True

                Case KeyWordsI(7) 'MDAccess_Directory
                    MDAccessDir = Valu

                Case KeyWordsI(8) 'DefSqlServerServer
                    DefSqlServerServer = Valu

                Case KeyWordsI(9) 'DefSqlServerDatabase
                    DefSqlServerDatabase = Valu

                Case KeyWordsI(10) 'DefSqlServerMDADatabase
                    DefSqlServerMDADatabase = Valu

            End Select

            If End_Read = True Then Exit Do

        Loop
        ' The MDA database name goes into both strDatabase and strDbFile.
        DBI.strDatabase = DefSqlServerMDADatabase
        DBI.strServer = DefSqlServerServer
        DBI.strDbFile = DefSqlServerMDADatabase

        Msg = ""

        SR.Close()

        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Public Sub New()
        ' The folder sits at the root of the startup drive, so a program started from C:\Apps\ETR
        ' uses C:\MDAccess\ETRPreferences.txt. The file name is set even when the folder cannot be
        ' created.
        Dim strDir As String = System.IO.Path.GetPathRoot(Application.StartupPath) & "MDAccess"
        CreateFolder(strDir, strDir)
        PreferencesFile = strDir & "\ETRPreferences.txt"
    End Sub

End Class
