Public Class FORM_Buchliste

    ''' <summary>
    ''' DataGrid1 exists only after InitializeComponent, so code that uses it belongs after that
    ''' call.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

    End Sub

End Class
