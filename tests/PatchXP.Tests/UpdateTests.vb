Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Microsoft.Win32
Imports NUnit.Framework
Imports Patch_XP

''' <summary>
''' Tests the update download. The program reaches the server only through the proxy settings in
''' PatchRalraRo, so each test points Proxy and Porta at a local listener, clicks Update and lets
''' Download answer every form that opens.
''' </summary>
<TestFixture> Public Class UpdateTests
    Inherits FormTest

    ''' <summary>
    ''' Process started by StartServer. StopServer kills it after each test if it is still running.
    ''' </summary>
    Private Server As Process
    ''' <summary>
    ''' lblStatus text read by Download after the transfer click returns.
    ''' </summary>
    Private Status As String
    ''' <summary>
    ''' Login that Download types into frmAuthProxy.
    ''' </summary>
    Private User As String
    Private Password As String

    Private Shared Function FreePort() As Integer
        ' Binding port 0 lets the system pick a free port, which is then released for reuse.
        ' DownloadWithNothingListeningFailsAndKeepsTotal also uses it as a port with no listener.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        FreePort = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
    End Function

    ''' <summary>Starts the update-server stand-in, asking for a login when given one; returns its port.</summary>
    Private Function StartServer(ByVal ParamArray login() As String) As Integer
        ' The port is assigned to the return value first, because the launch and the wait loop
        ' both use it.
        StartServer = FreePort()
        Dim exe As String = Path.Combine(Stubs, "PatchServer/bin/Debug/net48/PatchServer.exe")
        ' The login words are joined with spaces. With none, the server gets only the port; with
        ' two, it asks for that user and password.
        Server = Process.Start(New ProcessStartInfo("mono", """" & exe & """ " & StartServer & " " & String.Join(" ", login)) With {
            .UseShellExecute = False, .RedirectStandardOutput = True})
        ' Reading the redirected output asynchronously keeps the server's console writes from
        ' filling the pipe.
        Server.BeginOutputReadLine()
        ' Waits up to 100 tries of 100 ms for a connection to succeed. If none does, the port is
        ' still returned and the test fails at the download.
        For i As Integer = 1 To 100
            Try
                Using client As New TcpClient("127.0.0.1", StartServer)
                End Using
                Exit Function
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Function

    ''' <summary>A server that answers the first request with the stand-in's list and each later one with 500; returns its port.</summary>
    Private Function StartServerFailingAfterFirst() As Integer
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        ' Every response carries this list file as its body, including the 500 responses.
        Dim body() As Byte = File.ReadAllBytes(Path.Combine(Stubs, "PatchServer/servizi/patch/patch.xml"))
        Dim serve As New Threading.Thread(Sub()
                                              Dim strStatus As String = "200 OK"
                                              Do
                                                  Using client As TcpClient = listener.AcceptTcpClient()
                                                      Dim stream As NetworkStream = client.GetStream()
                                                      Dim reader As New StreamReader(stream)
                                                      ' Skips the request up to its blank line. At end of
                                                      ' stream ReadLine gives Nothing, and VB compares
                                                      ' Nothing equal to "", so the loop also stops there.
                                                      Do While reader.ReadLine() <> ""
                                                      Loop
                                                      Dim head() As Byte = Text.Encoding.ASCII.GetBytes("HTTP/1.0 " & strStatus & vbCrLf & "Content-Length: " & body.Length & vbCrLf & vbCrLf)
                                                      stream.Write(head, 0, head.Length)
                                                      stream.Write(body, 0, body.Length)
                                                  End Using
                                                  ' Set after the first response, so every later
                                                  ' request gets 500.
                                                  strStatus = "500 Errore"
                                              Loop
                                          End Sub) With {.IsBackground = True}
        serve.Start()
        Return CType(listener.LocalEndpoint, IPEndPoint).Port
    End Function

    <TearDown> Public Sub StopServer()
        If Server IsNot Nothing AndAlso Not Server.HasExited Then Server.Kill()
        Server = Nothing
    End Sub

    Private Sub UseProxy(ByVal port As Integer, ByVal strAuth As String)
        ' Custom proxy at localhost on the given port. strAuth is "No" or "Sì", the values
        ' frmProxy stores.
        SetPatchSetting("Utilizzo Proxy", "Personalizzato")
        SetPatchSetting("Proxy", "localhost")
        SetPatchSetting("Porta", CStr(port))
        SetPatchSetting("Autenticazione", strAuth)
    End Sub

    ''' <summary>In frmUpdate: Download, keeping the status it shows, then Chiudi.</summary>
    Private Sub Download(ByVal f As Form)
        If TypeOf f Is frmUpdate Then
            Dim upd As frmUpdate = CType(f, frmUpdate)
            ' Messages and login forms opened during this click are handed back to Download by the
            ' timer, so Status is read only after the whole transfer ends.
            upd.btnDownload.PerformClick()
            Status = upd.lblStatus.Text
            upd.btnAnnulla.PerformClick()
        ElseIf TypeOf f Is frmAuthProxy Then
            Dim login As frmAuthProxy = CType(f, frmAuthProxy)
            login.txtUserName.Text = User
            login.txtPassword.Text = Password
            login.btnOK.PerformClick()
        Else
            Reply(f)
        End If
    End Sub

    <Test> Public Sub DownloadThroughProxyWritesTheListAndMainWindowListsAndVerifiesIt()
        PatchFolder("Patch", "WindowsXP-KB905414-x86-ITA.exe")
        OpenMain()
        UseProxy(StartServer(), "No")
        ClickAnswering(Main.btnUpdate, AddressOf Download)

        ' Three patches are written as subkeys 1 to 3, and Total becomes 3.
        Assert.That(Status, [Is].EqualTo("Update completato!!"))
        Assert.That(Messages.Single(), Does.StartWith("Scaricate correttamente 3 nuove Patch"))
        Assert.That(CInt(PatchSetting("Total")), [Is].EqualTo(3))
        ' LastUpdate becomes today's date in dd/MM/yyyy.
        Assert.That(PatchSetting("LastUpdate"), [Is].EqualTo(Format(Now, "dd/MM/yyyy")))
        Dim first As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\PatchRalraRo\1")
        Assert.That({"name", "file", "dimension", "description", "link", "download"}.Select(Function(v) CStr(first.GetValue(v))), [Is].EqualTo({
            "KB905414 - MS05-045", "WindowsXP-KB905414-x86-ITA.exe", "612352",
            "MS05-045 - Una vulnerabilità in Gestione connessioni di rete può consentire attacchi di tipo Denial of Service (905414)",
            "http://www.microsoft.com/italy/technet/security/bulletin/ms05-045.mspx", "http://download.microsoft.com/download/WindowsXP-KB905414-x86-ITA.exe"}))
        Assert.That(Registry.LocalMachine.OpenSubKey("Software\PatchRalraRo\3").GetValue("name"), [Is].EqualTo("KB901017 - MS05-048"))

        ' The folder holds only the KB905414 installer, and after the update the list shows just
        ' that one.
        Assert.That(Main.dropPatch.Items.Cast(Of String), [Is].EqualTo({"KB905414 - MS05-045"}))
        Assert.That(Main.lblPatch.Text, Does.StartWith("1 Patch trovata in "))
        ClickAnswering(Main.btnVerifica, AddressOf Reply)
        ' Verifica now also lists the three downloaded bulletins.
        Assert.That(GridPatches(), Has.Some.EndsWith("(905414)").And.Some.EndsWith("(905749)").And.Some.EndsWith("(901017)"))
    End Sub

    <Test> Public Sub DownloadWithNothingListeningFailsAndKeepsTotal()
        OpenMain()
        ' FreePort released the port, so the connection to the proxy is refused.
        UseProxy(FreePort(), "No")
        ClickAnswering(Main.btnUpdate, AddressOf Download)

        Assert.That(Status, [Is].EqualTo("Update fallito!!"))
        Assert.That(Messages.Single(), Does.StartWith("Si è verificato il seguente errore"))
        ' A failed update leaves Total and LastUpdate at their first-start defaults.
        Assert.That(PatchSetting("Total"), [Is].EqualTo("0"))
        Assert.That(PatchSetting("LastUpdate"), [Is].EqualTo("28/08/2005"))
    End Sub

    <Test> Public Sub ServerFailingAfterTheCountStopsAtTheFirstError()
        OpenMain()
        ' The first request gets the list; each later one gets 500. A single error message shows
        ' that the download stops there.
        UseProxy(StartServerFailingAfterFirst(), "No")
        ClickAnswering(Main.btnUpdate, AddressOf Download)

        Assert.That(Status, [Is].EqualTo("Update fallito!!"))
        Assert.That(Messages.Single(), Does.StartWith("Si è verificato il seguente errore"))
    End Sub

    <Test> Public Sub ProxyWindowSavesItsSettingsAndShowsThemAgain()
        OpenMain()
        Dim opened As Integer
        Dim shown As String = Nothing
        ClickAnswering(Main.btnUpdate, Sub(f)
                                           If TypeOf f Is frmUpdate Then
                                               Dim upd As frmUpdate = CType(f, frmUpdate)
                                               ' Proxy is pressed twice: the first time saves the
                                               ' settings, the second checks that they are shown
                                               ' again.
                                               upd.btnProxy.PerformClick()
                                               upd.btnProxy.PerformClick()
                                               upd.btnAnnulla.PerformClick()
                                               Exit Sub
                                           End If
                                           Dim prx As frmProxy = CType(f, frmProxy)
                                           opened += 1
                                           If opened = 1 Then
                                               ' The first opening shows the defaults: Nessuno
                                               ' checked and the proxy fields disabled.
                                               Assert.That(prx.rbNessuno.Checked AndAlso Not prx.grpProxy.Enabled, [Is].True)
                                               prx.rbPersonalizzato.Checked = True
                                               prx.txtProxy.Text = "localhost"
                                               prx.txtPorta.Text = "3128"
                                               prx.chkAutenticazione.Checked = True
                                               prx.btnSalva.PerformClick()
                                           Else
                                               shown = String.Join("|", prx.rbPersonalizzato.Checked, prx.grpProxy.Enabled, prx.txtProxy.Text, prx.txtPorta.Text, prx.chkAutenticazione.Checked)
                                               prx.btnAnnulla.PerformClick()
                                           End If
                                       End Sub)

        ' A checked Autenticazione is stored as "Sì".
        Assert.That({"Utilizzo Proxy", "Proxy", "Porta", "Autenticazione"}.Select(Function(v) PatchSetting(v)), [Is].EqualTo({"Personalizzato", "localhost", "3128", "Sì"}))
        Assert.That(shown, [Is].EqualTo("True|True|localhost|3128|True"))
    End Sub

    <Test> Public Sub ProxyLoginLetsTheRightUserThroughAndNotAWrongOne()
        OpenMain()
        ' The server requires utente and segreta. The wrong password fails the update and leaves
        ' Total at 0.
        UseProxy(StartServer("utente", "segreta"), "Sì")
        User = "utente"
        Password = "sbagliata"
        ClickAnswering(Main.btnUpdate, AddressOf Download)
        Assert.That(Status, [Is].EqualTo("Update fallito!!"))
        Assert.That(PatchSetting("Total"), [Is].EqualTo("0"))

        Password = "segreta"
        ' Same server and settings, now with the right password.
        ClickAnswering(Main.btnUpdate, AddressOf Download)
        Assert.That(Status, [Is].EqualTo("Update completato!!"))
        Assert.That(CInt(PatchSetting("Total")), [Is].EqualTo(3))
    End Sub

End Class
