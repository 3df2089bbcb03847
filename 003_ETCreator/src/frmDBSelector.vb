''' <summary>
''' Lets the user choose either an element table definition file or a data source (Access, Oracle,
''' SQL Server, MySQL or Excel) and closes with OK once a file name is picked or the shared ds
''' reports an open database. The caller must set ds before showing the form, because Load and
''' Select read it, and etCreater before Help is used. The caller then reads bReadEtDef and
''' EtDeffile to learn which path was taken.
''' </summary>
Public Class frmDBSelector

    Public EtDeffile As String = ""
    Public I As Integer
    Public J As Integer
    ''' <summary>
    ''' True only when Select closed the form after a non-blank definition file name was chosen.
    ''' </summary>
    Public bReadEtDef As Boolean = False
    Public etCreater As clsEletabCreator
    Public ds As MDGenSubs.clsDataSource = Nothing
    Public blnDisableET As Boolean

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Each press first resets bReadEtDef and clears the current source, so an abandoned choice
    ''' leaves nothing open and the form stays up.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSelect.Click
        bReadEtDef = False
        ds.dsInfo.Clear()
        ds.Dbo.CloseDB()        ' the cleared source no longer counts as open
        Me.btnUseCurrent.Enabled = ds.Dbo.bDBOpen
        ' The definition file path returns before the open check; if no name is picked, the form
        ' stays open.
        If rbSaveFile.Checked = True Then
            MDGenSubs.GSubs.GetFileName(Pref.DefEtdDir, EtDeffile, "Select Element Table Definition File to Open", "Element Table Defs (*.etd)|*.etd|All Files (*.*)|*.*")
            If EtDeffile.Trim.Length > 0 Then
                bReadEtDef = True
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
            Exit Sub
        ElseIf rbAccess.Checked = True Then
            ' Each branch stores its own IDatabaseType code and calls OpenDataSource only after a
            ' file name or a dialog other than Cancel.
            ds.dsInfo.IDatabaseType = 1
            MDGenSubs.GSubs.GetFileName(Pref.DefDataSourceDir, ds.dsInfo.strDbFile, "Select the Data Source Access Database", "Mdb Files (*.mdb)|*.mdb|All Files (*.*)|*.*")
            If Len(ds.dsInfo.strDbFile) <> 0 Then ds.OpenDataSource()
        ElseIf rbOracle.Checked = True Then
            ds.dsInfo.IDatabaseType = 4
            Dim ora As New frmOracleConnection
            ora.dsInfo = ds.dsInfo
            ora.txtCatalog.Visible = False
            ora.lblCatalog.Visible = False
            If ora.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                ' On Cancel the server name is blanked and no open is tried, so bDBOpen stays
                ' false.
                ds.dsInfo.strServer = ""
            Else
                ds.OpenDataSource()
            End If
        ElseIf rbSqlServer.Checked = True Then
            ' The preferred SQL Server settings are copied in first so the dialog starts from
            ' them.
            Pref.DefSDSDBI.CopyTo(ds.dsInfo)
            ds.dsInfo.IDatabaseType = 2
            Dim Sql As New frmSqlConnection
            Sql.dsInfo = ds.dsInfo
            If Sql.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                ds.dsInfo.strServer = ""
            Else
                ds.OpenDataSource()
            End If
        ElseIf rbMySql.Checked = True Then
            ' No dialog is shown here; the open uses whatever dsInfo already holds.
            ds.dsInfo.IDatabaseType = 5
            Dim Sql As New frmSqlConnection
            ds.OpenDataSource()
        ElseIf rbExcelFile.Checked = True Then
            ds.dsInfo.IDatabaseType = 3
            MDGenSubs.GSubs.GetFileName(Pref.DefDataSourceDir, ds.dsInfo.strExcelFile, "Select the Data Source Excel File", "Excel Files (*.xls)|*.xls|Excel 2007 Files (*.xlsx)|*.xlsx|All Files (*.*)|*.*")
            If Len(ds.dsInfo.strExcelFile) <> 0 Then ds.OpenDataSource()
        End If

        ' Only an open source closes the form; a failed open leaves it up for another try.
        If ds.Dbo.bDBOpen = True Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub DBSelector_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = ds.strCurDataSource
        ' Use Current works only while a source is open: when the form loads, and until Select clears it.
        Me.btnUseCurrent.Enabled = ds.Dbo.bDBOpen
    End Sub

    Private Sub bCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        MyBase.Dispose()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        etCreater.HP.HelpNamespace = etCreater.Helpfile
        Help.ShowHelp(Me, etCreater.HP.HelpNamespace, HelpNavigator.KeywordIndex, "MDA Database Create with Element Selector")
    End Sub

    ''' <summary>
    ''' The value is kept as the definition file option's visibility, so setting True hides that
    ''' option.
    ''' </summary>
    Property DisableET() As Boolean
        Get
            Return Not rbSaveFile.Visible
        End Get
        Set(ByVal Value As Boolean)
            rbSaveFile.Visible = Not Value
        End Set
    End Property

    ''' <summary>
    ''' Returns OK without touching ds, so the caller keeps the source that was open at Load.
    ''' </summary>
    Private Sub btnUseCurrent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUseCurrent.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub
End Class
