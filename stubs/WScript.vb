' Stand-in for the Windows Script Host's WScript.Shell COM class, which CreateObject("WScript.Shell")
' makes; the plug-in creates it and uses none of its members.
Imports System.Runtime.InteropServices

Namespace IWshRuntimeLibrary
    <ProgId("WScript.Shell")>
    Public Class WshShell
    End Class
End Namespace
