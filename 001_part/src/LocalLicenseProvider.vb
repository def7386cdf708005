Imports System.Windows.Forms
Imports Infralution.Licensing.Forms

''' <summary>
''' Licence provider that stores its licence at a fixed file path and refuses floating licence keys
''' before handing any other key to the base class for authentication.
''' </summary>
Class LocalLicenseProvider
	Inherits AuthenticatedLicenseProvider
	Public Shared _programName As String = "Site Leveller"
	Public Shared _evalPassword As String = "<EVAL_PASSWORD>"
	Public Shared _programsYearVersion As Integer = 2022
	Public Shared _appDataPath As String = "C:\ProgramData\DORMELIA\Site Leveller\Settings"
	''' <summary>
	''' Built once when the type is initialised, so assigning a new _appDataPath afterwards does not
	''' change this path.
	''' </summary>
	Public Shared _licenseFile As String = _appDataPath & "\DORMELIAStandalone.lic"

	''' <summary>
	''' The base class receives the parameter XML, built by joining lines with CrLf and Tab,
	''' together with the licence file path; the embedded values are passed unchanged.
	''' </summary>
	Public Sub New()
		MyBase.New("<AuthenticatedLicenseParameters>" & ControlChars.CrLf & ControlChars.Tab & "  <EncryptedLicenseParameters>" & ControlChars.CrLf & ControlChars.Tab & "    <ProductName>DORMELIA Site Leveller</ProductName>" & ControlChars.CrLf & ControlChars.Tab & "    <RSAKeyValue>" & ControlChars.CrLf & ControlChars.Tab & "      <Modulus>kNed/K0iECZy8liPK/vgXIgFMFsD8L4NJFLXi0oEdb8iqv96uFxscpJe8tFXtAAJSHd8TIbyf03Ue2mfQ6Y816LsUHVtZ/ttzPmQoHu7+LA+7qiMaXyT/j2yRUmd6G3cdsreNsLhQotwjTqotTimwRTH5HBoZqiZ9njIpDopJzU=</Modulus>" & ControlChars.CrLf & ControlChars.Tab & "      <Exponent>AQAB</Exponent>" & ControlChars.CrLf & ControlChars.Tab & "    </RSAKeyValue>" & ControlChars.CrLf & ControlChars.Tab & "    <DesignSignature>hCGqjvsfZtsV6yKH49+Iv/AKmhLs2RlLtcBeIekg6NozTSUoyPVGZ3bgDBz+/5kCz81a5AgUy6uXUY7YAIRwyRXmBrLOYh6Zwns4QOLC6u4w0vfNQ4X7JNJ6iFC0am3VRm4ymCrwHhZxNd28ozWneSnnTFqfVsCi9Nk9P3ckZ4k=</DesignSignature>" & ControlChars.CrLf & ControlChars.Tab & "    <RuntimeSignature>PcAgcEXTctsNAl3yWDQnep3YvrPP8MthYjkA1zHUjzRAn75bhHZ+D/banptGTkgzmjws9dV0MfHEffsQ5GywOL3m3uopbc+237xD1idA8DfqeuD3SB0Dg5Ks+5SZCBilEZx5jdNP6UUfh2ZpKmRCWtSOU3Vh4VrqL82i0Yu5nOM=</RuntimeSignature>" & ControlChars.CrLf & ControlChars.Tab & "    <KeyStrength>7</KeyStrength>" & ControlChars.CrLf & ControlChars.Tab & "    <TextEncoding>Base32</TextEncoding>" & ControlChars.CrLf & ControlChars.Tab & "  </EncryptedLicenseParameters>" & ControlChars.CrLf & ControlChars.Tab & "  <BlockTerminalServices>False</BlockTerminalServices>" & ControlChars.CrLf & ControlChars.Tab & "  <DisableExpiredLicenses>False</DisableExpiredLicenses>" & ControlChars.CrLf & ControlChars.Tab & "  <AuthenticationServerURL>http://licensing.example/IWS/AuthenticationService.asmx</AuthenticationServerURL>" & ControlChars.CrLf & ControlChars.Tab & "  <ServerRSAKeyValue>" & ControlChars.CrLf & ControlChars.Tab & "    <Modulus>x/UPLEOYlrtOfCxIhqLhAhb845XIF61SF9d2dE5PA6/fb6wxY3hE0y6HOT7U5Bkf9YjFcrTCWFRaz1zJ4O4yzn1xJecRQnBgTx/JmJjrR+xRbcKZ3c/hfsKZiLflUOLfKnQpnF445gHL2T7rSDVemIf+Snc/Pu2UZsaBx1RenXM=</Modulus>" & ControlChars.CrLf & ControlChars.Tab & "    <Exponent>AQAB</Exponent>" & ControlChars.CrLf & ControlChars.Tab & "  </ServerRSAKeyValue>" & ControlChars.CrLf & ControlChars.Tab & "</AuthenticatedLicenseParameters>", _licenseFile)
	End Sub

	''' <summary>
	''' Overridden AuthenticateKey which first checks to see if it is a floating
	''' licence key (which cannot be authenticated without installation of service)
	''' </summary>
	Public Overrides Function AuthenticateKey(ByVal authenticationKey As String) As AuthenticatedLicense
		' This call sits outside the Try, so any exception it raises reaches the caller; a Nothing
		' result instead fails at Split inside the Try and ends in the error message below.
		Dim LicenseInfo As String = GetProductInfo(authenticationKey)

		Try
			' get the license information - this is pipe delimited in the form:
			'"1|30|product|version|customer"
			' The "platform" field indicates concurrent floating licenses
			Dim properties As String() = LicenseInfo.Split("|"c)
			If properties.Length > 0 Then
				' A first field that is empty or not numeric skips the floating check and goes
				' straight to base authentication. For example, "1|30|..." gives Platform 1 and is
				' rejected, while "0|30|..." continues.
				If IsNumeric(properties(0)) Then
					' IsNumeric also accepts values such as "1.5" or "99999999999";
					' Convert.ToInt32 throws on these, so they end in the Catch block rather than
					' being authenticated.
					Dim Platform As Integer = Convert.ToInt32(properties(0))
					If (Platform > 0) Then
						MessageBox.Show("This license key is a floating license and must be installed using the License Service", "Licensing Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
						' Returning Nothing tells the caller that no licence was produced, and the
						' base authentication is never reached.
						Return Nothing
					End If
				End If
			End If

		Catch ex As Exception
			' Any parsing failure is reported to the user and ends the call without trying base
			' authentication.
			MessageBox.Show("Error: " & ex.Message, "Licensing Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return Nothing
		End Try

		' if not a floating license continue with authentication
		Return MyBase.AuthenticateKey(authenticationKey)
	End Function

End Class
