' Stand-in for LogicNP.CryptoLicensing (the outside licence library, not to be had here).
' It keeps the licence check in force: no licence ever loads, and the evaluation check always
' answers False, whatever the key, code, file, date or setting.
Namespace LogicNP.CryptoLicensing

    Public Enum LicenseStorageMode
        None = 0
        ToRegistry = 2
    End Enum

    <Flags()>
    Public Enum LicenseStatus
        NotValidated = 0
        EvaluationExpired = 262144
    End Enum

    Public Class CryptoLicense
        Implements IDisposable

        Public Property StorageMode As LicenseStorageMode
        Public Property LicenseCode As String
        Public ReadOnly Property Status As LicenseStatus = LicenseStatus.EvaluationExpired
        Public ReadOnly Property IsEvaluationLicense As Boolean = True

        Public Sub New()
        End Sub

        Public Sub New(code As String, validationKey As String)
            LicenseCode = code
        End Sub

        Public Function GetLocalMachineCodeAsString() As String
            Return Environment.MachineName
        End Function

        ' Nothing is ever loaded.
        Public Function Load() As Boolean
            Return False
        End Function

        ' Nothing is stored either: the licence stays refused.
        Public Sub Save()
        End Sub

        ' Every evaluation has expired.
        Public Function ShowEvaluationInfoDialog(productName As String, url As String) As Boolean
            Return False
        End Function

        ' Removes the stored licence; none is ever stored.
        Public Sub Remove()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
