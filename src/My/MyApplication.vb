' At startup, sets the license code and loads the license information.
Namespace My
   


Partial Friend Class MyApplication

    Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
        ' Any error skips to resetting the cursor to default.
        On Error GoTo L0
        LicenseCode1 = "XXXX-XXXX-XXXX-XXXX-XXXX-XXXX-XXXX-XXXX-XXXX-XXX"
        GetLicenseInfo()
        Exit Sub
L0:
        Cursor.Current = Cursors.Default
    End Sub

End Class
End Namespace
