' Sets up an authenticated license provider that checks keys against embedded verification
' parameters and saves the license to a fixed file under the shared program data folder. Before a
' key reaches the base class's authentication, its product info is inspected. Keys whose first
' pipe-separated field is a positive number are rejected with a message box, and all other keys go
' to the base class.
Imports System
Imports Infralution.Licensing.Forms
Imports System.Windows.Forms
Imports Infralution.Licensing

Friend Class LocalLicenseProvider
    Inherits AuthenticatedLicenseProvider

    Public Shared _programName As String = "Site Leveller"
    Public Shared _evalPassword As String = "EVAL_PASSWORD"
    Public Shared _programsYearVersion As Integer = 2019

    ''' <summary>
    ''' The shared initializers run in order, so _licenseFile is built from this value once;
    ''' changing _appDataPath later does not change _licenseFile.
    ''' </summary>
    Public Shared _appDataPath As String = "C:\ProgramData\DORMELIA\Site Leveller\Settings"
    Public Shared _licenseFile As String = _appDataPath + "\DORMELIAStandalone.lic"


    Public Sub New()
        ' The XML block supplies the key verification and authentication server settings, and the
        ' second argument tells the base class which file holds the license.
        MyBase.New("<AuthenticatedLicenseParameters>" & vbCrLf & "	  <EncryptedLicenseParameters>" & vbCrLf & "	    <ProductName>DORMELIA Site Leveller</ProductName>" & vbCrLf & "	    <RSAKeyValue>" & vbCrLf & "	      <Modulus>kNed/K0iECZy8liPK/vgXIgFMFsD8L4NJFLXi0oEdb8iqv96uFxscpJe8tFXtAAJSHd8TIbyf03Ue2mfQ6Y816LsUHVtZ/ttzPmQoHu7+LA+7qiMaXyT/j2yRUmd6G3cdsreNsLhQotwjTqotTimwRTH5HBoZqiZ9njIpDopJzU=</Modulus>" & vbCrLf & "	      <Exponent>AQAB</Exponent>" & vbCrLf & "	    </RSAKeyValue>" & vbCrLf & "	    <DesignSignature>hCGqjvsfZtsV6yKH49+Iv/AKmhLs2RlLtcBeIekg6NozTSUoyPVGZ3bgDBz+/5kCz81a5AgUy6uXUY7YAIRwyRXmBrLOYh6Zwns4QOLC6u4w0vfNQ4X7JNJ6iFC0am3VRm4ymCrwHhZxNd28ozWneSnnTFqfVsCi9Nk9P3ckZ4k=</DesignSignature>" & vbCrLf & "	    <RuntimeSignature>PcAgcEXTctsNAl3yWDQnep3YvrPP8MthYjkA1zHUjzRAn75bhHZ+D/banptGTkgzmjws9dV0MfHEffsQ5GywOL3m3uopbc+237xD1idA8DfqeuD3SB0Dg5Ks+5SZCBilEZx5jdNP6UUfh2ZpKmRCWtSOU3Vh4VrqL82i0Yu5nOM=</RuntimeSignature>" & vbCrLf & "	    <KeyStrength>7</KeyStrength>" & vbCrLf & "	    <TextEncoding>Base32</TextEncoding>" & vbCrLf & "	  </EncryptedLicenseParameters>" & vbCrLf & "	  <BlockTerminalServices>False</BlockTerminalServices>" & vbCrLf & "	  <DisableExpiredLicenses>False</DisableExpiredLicenses>" & vbCrLf & "	  <AuthenticationServerURL>http://licensing.example/IWS/AuthenticationService.asmx</AuthenticationServerURL>" & vbCrLf & "	  <ServerRSAKeyValue>" & vbCrLf & "	    <Modulus>x/UPLEOYlrtOfCxIhqLhAhb845XIF61SF9d2dE5PA6/fb6wxY3hE0y6HOT7U5Bkf9YjFcrTCWFRaz1zJ4O4yzn1xJecRQnBgTx/JmJjrR+xRbcKZ3c/hfsKZiLflUOLfKnQpnF445gHL2T7rSDVemIf+Snc/Pu2UZsaBx1RenXM=</Modulus>" & vbCrLf & "	    <Exponent>AQAB</Exponent>" & vbCrLf & "	  </ServerRSAKeyValue>" & vbCrLf & "	</AuthenticatedLicenseParameters>", _licenseFile)

    End Sub 'New


    Public Overrides Function AuthenticateKey(authenticationKey As String) As AuthenticatedLicense

        Dim p() As String
        Dim ProductInfo As String

        ' This call sits outside the Try, so an exception it raises is not caught by the handler
        ' below.
        ProductInfo = GetProductInfo(authenticationKey)

        Try
            p = ProductInfo.Split("|"c)
            If p.Length > 0 Then
                ' For example, "3|x" gives a YearCode of 3 and the key is refused. "0|x", "abc|x"
                ' or an empty string fall through to the base authentication.
                If IsNumeric(p(0)) Then
                    Dim YearCode As Integer = Convert.ToInt32(p(0))
                    If YearCode > 0 Then
                        MessageBox.Show("This license key is a floating license and must be installed using the License Service", "Licensing Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return Nothing
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any failure while parsing shows its message and returns Nothing, so the key is not
            ' authenticated.
            MessageBox.Show("Error: " & ex.Message, "Licensing Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try

        ' Only keys that pass the check above get here.
        Return MyBase.AuthenticateKey(authenticationKey)
    End Function
End Class
