''' <summary>
''' The dimensions of an MDA database as element tables, in dimension order (colEleTabs, 1-based),
''' with the roles clsMDA found (area, branch, measure, time). MDA's counterpart of ET's clsETEleTabs.
''' </summary>
Public Class clsMDAEleTabs
    Implements IEnumerable
    Public colEleTabs As New Collection
    Public IAreaDim As Integer
    Public IBrnDim As Integer
    Public IMeasDim As Integer
    Public ITimeDim As Integer
    ''' <summary>
    ''' One-based position of the table that Present shows first.
    ''' </summary>
    Public ISelat2Display As Integer = 1
    ''' <summary>
    ''' frmCalc warns once per session that changing calculations can alter the change history.
    ''' </summary>
    Public bFlagChangeHistoryMessage As Boolean = True
    Private SelMenuF As frmSelMenuS

    Public Sub New()
    End Sub
    Public Function Add(ByVal et As clsMDAEleTab, ByVal Key As String) As clsMDAEleTab
        colEleTabs.Add(et, Key)
        Return et
    End Function
    Default Public ReadOnly Property Item(ByVal I As Integer) As clsMDAEleTab
        Get
            Return colEleTabs.Item(I)
        End Get
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            Return colEleTabs.Count
        End Get
    End Property
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return colEleTabs.GetEnumerator
    End Function

    ''' <summary>
    ''' Selection menu of all dimensions, one tab each, opening on ISelat2Display. Mode 0 shows it
    ''' modeless; any other value shows it modal.
    ''' </summary>
    Public Sub Present(ByVal Mode As Integer, ByVal IDm As Integer)
        Dim I As Integer
        SelMenuF = New frmSelMenuS
        SelMenuF.SelAts = Me
        For Each et As clsMDAEleTab In colEleTabs
            I += 1
            If et.ISorted = 0 Then et.ReSort()
            et.SetMenu(SelMenuF)
            If I = ISelat2Display Then SelMenuF.Selat = et
        Next
        If Mode = 0 Then
            SelMenuF.Show()
        Else
            SelMenuF.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Calculations of all dimensions (frmCalc), opening on dimension IDim.
    ''' </summary>
    Public Sub EditCalcs(ByVal IDim As Integer)
        Dim fCalc As New frmCalc
        fCalc.SelAts = Me
        fCalc.Selat = Item(IDim)
        fCalc.ShowDialog()
    End Sub
End Class
