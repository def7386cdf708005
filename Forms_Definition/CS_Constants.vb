Partial Module CS_Constants
End Module
