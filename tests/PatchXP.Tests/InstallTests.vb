Imports System.IO
Imports System.Threading
Imports NUnit.Framework
Imports Patch_XP

''' <summary>
''' Tests the install buttons of frmMain. Each test fills Work\Patch through PatchFolder, opens the
''' main window and clicks through ClickAnswering, so the modal forms a click opens are answered.
''' What actually ran is read back from the log file that SetUp sets in PATCHXP_LOG.
''' </summary>
<TestFixture> Public Class InstallTests
    Inherits FormTest

    ''' <summary>
    ''' Message shown by frmRestart, kept by LeaveRestart. It stays Nothing when frmRestart never
    ''' opens, which is how a test checks that no restart was offered.
    ''' </summary>
    Private RestartText As String

    ''' <summary>Answers frmRestart with Esci, keeping its message.</summary>
    Private Sub LeaveRestart(ByVal f As Form)
        Dim restart As frmRestart = CType(f, frmRestart)
        ' The label is read before Esci closes the form.
        RestartText = restart.lblInstall.Text
        restart.btnExit.PerformClick()
    End Sub

    Private Sub InstallSelected(ByVal name As String, ByVal answer As Action(Of Form))
        ' The name must match a dropPatch entry exactly. IndexOf gives -1 for an unknown name, and
        ' setting SelectedIndex to -1 leaves nothing selected.
        Main.dropPatch.SelectedIndex = Main.dropPatch.Items.IndexOf(name)
        ClickAnswering(Main.btnInstalla, answer)
    End Sub

    <Test> Public Sub InstallRunsTheSelectedInstallerQuietlyAndVerifyNoLongerListsIt()
        PatchFolder("Patch", "WindowsXP-KB890046-x86-ITA.exe", "WindowsXP-KB896423-x86-ITA.exe")
        OpenMain()
        InstallSelected("KB896423 - MS05-043", AddressOf LeaveRestart)

        ' The log holds one line per program run, with its arguments and a line feed. Equality
        ' therefore proves that only the selected installer ran, and that it ran with /q /z.
        Assert.That(Log(), [Is].EqualTo("WindowsXP-KB896423-x86-ITA.exe /q /z" & vbLf))
        Assert.That(RestartText, [Is].EqualTo("Installazione di KB896423 - MS05-043 completata correttamente"))
        Assert.That(Main.btnReportInst.Enabled, [Is].True)
        ' KB890046 is in the folder but was not installed, so Verifica still lists it while 896423
        ' is gone.
        ClickAnswering(Main.btnVerifica, AddressOf Reply)
        Assert.That(GridPatches(), Has.None.EndsWith("(896423)").And.Some.EndsWith("(890046)"))
    End Sub

    <Test> Public Sub FailingInstallerIsReportedAndNoRestartIsOffered()
        Dim strDir As String = PatchFolder("Patch", "WindowsXP-KB890046-x86-ITA.exe", "WindowsXP-KB896423-x86-ITA.exe")
        Dim strFailing As String = Path.Combine(strDir, "WindowsXP-KB896423-x86-ITA.exe")
        ' Turns the installer into a script that exits with 1. The next lines set its length,
        ' because the list must still show the file for the selection below to find it.
        File.WriteAllText(strFailing, "#!/bin/sh" & vbLf & "exit 1" & vbLf)
        Using fs As New FileStream(strFailing, FileMode.Open)
            fs.SetLength(569072)
        End Using
        OpenMain()
        InstallSelected("KB896423 - MS05-043", AddressOf Reply)
        ' Both the single install and Tutte reach the failing installer, and Reply answers each
        ' failure message.
        ClickAnswering(Main.btnTutte, AddressOf Reply)

        Assert.That(RestartText, [Is].Null)
        ' One failure message per click, and each one names the patch.
        Assert.That(Messages, Has.Count.EqualTo(2).And.All.Contains("KB896423 - MS05-043 non riuscita"))
        ' The replaced script writes nothing to the log, so the only line comes from KB890046
        ' during the Tutte run.
        Assert.That(Log(), [Is].EqualTo("WindowsXP-KB890046-x86-ITA.exe /q /z" & vbLf))
    End Sub

    <Test> Public Sub InstallWithNothingSelectedAsksForAPatchAndRunsNothing()
        PatchFolder("Patch", "WindowsXP-KB896423-x86-ITA.exe")
        OpenMain()
        ' Nothing is selected here, so Installa shows one message and starts nothing.
        ClickAnswering(Main.btnInstalla, AddressOf Reply)

        Assert.That(Messages.Single(), Does.StartWith("Selezionare una Patch dell'elenco"))
        Assert.That(Log(), [Is].Empty)
    End Sub

    <Test> Public Sub InstallAllRunsEveryListedInstallerOnceInListOrder()
        PatchFolder("Patch", "WindowsInstaller-KB893803-v2-x86.exe", "WindowsXP-KB893066-v2-x86-ITA.exe", "WindowsXP-KB896423-x86-ITA.exe", "WindowsXP-KB885250-x86-ITA.exe")
        OpenMain()
        ClickAnswering(Main.btnTutte, AddressOf LeaveRestart)

        Assert.That(Main.dropPatch.Items.Cast(Of String), [Is].EqualTo({"KB885250 - MS05-011", "KB896423 - MS05-043", "KB893066-v2 - MS05-019", "KB893803-v2"}))
        ' Split drops the empty entry after the final line feed. The order matches dropPatch on
        ' the line above, not the order of names given to PatchFolder, so Tutte runs the
        ' installers in list order.
        Assert.That(Log().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries), [Is].EqualTo({
            "WindowsXP-KB885250-x86-ITA.exe /q /z", "WindowsXP-KB896423-x86-ITA.exe /q /z",
            "WindowsXP-KB893066-v2-x86-ITA.exe /q /z", "WindowsInstaller-KB893803-v2-x86.exe /q /z"}))
        Assert.That(RestartText, [Is].EqualTo("Installazione delle Patch completata correttamente"))
    End Sub

    <Test> Public Sub InstallLogShowsTheInstalledPatchWithDescriptionAndLink()
        PatchFolder("Patch", "WindowsXP-KB896423-x86-ITA.exe")
        OpenMain()
        InstallSelected("KB896423 - MS05-043", AddressOf LeaveRestart)

        Dim report As String = Nothing
        ' The report is read and then the form is closed. Closing ends its modal loop, so
        ' PerformClick returns.
        ClickAnswering(Main.btnReportInst, Sub(f)
                                               report = CType(f, frmRptInstall).txtReport.Text
                                               f.Close()
                                           End Sub)
        Assert.That(report, Does.Contain("Patch KB896423 - MS05-043 installata"))
        Assert.That(report, Does.Contain("Descrizione: MS05-043 - Una vulnerabilità nel servizio Spooler di stampa"))
        Assert.That(report, Does.Contain("Link: http://www.microsoft.com/italy/technet/security/bulletin/ms05-043.mspx"))
    End Sub

    <Test> Public Sub RestartNowCallsShutdown()
        PatchFolder("Patch", "WindowsXP-KB896423-x86-ITA.exe")
        OpenMain()
        ' Esci follows Riavvia because the form has to close for the click on Installa to return.
        InstallSelected("KB896423 - MS05-043", Sub(f)
                                                   Dim restart As frmRestart = CType(f, frmRestart)
                                                   restart.btnRestart.PerformClick()
                                                   restart.btnExit.PerformClick()
                                               End Sub)

        ' Polls up to 50 times at 100 ms, about five seconds, because the shutdown line can reach
        ' the log after the click has returned.
        For i As Integer = 1 To 50
            If Log().Contains("shutdown") Then Exit For
            Thread.Sleep(100)
        Next
        Assert.That(Log(), Does.EndWith("shutdown -r -f -t 0" & vbLf))
    End Sub

    <Test> Public Sub BrowseStoresTheChosenFolderAndReloadsTheList()
        Dim strOther As String = PatchFolder("Altre", "WindowsXP-KB896423-x86-ITA.exe")
        OpenMain()
        ClickAnswering(Main.btnSfoglia, Sub(f)
                                            ' Sets SelectedPath and closes the dialog without
                                            ' pressing any of its buttons; the folder is still
                                            ' expected to be stored.
                                            Main.FolderBrowser.SelectedPath = strOther
                                            f.Close()
                                        End Sub)

        ' The stored path gains a trailing backslash, which lblPatch also shows.
        Assert.That(PatchSetting("Path"), [Is].EqualTo(strOther & "\"))
        Assert.That(Main.dropPatch.Items.Cast(Of String), [Is].EqualTo({"KB896423 - MS05-043"}))
        Assert.That(Main.lblPatch.Text, [Is].EqualTo("1 Patch trovata in " & strOther & "\"))
    End Sub

End Class
