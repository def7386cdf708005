' Holds one module-wide AutoCAD application object; Option Strict Off permits late binding.
Option Strict Off

Imports Autodesk.AutoCAD.Interop

Module UpgradeSupport
    Friend AutoCADAcadApplication_definst As New Autodesk.AutoCAD.Interop.AcadApplication
End Module
