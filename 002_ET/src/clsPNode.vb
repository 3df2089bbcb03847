' Plain holder of public fields, including a Windows Forms TreeNode reference; the empty
' constructor sets none of them.
Option Strict Off
Option Explicit On
Imports System.Windows.Forms

Public Class clsPNode
    Public Level As Integer
    Public Leaf As Boolean
    Public Ele As Integer
    Public IExpanded As Boolean
    Public ParentIndex As Integer
    Public ParentNode As TreeNode

    Public Sub New()

    End Sub
End Class
