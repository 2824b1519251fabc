' Placeholders for dialogs whose issues have not brought them in yet; each is deleted here when
' its real form is written.
Public Class AboutBox1 : Inherits Form : End Class
Public Class Webconn : Inherits Form : End Class
Public Class dbases : Inherits Form : End Class
Public Class ShowPicture1 : Inherits Form
    Friend PictureBox1 As New PictureBox
End Class
