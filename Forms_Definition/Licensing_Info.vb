' Holds shared licensing state: the product name, product, version and evaluation codes, and a
' native handle, licensed flag and license type that start unset.
Imports Infralution.Licensing

Public Class Licensing_Info
    Public Shared licHandle As IntPtr
    Public Shared Software_Name As String = "Site Leveller"
    Public Shared Software_Product_Code As String = "SITELEVELLER"
    Public Shared Software_Version_Code As String = "2014"
    Public Shared EVAL_KEY As String = "SL2014-eval"
    Public Shared Is_Licensed As Boolean = False
    Public Shared licType As String = ""

End Class
