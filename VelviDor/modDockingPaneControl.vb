' Declares one public enum assigning fixed, non-contiguous integer IDs to four panes.
Option Strict Off
Option Explicit On
Module modDockingPaneControl
    Public Enum enmPanesID
        pid_Proprieta = 5003
        pid_Corpo = 5004
        pid_Script = 5005
        pid_WebUpdate = 5012

    End Enum
End Module
