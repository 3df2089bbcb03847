' Lets the user choose a data source type with radio buttons, get its location and open it through
' the shared ds object. The select handler writes the type into ds.IDBTyp, fills GlbSubs.gDSN from
' a file dialog or a connection dialog, and calls ds.OpenDataSource. ds and MDABuilder start as
' Nothing, so the caller must assign both before the form's buttons are used.
Option Strict Off
Option Explicit On

Imports GenSubs
Imports System.IO
Public Class frmDBSelector

	Public I As Integer
	Public J As Integer
    Public MDABuilder As clsMDABuilder
    Public ds As clsDataSource = Nothing
    Public blnDisableET As Boolean


    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSelect.Click

        'this sub opens the selected data source. it also sets the default data source directory
        'when a data source is selected

        If rbSaveFile.Checked Then
            'the save element table file option was selected
        ElseIf rbAccess.Checked Then

            ds.IDBTyp = eDBType.Access
            GlbSubs.gDSN = ""
            GenSubs.GSubs.GetFileName(MDABuilder.Pref.DefDataSourceDir, GlbSubs.gDSN, "Select the Data Source Access Database", "Mdb Files (*.mdb)|*.mdb|All Files (*.*)|*.*")

            ' A non-zero length counts as True, so an empty name from a cancelled file dialog
            ' skips the open.
            If Len(GlbSubs.gDSN) Then


                'the Access data source was selected, so open it
                ds.OpenDataSource(ds.IDBTyp, GlbSubs.gDSN)
            End If
        ElseIf rbOracle.Checked Then
            ds.IDBTyp = eDBType.Oracle
            Dim frm As New frmOracleConnection
            frm.txtCatalog.Visible = False
            frm.lblCatalog.Visible = False
            ' The catalog field is hidden for Oracle. A cancel clears gDSN so the final check
            ' keeps the form open.
            If frm.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                ' Opens with whatever gDSN holds after the connection dialog closes.
                ds.OpenDataSource(ds.IDBTyp, GlbSubs.gDSN)
            Else
                GlbSubs.gDSN = ""
            End If
        ElseIf rbSqlServer.Checked Then
            ds.IDBTyp = eDBType.SqlServer
            Dim frm2 As New frmSqlConnection
            If frm2.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                ds.OpenDataSource(ds.IDBTyp, GlbSubs.gDSN)
            Else
                GlbSubs.gDSN = ""
            End If
        ElseIf rbMySql.Checked Then
            ds.IDBTyp = eDBType.MySql
            ' MySQL reuses the SQL Server connection form; only IDBTyp differs.
            Dim frm2 As New frmSqlConnection
            If frm2.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                ds.OpenDataSource(ds.IDBTyp, GlbSubs.gDSN)
            Else
                GlbSubs.gDSN = ""
            End If

        ElseIf rbExcelFile.Checked Then
            ds.IDBTyp = eDBType.Excel

            GlbSubs.gDSN = ""
            GenSubs.GSubs.GetFileName(MDABuilder.Pref.DefDataSourceDir, GlbSubs.gDSN, "Select the Data Source Excel File", "Excel Files (*.xls)|*.xls|Excel 2007 Files (*.xlsx)|*.xlsx|All Files (*.*)|*.*")

            If Len(GlbSubs.gDSN) Then

                'the Excel data source was selected, so open it
                ds.OpenDataSource(ds.IDBTyp, GlbSubs.gDSN)
            End If
        End If

        ' The form closes with OK only when the open succeeded and a name was given. Otherwise it
        ' stays up for another try. The save-file branch changes nothing, so it closes only if ds
        ' was already open and gDSN was already set.
        If ds.bDBOpen And Len(GlbSubs.gDSN) > 0 Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub DBSelector_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Private Sub bCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Dispose()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        MDABuilder.HP.HelpNamespace = MDABuilder.Helpfile
        ' Opens the help file's keyword index at this dialog's topic.
        Call Help.ShowHelp(Me, MDABuilder.HP.HelpNamespace, HelpNavigator.KeywordIndex, "MDA Database Create without Element Selector")
    End Sub

    ''' <summary>
    ''' Derived from the save-file option's visibility. Setting it also selects Access, so a hidden
    ''' option cannot stay checked.
    ''' </summary>
    Public Property DisableET() As Boolean
        Get
            Return Not Me.rbSaveFile.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.rbSaveFile.Visible = Not value
            Me.rbAccess.Checked = True
        End Set
    End Property

End Class
