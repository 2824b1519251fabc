Partial Class Section1
    Inherits System.Windows.Forms.Form

    Private dq As System.ComponentModel.IContainer
    Dim ᢋ(20) As Single
    Dim ᢑ(25) As Integer
    Dim ᢟ(19) As String
    Dim ᢠ(21) As String
    Dim ᤘ(19) As Single
    Dim ᤍ(19) As Single
    Dim ig(4) As String
    Dim jj(1000, 5000) As Single
    Dim ᝮᙂ(1000, 5000) As Single
    Dim ᝯᙂ(1000, 5000) As Single
    Dim ᝰᙂ(1000, 5000) As Single
    Dim ឃᙂ(20) As Single
    Dim ងᙂ(20) As Single
    Dim ឆᙂ(20) As Single
    Dim ជᙂ(20) As Single
    Dim kl(20) As Single
    Dim km(20) As String
    Dim ko(20) As String
    Dim kp(20) As String
    Dim kq(20) As System.Drawing.Color
    'For log plot
    Dim ᢾᙂ(6, 50000) As Single
    Dim ᢑᙂ(6, 50000) As Single
    Dim ᢗᙂ(6) As Single
    Dim ᢀᙂ(6) As String
    Dim ᢳᙂ(6) As Integer
    Dim ᢙᙂ(6) As Single
    Dim ᢝᙂ(6) As Single
    Dim ᢞᙂ(6) As Single
    Dim ᢟᙂ(6) As Single
    Dim ᢠᙂ(6) As Double
    Dim ᢢᙂ(6) As Single
    Dim ᢣᙂ(6) As Single
    Dim ᢤᙂ(6) As Single
    Dim ᢥᙂ(6) As Single
    Dim ᢦᙂ(6) As Single
    Dim ᢧᙂ(6) As Boolean
    Dim ᢨᙂ(6) As Boolean
    Dim mr(6) As Boolean
    Dim ᢪᙂ(6) As Boolean
    Dim ms(6, 50, 50000) As Single
    Dim mt(6, 50, 50000) As Single
    Dim mv(6) As Integer
    Dim ᢰᙂ(6, 100) As Single
    Dim ᣂᙂ(6, 50) As Single
    Dim ᣃᙂ(6, 100) As Single
    Dim ᣄᙂ(6, 100) As Single
    Dim ᣅᙂ(6, 100) As Single
    Dim ᣆᙂ(6, 100) As Single
    'for linear plot
    Dim ᣊᙂ(20) As Single
    Dim ᣋᙂ(20) As Single
    Dim ᣘᙂ(20) As Single
    Dim ᣍᙂ(20) As Single
    Dim ᣎᙂ(20) As Int64
    Dim ᣏᙂ(20) As String
    Dim mx(20) As Single
    Dim ᣑᙂ(20) As Boolean
    Dim ᣒᙂ(20) As Boolean
    Dim ᣓᙂ(20) As Int64
    Dim ᣔᙂ(20) As String
    Dim ᣕᙂ(20) As Single
    Dim ᣖᙂ(20) As Single
    Dim ᣗᙂ(20) As Double
    'prepare for leg chart plot
    Dim ᣨᙂ(6) As String
    Dim ᣩᙂ(100) As String
    Dim ᣪᙂ(6) As Boolean
    Dim ᣫᙂ(6) As String
    Dim ᣲᙂ(6) As Single
    Dim nd(6) As Boolean
    Dim ᥳᙂ(20) As Single
    Dim ᥚᙂ(20) As Single

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso dq IsNot Nothing Then
            dq.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
