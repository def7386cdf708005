' Stand-in for the Infralution licensing library (namespace Infralution.Licensing.Forms) and for
' the SLLicenseManagerService licence-server proxy (.NET Remoting). It holds only the types and
' members the program calls. It NEVER grants a licence: no licence object is ever created, no
' licence file is written, every evaluation reports an expired trial, and the licence server
' refuses every request (see DATA_AND_LICENCE.md 2.5).

Namespace Infralution.Licensing.Forms

    ' The first value (0) is the default and is not OK.
    Public Enum AuthenticatedLicenseStatus
        Unvalidated
        Unauthenticated
        Valid
        InvalidComputer
        InvalidProduct
        InvalidKey
        InvalidSignature
        OK
        Expired
    End Enum

    Public Enum EvaluationDialogResult
        [Exit]
        [Continue]
        InstallLicense
        CloseApplication = [Exit]
    End Enum

    ' Never created: the constructor is private and nothing here calls it.
    Public Class AuthenticatedLicense
        Private Sub New()
        End Sub
        Public ReadOnly Property Status As AuthenticatedLicenseStatus = AuthenticatedLicenseStatus.Unvalidated
        Public ReadOnly Property ExpiryDate As Date? = Date.MinValue
        Public ReadOnly Property ProductInfo As String = ""
        Public ReadOnly Property ProductName As String = ""
    End Class

    Public Class AuthenticatedLicenseProvider
        Public Sub New(parametersXml As String, licenseFile As String)
        End Sub

        ' No licence is ever found.
        Public Function GetLicense(showErrors As Boolean) As AuthenticatedLicense
            Return Nothing
        End Function

        ' The authentication server is never reached, so no product information is known.
        Public Function GetProductInfo(authenticationKey As String) As String
            Return Nothing
        End Function

        ' Every key is refused, and no licence file is written.
        Public Overridable Function AuthenticateKey(authenticationKey As String) As AuthenticatedLicense
            Return Nothing
        End Function
    End Class

    Public Class AuthenticatedLicenseInstallForm
        ' Installs nothing: gives back the licence it was passed.
        Public Function ShowDialog(provider As AuthenticatedLicenseProvider, license As AuthenticatedLicense) As AuthenticatedLicense
            Return license
        End Function
    End Class

    ' Always an expired, invalid trial.
    Public Class EvaluationMonitor
        Public ReadOnly Property DaysInUse As Integer = 31
        Public ReadOnly Property Invalid As Boolean = True
    End Class

    Public Class RegistryEvaluationMonitor
        Inherits EvaluationMonitor
        Public Sub New(evaluationPassword As String)
        End Sub
    End Class

    Public Class EvaluationDialog
        Public Property ProductName As String = ""

        ' Never Continue and never InstallLicense.
        Public Function ShowDialog(monitor As EvaluationMonitor) As EvaluationDialogResult
            Return EvaluationDialogResult.CloseApplication
        End Function
    End Class

End Namespace

Namespace SLLicenseManagerService

    Public Class LicenseLimitException
        Inherits Exception
        Public Sub New(limit As Integer)
            MyBase.New("No floating licence is available.")
            Me.Limit = limit
        End Sub
        Public ReadOnly Property Limit As Integer
    End Class

    ' Never created: the constructor is private and nothing here calls it.
    Public Class FloatingLicense
        Private Sub New()
        End Sub
        Public ReadOnly Property ExipryDate As Date? = Date.MinValue
        Public Sub Release()
        End Sub
    End Class

    ' Refuses every request; never returns Nothing.
    Public Class LicenseServer
        Inherits MarshalByRefObject
        Public Function GetLicense(machineName As String) As FloatingLicense
            Throw New LicenseLimitException(0)
        End Function
        Public Function GetProductVersion(machineName As String) As String
            Throw New LicenseLimitException(0)
        End Function
    End Class

End Namespace
