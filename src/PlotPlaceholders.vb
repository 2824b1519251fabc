' Placeholders for the plot windows while their pieces stay out of the build; deleted when
' Section1*.vb and XYGraph1*.vb come in.
Partial Public Class Section1
    Inherits System.Windows.Forms.Form
End Class
