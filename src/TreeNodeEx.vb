''' <summary>
''' A tree node that carries a number of its own. Form1 gives each one it adds the next value of
''' its counter.
''' </summary>
Public Class TreeNodeEx
    Inherits System.Windows.Forms.TreeNode

    Public Property ID As Integer

    Public Sub New(ByVal text As String, ByVal imageIndex As Integer, ByVal selectedImageIndex As Integer)
        MyBase.New(text, imageIndex, selectedImageIndex)
    End Sub
End Class
