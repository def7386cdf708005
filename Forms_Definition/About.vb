' A form class whose two click handlers each close the form, while its activate handler is empty.
Option Strict Off
Option Explicit On
Imports System
Imports System.Windows.Forms


Friend Class About
    Inherits System.Windows.Forms.Form

    Private Sub CommandButton4_Click()
        Me.Close()
    End Sub


    Private Sub UserForm_Activate()

    End Sub

    Private Sub UserForm_Click()
        Me.Close()
    End Sub


End Class
