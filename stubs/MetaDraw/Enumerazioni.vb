' Stand-in for the BTIS MetaDraw renderer: the enums its callers name (members named by the callers only).

Public Enum ScrollBarStyle
    mdScrollBarBoth = 3
End Enum

<Flags()>
Public Enum ScrollType
    mdMouseLeft = 1
    mdMouseMiddle = 2
    mdMouseUp = 4
End Enum

Public Enum TextVAlign
    mdVTextAlignBottom = 2
End Enum

Public Enum AutoScaleMode
    mdScaleBoth = 3
End Enum

Public Enum MarkerType
    mdMarkerFixed
    mdMarkerSelected
    mdMarkerMoving
    mdMarkerScreen
    mdMarkerHilt
End Enum

Public Enum EditFlags
    mdEditAllFlags = -1
End Enum

<Flags()>
Public Enum HitTestFlags
    mdHitLook = 1
    mdHitAction = 2
    mdHitText = 4
    mdHitShift = 8
End Enum

Public Enum ObjHandle
    Image = 1
End Enum

Public Enum ExportFlags
    EX_DEFAULT = 0
End Enum

Public Enum EventMasks
    NoEvents = 0
End Enum

''' <summary>Raised when a picture cannot be loaded.</summary>
Public Class CMetaDrawException
    Inherits Exception

    Public Sub New(ByVal Messaggio As String, ByVal Causa As Exception)
        MyBase.New(Messaggio, Causa)
    End Sub
End Class
