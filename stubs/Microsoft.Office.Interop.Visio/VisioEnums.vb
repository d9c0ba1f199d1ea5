' Stand-in for the Visio host program's type library (Microsoft.Office.Interop.Visio): the
' enumerations the program passes to the stand-in's Application, Window and Documents.
Namespace Microsoft.Office.Interop.Visio

    Public Enum VisOpenSaveArgs
        visOpenCopy = 1
        visOpenRO = 2
        visOpenDocked = 4
        visOpenDontList = 8
        visOpenMinimized = 16
        visOpenRW = 32
        visOpenHidden = 64
    End Enum

    Public Enum VisSelectArgs
        visDeselect = 1
        visSelect = 2
        visSubSelect = 3
        visSelectAll = 4
        visDeselectAll = 256
    End Enum

    Public Enum VisWindowStates
        visWSNormal = 1
        visWSMaximized = 2
        visWSMinimized = 4
    End Enum

    Public Enum VisSectionIndices
        visSectionTab = 5
        visSectionUser = 242
        visSectionProp = 243
    End Enum

End Namespace
