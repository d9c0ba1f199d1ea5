' The registry hives modMain passes to modRegistry.RegistryWrite (values of modRegistry's HKEY_* constants).
Public Enum RegistryRoots As Integer
    HKCU = &H80000001
    HKLM = &H80000002
End Enum
