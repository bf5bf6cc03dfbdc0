''' <summary>
''' The receive progress window: frmSending's status line, progress bar and counts. The callers
''' set its Text.
''' </summary>
Public Class frmReceiving
    Inherits frmSending

End Class
