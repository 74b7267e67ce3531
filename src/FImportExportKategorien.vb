''' <summary>
''' This form holds no controls or logic beyond its designer-set size and title.
''' </summary>
Public Class FImportExportKategorien

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub
End Class
