' Adds to the form a structure pairing an account string with a boolean flag, plus two delegate
' signatures.
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Private Structure ReceiveParm
        Public Account As String
        Public LastAccount As Boolean
    End Structure

    Public Delegate Sub ShowNewMailDelegate(arrNew As ArrayList)

    Public Delegate Sub UpdateListDelegate()
End Class
