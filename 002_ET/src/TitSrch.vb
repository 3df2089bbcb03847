Option Strict Off
Option Explicit On

Imports GenSubs.GSubs

Friend Class TitSrch
	Inherits System.Windows.Forms.Form

#Region "Upgrade Support "
    Private Shared m_vb6FormDefInstance As TitSrch
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As TitSrch
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' Tells the constructor to record this new form as the default instance.
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New TitSrch()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As TitSrch)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region
    '
    Const NWordDlm As Short = 4
    '
    Dim ICaseSense As Integer
    Dim ISrchType As Integer
    Dim IWildCard As Integer
    Dim strCurSrch As String
    Dim strWordDlm(NWordDlm) As String
    '
    Public Desc As String 'Container that holds String I am to search for
    Dim strSrchA( ) As String
    Dim ISrchSel() As Integer 'Container of Indices of Selections that match my criteria
    Public NSrch As Integer 'Number entered on Container before setting
    Public NFnd As Integer 'Number Found For Search
    Public ICancel As Integer 'Was Modal Cancelled?
    Dim Selat As clsETEleTab
    '
	Public Sub Setup(ByRef SelAtI As clsETEleTab, ByRef Frm As System.Windows.Forms.Form)
    	'
    	Selat = SelAtI
    	ICancel = False 'Assume Not Cancelled
    	NSrch = Selat.NAvl  'Get number of items
    	Desc = Selat.Desc   'Get Descriptor string
        '
        ReDim ISrchSel(NSrch)
        '
        '
        ReDim strSrchA(NSrch)
        '
        Dim I As Integer
        '
        For I = 1 To NSrch
            strSrchA(I) = Selat.Display(Selat.Elecrd(I))
        Next
        '
        'The following moves the form into position such that its Right top is at top of containg form
        '
        Me.Top = Frm.Top
        ' Aligns this form's right edge with the caller's right edge.
        Me.Left = Frm.Left + Frm.Width - Me.Width
        '
        '
	End Sub
	
	Public Sub Retrn()
			'
		Selat.IModalCancel = ICancel
		'
		If ICancel Or (NFnd <= 0) Then Exit Sub
		'
		Selat.NAvl = NFnd
		Dim I As Integer
		For I = 1 To NFnd
			' ISrchSel holds ascending positions with ISrchSel(I) >= I, so this in-place
			' compaction never reads a slot it has already overwritten. The positions are those of
			' Elecrd when Setup ran.
			Selat.Elecrd(I) = Selat.Elecrd(ISrchSel(I))
		Next I
		'This assumes both tables are of equal size
		Selat.IFullTable = False
		'
	End Sub
	
	Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
			ICancel = 1
			NFnd = 0
			Call Retrn()
			Me.Close()
	End Sub
	
    Private Sub chkCaseSensitive_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkCaseSensitive.CheckStateChanged
            ICaseSense = chkCaseSensitive.CheckState
    End Sub
	
    Private Sub chkRestore_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkRestore.CheckStateChanged
            ' Checking stores and empties the search text. Unchecking puts the text back only if
            ' the box is still empty.
            If chkRestore.CheckState = System.Windows.Forms.CheckState.Checked Then
                strCurSrch = Text1.Text
                Text1.Text = ""
            ElseIf Len(Text1.Text) = 0 Then
                Text1.Text = strCurSrch
            End If
    	'
            Text1.SelectionStart = Len(Text1.Text)
            Text1.Focus()
    End Sub
	
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSearch.Click, btnOK.Click
            '
            Dim LenSrch As Integer
            Dim nWildCrd As Integer
            Dim I As Integer
            Dim K As Integer
            Dim L As Integer
            Dim J As Integer
            Dim KCkMatch As Integer
            Dim SrchStr As String
            Dim ToSrchStr As String
            Dim SrchIn As String
            Dim IK As Integer
            Dim ICkLnWord As Integer
            Dim IAftrWord As Integer
            Dim ISrchMode As Integer
            '
            If eventSender Is btnOK Then
                ISrchMode = 1
            ElseIf eventSender Is btnSearch Then
                ISrchMode = 0
            End If
            '
            If Len(Text1.Text) > 0 Then strCurSrch = Text1.Text
            '
            If ICaseSense Then
                SrchStr = Text1.Text
            Else
                SrchStr = UCase(Text1.Text)
            End If
            LenSrch = Len(SrchStr)
            If LenSrch <= 0 Then
                MsgBox("First enter string to search for.", MsgBoxStyle.Information, "Enter the Search String")
                Text1.Focus()
                Exit Sub
            End If
            '
            nWildCrd = 1
            ' Pieces go in slots from 1 on, with one slot for each character of the search
            ' text. Without wildcards the whole text is the single piece, which
            ' makes ICkMatch a plain substring search.
            Dim strWildCrd(LenSrch) As String
            '
            strWildCrd(1) = SrchStr
            '
            If IWildCard = 1 Then
                nWildCrd = 0
                SrchIn = SrchStr
                Do
                    '
                    K = InStr(SrchIn, "*")
                    L = InStr(SrchIn, "?")
                    '
                    If K = 0 Then K = L 'The Wildcard occuring first is the break point
                    If L > 0 And L < K Then K = L
                    '
                    If K <= 0 Then Exit Do
                    '
                    'Use Positions K and L to break into words and wildcards
                    'K indicates which came first
                    'Put First component into list of words and configure evaluating strings
                    '
                    nWildCrd = nWildCrd + 1
                    If K = 1 Then
                        strWildCrd(nWildCrd) = Mid(SrchIn, 1, 1)
                        SrchIn = Middl(SrchIn, 2, Len(SrchIn) - 1)
                    Else
                        ' The literal text before the wildcard becomes one piece, and the wildcard
                        ' stays at the front of SrchIn for the next pass. For example, "AB*C"
                        ' gives "AB" and continues with "*C".
                        strWildCrd(nWildCrd) = Mid(SrchIn, 1, K - 1)
                        SrchIn = Mid(SrchIn, K)
                    End If
                    '
                Loop
                '
                'Put the last part into the  wildcards
                '
                If Len(SrchIn) > 0 Then
                    nWildCrd = nWildCrd + 1
                    strWildCrd(nWildCrd) = SrchIn
                End If
            End If
            '
            '
            '
            J = 0 'Accumelated Number of Selections that satisfy the search criteria
            '
            For K = 1 To NSrch
                ToSrchStr = strSrchA(K)
                ' Both the entry and the search text are upper-cased when case is ignored.
                If ICaseSense = 0 Then
                    ToSrchStr = UCase(ToSrchStr)
                End If
                ' SrchIn keeps the full entry, because the word loop below shortens ToSrchStr.
                SrchIn = ToSrchStr
                '
                ICkLnWord = 0
                If ISrchType = 1 Then
                    ' Begins-with means the first piece was found at position 1.
                    If ICkMatch(SrchIn, nWildCrd, strWildCrd) = 1 Then ICkLnWord = 1
                ElseIf ISrchType = 2 Then
                    If ICkMatch(SrchIn, nWildCrd, strWildCrd) <> 0 Then
                        ICkLnWord = 1
                    End If
                Else
                    Do
                        KCkMatch = ICkMatch(ToSrchStr, nWildCrd, strWildCrd)
                        IK = 0
                        IAftrWord = 0
                        If KCkMatch <= 0 Then Exit Do
                        L = Len(ToSrchStr)
                        If KCkMatch = 1 And Len(ToSrchStr) = Len(SrchIn) Then IK = 1
                        ' A match ending at the last character counts as ending a word, just as a
                        ' match at the start of the entry counts as starting one. The length used is that of
                        ' the typed text, including any wildcard characters.
                        If KCkMatch = L - LenSrch + 1 Then IAftrWord = 1
                        '
                        ' Check to see if the Char preceding was preceded by one of the word Dlms
                        '
                        If KCkMatch > 1 Then
                            For I = 1 To NWordDlm
                                If Mid(ToSrchStr, KCkMatch - 1, 1) = strWordDlm(I) Then
                                    IK = 1
                                    Exit For
                                End If
                            Next I
                        End If
                        '
                        ' Check to see if the Char after was followed by one of the word Dlms
                        '
                        If KCkMatch < L - LenSrch + 1 Then
                            For I = 1 To NWordDlm
                                If Mid(ToSrchStr, KCkMatch + LenSrch, 1) = strWordDlm(I) Then
                                    IAftrWord = 1
                                    Exit For
                                End If
                            Next I
                        End If
                        If IK = 1 And IAftrWord = 1 Then
                            ICkLnWord = 1
                            Exit Do
                        End If
                        '
                        ' Now we search for another occurence
                        '
                        If KCkMatch + LenSrch >= L Then Exit Do 'We are done
                        ' Skips the match but keeps the character after it, so it can be tested
                        ' as the one before the next match. Example: in "CATS CAT" the search "CAT" fails at 1
                        ' because "S" follows. It continues with "S CAT" and matches at 3, with the
                        ' space before it.
                        ToSrchStr = Mid(ToSrchStr, KCkMatch + LenSrch)
                        '
                    Loop
                End If
                '
                'Now ICkLnWord is set to true if it satisfies the search
                '
                If ICkLnWord = 1 Then
                    J = J + 1
                    If ISrchMode = 1 Then
                        ' Only OK records positions; Search only counts.
                        ISrchSel(J) = K
                    End If
                End If
                '
            Next K
            'J now gives the number of selections that satisfy the search criteria
            If ISrchMode = 0 Then
                If Len(Desc) <= 0 Then
                    Label2.Text = "Number of Selections matched:" & Str(J)
                Else
                    Label2.Text = "Number of " & Plrl(Desc) & " matched:" & Str(J)
                End If
            Else
                If J = 0 Then
                    MsgBox("No Matches Found.", MsgBoxStyle.Information, "No Matches")
                    NFnd = 0
                Else
                    NFnd = J
                End If
                Retrn()
                Me.Close()
            End If
            '
    End Sub
	
	Private Sub TitSrch_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
    	'
    	strWordDlm(1) = " "
    	strWordDlm(2) = "."
    	strWordDlm(3) = "_"
    	strWordDlm(4) = ","
    	'
	    chkCaseSensitive.CheckState = ICaseSense
    	' 0 means no mode has been chosen yet, so Begins With is the default.
    	If ISrchType <= 0 Then ISrchType = 1
    	If ISrchType = 1 Then optBeginsWith.Checked = True
    	If ISrchType = 2 Then optContainsString.Checked = True
    	If ISrchType = 3 Then optContainsWord.Checked = True
		'
        Text1.Text = strCurSrch
		'
        Text1.SelectionStart = 0
        Text1.SelectionLength = Len(strCurSrch)
        If Len(Desc) > 0 Then
            Label2.Text = "Number of " & Plrl(Desc) & " matched:"
            Me.Text = Sing(Selat.Desc) & " Search By Name"
        Else
            Label2.Text = "Number of Selections matched:"
            Me.Text = "Search By Name"
        End If
    	'
    	chkWildcards.CheckState = System.Windows.Forms.CheckState.Checked
    	'
	End Sub
	
	Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optBeginsWith.CheckedChanged, optContainsString.CheckedChanged, optContainsWord.CheckedChanged
    		'
    		'The following makes certain the Wild Cards check box appropriately represented
    		'IF ISRCHTYPE=3 (Truly contains suppress wild card check-off, else if beign or contains
    		' make certain wild cards appear
            If eventSender.Checked Then
                If eventSender Is optContainsWord Then
                    Me.chkWildcards.CheckState = System.Windows.Forms.CheckState.Unchecked
                    Me.chkWildcards.Visible = False
                Else
                    Me.chkWildcards.Visible = True
                End If
            End If
		'
	End Sub
	
	Private Sub chkWildcards_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkWildcards.CheckStateChanged
			' Load sets this box checked, so wildcards are on each time the form loads.
			IWildCard = System.Math.Abs(chkWildcards.CheckState)
	End Sub
	
    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
            ' Setting the text to empty does not pass this test, so the clear done by checking
            ' Clear/Restore leaves that box checked.
            If Len(Text1.Text) > 0 Then chkRestore.CheckState = System.Windows.Forms.CheckState.Unchecked

    End Sub
	
    ''' <summary>
    ''' Returns 0 when the pieces cannot be matched in order. Otherwise it returns 1 when the
    ''' pattern starts with '*', or else the position in strCheck where the match begins. Text
    ''' after the last piece is never checked, so a match is not tied to the end of strCheck.
    ''' </summary>
    Public Function ICkMatch(ByRef strCheck As String, ByRef NLookFor As Integer, ByRef strNLookFors() As String) As Integer
            Dim iRet As Integer
            Dim I As Integer
            Dim KMtch As Integer
            Dim LSrch As Integer
            Dim LookIn As String
            Dim LastLook As String
            '
            iRet = 1
            LookIn = ""
            LastLook = ""
            '
            LookIn = strCheck
Top:
            For I = 1 To NLookFor
                ' A '*' consumes nothing itself. It moves the scan to the first occurrence of the
                ' next literal piece, which that piece then consumes. A trailing '*' or one before a '?' does nothing.
                If strNLookFors(I) = "*" Then
                    If I < NLookFor AndAlso strNLookFors(I + 1) <> "?" Then
                        KMtch = InStr(LookIn, (strNLookFors(I + 1)))
                        If KMtch = 0 Then
                            iRet = 0
                            Exit For
                        Else
                            LookIn = Mid(LookIn, KMtch)
                        End If
                    End If
                ElseIf strNLookFors(I) = "?" Then
                    If I = 1 Then iRet = Len(strCheck) - Len(LookIn) + 1 ' where this try begins in strCheck
                    ' A '?' consumes exactly one character and fails when none is left.
                    If Len(LookIn) > 1 Then
                        LookIn = Mid(LookIn, 2)
                    ElseIf Len(LookIn) = 1 Then
                        LookIn = ""
                    Else
                        iRet = 0
                        Exit For
                    End If
                Else
                    LSrch = Len(strNLookFors(I))
                    If I = 1 Then
                        KMtch = InStr(LookIn, strNLookFors(1))
                        If KMtch = 0 Then
                            iRet = 0
                            Exit For
                        Else
                            iRet = KMtch + Len(strCheck) - Len(LookIn) ' in strCheck, not in the text left
                            LookIn = Mid(LookIn, KMtch + LSrch)
                        End If
                    Else
                        ' After the first element, each literal must follow directly at the
                        ' current position. On a mismatch the scan returns to the text left after
                        ' the first element's match (one character past it when that element is '*')
                        ' and starts over, so the first literal is
                        ' sought again further right.
                        If strNLookFors(I) = Middl(LookIn, 1, LSrch) Then
                            LookIn = Middl(LookIn, LSrch + 1, Len(LookIn) - LSrch)
                        Else
                            'Try Skipping the First Letter
                            LookIn = LastLook
                            GoTo Top
                        End If
                    End If
                End If
                ' After a leading '*' the next try starts one character on, so it cannot repeat this one.
                If I = 1 Then LastLook = If(strNLookFors(1) = "*", Mid(LookIn, 2), LookIn)
            Next I
            ICkMatch = iRet
    End Function

    Private Sub optContainsString_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optContainsString.CheckedChanged
        ISrchType = 2
    End Sub

    Private Sub optBeginsWith_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optBeginsWith.CheckedChanged
        ISrchType = 1
    End Sub

    Private Sub optContainsWord_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optContainsWord.CheckedChanged
        ISrchType = 3
    End Sub
End Class
