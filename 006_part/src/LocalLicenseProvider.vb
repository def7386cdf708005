Imports Infralution.Licensing.Forms
Imports Infralution.Licensing
Imports System
Imports System.Windows.Forms
Imports System.Security.Cryptography.X509Certificates


''' <summary>
''' Checks authentication keys with the parameters passed to the base class below, but first rejects
''' any key whose product info marks it as a floating license.
''' </summary>
Friend Class LocalLicenseProvider
    Inherits AuthenticatedLicenseProvider

    Public Shared _programName As String = "Site Leveller"
    Public Shared _evalPassword As String = "SL2024"
    Public Shared _programsYearVersion As Integer = 2024
    Public Shared _appDataPath As String = "C:\ProgramData\DORMELIA\Site Leveller\Settings\2024"
    ''' <summary>
    ''' Shared initializers run in order, so _licenseFile is built from _appDataPath when the type
    ''' is initialized; changing _appDataPath later does not change _licenseFile.
    ''' </summary>
    Public Shared _licenseFile As String = _appDataPath + "\DORMELIAStandalone.lic"

    Public Sub New()
        ' The XML supplies the product's RSA public key, signatures, key format and authentication
        ' server settings. _licenseFile is passed as the license file location.
        MyBase.New("<AuthenticatedLicenseParameters>
	  <EncryptedLicenseParameters>
	    <ProductName>DORMELIA Site Leveller</ProductName>
	    <RSAKeyValue>
	      <Modulus>kNed/K0iECZy8liPK/vgXIgFMFsD8L4NJFLXi0oEdb8iqv96uFxscpJe8tFXtAAJSHd8TIbyf03Ue2mfQ6Y816LsUHVtZ/ttzPmQoHu7+LA+7qiMaXyT/j2yRUmd6G3cdsreNsLhQotwjTqotTimwRTH5HBoZqiZ9njIpDopJzU=</Modulus>
	      <Exponent>AQAB</Exponent>
	    </RSAKeyValue>
	    <DesignSignature>hCGqjvsfZtsV6yKH49+Iv/AKmhLs2RlLtcBeIekg6NozTSUoyPVGZ3bgDBz+/5kCz81a5AgUy6uXUY7YAIRwyRXmBrLOYh6Zwns4QOLC6u4w0vfNQ4X7JNJ6iFC0am3VRm4ymCrwHhZxNd28ozWneSnnTFqfVsCi9Nk9P3ckZ4k=</DesignSignature>
	    <RuntimeSignature>PcAgcEXTctsNAl3yWDQnep3YvrPP8MthYjkA1zHUjzRAn75bhHZ+D/banptGTkgzmjws9dV0MfHEffsQ5GywOL3m3uopbc+237xD1idA8DfqeuD3SB0Dg5Ks+5SZCBilEZx5jdNP6UUfh2ZpKmRCWtSOU3Vh4VrqL82i0Yu5nOM=</RuntimeSignature>
	    <KeyStrength>7</KeyStrength>
	    <TextEncoding>Base32</TextEncoding>
	  </EncryptedLicenseParameters>
	  <BlockTerminalServices>False</BlockTerminalServices>
	  <DisableExpiredLicenses>False</DisableExpiredLicenses>
	  <AuthenticationServerURL>http://licensing.example/IWS/AuthenticationService.asmx</AuthenticationServerURL>
	  <ServerRSAKeyValue>
	    <Modulus>x/UPLEOYlrtOfCxIhqLhAhb845XIF61SF9d2dE5PA6/fb6wxY3hE0y6HOT7U5Bkf9YjFcrTCWFRaz1zJ4O4yzn1xJecRQnBgTx/JmJjrR+xRbcKZ3c/hfsKZiLflUOLfKnQpnF445gHL2T7rSDVemIf+Snc/Pu2UZsaBx1RenXM=</Modulus>
	    <Exponent>AQAB</Exponent>
	  </ServerRSAKeyValue>
	</AuthenticatedLicenseParameters>", _licenseFile)
    End Sub

    Public Overrides Function AuthenticateKey(authenticationKey As String) As AuthenticatedLicense
        ' GetProductInfo is called outside the Try, so an exception it throws is not handled by
        ' the Catch below.
        Dim licInfo As String = GetProductInfo(authenticationKey)
        Try

            ' Product info is split on "|" and only the first field is checked. For example,
            ' "2|..." gives version 2 and is refused, while "0|..." continues.
            Dim LicInfoArray() As String = licInfo.Split("|"c)
            If LicInfoArray.Length > 0 Then
                ' If the first field is not numeric, the floating-license check is skipped and the
                ' key goes on to base authentication.
                If IsNumeric(LicInfoArray(0)) Then
                    Dim version As Integer = Convert.ToInt32(LicInfoArray(0))
                    If version > 0 Then
                        ' A value > 0 indicates it is a floating license rather than a standalone license.
                        MessageBox.Show("This license key is a floating license and must be installed using the License Service", "Licensing Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' Returning Nothing yields no license and skips base authentication.
                        Return Nothing
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception from parsing the product info lands here and rejects the key. For
            ' example, a first field of "99999999999" passes IsNumeric but overflows
            ' Convert.ToInt32.
            MessageBox.Show("Error: " & ex.Message, "Licensing Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try

        ' Only keys with a zero, negative or non-numeric first field reach the base class's
        ' authentication.
        Return MyBase.AuthenticateKey(authenticationKey)

    End Function

End Class
