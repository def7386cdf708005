' Lets the user choose a local or floating license. Selecting floating enables the server fields.
' OK checks that a server address was given, then installs a floating license through
' My.Application using that address and the port. Link labels hand documentation and support
' addresses to xdg-open.
Imports System.ComponentModel
Imports Infralution.Licensing

Public Class LicenseSelectForm

    Public Sub New()
        InitializeComponent()
        Me.floatingLicenseButton.Checked = False
        localLicenseButton.Checked = True
        Me.serverAddressText.Text = ""
        ' The port is assigned as text and converted implicitly to the control's decimal Value.
        Me.serverPortUpDown.Value = "19396"
    End Sub

    ''' <summary>
    ''' The base method is not called, so Closing handlers are never raised and the close is not
    ''' cancelled here.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs)
    End Sub

    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        MyBase.OnClosed(e)
    End Sub

    Private Sub floatingLicenseButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles floatingLicenseButton.CheckedChanged
        ' The server fields are editable only while the floating option is checked.
        licenseServerBox.Enabled = Me.floatingLicenseButton.Checked
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Send the URL to the operating system.
        Dim uri As String = "http://www.vendor.example/downloads/licensing/Installation_Guide.pdf"
        System.Diagnostics.Process.Start("xdg-open", uri)
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ' Send the URL to the operating system.
        Dim uri As String = "http://support.vendor.example/"
        System.Diagnostics.Process.Start("xdg-open", uri)
    End Sub

    Private Sub okButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles okButton.Click
        Try
            ' With the local option checked, OK does nothing and leaves the form open.
            If Me.floatingLicenseButton.Checked Then
                ' Trimming makes a blank or whitespace-only address count as missing. The address
                ' passed below is not trimmed.
                If Me.serverAddressText.Text.Trim().Length = 0 Then
                    MessageBox.Show("You must specify the name or IP Address of the computer running the license " +
                                    "server", "Licensing Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    Me.Cursor = Cursors.WaitCursor
                    ' Convert.ToInt32 rounds the decimal port value to an integer.
                    My.Application.InstallFloatingLicense(Me.serverAddressText.Text, _
                                                          Convert.ToInt32(Me.serverPortUpDown.Value))
                    Me.Cursor = Cursors.Default
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub


    Private Sub LicenseSelectForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub

    ''' <summary>
    ''' Closes the form without installing any license.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub serverAddressText_TextChanged(sender As Object, e As EventArgs) Handles serverAddressText.TextChanged

    End Sub
End Class
