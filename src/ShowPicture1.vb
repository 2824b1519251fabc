''' <summary>
''' Tables menu: one reference chart at a time. The menu handlers put the picture into PictureBox1;
''' the form scrolls when the picture is larger than the window.
''' </summary>
Public Class ShowPicture1

End Class
