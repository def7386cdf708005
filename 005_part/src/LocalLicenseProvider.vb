Imports System.IO
Imports Infralution.Licensing.Forms
Imports System.Windows.Forms

''' <summary>
''' Provides licensing for the application
''' </summary>
''' <remarks>
''' Note the design time licensing attributes can not be used as they must refer to the name
''' of the built in component which provides the licensing infrastructure and not the form
''' that defines the license (for a variety of reasons documented in the help for the package).
''' </remarks>
Friend Class LocalLicenseProvider
    Inherits AuthenticatedLicenseProvider


    Public Shared _programName As String = "Site Leveller"

    Public Shared _evalPassword As String = "SL2020"

    Public Shared _programsYearVersion As Integer = 2020

    Public Shared _appDataPath As String = "C:\ProgramData\DORMELIA\Site Leveller\Settings"

    ''' <summary>
    ''' The authenticated licence is stored in this file inside the settings folder.
    ''' </summary>
    Public Shared _licenseFile As String = _appDataPath & "\DORMELIAStandalone.lic"

    ''' <summary>
    ''' Create the license provider
    ''' </summary>
    Public Sub New()

        MyBase.New("<AuthenticatedLicenseParameters>" & vbCrLf &
                   vbTab & "  <EncryptedLicenseParameters>" & vbCrLf &
                   vbTab & "    <ProductName>DORMELIA Site Leveller</ProductName>" & vbCrLf &
                   vbTab & "    <RSAKeyValue>" & vbCrLf &
                   vbTab & "      <Modulus>YOUR_LICENSE_RSA_MODULUS</Modulus>" & vbCrLf &
                   vbTab & "      <Exponent>AQAB</Exponent>" & vbCrLf &
                   vbTab & "    </RSAKeyValue>" & vbCrLf &
                   vbTab & "    <DesignSignature>YOUR_DESIGN_SIGNATURE</DesignSignature>" & vbCrLf &
                   vbTab & "    <RuntimeSignature>YOUR_RUNTIME_SIGNATURE</RuntimeSignature>" & vbCrLf &
                   vbTab & "    <KeyStrength>7</KeyStrength>" & vbCrLf &
                   vbTab & "    <TextEncoding>Base32</TextEncoding>" & vbCrLf &
                   vbTab & "  </EncryptedLicenseParameters>" & vbCrLf &
                   vbTab & "  <BlockTerminalServices>False</BlockTerminalServices>" & vbCrLf &
                   vbTab & "  <DisableExpiredLicenses>False</DisableExpiredLicenses>" & vbCrLf &
                   vbTab & "  <AuthenticationServerURL>http://licensing.example/IWS/AuthenticationService.asmx</AuthenticationServerURL>" & vbCrLf &
                   vbTab & "  <ServerRSAKeyValue>" & vbCrLf &
                   vbTab & "    <Modulus>YOUR_SERVER_RSA_MODULUS</Modulus>" & vbCrLf &
                   vbTab & "    <Exponent>AQAB</Exponent>" & vbCrLf &
                   vbTab & "  </ServerRSAKeyValue>" & vbCrLf &
                   vbTab & "</AuthenticatedLicenseParameters>", _licenseFile)
    End Sub


    ''' <summary>
    ''' Floating keys are turned away here. Every other key goes to the base class authentication.
    ''' </summary>
    Public Overrides Function AuthenticateKey(ByVal authenticationKey As String) As AuthenticatedLicense

        'See if this is a file based license - is so check the license
        'check the maximum clients
        Dim _serialNumber As String

        _serialNumber = GetProductInfo(authenticationKey)

        Try

            Dim sKeyStr() As String
            ' The product info is read as pipe-separated fields. A numeric first field is the
            ' client count; any other first field means a standalone key.
            sKeyStr = _serialNumber.Split("|"c)

            If sKeyStr.Length > 0 Then

                If IsNumeric(sKeyStr(0)) Then

                    Dim iClients As Integer

                    ' A numeric field that does not fit an Int32, such as "1.5" or a very large
                    ' number, throws here. The catch then rejects the key.
                    iClients = Convert.ToInt32(sKeyStr(0))

                    ' A count of zero or below counts as standalone and goes on to server
                    ' authentication.
                    If iClients > 0 Then

                        MessageBox.Show("This license key is a floating license and must be installed using the License Service", "Licensing Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return Nothing

                    End If

                End If

            End If

        Catch ex As Exception

            ' Any failure while parsing the product info shows the message and rejects the key, so
            ' the server is never contacted.
            MessageBox.Show("Error: " & ex.Message, "Licensing Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing

        End Try

        Return MyBase.AuthenticateKey(authenticationKey)


    End Function


End Class
