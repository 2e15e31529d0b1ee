''' <summary>
''' Holds one module-level BuildTime value that is shared across the whole program.
''' </summary>
Module LicenseInfo
    Public BuildTime As DateTime
End Module
