Imports System.IO
Imports Microsoft.Win32
Imports NUnit.Framework
Imports Patch_XP

''' <summary>
''' Tests frmMain on its own: first start, the installer list, the Windows and service pack checks,
''' Verifica with its report, About and Exit.
''' </summary>
<TestFixture> Public Class MainTests
    Inherits FormTest

    <Test> Public Sub FirstStartWritesDefaultsAndListsInstallersOfExactSize()
        Dim strDir As String = PatchFolder("Patch", "WindowsXP-KB885836-x86-ITA.exe", "WindowsXP-KB896423-x86-ITA.exe", "WindowsXP-KB873339-x86-ITA.exe")
        Using fs As New FileStream(Path.Combine(strDir, "WindowsXP-KB873339-x86-ITA.exe"), FileMode.Open)
            fs.SetLength(fs.Length - 1)
        End Using
        OpenMain()

        ' SetUp deletes PatchRalraRo, so opening the window writes these defaults. Path is
        ' Work\Patch\ because SetUp made Work the current folder.
        Assert.That(PatchSetting("Total"), [Is].EqualTo("0"))
        Assert.That(PatchSetting("Path"), [Is].EqualTo(Work & "\Patch\"))
        Assert.That(PatchSetting("LastUpdate"), [Is].EqualTo("28/08/2005"))
        Assert.That(PatchSetting("Utilizzo Proxy"), [Is].EqualTo("Nessuno"))
        Assert.That(PatchSetting("Autenticazione"), [Is].EqualTo("No"))
        ' KB885836 is listed even though SetUp marks it installed, so the list depends on the
        ' files and not on the installed hotfixes.
        Assert.That(Main.dropPatch.Items.Cast(Of String), [Is].EqualTo({"KB885836 - MS04-041", "KB896423 - MS05-043"}))
        ' Two files give "trovate"; one gives "trovata", as in InstallTests.
        Assert.That(Main.lblPatch.Text, [Is].EqualTo("2 Patch trovate in " & Work & "\Patch\"))
        Assert.That(Main.btnTutte.Enabled, [Is].True)
    End Sub

    <Test> Public Sub EmptyFolderSaysNoPatchAndDisablesInstall()
        OpenMain()

        ' PatchFolder is never called here, so Work\Patch does not even exist, and the label still
        ' reports no patch.
        Assert.That(Main.lblPatch.Text, [Is].EqualTo("Nessuna Patch disponibile in " & Work & "\Patch\"))
        Assert.That(Main.btnInstalla.Enabled, [Is].False)
        Assert.That(Main.btnTutte.Enabled, [Is].False)
    End Sub

    <Test> Public Sub OtherWindowsDisablesVerifyAndInstall()
        ' Any ProductName other than the XP one blocks the program.
        Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows NT\CurrentVersion", True).SetValue("ProductName", "Microsoft Windows 2000")
        PatchFolder("Patch", "WindowsXP-KB896423-x86-ITA.exe")
        OpenMain()

        Assert.That(Main.lblVerify.Text, Does.StartWith("Il programma è utilizzabile unicamente"))
        ' The same warning is shown in red in both labels. The list stays empty even though the
        ' folder holds an installer.
        Assert.That(Main.lblPatch.Text, [Is].EqualTo(Main.lblVerify.Text))
        Assert.That(Main.lblPatch.ForeColor, [Is].EqualTo(Color.Red))
        Assert.That({Main.btnVerifica, Main.btnInstalla, Main.btnTutte, Main.btnSfoglia, Main.btnUpdate}.Any(Function(b) b.Enabled), [Is].False)
        Assert.That(Main.dropPatch.Items.Count, [Is].EqualTo(0))
    End Sub

    <Test> Public Sub VerifyListsMissingBulletinsAndLogsThem()
        OpenMain()
        ClickAnswering(Main.btnVerifica, AddressOf Reply)

        Dim rows As List(Of String) = GridPatches()
        ' 18 missing bulletins for this SP2 machine, and none of them is one of the two hotfixes
        ' SetUp registers.
        Assert.That(rows.Count, [Is].EqualTo(18))
        Assert.That(rows.Any(Function(r) r.Contains("(885836)") OrElse r.Contains("(873339)")), [Is].False)
        ' Rows start with a bulletin id, or with a product name for the Windows Installer row.
        Assert.That(rows, Has.Some.StartsWith("MS05-043").And.Some.StartsWith("MS05-019").And.Some.StartsWith("Windows Installer 3.1"))
        Assert.That(Main.lblVerify.ForeColor, [Is].EqualTo(Color.Red))

        Dim report As String = Nothing
        ClickAnswering(Main.btnReportVerify, Sub(f)
                                                 report = CType(f, frmRptVerify).txtReport.Text
                                                 f.Close()
                                             End Sub)
        ' The report names missing patches by their registry ids, including the v2 suffix in
        ' KB893803v2.
        Assert.That(report, Does.Contain("Patch KB896423 mancante").And.Contains("Patch KB893803v2 mancante").And.Not.Contains("KB885836"))
    End Sub

    <Test> Public Sub VerifyWithNoHotfixKeyListsEveryPatch()
        ' With no SP3 key, nothing counts as installed: 18 rows plus the 2 from SetUp, and no
        ' message box.
        Registry.LocalMachine.OpenSubKey("Software", True).DeleteSubKeyTree("Microsoft\Updates\Windows XP\SP3")
        OpenMain()
        ClickAnswering(Main.btnVerifica, AddressOf Reply)

        Assert.That(GridPatches().Count, [Is].EqualTo(18 + 2))
        Assert.That(Messages, [Is].Empty)
    End Sub

    <Test> Public Sub VerifyWithNothingMissingTurnsBulletinAndDownloadOff()
        OpenMain()
        ClickAnswering(Main.btnVerifica, AddressOf Reply)
        Dim sp3 As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Updates\Windows XP\SP3", True)
        ' Substring(10, 8) skips "WindowsXP-" and keeps the id. For example,
        ' "WindowsXP-KB896423-x86-ITA.exe" gives "KB896423". KB893066 and KB893803v2 are added by
        ' name below.
        For Each strFile As String In (New Patch_XP.PatchXP).arrKBFile
            sp3.CreateSubKey(strFile.Substring(10, 8))
        Next
        sp3.CreateSubKey("KB893066")
        sp3.CreateSubKey("KB893803v2")
        ClickAnswering(Main.btnVerifica, AddressOf Reply)

        Assert.That(GridPatches(), [Is].Empty)
        Assert.That(Main.lblVerify.Text, [Is].EqualTo("Nessuna Patch mancante in questo Sistema"))
        ' When nothing is missing, the bulletin and download controls are turned off in both the
        ' buttons and the menu.
        Assert.That({Main.btnMS.Enabled, Main.btnDownload.Enabled, Main.mnuMS.Enabled, Main.mnuDownload.Enabled}, Has.All.False)
    End Sub

    <Test> Public Sub VerifyWithBoxClearedAddsOptionalPatchesAndUpdateEntries()
        ' Stores one saved patch as subkey 1 with Total "1", laid out the same way UpdateTests
        ' expects a download to write it.
        Dim sub1 As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\PatchRalraRo\1")
        sub1.SetValue("name", "KB905414 - MS05-045")
        sub1.SetValue("description", "MS05-045 - Gestione connessioni di rete (905414)")
        sub1.SetValue("link", "http://example.invalid/ms05-045")
        sub1.SetValue("download", "http://example.invalid/KB905414.exe")
        SetPatchSetting("Total", "1")
        SetPatchSetting("Path", Work & "\Patch\")
        OpenMain()
        ' With chkPatch cleared, Verifica adds the saved patch and four more rows, 887742 and
        ' 894391 among them: 18 + 1 + 4.
        Main.chkPatch.Checked = False
        ClickAnswering(Main.btnVerifica, AddressOf Reply)

        Dim rows As List(Of String) = GridPatches()
        Assert.That(rows.Count, [Is].EqualTo(18 + 1 + 4))
        Assert.That(rows, Has.Member("MS05-045 - Gestione connessioni di rete (905414)"))
        Assert.That(rows, Has.Some.EndsWith("(887742)").And.Some.EndsWith("(894391)"))
    End Sub

    <Test> Public Sub VerifyWithoutServicePack2StopsAndDisablesVerify()
        ' Service Pack 1 instead of the Service Pack 2 that SetUp writes.
        Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows NT\CurrentVersion", True).SetValue("CSDVersion", "Service Pack 1")
        PatchFolder("Patch", "WindowsXP-KB896423-x86-ITA.exe")
        OpenMain()
        ClickAnswering(Main.btnVerifica, AddressOf Reply)

        Assert.That(Messages.Single(), Does.StartWith("Non risulta installato il Service Pack 2"), String.Join(" / ", Messages))
        Assert.That(GridPatches(), [Is].Empty)
        ' Only Verifica is turned off; Update, the list and the checkbox stay usable.
        Assert.That(Main.btnVerifica.Enabled, [Is].False)
        Assert.That(Main.btnUpdate.Enabled, [Is].True)
        Assert.That(Main.dropPatch.Enabled AndAlso Main.chkPatch.Enabled, [Is].True)
    End Sub

    <Test> Public Sub AboutOpensSplashWithCloseButton()
        OpenMain()
        Dim shown As Boolean
        ClickAnswering(Main.btnAbout, Sub(f)
                                          Dim splash As frmSplash = CType(f, frmSplash)
                                          ' Shown as About, the splash form has btnExit visible
                                          ' and lblTime hidden.
                                          shown = splash.btnExit.Visible AndAlso Not splash.lblTime.Visible
                                          splash.btnExit.PerformClick()
                                      End Sub)
        Assert.That(shown, [Is].True)
        ' Closing removed the splash form from OpenForms.
        Assert.That(Application.OpenForms.OfType(Of frmSplash).Any(), [Is].False)
    End Sub

    <Test> Public Sub ExitAsksOnceAndNoKeepsTheWindowOpenYesClosesIt()
        OpenMain()
        ' Reply picks No when the box offers it, so the window stays open.
        ClickAnswering(Main.btnExit, AddressOf Reply)

        Assert.That(Messages.Single(), Does.StartWith("Uscire da Verifica Patch XP ?"))
        Assert.That(Main.Visible AndAlso Not Main.IsDisposed, [Is].True)

        ' This time Yes is pressed. Messages reaching 2 shows that each click asked exactly once.
        ClickAnswering(Main.btnExit, Sub(f)
                                         Messages.Add(f.Text)
                                         f.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Yes").PerformClick()
                                     End Sub)
        Assert.That(Messages.Count, [Is].EqualTo(2))
        Assert.That(Main.IsDisposed, [Is].True)
    End Sub

End Class
