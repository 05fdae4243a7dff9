Module modDockingPaneControl

#Region "Costanti"
    'Enum dei pannelli con ID
    Public Enum enmPanesID
        ''' <summary>
        ''' Values are set explicitly, so reordering or adding members leaves each pane's ID
        ''' unchanged.
        ''' </summary>
        pid_Proprieta = 5003
        pid_Pagine = 5011
    End Enum

#End Region

End Module
