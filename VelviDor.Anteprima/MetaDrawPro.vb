''' <summary>
''' The MetaDraw constants that the preview names: the object created by a new drawing, the edit
''' mode and the object type of an open text frame.
''' </summary>
Public Enum MetaDrawPro_Creazione
    mdObjNewRect = 1
End Enum

Public Enum MetaDrawPro_Modifica
    mdSelect = 0
End Enum

Public Enum MetaDrawPro_Oggetti
    mdOTOpenTextFrame = 9
End Enum
