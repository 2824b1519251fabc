' Placeholders for dialogs whose issues have not brought them in yet; each is deleted here when
' its real form is written.
Public Class XYOpt : Inherits Form : End Class
Public Class boxoptions1 : Inherits Form : End Class
Public Class Font2 : Inherits Form : End Class
Public Class patboxoptions1 : Inherits Form : End Class
Public Class TypeTextBox1 : Inherits Form : End Class
