''' <summary>
''' Finestra con il nome e la versione del programma; btnAbout_Click la apre come About.
''' </summary>
Public Class frmSplash

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

End Class
