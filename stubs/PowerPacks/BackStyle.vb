' Stand-in for Microsoft.VisualBasic.PowerPacks (not available here): the BackStyle the program's shapes use.
Namespace Microsoft.VisualBasic.PowerPacks

    Public Enum BackStyle
        Transparent = 0
        Opaque = 1
    End Enum

End Namespace
