Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports NUnit.Framework
Imports Patch_XP

''' <summary>
''' What every test starts from: the XP SP2 machine of the registry stand-in with KB885836 and
''' KB873339 installed, no PatchRalraRo key yet, and a scratch folder as the current folder. It also
''' answers the modal dialogs that a click opens, with a WinForms Timer started before the click.
''' </summary>
Public MustInherit Class FormTest
    Protected Shared ReadOnly Stubs As String = Path.GetFullPath(Path.Combine(TestContext.CurrentContext.TestDirectory, "../../../../../stubs"))
    Protected Work As String
    Protected Main As frmMain
    ''' <summary>Text of each message box answered by Reply, in order.</summary>
    Protected Messages As List(Of String)

    <SetUp> Public Sub ResetMachine()
        Messages = New List(Of String)
        Work = Path.Combine(Path.GetTempPath(), "patchxp-test-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Work)
        Environment.CurrentDirectory = Work
        Environment.SetEnvironmentVariable("PATCHXP_LOG", Path.Combine(Work, "stubs.log"))
        Dim software As RegistryKey = Registry.LocalMachine.OpenSubKey("Software", True)
        software.DeleteSubKeyTree("PatchRalraRo", False)
        Dim version As RegistryKey = software.CreateSubKey("Microsoft\Windows NT\CurrentVersion")
        version.SetValue("ProductName", "Microsoft Windows XP")
        version.SetValue("CSDVersion", "Service Pack 2")
        software.DeleteSubKeyTree("Microsoft\Updates\Windows XP\SP3", False)
        software.CreateSubKey("Microsoft\Updates\Windows XP\SP3\KB885836")
        software.CreateSubKey("Microsoft\Updates\Windows XP\SP3\KB873339")
    End Sub

    <TearDown> Public Sub CloseMain()
        If Main IsNot Nothing Then Main.Dispose()
        Main = Nothing
    End Sub

    ''' <summary>Writes the stand-in installers into Work/folder and keeps only those named.</summary>
    Protected Function PatchFolder(ByVal folder As String, ByVal ParamArray names() As String) As String
        Dim strDir As String = Path.Combine(Work, folder)
        Process.Start("sh", """" & Path.Combine(Stubs, "make-patches.sh") & """ """ & strDir & """").WaitForExit()
        For Each strFile As String In Directory.GetFiles(strDir)
            If Array.IndexOf(names, Path.GetFileName(strFile)) < 0 Then File.Delete(strFile)
        Next
        Return strDir
    End Function

    Protected Function OpenMain() As frmMain
        Main = New frmMain
        Main.Show()
        Application.DoEvents()
        Return Main
    End Function

    ''' <summary>
    ''' Clicks the button; each modal form that opens meanwhile is handed to answer, posted to the
    ''' message loop so that the timer can also answer the dialogs that the answer itself opens.
    ''' </summary>
    Protected Sub ClickAnswering(ByVal target As Button, ByVal answer As Action(Of Form))
        Dim seen As New List(Of Form)
        Dim failure As Exception = Nothing
        Dim safe As Action(Of Form) = Sub(f)
                                          Try
                                              answer(f)
                                          Catch ex As Exception
                                              failure = ex
                                              f.Close()
                                          End Try
                                      End Sub
        Dim tmr As New Timer With {.Interval = 150}
        AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                     If f.Modal AndAlso f.Visible AndAlso Not seen.Contains(f) Then
                                         seen.Add(f)
                                         f.BeginInvoke(safe, f)
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        Try
            target.PerformClick()
        Finally
            tmr.Stop()
            tmr.Dispose()
        End Try
        If failure IsNot Nothing Then Throw New Exception("answering a dialog failed", failure)
    End Sub

    ''' <summary>Answers a message box with OK or No, keeping its text in Messages.</summary>
    Protected Sub Reply(ByVal f As Form)
        Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Assert.That(text, [Is].Not.Null, "dialog not expected: " & f.Text)
        Messages.Add(CStr(text.GetValue(f)))
        Dim buttons = f.Controls.OfType(Of Button)()
        Dim chosen As Button = buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = "No")
        If chosen Is Nothing Then chosen = buttons.First(Function(b) b.Text.Replace("&", "") = "OK")
        chosen.PerformClick()
    End Sub

    Protected Function Log() As String
        Dim strLog As String = Path.Combine(Work, "stubs.log")
        Return If(File.Exists(strLog), File.ReadAllText(strLog), "")
    End Function

    Protected Function GridPatches() As List(Of String)
        Return Main.dstPatch.Tables("tblPatch").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToList()
    End Function

    Protected Function PatchSetting(ByVal name As String) As Object
        Return Registry.LocalMachine.OpenSubKey("Software\PatchRalraRo").GetValue(name)
    End Function

    Protected Sub SetPatchSetting(ByVal name As String, ByVal value As Object)
        Registry.LocalMachine.OpenSubKey("Software\PatchRalraRo", True).SetValue(name, value)
    End Sub

End Class
