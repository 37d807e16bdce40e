' Edits proxy settings stored as string values under HKEY_LOCAL_MACHINE\Software\PatchRalraRo. On
' load, the stored values pick a radio button and fill the text boxes. Save writes the current
' choices back and closes the form, while Cancel closes it without writing. Both radio handlers
' apply one rule: the proxy group is enabled only while the custom option is checked. Load and
' save must agree on the literal strings "Personalizzato", "Nessuno", "Sì" and "No".
#Region " Imports "

Imports Microsoft.Win32

#End Region

Public Class frmProxy

    Public Sub New()
        MyBase.New()

        'Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        'Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent
    End Sub

#Region " Procedure "

    Private Sub btnSalva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalva.Click
        Dim Chiavatemp, chiave As RegistryKey
        Dim Uso, Proxy, Porta, Autenticazione As String

        If rbNessuno.Checked = True Then
            Uso = "Nessuno"
        Else
            Uso = "Personalizzato"
        End If

        ' Host and port are stored whichever option is chosen.
        Proxy = txtProxy.Text
        Porta = txtPorta.Text

        If chkAutenticazione.Checked = True Then
            Autenticazione = "Sì"
        Else
            Autenticazione = "No"
        End If

        ' The PatchRalraRo key must already exist, because OpenSubKey returns Nothing for a
        ' missing key. Opening it writable under LocalMachine needs administrative rights.
        Chiavatemp = Registry.LocalMachine.OpenSubKey("Software", True)
        chiave = Chiavatemp.OpenSubKey("PatchRalraRo", True)
        chiave.SetValue("Autenticazione", Autenticazione)
        chiave.SetValue("Proxy", Proxy)
        chiave.SetValue("Porta", Porta)
        chiave.SetValue("Utilizzo Proxy", Uso)
        chiave.Close()
        Chiavatemp.Close()

        Me.Close()

    End Sub

    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click
        Me.Close()
    End Sub

    Private Sub frmProxy_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim chiavetemp, chiave As RegistryKey
        Dim uso, autenticazione As String

        chiavetemp = Registry.LocalMachine.OpenSubKey("Software", True)
        chiave = chiavetemp.OpenSubKey("PatchRalraRo")

        ' A missing value returns Nothing, which CStr turns into an empty string, so the form
        ' falls back to the no-proxy option.
        uso = CStr(chiave.GetValue("Utilizzo Proxy"))
        If uso = "Personalizzato" Then
            Dim proxy, porta As String

            rbPersonalizzato.Checked = True
            ' This is called directly because setting Checked raises CheckedChanged only when the
            ' state actually changes, so the group would otherwise keep its designer state.
            rbPersonalizzato_CheckedChanged(Nothing, Nothing)
            rbPersonalizzato.Focus()

            proxy = CStr(chiave.GetValue("Proxy"))
            porta = CStr(chiave.GetValue("Porta"))
            txtProxy.Text = proxy
            txtPorta.Text = porta

            autenticazione = CStr(chiave.GetValue("Autenticazione"))
            If autenticazione = "Sì" Then
                chkAutenticazione.Checked = True
            Else
                chkAutenticazione.Checked = False
            End If

        Else
            rbNessuno.Checked = True
            rbNessuno_CheckedChanged(Nothing, Nothing)
            rbNessuno.Focus()
        End If

        chiave.Close()
        chiavetemp.Close()
    End Sub

    Private Sub rbPersonalizzato_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbPersonalizzato.CheckedChanged
        If rbPersonalizzato.Checked = True Then
            grpProxy.Enabled = True
            txtProxy.Enabled = True
            txtPorta.Enabled = True
            lblPorta.Enabled = True
            lblProxy.Enabled = True
            txtProxy.Focus()
        Else
            grpProxy.Enabled = False
        End If
    End Sub

    Private Sub rbNessuno_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbNessuno.CheckedChanged
        ' This tests rbPersonalizzato rather than its own button, so a change on either radio
        ' applies the same enable rule.
        If rbPersonalizzato.Checked = True Then
            grpProxy.Enabled = True
            txtProxy.Enabled = True
            txtPorta.Enabled = True
            lblPorta.Enabled = True
            lblProxy.Enabled = True
            txtProxy.Focus()
        Else
            grpProxy.Enabled = False
        End If
    End Sub

#End Region


End Class
