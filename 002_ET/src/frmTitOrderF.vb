''' <summary>
''' A dialog that lets the user choose which attributes of the selection object Selat sort and
''' display element-table entries, and set hierarchy and layout flags. Load fills two checked lists
''' from Selat: sortable attributes, which skip display-only ones, and all attributes plus the extra
''' name entry at index NAtFlds+1. It then pre-checks the current choices. Checking an item appends
''' it to the matching ordered list and unchecking removes it, so the order of checks becomes the
''' sort or display order. OK maps the ordered lists back to attribute indices, compares them and
''' the flags with Selat to set IChanged, writes the results into Selat and sets ICancel to 0. Selat
''' must be assigned before the form loads.
''' </summary>
Friend Class frmTitOrderF
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set to 1 on load and to 0 only when OK commits, so a caller can tell after closing whether
    ''' the settings were applied.
    ''' </summary>
    Public ICancel As Integer
    Public Selat As clsETEleTab ' Pointer to selection object
    Public NAtSrt As Integer ' Number of Sort attributes
    Public NAtDsp As Integer ' Number of Display attributes
    ''' <summary>
    ''' Becomes 1 when any sort or display choice or flag differs from Selat, and is copied to
    ''' Selat.IChanged on OK.
    ''' </summary>
    Public IChanged As Integer ' flag for whether attributes or h changed
    ''' <summary>
    ''' One-based; the last used slot holds NAtFlds+1, appended after the user's sort attributes.
    ''' </summary>
    Private IAtSrt() As Integer ' Index (selection object) of each sort attribute
    Private IAtDsp() As Integer ' Index (selection object) of each display attribute
    Private IHierVal As Integer ' Hierarchy true/false
    Private IncludeFldName As Integer ' Include attribute name
    Private ISepNodesLeaves As Integer ' Separate Nodes and Contents
    Private ILVAvail As Integer ' Display Available in Columns
    Private NAvlSrt As Integer ' Number of Available (for Sort) attributes
    ''' <summary>
    ''' Maps a one-based position in lbAvlOrd to an attribute index, because display-only attributes
    ''' are skipped there; if attribute 2 is display-only, list item 2 is attribute 3 and
    ''' IAvlSrt(2)=3.
    ''' </summary>
    Private IAvlSrt() As Integer ' Index (selection object) of available
    Private ISelMode As Integer 'Selection mode: Multiselect=1, singleselect=0
    Private bDateTrunc As Boolean ' DateTruncation (vs start date sort)

    Public Sub New()
        MyBase.New()
        ' A form created through DefInstance registers itself via the initializing flag; otherwise
        ' it becomes the default only if it is the startup form.
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' If the entry point lookup throws, the instance simply isn't registered as the
                ' default.
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#Region "Upgrade Support "
    Private Shared m_vb6FormDefInstance As frmTitOrderF
    Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>
    ''' Creates a new form lazily when none exists or the previous one was disposed, setting the
    ''' flag around New so the constructor registers it.
    ''' </summary>
    Public Shared Property DefInstance() As frmTitOrderF
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmTitOrderF
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmTitOrderF)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Closes without touching Selat, leaving ICancel at the 1 set on load.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnHelp.Click
        ' The help keyword depends on whether Selat's builder reports external access.
        HP.HelpNamespace = Selat.Helpfile
        If Selat.MDABuilder.bMDAccess Then
            Help.ShowHelp(Me, HP.HelpNamespace, HelpNavigator.KeywordIndex, "External Element Table Organize")
        Else
            Help.ShowHelp(Me, HP.HelpNamespace, HelpNavigator.KeywordIndex, "Element Table Organize")
        End If
    End Sub
    Private Sub Check2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chklv.CheckStateChanged
        ' Unchecked and Checked convert to 0 and 1.
        ILVAvail = Math.Abs(CInt(chklv.CheckState))
    End Sub
    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
        '   Validate the menu data, then store selections in selection object

        ReDim IAtSrt(Selat.NAtFlds + 1)
        ' Sized to NAtFlds+1 so the name entry or sort terminator at index NAtFlds+1 has a slot.
        ReDim IAtDsp(Selat.NAtFlds + 1)
        Dim K As Integer

        NAtSrt = 0
        ' Items are matched by their title text; the first matching position K in the available
        ' list gives the attribute through IAvlSrt(K), and an unmatched item leaves its slot at 0.
        For I As Integer = 1 To lbSelOrd.Items.Count
            NAtSrt = NAtSrt + 1
            For K = 1 To lbAvlOrd.Items.Count
                If lbSelOrd.Items(I - 1) = lbAvlOrd.Items(K - 1) Then
                    IAtSrt(NAtSrt) = IAvlSrt(K)
                    Exit For
                End If
            Next K
        Next I

        ' NAtSrt counts this terminator, so two chosen sort attributes give NAtSrt = 3.
        NAtSrt = NAtSrt + 1
        IAtSrt(NAtSrt) = Selat.NAtFlds + 1

        NAtDsp = 0
        Dim IDspName As Integer = 0
        For I As Integer = 1 To lbSelDsp.Items.Count
            NAtDsp = NAtDsp + 1
            For K = 1 To lbAvlDsp.Items.Count
                If lbSelDsp.Items(I - 1) = lbAvlDsp.Items(K - 1) Then
                    ' The display list holds every attribute in index order with the name last, so
                    ' position K is the attribute index itself.
                    IAtDsp(NAtDsp) = K
                    If K = Selat.NAtFlds + 1 Then IDspName = 1
                    Exit For
                End If
            Next K
        Next I

        ' The question is asked once per selection object, since bNameAsked is set whatever the
        ' answer.
        If IDspName = 0 And Not Selat.bNameAsked Then
            K = MsgBox("Add the " & Selat.AtFldTit(Selat.NAtFlds + 1) & " to the Display List?", MsgBoxStyle.YesNo, _
                       "Add the " & Selat.AtFldTit(Selat.NAtFlds + 1) & "?")
            Selat.bNameAsked = True
            If K = MsgBoxResult.Yes Then
                NAtDsp = NAtDsp + 1
                IAtDsp(NAtDsp) = Selat.NAtFlds + 1
            End If
        End If
        ' The display list may not be empty; it falls back to the name entry alone.
        If NAtDsp = 0 Then
            NAtDsp = NAtDsp + 1
            IAtDsp(NAtDsp) = Selat.NAtFlds + 1
        End If
        ' NAtSrt < 2 means only the terminator is present. Hierarchy is unchecked and the form
        ' stays open, so the user must press OK again and the lists are rebuilt then.
        If chkHierOn.Checked And NAtSrt < 2 Then
            MessageBox.Show("No Sort Attributes have been selected.  Therefore hierarchy will be turned off.", _
                            "No Sort Attributes selected.", MessageBoxButtons.OK, MessageBoxIcon.Information)
            chkHierOn.Checked = False
        Else
            ' Compares the new counts and index arrays with the ones currently stored in Selat.
            If NAtSrt <> Selat.NAtrSrt Then
                IChanged = 1
            End If
            For I As Integer = 1 To NAtSrt
                If IAtSrt(I) <> Selat.IAtrSrtP(I) Then
                    IChanged = 1
                    Exit For
                End If
            Next I
            If NAtDsp <> Selat.NAtrDsp Then
                IChanged = 1
            End If
            For I As Integer = 1 To NAtDsp
                If IAtDsp(I) <> Selat.IAtrDspP(I) Then
                    IChanged = 1
                    Exit For
                End If
            Next I
            ' CInt(True) is -1 in Visual Basic, so Math.Abs turns a checked box into 1.
            IHierVal = Math.Abs(CInt(chkHierOn.Checked))
            IncludeFldName = Math.Abs(CInt(chkIncAtName.Checked))
            ISepNodesLeaves = Math.Abs(CInt(chkSepNodesContents.Checked))
            ILVAvail = Math.Abs(CInt(chklv.Checked))

            If Selat.IncludeFldName <> IncludeFldName Then
                IChanged = 1
            End If
            If Selat.ISepNodesLeaves <> ISepNodesLeaves Then
                IChanged = 1
            End If
            If Selat.ILVAvail <> ILVAvail Then
                IChanged = 1
            End If
            If Selat.IHierOn <> IHierVal Then
                IChanged = 1
            End If

            ' Only a changed layout offers to keep existing selections; answering No clears them
            ' with SetZeroSel before the new display and sort arrays are stored.
            If IChanged <> 0 Then
                If Selat.Nse > 0 Then
                    Dim strAns As DialogResult = MessageBox.Show("Preserve the current Selections?" & vbNewLine, _
                                                                 "Keep Current Selections?", _
                                                                 MessageBoxButtons.YesNo, _
                                                                 MessageBoxIcon.Question)
                    If strAns = Windows.Forms.DialogResult.No Then
                        Selat.SetZeroSel()
                    End If
                End If
                Selat.SetDisplay(NAtDsp, IAtDsp)
                Selat.SetSort(NAtSrt, IAtSrt)
            End If
            ' The flags are written back even when nothing changed.
            Selat.IHierOn = IHierVal
            Selat.IncludeFldName = IncludeFldName
            Selat.ISepNodesLeaves = ISepNodesLeaves
            Selat.ILVAvail = ILVAvail
            Selat.IChanged = IChanged
            ICancel = 0
            Close()
        End If

    End Sub

    Private Sub TitOrderF_Load( _
                               ByVal eventSender As System.Object, _
                               ByVal eventArgs As System.EventArgs) _
                               Handles MyBase.Load
        '  Set up defaults and show the menu
        SelMenuSubs.Form_Center(Me)

        Dim I, K, IDE As Integer
        Dim L2, L4, L6, L8 As Integer

        ' L6 is the number of visible buttons, spaced half a button apart. Example: width 400,
        ' button 80, IHelpOn 1 gives L6=3, L8=400-(240+80)=80, so OK sits at 40, Cancel at 160 and
        ' Help at 280.
        L2 = Me.btnOK.Width \ 2
        L6 = 2 + Selat.IHelpOn
        L8 = Me.Width - (L6 * Me.btnOK.Width + (L6 - 1) * L2)
        Me.btnOK.Left = L8 \ 2

        L4 = Me.btnOK.Left + Me.btnOK.Width + L2
        Me.btnCancel.Left = L4
        L4 = Me.btnCancel.Left + Me.btnOK.Width + L2
        Me.btnHelp.Left = L4
        ' A nonzero IHelpOn shows the button.
        Me.btnHelp.Visible = Selat.IHelpOn

        ' Stays 1 unless OK commits.
        ICancel = 1
        IChanged = 0
        lbAvlOrd.Items.Clear()
        ReDim IAvlSrt(Selat.NAtFlds + 1)
        lbAvlOrd.Items.Clear()
        lbAvlDsp.Items.Clear()
        '  Default setup
        NAvlSrt = 0
        ' The sort list omits display-only attributes, but the display list includes every
        ' attribute.
        For I = 1 To Selat.NAtFlds
            If Selat.DspOnly(I) = 0 Then
                NAvlSrt = NAvlSrt + 1
                IAvlSrt(NAvlSrt) = I
                lbAvlOrd.Items.Add(Selat.AtFldTit(I), False)
            End If
            lbAvlDsp.Items.Add(Selat.AtFldTit(I), False)
        Next I
        ' The name entry ends the display list, at position NAtFlds+1.
        lbAvlDsp.Items.Add(Selat.AtFldTit(Selat.NAtFlds + 1), False)
        ' Each pre-check raises ItemCheck, which appends the title to lbSelOrd, so the ordered
        ' list is rebuilt in Selat's sort order. The terminator NAtFlds+1 matches no available
        ' entry and is skipped.
        For K = 1 To Selat.NAtrSrt
            IDE = 0
            For I = 1 To NAvlSrt
                If Selat.IAtrSrtP(K) = IAvlSrt(I) Then
                    IDE = 1
                    Exit For
                End If
            Next I
            If IDE = 1 Then lbAvlOrd.SetItemChecked(I - 1, True)
        Next K

        ' Display indices map directly to list positions, so no lookup table is needed.
        For K = 1 To Selat.NAtrDsp
            IDE = 0
            For I = 1 To Selat.NAtFlds + 1
                If Selat.IAtrDspP(K) = I Then
                    IDE = 1
                    Exit For
                End If
            Next I
            If IDE = 1 Then lbAvlDsp.SetItemChecked(I - 1, True)
        Next K


        '  Include Attribute Name flag
        IHierVal = Selat.IHierOn
        ' The stored 0 or 1 is used directly as Unchecked or Checked.
        chkHierOn.CheckState = IHierVal
        IncludeFldName = Selat.IncludeFldName
        chkIncAtName.CheckState = IncludeFldName
        ISepNodesLeaves = Selat.ISepNodesLeaves
        chkSepNodesContents.CheckState = ISepNodesLeaves
        ILVAvail = Selat.ILVAvail
        chklv.CheckState = ILVAvail

    End Sub
    ''' <summary>
    ''' Each SetItemChecked raises ItemCheck, so all items are appended to the sort order in list
    ''' order.
    ''' </summary>
    Private Sub btnOrdSelectAll_Click(ByVal sender As Object, _
                           ByVal e As System.EventArgs) _
                           Handles btnOrdSelectAll.Click
        Dim ItemIdx As Integer
        For ItemIdx = 1 To lbAvlOrd.Items.Count
            lbAvlOrd.SetItemChecked(ItemIdx - 1, True)
        Next
    End Sub

    Private Sub btnOrdUnSelectAll_Click(ByVal sender As Object, _
                           ByVal e As System.EventArgs) _
                           Handles btnOrdUnSelectAll.Click
        Dim ItemIdx As Integer
        For ItemIdx = 1 To lbAvlOrd.Items.Count
            lbAvlOrd.SetItemChecked(ItemIdx - 1, False)
        Next
    End Sub
    ''' <summary>
    ''' ItemCheck fires before the state changes, so an item still found in CheckedItems is being
    ''' unchecked. The scan of lbSelOrd keeps titles from being added twice or removed when absent.
    ''' </summary>
    Private Sub lbAvlOrd_ItemCheck(ByVal sender As Object, _
                                    ByVal e As System.Windows.Forms.ItemCheckEventArgs) _
                                    Handles lbAvlOrd.ItemCheck
        Dim I, IChecked As Integer
        Dim bChecked As Boolean = True

        For Each c In lbAvlOrd.CheckedItems
            If c = lbAvlOrd.Items(e.Index) Then bChecked = False
        Next
        If bChecked = True Then
            IChecked = 0
            For I = 1 To lbSelOrd.Items.Count
                If lbAvlOrd.Items(e.Index) = lbSelOrd.Items(I - 1) Then IChecked = 1
            Next
            If IChecked = 0 Then lbSelOrd.Items.Add(lbAvlOrd.Items(e.Index))
        Else
            IChecked = 0
            For I = 1 To lbSelOrd.Items.Count
                If lbAvlOrd.Items(e.Index) = lbSelOrd.Items(I - 1) Then IChecked = 1
            Next
            If IChecked = 1 Then lbSelOrd.Items.Remove(lbAvlOrd.Items(e.Index))
        End If
    End Sub
    ''' <summary>
    ''' Same scheme as the sort list, applied to the display lists.
    ''' </summary>
    Private Sub lbAvlDsp_ItemCheck(ByVal sender As Object, _
                                    ByVal e As System.Windows.Forms.ItemCheckEventArgs) _
                                    Handles lbAvlDsp.ItemCheck
        Dim I, IChecked As Integer
        Dim bChecked As Boolean = True
        For Each c In lbAvlDsp.CheckedItems
            If c = lbAvlDsp.Items(e.Index) Then bChecked = False
        Next
        If bChecked = True Then
            IChecked = 0
            For I = 1 To lbSelDsp.Items.Count
                If lbAvlDsp.Items(e.Index) = lbSelDsp.Items(I - 1) Then IChecked = 1
            Next
            If IChecked = 0 Then lbSelDsp.Items.Add(lbAvlDsp.Items(e.Index))
        Else
            IChecked = 0
            For I = 1 To lbSelDsp.Items.Count
                If lbAvlDsp.Items(e.Index) = lbSelDsp.Items(I - 1) Then IChecked = 1
            Next
            If IChecked = 1 Then lbSelDsp.Items.Remove(lbAvlDsp.Items(e.Index))
        End If
    End Sub

    ''' <summary>
    ''' Appends every display attribute, in list order, through ItemCheck.
    ''' </summary>
    Private Sub btnDspSelectAll_Click(ByVal sender As Object, _
                           ByVal e As System.EventArgs) _
                           Handles btnDspSelectAll.Click
        Dim ItemIdx As Integer
        For ItemIdx = 1 To lbAvlDsp.Items.Count
            lbAvlDsp.SetItemChecked(ItemIdx - 1, True)
        Next
    End Sub

    ''' <summary>
    ''' Clears the display order through ItemCheck, one item at a time.
    ''' </summary>
    Private Sub btnDspUnSelectAll_Click(ByVal sender As Object, _
                           ByVal e As System.EventArgs) _
                           Handles btnDspUnSelectAll.Click
        Dim ItemIdx As Integer
        For ItemIdx = 1 To lbAvlDsp.Items.Count
            lbAvlDsp.SetItemChecked(ItemIdx - 1, False)
        Next
    End Sub


End Class
