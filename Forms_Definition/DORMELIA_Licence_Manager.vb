Imports Infralution.Licensing.Forms
Imports System.Globalization

Public Class DORMELIA_Licence_Manager
    Dim isNetwork As Boolean = False
    Public evalmode As Boolean = False
    Public Shared FirstRun As Boolean = True ' used to know if first time the LicenseManager has been run for this execution of the App
    Public Shared RentalMode As Boolean = False ' used to know if we know that we want to unalbe rental mode
    Public Shared SuppressNetworkLicCheck As Boolean = False ' used to halt a check on formload as part sets the network license
    Public Shared SuppressNetworkLicCheckChangedServer As Boolean = False  ' used to halt a check on formload as part sets the network license
    Dim lisShortName As String = ""

    ''' <summary>
    ''' Installs or returns the standalone licence depending on the button caption that the Load
    ''' handler set. Afterwards the status is re-checked and the form reloaded so every label
    ''' reflects the new licence state.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles ButtonStandalone.Click
        If ButtonStandalone.Text = "Return Standalone License" Then
            My.Application.InstallLocalLicense(True)
            CheckLicStatus()
            DORMELIA_Licence_Manager_Load(Nothing, Nothing)
            Close()
        Else
            ' Passing False installs a local licence; passing True (above) returns it.
            My.Application.InstallLocalLicense(False)
        End If
        CheckLicStatus()
        DORMELIA_Licence_Manager_Load(Nothing, Nothing)
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles ButtonModify.Click
    End Sub
    ''' <summary>
    ''' Checks the status of the licence.
    ''' </summary>
    ''' <returns></returns>
    Public Function CheckLicStatus() As Boolean
        ' Init reruns the application startup check so that _localLicense and _floatingLicense are
        ' current before they are read.
        Init()
        Dim provider As CultureInfo = CultureInfo.InvariantCulture
        ' The floating expiry string is parsed day first with the invariant culture. For example,
        ' 05-03 means the fifth of March, whatever the machine locale is.
        Dim format As String = "dd-MM-yyyy"
        If My.Application.LicenseInstalled Then
            ' A local licence takes precedence over a floating one. Only the OK status counts as
            ' valid, and Expired or any other status returns False.
            If My.Application._localLicense IsNot Nothing Then
                If My.Application._localLicense.Status = AuthenticatedLicenseStatus.Expired Then
                    Return False
                ElseIf My.Application._localLicense.Status = AuthenticatedLicenseStatus.OK Then
                    Return True
                Else
                    Return False
                End If
            ElseIf My.Application._floatingLicense IsNot Nothing Then
                Try
                    ' A floating licence with no expiry value falls through to the final Return
                    ' False.
                    If My.Application._floatingLicense.ExipryDate.HasValue Then
                        ' Any exception while parsing the expiry date returns True, so an
                        ' unreadable date does not block a floating licence.
                        Dim myDate As Date = DateTime.ParseExact(My.Application._floatingLicense.ExipryDate.Value, format, provider)
                        If Date.Now > myDate Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                Catch ex As Exception
                    Return True
                End Try

            End If
        Else
            ' With no licence installed, the result is True only after the user has chosen to
            ' evaluate (ButtonEval sets evalmode).
            If evalmode Then
                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Also called directly with Nothing arguments after licence changes, so it must be safe to
    ''' rerun. Each branch sets the full set of visibility flags and captions it needs.
    ''' </summary>
    Private Sub DORMELIA_Licence_Manager_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Init()
            ' This must run before the registry read below, because it sets lisShortName, which
            ' forms part of the registry key path.
            SetProductNameLabel()

            Label4.Visible = True
            Label1ExpDate.Visible = True

            ' The product version comes from a machine-wide registry key named from the short
            ' product name and the program's year version. If no value is stored, a fixed default
            ' caption is shown.
            If My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\DORMELIA\" & lisShortName & " " & LocalLicenseProvider._programsYearVersion & "\", "SoftwareVersion", Nothing) Is Nothing Then
                LabelProductVer.Text = "V18.00"
            Else
                LabelProductVer.Text = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\DORMELIA\" & lisShortName & " " & LocalLicenseProvider._programsYearVersion & "\", "SoftwareVersion", Nothing)
            End If

            Dim NetWorkLicence As Boolean = False
            ' The configuration XML decides between the floating and standalone layouts. The read
            ' value is converted implicitly to Boolean, so a missing or non-boolean value can
            ' raise an error that the outer Catch shows in a message box.
            Dim useFloatingLicense As Boolean = XMLHelper.Read_XML_Value(LocalLicenseProvider._appDataPath & System.IO.Path.DirectorySeparatorChar & "ConfigSettings.xml", "/userSettings/FloatingLicenseApp/UseFloatingLicense", "value")
            If useFloatingLicense = True Then 'floating
                isNetwork = True
                If My.Application._floatingLicense IsNot Nothing Then
                    Try
                        ' Expiry and version label updates are wrapped so that a failing
                        ' floating-licence property leaves the form usable.
                        Label1LicVersion.Text = My.Application.floatingYear
                        If My.Application._floatingLicense.ExipryDate.HasValue Then
                            Label1ExpDate.Text = My.Application._floatingLicense.ExipryDate.Value.ToString

                        Else
                            Label1ExpDate.Text = "-"
                        End If
                    Catch ex As Exception

                    End Try

                End If
                ButtonStandalone.Visible = True
                Label1ExpDate.Visible = False
                Label4.Visible = False
                ButtonEval.Visible = False
                grpEval.Visible = False
                lblEval.Visible = False
                LabelLicType.Text = "Floating Network"
                ButtonNetwork.Visible = True
                ButtonNetwork.Text = "Change Network Server"
                LabelSK.Visible = False
                LabelSeriakKey.Visible = False
            Else 'standalone
                isNetwork = False
                Dim licenceFile As New System.IO.FileInfo(LocalLicenseProvider._licenseFile)
                ' Refresh discards cached file information so Exists reflects a licence file that
                ' was just installed or returned.
                licenceFile.Refresh()
                If licenceFile.Exists() Then
                    ButtonStandalone.Text = "Return Standalone License"
                    evalmode = False
                    ButtonEval.Visible = False
                    grpEval.Visible = False
                    lblEval.Visible = False
                    ButtonNetwork.Visible = False
                    ' The local licence is treated as time-limited only when it carries an expiry
                    ' date. Otherwise it is shown as a permanent standalone licence.
                    If My.Application._localLicense IsNot Nothing Then
                        If My.Application._localLicense.ExpiryDate IsNot Nothing Then
                            NetWorkLicence = True
                        End If
                        If NetWorkLicence = True Then
                            ' The comparison with the current time only runs when ExpiryDate has a
                            ' value. A past date relabels the type as Expired and offers
                            ' serial-key entry instead of a return.
                            If My.Application._localLicense.ExpiryDate < DateTime.Now Then
                                LabelLicType.Text = "Expired"
                                ButtonStandalone.Text = "Enter a Serial Key"
                            End If
                            Label1ExpDate.Text = My.Application._localLicense.ExpiryDate.ToString
                        Else
                            LabelLicType.Text = "Standalone"
                            Label1ExpDate.Text = "Permanent"
                        End If
                    End If

                    Dim serialKey As String = My.Application._localLicense.ProductInfo
                    Dim licComponents() As String = serialKey.Split("|")

                Else
                    ' No licence file means trial mode. CheckEvalStatus then decides whether the
                    ' evaluation controls stay visible or are replaced by an expired message.
                    ButtonEval.Visible = True
                    grpEval.Visible = True
                    lblEval.Visible = True
                    Label1LicVersion.Text = "2021"
                    LabelLicType.Text = "Trial"
                    Label1ExpDate.Text = ""
                    CheckEvalStatus()
                    ButtonModify.Visible = False
                    ButtonStandalone.Text = "Enter a Serial Key"
                    ButtonNetwork.Visible = True
                    ButtonNetwork.Text = "Use a Network License"
                End If
                LabelSeriakKey.Visible = False
                LabelSK.Visible = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub ButtonNetwork_Click(sender As Object, e As EventArgs) Handles ButtonNetwork.Click
        ' Both copies of the flag are cleared before the dialog opens. The dialog may set the
        ' application copy, and it is read back afterwards.
        SuppressNetworkLicCheckChangedServer = False
        My.Application.SuppressNetworkLicCheckChangedServer = False
        Dim lsf As New LicenseSelectForm
        lsf.floatingLicenseButton.Checked = True
        lsf.ShowDialog()
        lsf.Close()
        SuppressNetworkLicCheckChangedServer = My.Application.SuppressNetworkLicCheckChangedServer
        ' When the dialog reports that it changed the server, the status check and reload here are
        ' skipped.
        If SuppressNetworkLicCheckChangedServer Then
            Exit Sub
        End If

        SuppressNetworkLicCheck = False
        CheckLicStatus()
        DORMELIA_Licence_Manager_Load(Nothing, Nothing)
        SuppressNetworkLicCheck = False
    End Sub

    ''' <summary>
    ''' Copies the form's shared suppression flag into the application before running its startup
    ''' check. The check therefore honours whatever the caller set on this form.
    ''' </summary>
    Private Sub Init()
        My.Application.SuppressNetworkLicCheck = SuppressNetworkLicCheck

        My.Application.MyApplication_StartupCheckStatus()
    End Sub

    Private Sub SetProductNameLabel()

        ' The product is inferred by substring tests, from the program name when no local licence
        ' is loaded and otherwise from the licence's product name. Only the tests using ToLower
        ' ignore case. Order matters: "civil site" is tested before the broader "site", so it is
        ' not caught by that branch.
        If My.Application._localLicense Is Nothing Then
            If LocalLicenseProvider._programName.Contains("stringer") Then
                Label1ProductName.Text = "Stringer Topo"
                lisShortName = "Stringer"
            ElseIf LocalLicenseProvider._programName.Contains("ard") Then
                Label1ProductName.Text = "Civil Site Design"
                lisShortName = "CSD"
            ElseIf LocalLicenseProvider._programName.Contains("csd") Then
                Label1ProductName.Text = "Civil Site Design"
                lisShortName = "CSD"
            ElseIf LocalLicenseProvider._programName.ToLower.Contains("civil site") Then
                Label1ProductName.Text = "Civil Site Design"
                lisShortName = "CSD"
            ElseIf LocalLicenseProvider._programName.Contains("eplan") Then
                Label1ProductName.Text = "Stringer ePlan"
                lisShortName = "Stringer ePlan"
            ElseIf LocalLicenseProvider._programName.Contains("site") Then
                Label1ProductName.Text = "Site Leveller"
                lisShortName = "Site Leveller"
            ElseIf LocalLicenseProvider._programName.Contains("aspec") Then
                ' This branch sets no short name, so lisShortName keeps its previous value
                ' (initially an empty string) for the registry lookup.
                Label1ProductName.Text = "ASPEC"
            Else
                Label1ProductName.Text = "Stringer"
                lisShortName = "Stringer"
            End If
        Else
            If My.Application._localLicense.ProductName.Contains("topo") Then
                Label1ProductName.Text = "Stringer Topo"
                lisShortName = "Stringer"
            ElseIf My.Application._localLicense.ProductName.Contains("csd") Then
                Label1ProductName.Text = "Civil Site Design"
                lisShortName = "CSD"
            ElseIf My.Application._localLicense.ProductName.ToLower.Contains("civil site") Then
                Label1ProductName.Text = "Civil Site Design"
                lisShortName = "CSD"
            ElseIf My.Application._localLicense.ProductName.Contains("ard") Then
                Label1ProductName.Text = "Civil Site Design"
                lisShortName = "CSD"
            ElseIf My.Application._localLicense.ProductName.Contains("eplan") Then
                Label1ProductName.Text = "Stringer ePlan"
                lisShortName = "Stringer ePlan"
            ElseIf My.Application._localLicense.ProductName.Contains("site") Then
                Label1ProductName.Text = "Site Leveller"
                lisShortName = "Site Leveller"
            ElseIf My.Application._localLicense.ProductName.Contains("aspec") Then
                Label1ProductName.Text = "Stringer ASPEC"
                lisShortName = "ASPEC"
            Else
                Label1ProductName.Text = "Stringer"
                lisShortName = "Stringer"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Marks the session as evaluating and closes the form. CheckLicStatus later returns True for
    ''' this case when no licence is installed.
    ''' </summary>
    Private Sub ButtonEval_Click(sender As Object, e As EventArgs) Handles ButtonEval.Click
        evalmode = True
        Close()
    End Sub

    Private Sub CheckEvalStatus()
        ' The registry-backed monitor tracks how many days the evaluation has been used. The
        ' password comes from the local licence provider.
        Dim evalMonitor As EvaluationMonitor = New RegistryEvaluationMonitor(LocalLicenseProvider._evalPassword)
        ' The trial allows 30 days. For example, 12 days in use shows "18 days remaining", day 30
        ' shows "0 days remaining", and day 31 or an invalid monitor shows the trial as expired
        ' and hides the evaluation controls.
        If evalMonitor.DaysInUse > 30 Or evalMonitor.Invalid Then
            Label1ExpDate.Visible = True
            Label1ExpDate.Text = "Trial has expired"
            ButtonEval.Visible = False
            grpEval.Visible = False
            lblEval.Visible = False
            LabelLicType.Text = "None"
        Else
            Label1ExpDate.Text = 30 - evalMonitor.DaysInUse & " days remaining"
            Label1ExpDate.Visible = True
            ButtonEval.Visible = True
            grpEval.Visible = True
            lblEval.Visible = True
        End If
    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles picDORMELIAWebsite.Click
        Dim Url As String = "http://www.vendor.example"
        ' xdg-open hands the address to the desktop's default handler rather than starting a
        ' browser directly.
        System.Diagnostics.Process.Start("xdg-open", Url)
    End Sub

    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Dim Url As String = "http://support.vendor.example/"
        System.Diagnostics.Process.Start("xdg-open", Url)
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim Url As String = "http://www.vendor.example/downloads/licensing/Licensing_Installation_Guide.pdf"
        System.Diagnostics.Process.Start("xdg-open", Url)
    End Sub


    ''' <summary>
    ''' Copies the five licence details currently shown on the form to the clipboard, one per line.
    ''' The text matches whatever the last load displayed.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim str As String = "Product: " + Label1ProductName.Text + vbNewLine
        str += "License Version: " + Label1LicVersion.Text + vbNewLine
        str += "Expiration: " + Label1ExpDate.Text + vbNewLine
        str += "Product Version: " + LabelProductVer.Text + vbNewLine
        str += "License Type: " + LabelLicType.Text + vbNewLine
        Clipboard.SetText(str)
    End Sub

    Private Sub okButton_Click(sender As Object, e As EventArgs) Handles okButton.Click
        Me.Close()
    End Sub
End Class
