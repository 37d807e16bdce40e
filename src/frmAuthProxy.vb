''' <summary>
''' Chiede nome utente e password per il Server Proxy; frmUpdate li legge dopo la chiusura.
''' </summary>
Public Class frmAuthProxy

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

End Class
