Option Strict Off
Option Explicit On
''' <summary>
''' Tables are kept in a VB Collection, so integer positions start at 1 and string keys must be
''' unique.
''' </summary>
Public Class clsETEleTabs
    Implements IEnumerable
    'local variable to hold collection
    Private ets As New Collection
    Private SelMenuF As SelMenuS
    Private et As clsETEleTab
    ''' <summary>
    ''' One-based position of the table that Present pre-selects; a value outside 1..Count selects
    ''' none.
    ''' </summary>
    Public ISelat2Display As Integer = 1
    Public Function Add(ByRef et As clsETEleTab, ByRef Key As String) As clsETEleTab

        ' Collection.Add throws if Key is already in use.
        ets.Add(et, Key)
        Add = et
    End Function

    'loads KeyProperty in fctn RemoveElementInMemory, l 21
    Public Sub Remove(ByVal Key As String)

        ets.Remove(Key)
    End Sub
    ''' <summary>
    ''' The new table takes the one-based position of etout; if etout is absent nothing changes.
    ''' </summary>
    Public Sub Replace(ByRef etout As clsETEleTab, ByRef KeyOut As String, ByRef et As clsETEleTab, ByRef Key As String)
        Dim ET2 As clsETEleTab
        Dim InEn As Integer

        For Each ET2 In ets
            InEn = InEn + 1
            If ET2.Equals(etout) Then
                ets.Remove(KeyOut)

                ' InEn is passed as the Before position (or the table is appended when it was
                ' last) so the replacement keeps its place in order.
                If InEn > ets.Count() Then
                    ets.Add(et, Key)
                Else
                    ets.Add(et, Key, InEn)
                End If
            End If
        Next
    End Sub
    'loads Column2 (index, count in loop)  elem ETUserForm l, element 15 (here both directions key<->index)
    Default Public ReadOnly Property Item(ByVal Key As String) As clsETEleTab
        Get
            Item = ets.Item(Key)
        End Get
    End Property
    'loads Column2 (only acces by index since no key stored in DB, die Nr. wie in DB)
    'loads Column2 (here both directions key<->index)
    Default Public ReadOnly Property Item(ByVal Key As Integer) As clsETEleTab
        Get
            Item = ets.Item(Key)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            'loads in CreateMf l 3 (creating the menue caption)
            Count = ets.Count()
        End Get
    End Property
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator

        GetEnumerator = ets.GetEnumerator
    End Function

    ''' <summary>
    ''' Mode 0 shows the menu modeless; any other value shows it modal.
    ''' </summary>
    Public Sub Present(ByRef Mode As Integer, ByRef IDim As Integer)

        SelMenuF = New SelMenuS
        SelMenuF.SelAts = Me
        Dim i As Integer
        ' et is a class field, so after the loop it still holds the last table.
        For Each et In Me
            i = i + 1
            ' Only tables with ISorted 0 are re-sorted before they fill the menu.
            If et.ISorted = 0 Then
                'only for already sorted Ats (for those the sort routine needs to be run with the length of the ITotFlg)
                et.ReSort()
            End If
            et.SetMenu(SelMenuF)
            If i = Me.ISelat2Display Then
                SelMenuF.Selat = et

            End If
        Next
        If Mode = 0 Then
            SelMenuF.Show()
        Else
            SelMenuF.ShowDialog()
        End If
    End Sub

    Public Sub New()

    End Sub
    Public Sub Clear()

        'clears collection
        ets.Clear()

    End Sub

    'loads whenever F1 is actuated (when a form is loaded the help events in fctn DefineFunctionKeyEvents are defined for each form)
    Private Sub Help()
    End Sub
End Class
