''' <summary>
''' Form that either reboots the machine immediately, forcing programs closed, or just closes
''' itself.
''' </summary>
Public Class frmRestart

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

    End Sub

    Private Sub btnRestart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestart.Click
        ' The -r flag reboots, -f forces running applications to close, and -t 0 removes the
        ' delay; Shell returns without waiting.
        Shell("shutdown -r -f -t 0", AppWinStyle.MinimizedFocus)

    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()

    End Sub

End Class
