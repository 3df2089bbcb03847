''' <summary>
''' Holds the state of one tree node; callers set every field directly.
''' </summary>
Public Class clsPNode 'Tree Node Element
    Public Level As Integer
    Public Leaf As Boolean
    Public Ele As Integer 'Element Number in TV
    Public IExpanded As Boolean
    Public ParentIndex As Integer
    Public ParentNode As System.Windows.Forms.TreeNode
End Class
