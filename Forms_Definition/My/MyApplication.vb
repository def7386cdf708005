' Decides at startup, and keeps checking while the application runs, whether the program holds a
' valid licence: either a local licence file or a floating licence leased from a remote licence
' server. A flag in ConfigSettings.xml under the application data path records which kind to use,
' and LoadLicense follows it to either the local or the floating loader. When no licence loads,
' MyApplication_Startup falls back to an evaluation dialog. A floating licence is renewed every 30
' seconds by a timer, re-checked against the program's version number, and released at shutdown.
Imports System.Windows.Forms
Imports Infralution.Licensing
Imports Infralution.Licensing.Forms

Namespace My

    Partial Class MyApplication
        ''' <summary>
        ''' Shared by the install form and the evaluation-path constants; LoadLocalLicense creates
        ''' its own provider instead of using this one.
        ''' </summary>
        Private _localLicenseProvider As New LocalLicenseProvider()
        ''' <summary>
        ''' Cached results: each loader returns early or skips the server when its field is already
        ''' set, so a field must be cleared to force a reload.
        ''' </summary>
        Friend _localLicense As AuthenticatedLicense
        Friend _floatingLicense As SLLicenseManagerService.FloatingLicense
        ''' <summary>
        ''' Created once by StartFloatingLicenseTimer and never replaced, so at most one renewal
        ''' timer exists.
        ''' </summary>
        Private _floatingLicenseTimer As Timer
        ''' <summary>
        ''' True only when the user chose Continue on the evaluation dialog; it is reset to False
        ''' each time that dialog is shown.
        ''' </summary>
        Public _evalMode As Boolean = False
        ''' <summary>
        ''' Overwritten by each successful server call in GetFloatingLicense, so it always reflects
        ''' the latest server response.
        ''' </summary>
        Private _productVersion As String = ""
        ''' <summary>
        ''' Set by the licence form (DORMELIA_Licence_Manager.Init) from its shared flag of the same
        ''' name. While it is True, MyApplication_StartupCheckStatus does not ask the licence server
        ''' for a floating licence that is not yet held.
        ''' </summary>
        Public SuppressNetworkLicCheck As Boolean = False
        ''' <summary>
        ''' Cleared by the licence form before it opens LicenseSelectForm and read afterwards; when
        ''' True the form skips its status check and reload.
        ''' </summary>
        Public SuppressNetworkLicCheckChangedServer As Boolean = False
        ''' <summary>
        ''' The licence version of the floating licence: the product version the server reported.
        ''' </summary>
        ReadOnly Property floatingYear() As String
            Get
                Return _productVersion
            End Get
        End Property
        ''' <summary>
        ''' A license is installed using this function. USe this function to detetrmine if they want a
        ''' floating license or not, and to install the appropriate library.
        ''' </summary>
        Public Function InstallFloatingLicense(serverAddress As String, serverPort As Integer) As Boolean
            ' The settings are written only when the server grants a licence, so a failed attempt
            ' leaves the previous server choice in place.
            _floatingLicense = GetFloatingLicense(serverAddress, serverPort)
            If _floatingLicense IsNot Nothing Then
                StartFloatingLicenseTimer()
                XMLHelper.Write_XML_Value(LocalLicenseProvider._appDataPath & System.IO.Path.DirectorySeparatorChar & "ConfigSettings.xml", "/userSettings/FloatingLicenseApp/UseFloatingLicense", "value", True)
                XMLHelper.Write_XML_Value(LocalLicenseProvider._appDataPath & System.IO.Path.DirectorySeparatorChar & "ConfigSettings.xml", "/userSettings/FloatingLicenseApp/LicenseServerAddress", "value", serverAddress)
                ' The port is stored as text; later loads pass the string read back into an
                ' Integer parameter, relying on implicit conversion.
                XMLHelper.Write_XML_Value(LocalLicenseProvider._appDataPath & System.IO.Path.DirectorySeparatorChar & "ConfigSettings.xml", "/userSettings/FloatingLicenseApp/LicenseServerPort", "value", serverPort)
            End If
            Return _floatingLicense IsNot Nothing
        End Function
        ''' <summary>
        ''' returnLicense is True when the licence form's button reads "Return Standalone License",
        ''' that is, when a licence file is installed and the user wants to give it back. Both cases
        ''' show the same install form with the current licence.
        ''' </summary>
        Public Function InstallLocalLicense(Optional returnLicense As Boolean = False) As Boolean
            Dim installDialog As New AuthenticatedLicenseInstallForm
            ' Whatever the dialog returns replaces the cached licence, including Nothing.
            _localLicense = installDialog.ShowDialog(_localLicenseProvider, _localLicense)
            If _localLicense IsNot Nothing Then
                ' Switching the stored mode to local makes the next LoadLicense skip the server
                ' entirely.
                XMLHelper.Write_XML_Value(LocalLicenseProvider._appDataPath & System.IO.Path.DirectorySeparatorChar & "ConfigSettings.xml", "/userSettings/FloatingLicenseApp/UseFloatingLicense", "value", False)
            End If
            Return _localLicense IsNot Nothing
        End Function

        Public Sub InstallLicense()
            Dim installLicense As New LicenseSelectForm
            installLicense.ShowDialog()
        End Sub

        ReadOnly Property LicenseInstalled() As Boolean
            Get
                ' The 0 or 1 result is converted to the Boolean return type, so the property is
                ' True when either kind of licence is held.
                Return If(_localLicense Is Nothing AndAlso _floatingLicense Is Nothing, 0, 1)
            End Get
        End Property

        Public Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs)

            ' Loops until a licence loads; only the Continue and CloseApplication choices leave
            ' without one, and any other dialog result simply shows the dialog again.
            Do Until LoadLicense()
                Dim evalMonitor As EvaluationMonitor = New RegistryEvaluationMonitor(LocalLicenseProvider._evalPassword)
                Dim evalDlg As New EvaluationDialog
                evalDlg.ProductName = LocalLicenseProvider._programName
                _evalMode = False
                Dim ret As EvaluationDialogResult = evalDlg.ShowDialog(evalMonitor)
                If ret = EvaluationDialogResult.Continue Then
                    _evalMode = True
                    Exit Sub
                ElseIf ret = EvaluationDialogResult.CloseApplication Then
                    Exit Sub
                ElseIf ret = EvaluationDialogResult.InstallLicense Then
                    ' After the selection form closes, the loop calls LoadLicense again to pick up
                    ' whatever was installed.
                    InstallLicense()
                    Continue Do
                End If
            Loop

        End Sub

        ''' <summary>
        ''' The check-only startup that the licence form runs before it reads the licence status:
        ''' it loads the licence as MyApplication_Startup does, but shows no evaluation dialog,
        ''' because the licence form shows its own.
        ''' </summary>
        Public Sub MyApplication_StartupCheckStatus()
            ' Only skips the server when a floating licence is wanted and not yet held; a held
            ' floating licence or a local setup still goes through LoadLicense.
            If SuppressNetworkLicCheck AndAlso _floatingLicense Is Nothing Then
                Dim useFloating As Boolean = False
                Try
                    ' A missing or unreadable setting leaves useFloating False, so the method
                    ' falls through to LoadLicense.
                    useFloating = XMLHelper.Read_XML_Value(LocalLicenseProvider._appDataPath & System.IO.Path.DirectorySeparatorChar & "ConfigSettings.xml", "/userSettings/FloatingLicenseApp/UseFloatingLicense", "value")
                Catch ex As Exception
                End Try
                If useFloating Then Exit Sub
            End If
            LoadLicense()
        End Sub

        ''' <summary>
        ''' Returns the leased seat to the server so another computer can use it.
        ''' </summary>
        Public Sub MyApplication_Shutdown(ByVal sender As Object, ByVal e As EventArgs)
            ReleaseFloatingLicense()
        End Sub

        Public Function GetFloatingLicense(serverAddress As String, serverPort As Integer) As SLLicenseManagerService.FloatingLicense
            Dim license As SLLicenseManagerService.FloatingLicense = Nothing
            ' Keeps asking until the server grants a licence or the user presses Cancel on an
            ' error box; Cancel makes the function return Nothing.
            While license Is Nothing
                Dim errorMessage As String = Nothing
                Try
                    Dim host As System.Net.IPHostEntry = Nothing
                    ' The host name is resolved and its first address is used, except for the
                    ' literal loopback address, which is used unchanged.
                    host = System.Net.Dns.GetHostEntry(serverAddress)
                    Dim ip As String = host.AddressList(0).ToString()
                    Dim fullAddress As String = ""
                    Try
                        If serverAddress = "127.0.0.1" Then
                            fullAddress = String.Format("tcp://{0}:{1}/LicenseServer", serverAddress, serverPort)
                        Else
                            fullAddress = String.Format("tcp://{0}:{1}/LicenseServer", ip, serverPort)
                        End If

                    Catch ex As Exception
                        fullAddress = String.Format("tcp://{0}:{1}/LicenseServer", serverAddress, serverPort)
                    End Try



                    ' Creates a .NET Remoting proxy for the server object at a tcp URL; the
                    ' machine name identifies this computer to the server both for the lease and
                    ' for the version query.
                    Dim licenseServer As SLLicenseManagerService.LicenseServer = TryCast(Activator.GetObject(GetType(SLLicenseManagerService.LicenseServer), fullAddress), SLLicenseManagerService.LicenseServer)
                    license = licenseServer.GetLicense(System.Environment.MachineName)
                    _productVersion = licenseServer.GetProductVersion(System.Environment.MachineName)

                Catch ex As SLLicenseManagerService.LicenseLimitException
                    ' Raised when all floating seats are taken; ex.Limit supplies the seat count
                    ' shown to the user.
                    errorMessage = String.Format("The maximum allowed number ({0}) of floating licenses are currently already in use on other computers.  Close the application on another computer and click Retry to try to obtain a license again.", ex.Limit)
                Catch ex As Exception
                    ' another error - display message details
                    errorMessage = String.Format("An error occurred while verifying your license: Error: {0} License Server: {1} Check that the License Server is running and click Retry to reconnect to the License Server. {2} ", ex.Message, serverAddress, ex.InnerException)
                End Try
                ' A successful pass leaves errorMessage Nothing, so the loop ends because license
                ' is set.
                If errorMessage IsNot Nothing Then
                    Dim ret As DialogResult = MessageBox.Show(errorMessage, "Licensing Error", MessageBoxButtons.RetryCancel, MessageBoxIcon.Error)
                    If ret = DialogResult.Cancel Then
                        Exit While
                    End If
                End If
            End While
            Return license
        End Function

        Public Function LoadLocalLicense() As Boolean
            ' A licence already held is not re-read or re-validated.
            If _localLicense Is Nothing Then
                Dim licenseProvider As New LocalLicenseProvider
                _localLicense = licenseProvider.GetLicense(True)
                ' ProductInfo is read as pipe-separated fields: field 0 is a floating-seat count
                ' and field 2 an expiry date. A non-numeric field 0 skips every check below and
                ' keeps the licence.
                Dim productInfo() As String = _localLicense.ProductInfo.Split("|"c)
                If productInfo.Length > 0 Then
                    If IsNumeric(productInfo(0)) Then
                        Dim floatingLicenses As Integer = Convert.ToInt32(productInfo(0))
                        ' A key with any floating seats may only be used through the licence
                        ' server, so it is refused here.
                        If floatingLicenses > 0 Then
                            MessageBox.Show("This license key is a floating license and must be installed using the License Service", "Licensing Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            _localLicense = Nothing
                        Else
                            ' An empty field 2 means the key never expires.
                            If productInfo(2) <> "" Then
                                Dim evalMonitor As EvaluationMonitor = New RegistryEvaluationMonitor(LocalLicenseProvider._evalPassword)
                                ' The registry evaluation monitor is consulted even for a dated
                                ' key, and an invalid state rejects it before the date is
                                ' compared.
                                If evalMonitor.Invalid Then
                                    MessageBox.Show("There appears to be an error starting your trial. Please make sure the computer clock is not set back and try again.")
                                    _localLicense = Nothing
                                    Return False
                                End If
                                Dim format As IFormatProvider = System.Globalization.CultureInfo.InvariantCulture
                                Dim formatString As String = "dd-MM-yyyy"
                                ' The date is parsed as day-month-year with the invariant culture,
                                ' giving midnight at the start of that day. Any moment after that
                                ' midnight counts as expired, so the key stops working on the
                                ' stated day itself.
                                Dim date1 As Date = Date.ParseExact(productInfo(2), formatString, format)
                                If Date.Compare(DateTime.Now, date1) > 0 Then
                                    MessageBox.Show("This license key has expired", "Licensing Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    _localLicense = Nothing
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            Return _localLicense IsNot Nothing

        End Function
        Public Function LoadFloatingLicense() As Boolean
            ' Contacts the server only when no floating licence is held and a server address is
            ' stored; otherwise it just reports whether one is held.
            If _floatingLicense Is Nothing AndAlso Not String.IsNullOrEmpty(XMLHelper.Read_XML_Value(LocalLicenseProvider._appDataPath & System.IO.Path.DirectorySeparatorChar & "ConfigSettings.xml", "/userSettings/FloatingLicenseApp/LicenseServerAddress", "value")) Then
                _floatingLicense = GetFloatingLicense(XMLHelper.Read_XML_Value(LocalLicenseProvider._appDataPath & System.IO.Path.DirectorySeparatorChar & "ConfigSettings.xml", "/userSettings/FloatingLicenseApp/LicenseServerAddress", "value"), XMLHelper.Read_XML_Value(LocalLicenseProvider._appDataPath & System.IO.Path.DirectorySeparatorChar & "ConfigSettings.xml", "/userSettings/FloatingLicenseApp/LicenseServerPort", "value"))
                If _floatingLicense IsNot Nothing Then
                    Dim year As Integer = 0
                    Try
                        If _productVersion <> "" Then
                            year = Convert.ToInt32(_productVersion)
                            ' Accepts a server version from the program's own version up to three
                            ' above it. For example, with a program value of 10, a server
                            ' reporting 12 gives 2 and is accepted, while 14 gives 4 and is
                            ' refused; a server value below the program's own is refused too.
                            Dim newYear As Integer = year - LocalLicenseProvider._programsYearVersion
                            If (newYear > -1 And newYear < 4) Then
                                StartFloatingLicenseTimer()
                            Else
                                MessageBox.Show("The program your are running is more than 4 versions older than the license installed on your server. You can only run the current version plus the previous 3 versions.")
                                _floatingLicense = Nothing
                                Return False
                            End If
                        End If
                    Catch ex As Exception
                        ' A version string that is not an integer ends up here, which also drops
                        ' the licence just granted.
                        MessageBox.Show(ex.Message)
                        year = 0
                        _floatingLicense = Nothing
                        Return False
                    End Try
                End If
            End If
            Return _floatingLicense IsNot Nothing
        End Function
        Public Function LoadFloatingLicenseRenew() As Boolean
            ' Unlike LoadFloatingLicense, this always asks the server again, even when a licence
            ' is already held; the timer tick uses it.
            _floatingLicense = GetFloatingLicense(XMLHelper.Read_XML_Value(LocalLicenseProvider._appDataPath & System.IO.Path.DirectorySeparatorChar & "ConfigSettings.xml", "/userSettings/FloatingLicenseApp/LicenseServerAddress", "value"), XMLHelper.Read_XML_Value(LocalLicenseProvider._appDataPath & System.IO.Path.DirectorySeparatorChar & "ConfigSettings.xml", "/userSettings/FloatingLicenseApp/LicenseServerPort", "value"))
            If _floatingLicense IsNot Nothing Then
                Dim year As Integer = 0
                Try
                    If _productVersion <> "" Then
                        year = Convert.ToInt32(_productVersion)
                        Dim newYear As Integer = year - LocalLicenseProvider._programsYearVersion
                        ' The same version window as in LoadFloatingLicense. An empty version from
                        ' the server skips the check but still keeps the licence, and in that case
                        ' no timer is started here.
                        If (newYear > -1 And newYear < 4) Then
                            StartFloatingLicenseTimer()
                        Else
                            MessageBox.Show("The program your are running is more than 4 versions older than the license installed on your server. You can only run the current version plus the previous 3 versions.")
                            _floatingLicense = Nothing
                            Return False
                        End If
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    year = 0
                    _floatingLicense = Nothing
                    Return False
                End Try
            End If
            Return _floatingLicense IsNot Nothing
        End Function
        Private Function LoadLicense() As Boolean

            Try
                ' Any failure reading the setting, or converting it to Boolean, is swallowed, and
                ' the function then returns its default of False, which MyApplication_Startup
                ' treats as no licence.
                Dim _uselicenseFloating As Boolean = XMLHelper.Read_XML_Value(LocalLicenseProvider._appDataPath & System.IO.Path.DirectorySeparatorChar & "ConfigSettings.xml", "/userSettings/FloatingLicenseApp/UseFloatingLicense", "value")
                If _uselicenseFloating Then
                    Return LoadFloatingLicense()
                Else
                    Return LoadLocalLicense()
                End If

            Catch ex As Exception
            End Try


        End Function
        Public Sub ReleaseFloatingLicense()
            If _floatingLicense IsNot Nothing Then
                Try
                    ' If Release throws, the field is left set and the error is ignored.
                    _floatingLicense.Release()
                    _floatingLicense = Nothing
                Catch
                    ' could not release the license somehow - just throw it away
                End Try
            End If
        End Sub

        Public Sub StartFloatingLicenseTimer()
            Try
                If _floatingLicenseTimer Is Nothing Then
                    ' A Windows Forms timer raises Tick on the UI thread, every 30 seconds here.
                    _floatingLicenseTimer = New Timer()
                    _floatingLicenseTimer.Interval = 30000
                    AddHandler _floatingLicenseTimer.Tick, AddressOf _floatingLicenseTimer_Tick
                    _floatingLicenseTimer.Start()
                End If

            Catch ex As Exception
            End Try
        End Sub
        ''' <summary>
        ''' Guards against re-entry: the renewal can show modal message boxes, and these keep
        ''' processing messages, so further ticks can arrive while one is still running.
        ''' </summary>
        Dim inside As Boolean = False
        Public Sub _floatingLicenseTimer_Tick(sender As Object, e As EventArgs)
            If _floatingLicense IsNot Nothing Then
                Try
                    If Not inside Then
                        inside = True
                        ' A failed renewal sends the user back through the startup evaluation and
                        ' licence loop.
                        If Not LoadFloatingLicenseRenew() Then
                            _floatingLicense = Nothing
                            MyApplication_Startup(Nothing, Nothing)
                        End If
                        inside = False
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    _floatingLicense = Nothing
                    ' After an unexpected error, one fresh attempt is made to lease a licence; its
                    ' result is ignored, and a failure leaves the field Nothing, so later ticks do
                    ' nothing.
                    If Not LoadFloatingLicense() Then
                    End If
                End Try

            End If
        End Sub
        Public Function GetLocation() As String
            ' Returns the folder that contains the running assembly, not the full path of the
            ' file.
            Dim returnValue As String = System.Reflection.Assembly.GetExecutingAssembly().Location
            Dim returnvalue2 As String = System.IO.Path.GetDirectoryName(returnValue)
            Return returnvalue2
        End Function
    End Class


End Namespace
