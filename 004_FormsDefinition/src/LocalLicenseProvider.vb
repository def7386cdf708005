' Adapts the library's authenticated license provider for a standalone install. The constructor
' gives the base class an XML parameter block with key material and a server address, plus a
' license file path built from shared fields. Each key goes through a pre-check on its product
' info before the base class authenticates it. Keys that carry a positive license count are
' refused here.
Imports System.Windows.Forms
Imports Infralution.Licensing.Forms

Friend Class LocalLicenseProvider
	Inherits AuthenticatedLicenseProvider

	Public Shared _programName As String = "Site Leveller"
	Public Shared _evalPassword As String = "EVAL_PASSWORD_PLACEHOLDER"
	Public Shared _programsYearVersion As Integer = 2018
	Public Shared _appDataPath As String = "C:\ProgramData\DORMELIA\Site Leveller\Settings"
	''' <summary>
	''' Shared field initializers run in the order written, so _appDataPath is already set when this
	''' path is built; assigning _appDataPath later does not update it.
	''' </summary>
	Public Shared _licenseFile As String = _appDataPath + "\DORMELIAStandalone.lic"

	''' <summary>
	''' The base class takes the parameter XML first and the license file path second.
	''' </summary>
	Public Sub New()
		MyBase.New("<AuthenticatedLicenseParameters>" + vbCrLf + _
				   vbTab + "  <EncryptedLicenseParameters>" + vbCrLf + _
				   vbTab + "    <ProductName>DORMELIA Site Leveller</ProductName>" + vbCrLf + _
				   vbTab + "    <RSAKeyValue>" + vbCrLf + _
				   vbTab + "      <Modulus>kNed/K0iECZy8liPK/vgXIgFMFsD8L4NJFLXi0oEdb8iqv96uFxscpJe8tFXtAAJSHd8TIbyf03Ue2mfQ6Y816LsUHVtZ/ttzPmQoHu7+LA+7qiMaXyT/j2yRUmd6G3cdsreNsLhQotwjTqotTimwRTH5HBoZqiZ9njIpDopJzU=</Modulus>" + vbCrLf + _
				   vbTab + "      <Exponent>AQAB</Exponent>" + vbCrLf + _
				   vbTab + "    </RSAKeyValue>" + vbCrLf + _
				   vbTab + "    <DesignSignature>hCGqjvsfZtsV6yKH49+Iv/AKmhLs2RlLtcBeIekg6NozTSUoyPVGZ3bgDBz+/5kCz81a5AgUy6uXUY7YAIRwyRXmBrLOYh6Zwns4QOLC6u4w0vfNQ4X7JNJ6iFC0am3VRm4ymCrwHhZxNd28ozWneSnnTFqfVsCi9Nk9P3ckZ4k=</DesignSignature>" + vbCrLf + _
				   vbTab + "    <RuntimeSignature>PcAgcEXTctsNAl3yWDQnep3YvrPP8MthYjkA1zHUjzRAn75bhHZ+D/banptGTkgzmjws9dV0MfHEffsQ5GywOL3m3uopbc+237xD1idA8DfqeuD3SB0Dg5Ks+5SZCBilEZx5jdNP6UUfh2ZpKmRCWtSOU3Vh4VrqL82i0Yu5nOM=</RuntimeSignature>" + vbCrLf + _
				   vbTab + "    <KeyStrength>7</KeyStrength>" + vbCrLf + _
				   vbTab + "    <TextEncoding>Base32</TextEncoding>" + vbCrLf + _
				   vbTab + "  </EncryptedLicenseParameters>" + vbCrLf + _
				   vbTab + "  <BlockTerminalServices>False</BlockTerminalServices>" + vbCrLf + _
				   vbTab + "  <DisableExpiredLicenses>False</DisableExpiredLicenses>" + vbCrLf + _
				   vbTab + "  <AuthenticationServerURL>http://license-server.example/IWS/AuthenticationService.asmx</AuthenticationServerURL>" + vbCrLf + _
				   vbTab + "  <ServerRSAKeyValue>" + vbCrLf + _
				   vbTab + "    <Modulus>x/UPLEOYlrtOfCxIhqLhAhb845XIF61SF9d2dE5PA6/fb6wxY3hE0y6HOT7U5Bkf9YjFcrTCWFRaz1zJ4O4yzn1xJecRQnBgTx/JmJjrR+xRbcKZ3c/hfsKZiLflUOLfKnQpnF445gHL2T7rSDVemIf+Snc/Pu2UZsaBx1RenXM=</Modulus>" + vbCrLf + _
				   vbTab + "    <Exponent>AQAB</Exponent>" + vbCrLf + _
				   vbTab + "  </ServerRSAKeyValue>" + vbCrLf + _
				   vbTab + "</AuthenticatedLicenseParameters>", _licenseFile)
	End Sub

	Public Overrides Function AuthenticateKey(ByVal authenticationKey As String) As AuthenticatedLicense

		' This call sits outside the Try, so any exception it raises reaches the caller instead of
		' a message box.
		Dim ProductInfo = GetProductInfo(authenticationKey)
		Try
			' The first "|"-separated field is read as a license count. "5|..." gives 5 and the
			' key is refused, while "0|..." or a non-numeric first field falls through to the base
			' check.
			Dim parts() As String = ProductInfo.Split("|"c)
			If (parts.Length > 0) Then
				If (IsNumeric(parts(0))) Then
					Dim NumLicenses As Integer = Convert.ToInt32(parts(0))

					If (NumLicenses > 0) Then
						MessageBox.Show("This license key is a floating license and must be installed using the License Service", "Licensing Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
						Return Nothing
					End If
				End If
			End If
		Catch ex As Exception
			' Any failure while parsing, such as Split on a Nothing product info, is shown to the
			' user, and the key is rejected without trying the base authentication.
			MessageBox.Show("Error: " + ex.Message, "Licensing Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return Nothing
		End Try

		' This is reached only when the key is not treated as a floating license.
		Return MyBase.AuthenticateKey(authenticationKey)
	End Function

End Class
