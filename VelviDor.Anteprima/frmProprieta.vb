''' <summary>
''' Borderless host for the property grid; setup is all designer.
''' </summary>
Public Class frmProprieta

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata InitializeComponent().

    End Sub

End Class
