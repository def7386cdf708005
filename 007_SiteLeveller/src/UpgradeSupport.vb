' Holds one shared AutoCAD application object for the rest of the program.
Option Strict Off
Option Explicit On

Imports Autodesk.AutoCAD.Interop

Friend Module UpgradeSupport
	
	Friend AutoCADAcadApplication_definst As New AcadApplication
End Module
