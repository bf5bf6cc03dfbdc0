''' <summary>
''' A form class that adds no members or event handlers of its own.
''' </summary>
Public Class frmSending

End Class
