' Provides a license provider that keeps its license file in the settings folder and turns away
' floating license keys before normal authentication. The constructor passes a signed XML
' parameter block and the file path to the base provider. AuthenticateKey reads the product info
' carried in the key. If the first pipe-separated field is a positive number, it shows an error
' and returns Nothing. Every other key goes on to the base class.
Imports Infralution.Licensing.Forms
Imports System.Runtime.CompilerServices
Imports System.Windows.Forms

Friend Class LocalLicenseProvider
    Inherits AuthenticatedLicenseProvider

    Public Shared _programName As String = "Site Leveller"
    Public Shared _evalPassword As String = "SL2014"
    Public Shared _programsYearVersion As Integer = 2014
    Public Shared _appDataPath As String = Module1.Settings_Path
    ''' <summary>
    ''' Built once when the type initializes. Shared initializers run in declaration order, so
    ''' _appDataPath must stay declared above this line.
    ''' </summary>
    Private Shared _licenseFile As String = _appDataPath & "\DORMELIAStandalone.lic"

    Sub New()
        MyBase.New("<AuthenticatedLicenseParameters>
	  <EncryptedLicenseParameters>
	    <ProductName>Site Leveller</ProductName>
	    <RSAKeyValue>
	      <Modulus>q7RbmRl3WinfvuU/Vezj5IUcfozLXMiVnywnnUCqfXT3rGOULEc0Uso6SUo52HODCIH1d9sGQqAxxHjvfQ0MO8HJ+EARdLlIiZsxwEa1BhGqWY3X9wV6L+83hwqVuBHPxaH3cEyu9ygPRhetQtdZuSuxsO9ZbZsKs8UqKukt/rE=</Modulus>
	      <Exponent>AQAB</Exponent>
	    </RSAKeyValue>
	    <DesignSignature>ALSy/iW9/ZILov+673bqJwM0rcFm7qxLQSVFbicIKoDG9LcivFtYgefwQBtSAyUInuykjbR2ePfPAVq8Wd1AsD62lW3HXru1u0COJPk302+qeV5JOhhWK0gnC5JY5Yrx4PB3GYwF0yHyHOWNV5z3gmOlWOHSxWBaWbQ3fdtzW8Q=</DesignSignature>
	    <RuntimeSignature>mFRPOAnI0hNUjp6gvB9jW1FexZjmbHIVToMC9tSLjngR7ApJeIQRoEx5EsOHKBoMJwA8CAo2gmNRi7h/YNbMNeek4bzl8kijEFgryzTTjSyBH7ynnWdqszKH9mXt3FBpHU7nPPeZNxgdw2XrtGoW+kToy1gLdoAGMmkHtVhqOow=</RuntimeSignature>
	    <KeyStrength>7</KeyStrength>
	  </EncryptedLicenseParameters>
	  <AuthenticationServerURL>http://licensing.example:8087/IWS/AuthenticationService.asmx</AuthenticationServerURL>
	  <ServerRSAKeyValue>
	    <Modulus>mHMEKhNxYZ8ABqaCgR4vhee4gHYgncijRMe65p8wvrRyci5ZyuYIctM/2ViVSRSGCby7S4bLNAS7ZkJc2p+4RmjqrECDz+aBzC8HJFnSsqWg+YaEftdBm1MuNpVW8udvIwPiImuRaKzZILooHH6xPbzu05oaShjyQJ+GHLU7bHk=</Modulus>
	    <Exponent>AQAB</Exponent>
	  </ServerRSAKeyValue>
	</AuthenticatedLicenseParameters>",
            _licenseFile)
    End Sub

    Public Overrides Function AuthenticateKey(authenticationKey As String) As AuthenticatedLicense

        ' This call sits outside the Try. If it throws, the exception reaches the caller, but a
        ' Nothing result makes Split fail inside the Try instead.
        Dim licInfo As String = GetProductInfo(authenticationKey)
        Dim licParts() As String
        Dim numLics As Integer
        Try
            licParts = licInfo.Split("|"c)
            If licParts.Length > 0 Then
                If IsNumeric(licParts(0)) Then
                    ' For example, "5|..." gives 5 and is rejected, while "0|..." or "abc|..."
                    ' falls through. "99999999999" passes IsNumeric, but ToInt32 overflows and
                    ' lands in the Catch.
                    numLics = Convert.ToInt32(licParts(0))
                    If numLics > 0 Then
                        MessageBox.Show("This license key is a floating license and must be installed using the License Service", "Licensing Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return Nothing
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message, "Licensing Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try

        ' Only keys not identified as floating reach the base authentication.
        Return MyBase.AuthenticateKey(authenticationKey)
    End Function

End Class
