Partial Public Class clsMDABuilder
    ''' <summary>
    ''' MDAOutDatabaseType: the tab index of frmMDABuilder's output tabs.
    ''' </summary>
    Public Enum EOutDatabaseTypes
        eAccess
        eSQLServer
    End Enum
    ''' <summary>
    ''' MDASSAuthenticationType, and MDA's clsDBAccessInfo.IAuthType: 1 is Windows Integrated Security.
    ''' </summary>
    Public Enum ESSAuthenticationType
        eWindowsAuthentication = 1
        eSQLServerAuthentication = 2
    End Enum
    '
    '----------------------------------------
    'The MDA database to build. The .etd file reads and writes it as MDAOutDBI, the build through
    'the MDA... names below; both name the same values.
    '----------------------------------------
    '
    Public MDAOutDBI As New MDA.clsDBAccessInfo
    Public Property MDAOutDatabaseType As Integer 'EOutDatabaseTypes; IDatabaseType is 1 Access, 2 SQL Server
        Get
            Return MDAOutDBI.IDatabaseType - 1
        End Get
        Set(ByVal value As Integer)
            MDAOutDBI.IDatabaseType = value + 1
        End Set
    End Property
    Public Property MDASServer As String
        Get
            Return MDAOutDBI.strServer
        End Get
        Set(ByVal value As String)
            MDAOutDBI.strServer = value
        End Set
    End Property
    Public Property MDADb As String 'File Name for the Database to be built, or the Sql Server database name
        Get
            Return If(MDAOutDatabaseType = EOutDatabaseTypes.eAccess, MDAOutDBI.strDbFile, MDAOutDBI.strDatabase)
        End Get
        Set(ByVal value As String)
            MDAOutDBI.strDbFile = value : MDAOutDBI.strDatabase = value
        End Set
    End Property
    Public Property MDASSAuthenticationType As Integer 'ESSAuthenticationType
        Get
            Return MDAOutDBI.IAuthType
        End Get
        Set(ByVal value As Integer)
            MDAOutDBI.IAuthType = value
        End Set
    End Property
    Public Property MDASSUsername As String 'Sql Server User Name
        Get
            Return MDAOutDBI.strUsername
        End Get
        Set(ByVal value As String)
            MDAOutDBI.strUsername = value
        End Set
    End Property
    Public Property MDASSPassword As String 'Sql Server Password
        Get
            Return MDAOutDBI.strPassword
        End Get
        Set(ByVal value As String)
            MDAOutDBI.strPassword = value
        End Set
    End Property

    ''' <summary>
    ''' Sets IAvailAttrFld(1..NAvailAttrFld) to the fields that have one value for every element of
    ''' dimension ID (bPossibleAttr marks them). It runs before DoNewSort, so it reads the table's
    ''' own view, comparing values as StrV2 gives them, as the element titles are.
    ''' </summary>
    Public Sub FindPossibleAttributeFields(ByVal ID As Integer)
        Dim EleVal As New Dictionary(Of String, String)
        Dim sEle, sVal As String
        ReDim bPossibleAttr(NDTFlds), IAvailAttrFld(NDTFlds)
        NAvailAttrFld = 0
        For IA As Integer = 1 To NDTFlds
            bPossibleAttr(IA) = IA <> IDimFld(ID)
            EleVal.Clear()
            For Each rv As DataRowView In DataTbl.DefaultView
                If Not bPossibleAttr(IA) Then Exit For
                sEle = StrV2(rv, AtFldTit(IDimFld(ID)), AtFldTyp(IDimFld(ID)))
                sVal = StrV2(rv, AtFldTit(IA), AtFldTyp(IA))
                If EleVal.ContainsKey(sEle) Then bPossibleAttr(IA) = EleVal(sEle) = sVal Else EleVal(sEle) = sVal
            Next
            If bPossibleAttr(IA) Then NAvailAttrFld += 1 : IAvailAttrFld(NAvailAttrFld) = IA
        Next IA
    End Sub

    ''' <summary>
    ''' AtVal(J, K) = the value of field AttrSel(K, IDim) for element J of dimension IDim, J being
    ''' the element's position in EleTit before SortCWB. The first row met gives it (with option 3
    ''' an element may meet several values).
    ''' </summary>
    Public Sub SetAttributeValues(ByVal IDim As Integer, ByRef AtVal(,) As String)
        Dim IEle As New Dictionary(Of String, Integer)
        Dim JE As Integer
        For JE = 1 To NElmt(IDim)
            IEle(EleTit(JE, IDim)) = JE
        Next JE
        For IR As Integer = 1 To NSrc
            JE = IEle(GetAtVal(IR, IDimFld(IDim)))
            If AtVal(JE, 1) Is Nothing Then
                For KA As Integer = 1 To NAttrSel(IDim)
                    AtVal(JE, KA) = GetAtVal(IR, AttrSel(KA, IDim))
                Next KA
            End If
        Next IR
    End Sub
End Class
