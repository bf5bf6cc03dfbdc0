' Stand-in for System.Net.Mail.MailMessage, for its BodyTransferEncoding only. Mono's MailMessage
' throws NotImplementedException when BodyTransferEncoding is set, and frmNewMail's Send2 sets it
' for every body MIME choice, so no mail could be sent. Being in the program's own namespace, this
' class is found before System.Net.Mail's by `New MailMessage()`, so the call site stays as it is.
' The chosen value is only kept: Mono's SmtpClient picks the body's transfer encoding itself from
' BodyEncoding (base64 for UTF-8, quoted-printable for the other charsets).
Public Class MailMessage
    Inherits System.Net.Mail.MailMessage

    Public Shadows Property BodyTransferEncoding As System.Net.Mime.TransferEncoding
End Class
