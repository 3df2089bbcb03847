''' <summary>
''' Lets the user choose how to build an element table for the data source in etCreater, which must
''' be set before the form loads. Load labels that data source by its database type and enables the
''' table option only for type 1. The create button opens a table-based or SQL-based dialog that
''' shares the same etCreater, and this form then closes with OK only if etCreater.et was set.
''' </summary>
Public Class frmAddEletab
    Public etCreater As clsEletabCreator
    ''' <summary>
    ''' Picks the dialog: 1 opens the table-based form, any other value the SQL form; it starts at 2
    ''' and is only ever set to 1.
    ''' </summary>
    Dim ICreateMenu As Integer = 2

    Private Sub AddEletab_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strServer As String = ""
        Dim strDatabase As String = ""
        Dim dbs As MDGenSubs.clsDataSource

        dbs = etCreater.ds

        rbSqlStatement.Enabled = True
        rbTableMenu.Enabled = False

        ' Types 3 and 1 show the parts FileParts gives for gDSN; types 4 and 2 show strDatabase
        ' and strServer directly; other types leave the labels unchanged.
        If dbs.dsInfo.IDatabaseType = 3 Then
            Label2.Text = "Name:"
            Label3.Text = "Location:"
            MDGenSubs.GSubs.FileParts(dbs.dsInfo.gDSN, strDatabase, strServer)
            lblDSName.Text = strServer
            lblDSLocation.Text = strDatabase

        ElseIf dbs.dsInfo.IDatabaseType = 1 Then
            Label2.Text = "Name:"
            Label3.Text = "Location:"

            MDGenSubs.GSubs.FileParts(dbs.dsInfo.gDSN, strDatabase, strServer)
            lblDSName.Text = strServer
            lblDSLocation.Text = strDatabase
            rbTableMenu.Enabled = True

        ElseIf dbs.dsInfo.IDatabaseType = 4 Then
            Label2.Text = "Data Catalog:"
            Label3.Text = "Data Source:"
            lblDSName.Text = dbs.dsInfo.strDatabase
            lblDSLocation.Text = dbs.dsInfo.strServer

        ElseIf dbs.dsInfo.IDatabaseType = 2 Then
            Label2.Text = "Server:"
            Label3.Text = "Database:"
            lblDSName.Text = dbs.dsInfo.strServer
            lblDSLocation.Text = dbs.dsInfo.strDatabase

        End If
    End Sub

    Private Sub btCreateETRS2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCreateET.Click

        If rbTableMenu.Checked = True Then ICreateMenu = 1
        ShowCreateEletabForm()
    End Sub

    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click

        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub btnHelp_Click(sender As Object, e As System.EventArgs) Handles btnHelp.Click
        etCreater.ShowHelp(Me, "Query Creation")
    End Sub
    Public Sub ShowCreateEletabForm()


        If ICreateMenu = 1 Then
            Dim tbleEle = New frmCreateEletabFromTable
            tbleEle.etCreater = etCreater
            tbleEle.ShowDialog()
        Else
            Dim sqlele = New frmCreateEletabFromSql
            sqlele.etCreater = etCreater
            sqlele.ShowDialog()
        End If

        ' A sub-dialog that leaves et unset ends here as Cancel, whichever dialog ran.
        If etCreater.et Is Nothing Then
            DialogResult = DialogResult.Cancel
        Else
            DialogResult = DialogResult.OK
        End If
        Me.Close()
    End Sub
End Class
