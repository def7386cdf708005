' Restricts license keys to standalone, non-floating use. Shared fields set the program name,
' evaluation password, program year and a license file in the machine-wide application data
' folder. The constructor passes the base provider its XML parameters and that file path.
' AuthenticateKey reads the product info in a key and rejects it if the leading field is a
' positive floating count; otherwise it defers to the base authentication.
Imports Infralution.Licensing.Forms
Imports System.Windows.Forms

Friend Class LocalLicenseProvider
    Inherits AuthenticatedLicenseProvider

    Public Shared _programName As String = "Site Leveller"
    Public Shared _evalPassword As String = "EVAL_PASSWORD_PLACEHOLDER"
    Public Shared _programsYearVersion As Integer = 2021
    ''' <summary>
    ''' Built once, when the type is first used, under the common application data folder that all
    ''' users of the machine share.
    ''' </summary>
    Public Shared _appDataPath As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "DORMELIA", "Site Leveller", "Settings")
    ''' <summary>
    ''' Shared initializers run in declaration order, so this must stay below _appDataPath; placed
    ''' above it, the path would be only the separator and file name.
    ''' </summary>
    Public Shared _licenseFile As String = _appDataPath & System.IO.Path.DirectorySeparatorChar & "DORMELIAStandalone.lic"


    'Overrides and AuthenticateKey made to check for a number in license key
    'If its a floating license number from license service then it rejects as it must be installed using the License Service (not here)
    'in the local licensing here as it is a standalone licensing
    Sub New()
        MyBase.New("<AuthenticatedLicenseParameters>
	  <EncryptedLicenseParameters>
	    <ProductName>DORMELIA Site Leveller</ProductName>
	    <RSAKeyValue>
	      <Modulus>RSA_MODULUS_PLACEHOLDER</Modulus>
	      <Exponent>AQAB</Exponent>
	    </RSAKeyValue>
	    <DesignSignature>DESIGN_SIGNATURE_PLACEHOLDER</DesignSignature>
	    <RuntimeSignature>RUNTIME_SIGNATURE_PLACEHOLDER</RuntimeSignature>
	    <KeyStrength>7</KeyStrength>
	    <TextEncoding>Base32</TextEncoding>
	  </EncryptedLicenseParameters>
	  <BlockTerminalServices>False</BlockTerminalServices>
	  <DisableExpiredLicenses>False</DisableExpiredLicenses>
	  <AuthenticationServerURL>http://licensing.example/IWS/AuthenticationService.asmx</AuthenticationServerURL>
	  <ServerRSAKeyValue>
	    <Modulus>SERVER_RSA_MODULUS_PLACEHOLDER</Modulus>
	    <Exponent>AQAB</Exponent>
	  </ServerRSAKeyValue>
	</AuthenticatedLicenseParameters>", _licenseFile)

    End Sub

    Public Overrides Function AuthenticateKey(authenticationKey As String) As AuthenticatedLicense

        Dim prodInfo As String = GetProductInfo(authenticationKey)

        Try
            ' If prodInfo is Nothing, Split throws and the Catch rejects the key. An empty string
            ' still yields one element.
            Dim productArray = prodInfo.Split("|"c)

            If productArray.Length > 0 Then
                If IsNumeric(productArray(0)) Then
                    ' For example, "3|x" gives 3 and is rejected, "0|x" passes on, and "x|3" is
                    ' skipped as non-numeric. A value that Int32 cannot hold throws and is handled
                    ' by the Catch.
                    Dim floatCount As Integer = Convert.ToInt32(productArray(0))

                    If floatCount > 0 Then
                        MessageBox.Show("This license key is a floating license and must be installed using the License Service", "Licensing Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return Nothing
                    End If

                End If
            End If

        Catch ex As Exception
            ' Any failure while reading the product info rejects the key, and the base
            ' authentication is never reached.
            MessageBox.Show("Error: " & ex.Message, "Licensing Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try

        'everything checks out, call base AuthenticateKey method
        Return MyBase.AuthenticateKey(authenticationKey)

    End Function

End Class
